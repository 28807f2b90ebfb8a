// Stand-in for Infragistics.Win.UltraWinDock.AutoHideControl: where an unpinned pane flies out (a plain control;
// panes are not unpinned here).
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinDock
{
    public class AutoHideControl : Control
    {
        public UltraDockManager Owner { get; set; }
    }
}
