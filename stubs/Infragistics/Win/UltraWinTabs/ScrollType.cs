// Stand-in for Infragistics.Win.UltraWinTabs.ScrollType: how far a tab control scrolls its tabs.

namespace Infragistics.Win.UltraWinTabs
{
    public enum ScrollType
    {
        First,
        Last,
        Previous,
        Next,
        PagePrevious,
        PageNext
    }
}
