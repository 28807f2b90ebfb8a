// Stand-in for Infragistics.Win.UltraWinToolbars.BeforeToolDropdownEventArgs: the popup tool about to drop down; a cancel keeps it closed.
namespace Infragistics.Win.UltraWinToolbars
{
    public class BeforeToolDropdownEventArgs : System.ComponentModel.CancelEventArgs
    {
        public BeforeToolDropdownEventArgs(ToolBase tool)
        {
            Tool = tool;
        }

        public ToolBase Tool { get; }
    }
}
