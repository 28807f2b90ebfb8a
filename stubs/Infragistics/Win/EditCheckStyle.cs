// Stand-in for Infragistics.Win.EditCheckStyle: how a check editor shows its state.
namespace Infragistics.Win
{
    public enum EditCheckStyle
    {
        Default,
        CheckBox,
        Button
    }
}
