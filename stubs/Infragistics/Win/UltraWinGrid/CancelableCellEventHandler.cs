// Stand-in for Infragistics.Win.UltraWinGrid.CancelableCellEventHandler.

namespace Infragistics.Win.UltraWinGrid
{
    public delegate void CancelableCellEventHandler(object sender, CancelableCellEventArgs e);
}
