// Stand-in for Infragistics.Win.UltraWinDock.DockedState: whether a pane is docked or floating.

namespace Infragistics.Win.UltraWinDock
{
    public enum DockedState
    {
        Docked,
        Floating
    }
}
