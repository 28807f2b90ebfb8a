// Stand-in for Infragistics.Win.UltraWinDock.PaneEventArgs: the pane that an event of the dock manager is about.
using System;

namespace Infragistics.Win.UltraWinDock
{
    public class PaneEventArgs : EventArgs
    {
        public PaneEventArgs(DockablePaneBase pane)
        {
            Pane = pane;
        }

        public DockablePaneBase Pane { get; private set; }
    }

    public delegate void PaneEventHandler(object sender, PaneEventArgs e);
}
