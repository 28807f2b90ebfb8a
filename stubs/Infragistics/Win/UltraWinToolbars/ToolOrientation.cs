// Stand-in for Infragistics.Win.UltraWinToolbars.ToolOrientation: how a toolbar lines up its tools; kept as set.

namespace Infragistics.Win.UltraWinToolbars
{
    public enum ToolOrientation
    {
        Default,
        Horizontal,
        Vertical
    }
}
