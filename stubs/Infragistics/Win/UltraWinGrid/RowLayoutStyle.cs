// Stand-in for Infragistics.Win.UltraWinGrid.RowLayoutStyle: how a band lays out its columns; kept as set.

namespace Infragistics.Win.UltraWinGrid
{
    public enum RowLayoutStyle
    {
        None,
        ColumnLayout,
        GroupLayout
    }
}
