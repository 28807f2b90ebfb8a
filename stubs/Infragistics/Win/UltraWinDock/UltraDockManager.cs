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
            return DockAreas.SelectMany(area => area.Panes).OfType<DockableControlPane>().FirstOrDefault(pane => pane.Control == control);
        }

        /// <summary>The pane of a key in any dock area, or null.</summary>
        public DockablePaneBase PaneFromKey(string key)
        {
            return DockAreas.SelectMany(area => area.Panes).FirstOrDefault(pane => pane.Key == key);
        }

        public DockablePaneSettings DefaultPaneSettings { get; } = new DockablePaneSettings();

        public bool ShowDisabledButtons { get; set; }

        public int SplitterBarWidth { get; set; }

        public Appearance SplitterBarAppearance { get; set; } = new Appearance();

        public Appearance UnpinnedTabAreaAppearance { get; set; } = new Appearance();

        public UltraWinTabs.TabStyle UnpinnedTabStyle { get; set; }

        public bool UseDefaultContextMenus { get; set; }

        void ISupportInitialize.BeginInit()
        {
        }

        void ISupportInitialize.EndInit()
        {
        }
    }
}
