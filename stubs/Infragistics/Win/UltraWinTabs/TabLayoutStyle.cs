// Stand-in for Infragistics.Win.UltraWinTabs.TabLayoutStyle: how a tab control lays out its tabs; kept as set.

namespace Infragistics.Win.UltraWinTabs
{
    public enum TabLayoutStyle
    {
        Default,
        SingleRowAutoSize,
        SingleRowFixed,
        SingleRowSizeToFit,
        MultiRowAutoSize,
        MultiRowFixed,
        MultiRowSizeToFit
    }
}
