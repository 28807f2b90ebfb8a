// Stand-in for Infragistics.Win.UltraWinGrid.SortComparisonType: how texts compare when a column sorts; kept as set.

namespace Infragistics.Win.UltraWinGrid
{
    public enum SortComparisonType
    {
        Default,
        CaseInsensitive,
        CaseSensitive
    }
}
