// Stand-in for Infragistics.Win.UltraWinToolbars.BeforeToolDropdownEventArgs: raised before a popup menu tool drops
// down; a handler may cancel.
using System.ComponentModel;

namespace Infragistics.Win.UltraWinToolbars
{
    public class BeforeToolDropdownEventArgs : CancelEventArgs
    {
        public BeforeToolDropdownEventArgs(ToolBase tool)
        {
            Tool = tool;
        }

        public ToolBase Tool { get; private set; }
    }

    public delegate void BeforeToolDropdownEventHandler(object sender, BeforeToolDropdownEventArgs e);
}
