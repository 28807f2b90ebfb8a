// Stand-in for Infragistics.Win.UltraWinDock.UltraDockManager: the dock areas of a host control and their panes;
// PaneFromControl finds the pane that shows a control.
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinDock
{
    public class UltraDockManager : Component, ISupportInitialize
    {
        public UltraDockManager()
        {
            DockAreas = new List<DockAreaPane>();
        }

        public UltraDockManager(IContainer container) : this()
        {
            container?.Add(this);
        }

        public List<DockAreaPane> DockAreas { get; private set; }

        public ContainerControl HostControl { get; set; }

        public DockableControlPane PaneFromControl(Control control)
        {
            return DockAreas.SelectMany(area => area.Panes).FirstOrDefault(pane => pane.Control == control);
        }

        void ISupportInitialize.BeginInit()
        {
        }

        void ISupportInitialize.EndInit()
        {
        }
    }
}
