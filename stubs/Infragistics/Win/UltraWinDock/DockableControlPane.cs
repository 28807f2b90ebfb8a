// Stand-in for Infragistics.Win.UltraWinDock.DockableControlPane: a pane that shows one control in a dockable
// window; Close hides the window, Show brings it back.
using System;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinDock
{
    public class DockableControlPane
    {
        public DockableControlPane(Guid id, Guid floatingParentId, Control control)
        {
            Control = control;
        }

        public Control Control { get; private set; }

        public bool Closed { get; private set; }

        public void Close()
        {
            Closed = true;
            Window.Visible = false;
        }

        public void Show()
        {
            Closed = false;
            Window.Visible = true;
        }

        /// <summary>The dockable window that holds the control (the control itself when it stands alone).</summary>
        private Control Window
        {
            get { return Control.Parent is DockableWindow ? Control.Parent : Control; }
        }
    }
}
