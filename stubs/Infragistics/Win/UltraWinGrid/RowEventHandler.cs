// Stand-in for Infragistics.Win.UltraWinGrid.RowEventHandler.

namespace Infragistics.Win.UltraWinGrid
{
    public delegate void RowEventHandler(object sender, RowEventArgs e);
}
