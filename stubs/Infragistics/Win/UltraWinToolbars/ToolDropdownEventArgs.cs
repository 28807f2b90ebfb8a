// Stand-in for Infragistics.Win.UltraWinToolbars.ToolDropdownEventArgs: the popup tool whose menu dropped down or closed.
namespace Infragistics.Win.UltraWinToolbars
{
    public class ToolDropdownEventArgs : System.EventArgs
    {
        public ToolDropdownEventArgs(ToolBase tool)
        {
            Tool = tool;
        }

        public ToolBase Tool { get; }
    }
}
