// Stand-in for Infragistics.Windows.DockManager.PaneLocation: where a pane of the dock manager lies.
namespace Infragistics.Windows.DockManager
{
    public enum PaneLocation
    {
        Unknown,
        DockedLeft,
        DockedTop,
        DockedRight,
        DockedBottom,
        Document,
        Floating,
        FloatingOnly,
        Unpinned
    }
}
