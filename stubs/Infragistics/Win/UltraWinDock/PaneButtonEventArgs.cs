// Stand-in for Infragistics.Win.UltraWinDock.PaneButtonEventArgs: the pane and the caption button clicked on it.
namespace Infragistics.Win.UltraWinDock
{
    public class PaneButtonEventArgs : PaneEventArgs
    {
        public PaneButtonEventArgs(DockablePaneBase pane, PaneButton button) : base(pane)
        {
            Button = button;
        }

        public PaneButton Button { get; private set; }
    }

    public delegate void PaneButtonEventHandler(object sender, PaneButtonEventArgs e);
}
