// Stand-in for Infragistics.Win.UltraWinGrid.RowSizingArea: where the user may size rows.

namespace Infragistics.Win.UltraWinGrid
{
    public enum RowSizingArea
    {
        Default, RowSelectorsOnly, RowBordersOnly, EntireRow
    }
}
