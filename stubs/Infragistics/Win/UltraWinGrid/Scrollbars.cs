// Stand-in for Infragistics.Win.UltraWinGrid.Scrollbars: which scroll bars a grid shows; kept as set.

namespace Infragistics.Win.UltraWinGrid
{
    public enum Scrollbars
    {
        Default,
        None,
        Horizontal,
        Vertical,
        Both,
        Automatic
    }
}
