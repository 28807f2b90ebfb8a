// Stand-in for Infragistics.Win.UltraWinDock.DockAreaPane: a dock area at a side of the host control with its panes;
// its Size is the size of the docking area that shows it.
using System;
using System.Collections.Generic;
using System.Drawing;

namespace Infragistics.Win.UltraWinDock
{
    public class DockAreaPane
    {
        private Size size;

        public DockAreaPane(DockedLocation location, Guid id)
        {
            DockedLocation = location;
            Panes = new List<DockableControlPane>();
        }

        public DockedLocation DockedLocation { get; private set; }

        public List<DockableControlPane> Panes { get; private set; }

        /// <summary>The docking area that shows the pane.</summary>
        public WindowDockingArea DockingArea { get; set; }

        public Size Size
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
