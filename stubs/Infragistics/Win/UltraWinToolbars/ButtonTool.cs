// Stand-in for Infragistics.Win.UltraWinToolbars.ButtonTool: a tool that is clicked (a toolbar button
// or menu item); a click raises the toolbars manager's ToolClick.

namespace Infragistics.Win.UltraWinToolbars
{
    public class ButtonTool : ToolBase
    {
        public ButtonTool(string key) : base(key)
        {
        }
    }
}
