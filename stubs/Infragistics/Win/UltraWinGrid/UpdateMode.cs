// Stand-in for Infragistics.Win.UltraWinGrid.UpdateMode: when edited values are written to the data source.

namespace Infragistics.Win.UltraWinGrid
{
    public enum UpdateMode
    {
        Default,
        OnRowChangeOrLostFocus,
        OnCellChangeOrLostFocus,
        OnCellChange,
        OnRowChange,
        OnUpdate,
        OnLostFocus
    }
}
