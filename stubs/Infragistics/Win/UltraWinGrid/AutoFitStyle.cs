// Stand-in for Infragistics.Win.UltraWinGrid.AutoFitStyle: whether the columns are sized to fill the grid's width.

namespace Infragistics.Win.UltraWinGrid
{
    public enum AutoFitStyle
    {
        None,
        ResizeAllColumns,
        ExtendLastColumn
    }
}
