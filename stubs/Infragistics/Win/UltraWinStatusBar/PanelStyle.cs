// Stand-in for Infragistics.Win.UltraWinStatusBar.PanelStyle: what a status panel shows.

namespace Infragistics.Win.UltraWinStatusBar
{
    public enum PanelStyle
    {
        Text,
        KeyState,
        /// <summary>A key-state panel under its other name.</summary>
        Key = KeyState,
        /// <summary>A progress bar; the stand-in shows the panel's text.</summary>
        ProgressBar
    }
}
