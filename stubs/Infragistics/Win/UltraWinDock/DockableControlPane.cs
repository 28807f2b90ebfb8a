// Stand-in for Infragistics.Win.UltraWinDock.DockableControlPane: a pane that shows one control in a dockable
// window; Close (or Closed) hides the window, Show brings it back; Dock docks the window's docking area at a side.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinDock
{
    public class DockableControlPane : DockablePaneBase
    {
        public DockableControlPane(Guid id, Guid floatingParentId, Control control)
        {
            Control = control;
        }

        /// <summary>A designer's pane: its id, floating parent, index there, docked parent and index there.</summary>
        public DockableControlPane(Guid id, Guid floatingParentId, int floatingIndex, Guid dockedParentId, int dockedIndex)
        {
        }

        public Control Control { get; set; }

        public bool Closed
        {
            get { return closed; }
            set
            {
                closed = value;
                Window.Visible = !value;
            }
        }

        private bool closed;

        public Size FlyoutSize { get; set; }

        public Rectangle OriginalControlBounds { get; set; }

        /// <summary>A pinned pane stays shown in its dock area; an unpinned one would slide in from its side. Kept as
        /// set: the panes here stay docked.</summary>
        public bool Pinned { get; private set; } = true;

        public void Pin()
        {
            Pinned = true;
        }

        public void Unpin()
        {
            Pinned = false;
        }

        public void Close()
        {
            Closed = true;
        }

        public void Show()
        {
            Closed = false;
        }

        public override void Dock(DockedSide side)
        {
            Control area = Control;
            while (area != null && !(area is WindowDockingArea)) area = area.Parent;
            if (area == null) return;
            area.Dock = side == DockedSide.Left ? DockStyle.Left : side == DockedSide.Right ? DockStyle.Right : side == DockedSide.Top ? DockStyle.Top : DockStyle.Bottom;
            if (DockAreaPane != null) DockAreaPane.DockedLocation = (DockedLocation)((int)side + 1);
            (area as WindowDockingArea)?.Owner?.OnAfterDockChange(this);
        }

        public override bool IsVisible
        {
            get { return !Closed; }
        }

        /// <summary>The dockable window that holds the control (the control itself when it stands alone).</summary>
        private Control Window
        {
            get { return Control.Parent is DockableWindow ? Control.Parent : Control; }
        }
    }
}
