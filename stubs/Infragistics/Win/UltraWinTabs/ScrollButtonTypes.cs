// Stand-in for Infragistics.Win.UltraWinTabs.ScrollButtonTypes: which scroll buttons a tab control shows; kept as set.

namespace Infragistics.Win.UltraWinTabs
{
    public enum ScrollButtonTypes
    {
        Default,
        None,
        NextPrevious,
        FirstLast,
        NextPagePreviousPage,
        All
    }
}
