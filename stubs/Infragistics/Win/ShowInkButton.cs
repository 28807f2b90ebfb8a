// Stand-in for Infragistics.Win.ShowInkButton: when an editor shows its ink (pen input) button; kept as set.
namespace Infragistics.Win
{
    public enum ShowInkButton
    {
        Default,
        Always,
        Never,
        WhenInkAvailable
    }
}
