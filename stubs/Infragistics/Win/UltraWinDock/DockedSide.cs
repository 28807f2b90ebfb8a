// Stand-in for Infragistics.Win.UltraWinDock.DockedSide: the side of the host control that a pane is docked to.

namespace Infragistics.Win.UltraWinDock
{
    public enum DockedSide
    {
        Left,
        Right,
        Top,
        Bottom
    }
}
