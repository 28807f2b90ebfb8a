// Stand-in for Infragistics.Win.UltraWinStatusBar.KeyState: the toggle key whose state a key-state panel shows.

namespace Infragistics.Win.UltraWinStatusBar
{
    public enum KeyState
    {
        Insert,
        NumLock,
        CapsLock
    }
}
