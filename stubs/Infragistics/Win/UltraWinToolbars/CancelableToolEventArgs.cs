// Stand-in for Infragistics.Win.UltraWinToolbars.CancelableToolEventArgs: the tool about to be acted on; a cancel stops the action.
namespace Infragistics.Win.UltraWinToolbars
{
    public class CancelableToolEventArgs : System.ComponentModel.CancelEventArgs
    {
        public CancelableToolEventArgs(ToolBase tool)
        {
            Tool = tool;
        }

        public ToolBase Tool { get; }
    }
}
