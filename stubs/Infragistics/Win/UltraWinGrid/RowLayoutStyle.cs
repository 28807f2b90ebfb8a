// Stand-in for Infragistics.Win.UltraWinGrid.RowLayoutStyle: how a band lays out its cells.
namespace Infragistics.Win.UltraWinGrid
{
    public enum RowLayoutStyle
    {
        None,
        ColumnLayout,
        GroupLayout
    }
}
