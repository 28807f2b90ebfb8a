// Stand-in for Infragistics.Windows.DockManager.ContentPane: a pane of the dock manager with its header and content,
// which knows where it lies (docked, floating, ...).
using System.Windows.Controls;

namespace Infragistics.Windows.DockManager
{
    public class ContentPane : HeaderedContentControl
    {
        public PaneLocation PaneLocation { get; set; } = PaneLocation.Unknown;
    }
}
