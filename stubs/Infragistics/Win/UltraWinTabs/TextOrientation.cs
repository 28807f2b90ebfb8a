// Stand-in for Infragistics.Win.UltraWinTabs.TextOrientation: the direction of a tab's text; the tab buttons here show it horizontally.

namespace Infragistics.Win.UltraWinTabs
{
    public enum TextOrientation
    {
        Default,
        Horizontal,
        VerticalLeftFacing,
        VerticalRightFacing,
        HorizontalRotated
    }
}
