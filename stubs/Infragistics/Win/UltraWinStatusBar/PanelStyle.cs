// Stand-in for Infragistics.Win.UltraWinStatusBar.PanelStyle: what a status panel shows.

namespace Infragistics.Win.UltraWinStatusBar
{
    public enum PanelStyle
    {
        Text,
        KeyState
    }
}
