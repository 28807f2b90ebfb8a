// Stand-in for Infragistics.Windows.Controls.ToolWindow: the window that holds floating panes, with its place on the
// screen.
using System.Windows.Controls;

namespace Infragistics.Windows.Controls
{
    public class ToolWindow : ContentControl
    {
        public double Left { get; set; }

        public double Top { get; set; }
    }
}
