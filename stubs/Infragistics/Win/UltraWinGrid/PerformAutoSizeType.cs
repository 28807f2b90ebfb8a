// Stand-in for Infragistics.Win.UltraWinGrid.PerformAutoSizeType: which rows a column's automatic sizing looks at.

namespace Infragistics.Win.UltraWinGrid
{
    public enum PerformAutoSizeType
    {
        None,
        VisibleRows,
        AllRowsInBand
    }
}
