// Stand-in for Infragistics.Win.UltraWinToolbars.DropDownArrowStyle: how a drop-down tool shows its arrow; kept as set.

namespace Infragistics.Win.UltraWinToolbars
{
    public enum DropDownArrowStyle
    {
        Default,
        None,
        Standard,
        Segmented
    }
}
