// Stand-in for Infragistics.Win.UltraWinDock.DockableWindow: the window of a dockable pane, holding its control.
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinDock
{
    public class DockableWindow : Panel
    {
        public UltraDockManager Owner { get; set; }
    }
}
