// Stand-in for Infragistics.Win.UltraWinGrid.CellClickAction: what a click on a cell does: start editing it (with its text selected), or select its row.

namespace Infragistics.Win.UltraWinGrid
{
    public enum CellClickAction
    {
        Default,
        Edit,
        RowSelect,
        EditAndSelectText,
        CellSelect,
        ActivateOnly
    }
}
