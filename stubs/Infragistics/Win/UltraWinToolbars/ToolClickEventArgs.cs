// Stand-in for Infragistics.Win.UltraWinToolbars.ToolClickEventArgs: the tool that was clicked.
using System;

namespace Infragistics.Win.UltraWinToolbars
{
    public class ToolClickEventArgs : EventArgs
    {
        public ToolClickEventArgs(ToolBase tool)
        {
            Tool = tool;
        }

        public ToolBase Tool { get; }
    }
}
