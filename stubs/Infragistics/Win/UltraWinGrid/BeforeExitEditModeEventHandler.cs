// Stand-in for Infragistics.Win.UltraWinGrid.BeforeExitEditModeEventHandler: handles the grid's BeforeExitEditMode event.

namespace Infragistics.Win.UltraWinGrid
{
    public delegate void BeforeExitEditModeEventHandler(object sender, BeforeExitEditModeEventArgs e);
}
