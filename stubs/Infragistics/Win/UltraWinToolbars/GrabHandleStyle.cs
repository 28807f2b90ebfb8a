// Stand-in for Infragistics.Win.UltraWinToolbars.GrabHandleStyle: the handle with which a toolbar is dragged.

namespace Infragistics.Win.UltraWinToolbars
{
    public enum GrabHandleStyle
    {
        Default,
        None,
        Edge
    }
}
