// Stand-in for Infragistics.Win.UltraWinGrid.InitializeLayoutEventHandler: handles the grid's events that carry InitializeLayoutEventArgs.

namespace Infragistics.Win.UltraWinGrid
{
    public delegate void InitializeLayoutEventHandler(object sender, InitializeLayoutEventArgs e);
}
