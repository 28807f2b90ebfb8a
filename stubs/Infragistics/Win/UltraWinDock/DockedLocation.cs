// Stand-in for Infragistics.Win.UltraWinDock.DockedLocation: where a dock area stands.

namespace Infragistics.Win.UltraWinDock
{
    public enum DockedLocation
    {
        Floating,
        DockedLeft,
        DockedRight,
        DockedTop,
        DockedBottom
    }
}
