// Stand-in for Infragistics.Win.UltraWinToolbars.DockedPosition: the edge of a form where a toolbar docks.

namespace Infragistics.Win.UltraWinToolbars
{
    public enum DockedPosition
    {
        Top,
        Bottom,
        Left,
        Right,
        Floating
    }
}
