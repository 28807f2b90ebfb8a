// Stand-in for Infragistics.Win.UltraWinDock.PaneDoubleClickAction: what a double click on a pane's caption does; kept as set.

namespace Infragistics.Win.UltraWinDock
{
    public enum PaneDoubleClickAction
    {
        Default,
        None,
        ToggleDockedState,
        SlideIn,
        ToggleMaximize
    }
}
