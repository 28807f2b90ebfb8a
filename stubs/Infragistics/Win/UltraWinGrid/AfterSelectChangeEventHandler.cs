// Stand-in for Infragistics.Win.UltraWinGrid.AfterSelectChangeEventHandler.

namespace Infragistics.Win.UltraWinGrid
{
    public delegate void AfterSelectChangeEventHandler(object sender, AfterSelectChangeEventArgs e);
}
