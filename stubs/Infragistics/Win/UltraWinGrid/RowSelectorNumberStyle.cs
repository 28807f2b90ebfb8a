// Stand-in for Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle: whether the row selectors show row numbers;
// kept as set.

namespace Infragistics.Win.UltraWinGrid
{
    public enum RowSelectorNumberStyle
    {
        Default,
        None,
        RowIndex,
        VisibleIndex,
        ListIndex
    }
}
