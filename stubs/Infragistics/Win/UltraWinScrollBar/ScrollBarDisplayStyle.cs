// Stand-in for Infragistics.Win.UltraWinScrollBar.ScrollBarDisplayStyle: when a control shows its scroll bars.

namespace Infragistics.Win.UltraWinScrollBar
{
    public enum ScrollBarDisplayStyle
    {
        Automatic,
        Always,
        Never
    }
}
