// Stand-in for Infragistics.Win.UltraWinGrid.UltraGridAction: an action a caller performs on the grid as if by key; ExitEditMode ends the current edit, keeping the edited value.

namespace Infragistics.Win.UltraWinGrid
{
    public enum UltraGridAction
    {
        ExitEditMode,
        EnterEditMode,
        NextCellByTab,
        NextRowCellByTab,
        FirstCellInRow,
        LastCellInRow,
        LastColumn,
        FirstRowInGrid
    }
}
