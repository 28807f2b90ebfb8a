// Stand-in for Infragistics.Win.UltraWinTabs.TabOrientation: where a tab control shows its tabs.

namespace Infragistics.Win.UltraWinTabs
{
    public enum TabOrientation
    {
        Default,
        TopLeft,
        TopRight,
        BottomLeft,
        BottomRight,
        LeftTop,
        LeftBottom,
        RightTop,
        RightBottom
    }
}
