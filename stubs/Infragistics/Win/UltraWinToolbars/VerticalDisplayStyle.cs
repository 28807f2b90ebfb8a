// Stand-in for Infragistics.Win.UltraWinToolbars.VerticalDisplayStyle: how a tool shows on a vertical toolbar.

namespace Infragistics.Win.UltraWinToolbars
{
    public enum VerticalDisplayStyle
    {
        Default,
        Hide,
        TextOnly,
        Rotated
    }
}
