// Stand-in for Infragistics.Win.UltraWinToolbars.ToolClickEventArgs: the tool that was clicked.
using System;

namespace Infragistics.Win.UltraWinToolbars
{
    public class ToolClickEventArgs : ToolEventArgs
    {
        public ToolClickEventArgs(ToolBase tool) : base(tool)
        {
        }

        /// <summary>A click on a tool, or on an item of a list tool (none here).</summary>
        public ToolClickEventArgs(ToolBase tool, object listToolItem) : base(tool)
        {
        }
    }
}
