// Stand-in for Infragistics.Win.UltraWinToolbars.ToolClickEventArgs: the tool that was clicked.
using System;

namespace Infragistics.Win.UltraWinToolbars
{
    public class ToolClickEventArgs : ToolEventArgs
    {
        public ToolClickEventArgs(ToolBase tool) : base(tool)
        {
        }
    }
}
