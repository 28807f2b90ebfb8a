// Stand-in for Infragistics.Win.UltraWinDock.DockAreaPane: a dock area at a side of the host control with its panes;
// its Size is the size of the docking area that shows it. Its DockAreaPane is itself.
using System;
using System.Collections.Generic;
using System.Drawing;

namespace Infragistics.Win.UltraWinDock
{
    public class DockAreaPane : DockablePaneBase
    {
        private Size size;

        public DockAreaPane(DockedLocation location, Guid id)
        {
            DockedLocation = location;
            Panes = new DockablePanesCollection(this);
            DockAreaPane = this;
        }

        public DockedLocation DockedLocation { get; internal set; }

        public DockablePanesCollection Panes { get; private set; }

        public ChildPaneStyle ChildPaneStyle { get; set; }

        /// <summary>Kept as set: the dock area this one is docked before.</summary>
        public Guid DockedBefore { get; set; }

        /// <summary>Docks the area's panes at a side of the host control.</summary>
        public override void Dock(DockedSide side)
        {
            foreach (DockablePaneBase pane in Panes) pane.Dock(side);
        }

        /// <summary>The docking area that shows the pane.</summary>
        public WindowDockingArea DockingArea { get; set; }

        public new Size Size
        {
            get { return DockingArea != null ? DockingArea.Size : size; }
            set
            {
                size = value;
                if (DockingArea != null) DockingArea.Size = value;
            }
        }
    }
}
