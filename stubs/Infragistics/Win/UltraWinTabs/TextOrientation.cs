// Stand-in for Infragistics.Win.UltraWinTabs.TextOrientation: how the text of a tab is turned; kept as set.

namespace Infragistics.Win.UltraWinTabs
{
    public enum TextOrientation
    {
        Default,
        Horizontal,
        VerticalLeftFacing,
        VerticalRightFacing
    }
}
