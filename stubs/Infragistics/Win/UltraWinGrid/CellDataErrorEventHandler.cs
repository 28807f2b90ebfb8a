// Stand-in for Infragistics.Win.UltraWinGrid.CellDataErrorEventHandler.

namespace Infragistics.Win.UltraWinGrid
{
    public delegate void CellDataErrorEventHandler(object sender, CellDataErrorEventArgs e);
}
