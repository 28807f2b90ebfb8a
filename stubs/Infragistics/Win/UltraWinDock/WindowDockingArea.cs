// Stand-in for Infragistics.Win.UltraWinDock.WindowDockingArea: the panel at a side of the host control in which a
// dock area's windows stand.
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinDock
{
    public class WindowDockingArea : Panel
    {
        public UltraDockManager Owner { get; set; }
    }
}
