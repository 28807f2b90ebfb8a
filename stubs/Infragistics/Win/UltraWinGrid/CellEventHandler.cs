// Stand-in for Infragistics.Win.UltraWinGrid.CellEventHandler: handles the grid's events that carry CellEventArgs.

namespace Infragistics.Win.UltraWinGrid
{
    public delegate void CellEventHandler(object sender, CellEventArgs e);
}
