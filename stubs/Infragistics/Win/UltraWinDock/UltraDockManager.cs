// Stand-in for Infragistics.Win.UltraWinDock.UltraDockManager: the dock areas of a host control and their panes;
// PaneFromControl finds the pane that shows a control; AfterDockChange tells of a pane docked at another side; the
// layout (each dock area's side and size) is saved to and loaded from an XML file of the stand-in's own.
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Linq;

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

        /// <summary>Kept as set.</summary>
        public bool ShowToolTips { get; set; }

        public int SplitterBarWidth { get; set; }

        public Appearance SplitterBarAppearance { get; set; } = new Appearance();

        public Appearance UnpinnedTabAreaAppearance { get; set; } = new Appearance();

        public UltraWinTabs.TabStyle UnpinnedTabStyle { get; set; }

        public bool UseDefaultContextMenus { get; set; }

        /// <summary>Raised when a pane has been docked at another side.</summary>
        public event PaneEventHandler AfterDockChange;

        /// <summary>Raised after a button in a pane's caption was clicked (close, pin); the stand-in's panes show no
        /// caption buttons, so it is not raised.</summary>
        public event PaneButtonEventHandler AfterPaneButtonClick;

        internal void OnAfterDockChange(DockablePaneBase pane)
        {
            AfterDockChange?.Invoke(this, new PaneEventArgs(pane));
        }

        /// <summary>Writes where each dock area stands (its side and size), in the order of DockAreas.</summary>
        public void SaveAsXML(string fileName)
        {
            new XElement("DockManager", DockAreas.Select(area => new XElement("DockArea",
                new XAttribute("Location", area.DockedLocation), new XAttribute("Width", area.Size.Width), new XAttribute("Height", area.Size.Height)))).Save(fileName);
        }

        /// <summary>Docks each dock area again where SaveAsXML wrote it stood, at its size.</summary>
        public void LoadFromXML(string fileName)
        {
            var saved = XElement.Load(fileName).Elements("DockArea").ToList();
            for (int i = 0; i < saved.Count && i < DockAreas.Count; i++)
            {
                var location = (DockedLocation)System.Enum.Parse(typeof(DockedLocation), (string)saved[i].Attribute("Location"));
                if (location != DockedLocation.Floating) DockAreas[i].Dock((DockedSide)((int)location - 1));
                DockAreas[i].Size = new System.Drawing.Size((int)saved[i].Attribute("Width"), (int)saved[i].Attribute("Height"));
            }
        }

        void ISupportInitialize.BeginInit()
        {
        }

        void ISupportInitialize.EndInit()
        {
        }
    }
}
