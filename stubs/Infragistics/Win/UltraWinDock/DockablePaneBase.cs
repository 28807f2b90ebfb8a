// Stand-in for Infragistics.Win.UltraWinDock.DockablePaneBase: a pane of a dock area, with its caption (Text),
// settings and size, kept as set; DockAreaPane is the dock area that holds it; it shows unless closed and stays docked.
using System.Drawing;

namespace Infragistics.Win.UltraWinDock
{
    public abstract class DockablePaneBase
    {
        public string Text { get; set; } = string.Empty;

        /// <summary>The name under which the dock manager finds the pane (PaneFromKey).</summary>
        public string Key { get; set; } = string.Empty;

        public DockablePaneSettings Settings { get; } = new DockablePaneSettings();

        public Size Size { get; set; }

        public DockAreaPane DockAreaPane { get; internal set; }

        /// <summary>The pane that holds this one: its dock area.</summary>
        public DockablePaneBase Parent
        {
            get { return DockAreaPane; }
        }

        /// <summary>Docks the pane at a side of its host control.</summary>
        public abstract void Dock(DockedSide side);

        /// <summary>Closes the pane (a control pane hides its window) or shows it again.</summary>
        public void Close()
        {
            var pane = this as DockableControlPane;
            if (pane != null) pane.Closed = true;
        }

        public void Show()
        {
            var pane = this as DockableControlPane;
            if (pane != null) pane.Closed = false;
        }

        /// <summary>Whether the pane shows (it is not closed).</summary>
        public virtual bool IsVisible
        {
            get { return true; }
        }

        /// <summary>Panes here stay docked in their docking area (they do not float).</summary>
        public DockedState DockedState
        {
            get { return DockedState.Docked; }
        }
    }
}
