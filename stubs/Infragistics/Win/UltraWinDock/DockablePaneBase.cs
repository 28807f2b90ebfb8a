// Stand-in for Infragistics.Win.UltraWinDock.DockablePaneBase: a pane of a dock area, with its caption (Text),
// settings and size, kept as set; DockAreaPane is the dock area that holds it.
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

        /// <summary>Docks the pane at a side of its host control.</summary>
        public abstract void Dock(DockedSide side);
    }
}
