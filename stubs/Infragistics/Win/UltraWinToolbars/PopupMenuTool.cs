// Stand-in for Infragistics.Win.UltraWinToolbars.PopupMenuTool: a tool that opens a menu of tools.

namespace Infragistics.Win.UltraWinToolbars
{
    public class PopupMenuTool : ToolBase
    {
        public PopupMenuTool(string key) : base(key)
        {
            Tools = new ToolsCollection();
        }

        public ToolsCollection Tools { get; }
    }
}
