// Stand-in for Infragistics.Win.UltraWinToolbars.ToolClickEventArgs: the tool that was clicked.
using System;

namespace Infragistics.Win.UltraWinToolbars
{
    public class ToolClickEventArgs : ToolEventArgs
    {
        public ToolClickEventArgs(ToolBase tool) : base(tool)
        {
        }

        /// <summary>A click on a tool; the list item clicked (of a list tool) is not kept.</summary>
        public ToolClickEventArgs(ToolBase tool, object listToolItem) : base(tool)
        {
        }
    }
}
