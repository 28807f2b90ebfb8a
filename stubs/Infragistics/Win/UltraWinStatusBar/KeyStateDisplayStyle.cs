// Stand-in for Infragistics.Win.UltraWinStatusBar.KeyStateDisplayStyle: how a key-state panel shows its key's state
// (OnText: a text only while the key is on).

namespace Infragistics.Win.UltraWinStatusBar
{
    public enum KeyStateDisplayStyle
    {
        OnText,
        Text,
        IndicatorOnly,
        /// <summary>The same text whatever the state (the stand-in shows the off text).</summary>
        NoStateChange
    }
}
