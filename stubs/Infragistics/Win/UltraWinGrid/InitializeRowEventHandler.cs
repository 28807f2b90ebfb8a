// Stand-in for Infragistics.Win.UltraWinGrid.InitializeRowEventHandler: handles the grid's events that carry InitializeRowEventArgs.

namespace Infragistics.Win.UltraWinGrid
{
    public delegate void InitializeRowEventHandler(object sender, InitializeRowEventArgs e);
}
