// Stand-in for Infragistics.Windows.DockManager.SplitPane: the panes of the dock manager that lie side by side, each
// its child.
using System.Windows.Controls;

namespace Infragistics.Windows.DockManager
{
    public class SplitPane : StackPanel
    {
    }
}
