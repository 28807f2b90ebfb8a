// Stand-in for Infragistics.Win.UltraWinGrid.SortIndicator: the sort order a column shows.

namespace Infragistics.Win.UltraWinGrid
{
    public enum SortIndicator
    {
        Default,
        None,
        Ascending,
        Descending,
        Disabled
    }
}
