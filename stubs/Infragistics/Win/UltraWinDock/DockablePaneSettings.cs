// Stand-in for Infragistics.Win.UltraWinDock.DockablePaneSettings: what the user may do with a pane (close, dock,
// drag, float, pin, resize); kept as set: the panes here stay where their docking area shows them.

namespace Infragistics.Win.UltraWinDock
{
    public class DockablePaneSettings
    {
        public DefaultableBoolean AllowClose { get; set; }

        public DefaultableBoolean AllowDockAsTab { get; set; }

        public DefaultableBoolean AllowDockBottom { get; set; }

        public DefaultableBoolean AllowDockLeft { get; set; }

        public DefaultableBoolean AllowDockRight { get; set; }

        public DefaultableBoolean AllowDockTop { get; set; }

        public DefaultableBoolean AllowDragging { get; set; }

        public DefaultableBoolean AllowFloating { get; set; }

        public DefaultableBoolean AllowMaximize { get; set; }

        public DefaultableBoolean AllowMinimize { get; set; }

        public DefaultableBoolean AllowPin { get; set; }

        public DefaultableBoolean AllowResize { get; set; }

        public PaneDoubleClickAction DoubleClickAction { get; set; }

        public DefaultableBoolean ShowCaption { get; set; }
    }
}
