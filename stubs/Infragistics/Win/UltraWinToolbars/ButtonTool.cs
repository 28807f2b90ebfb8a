// Stand-in for Infragistics.Win.UltraWinToolbars.ButtonTool: a tool that is clicked (a toolbar button or a menu item).

namespace Infragistics.Win.UltraWinToolbars
{
    public class ButtonTool : ToolBase
    {
        public ButtonTool(string key) : base(key)
        {
        }
    }
}
