// Stand-in for Infragistics.Win.UltraWinDock.PaneButton: the buttons in a pane's caption.

namespace Infragistics.Win.UltraWinDock
{
    public enum PaneButton
    {
        Close,
        Pin,
        Maximize,
        Menu
    }
}
