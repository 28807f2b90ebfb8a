// Stand-in for Infragistics.Win.UltraWinToolbars.DockedPosition: the side of the form a dock area or toolbar is on.

namespace Infragistics.Win.UltraWinToolbars
{
    public enum DockedPosition
    {
        Left,
        Right,
        Top,
        Bottom,
        Floating
    }
}
