// Stand-in for Infragistics.Win.UltraWinDock.ChildPaneStyle: how a dock area lays out its panes; kept as set.

namespace Infragistics.Win.UltraWinDock
{
    public enum ChildPaneStyle
    {
        Default,
        HorizontalSplit,
        VerticalSplit,
        TabGroup,
        SlidingGroup
    }
}
