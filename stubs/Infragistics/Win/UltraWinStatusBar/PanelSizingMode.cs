// Stand-in for Infragistics.Win.UltraWinStatusBar.PanelSizingMode: how a status bar panel takes its width.

namespace Infragistics.Win.UltraWinStatusBar
{
    public enum PanelSizingMode
    {
        Fixed,
        Automatic,
        Spring,
        Adjustable
    }
}
