// Stand-in for Infragistics.Win.UltraWinGrid.AfterSelectChangeEventHandler: handles the grid's AfterSelectChange event.

namespace Infragistics.Win.UltraWinGrid
{
    public delegate void AfterSelectChangeEventHandler(object sender, AfterSelectChangeEventArgs e);
}
