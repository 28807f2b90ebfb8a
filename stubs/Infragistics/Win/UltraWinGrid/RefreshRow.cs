// Stand-in for Infragistics.Win.UltraWinGrid.RefreshRow: what refreshing rows does; FireInitializeRow re-reads the rows from the data source and raises InitializeRow for each.

namespace Infragistics.Win.UltraWinGrid
{
    public enum RefreshRow
    {
        FireInitializeRow,
        ReloadData
    }
}
