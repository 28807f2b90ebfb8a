// Stand-in for Infragistics.Win.UltraWinDock.UnpinnedTabArea: the tab strip of unpinned panes at a side of the host
// control (empty: panes are not unpinned here).
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinDock
{
    public class UnpinnedTabArea : Panel
    {
        public UltraDockManager Owner { get; set; }
    }
}
