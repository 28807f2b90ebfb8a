// Stand-in for Infragistics.Win.UltraWinToolbars.BeforeShortcutKeyProcessedEventArgs: the tool whose shortcut
// key was pressed; a handler that sets Cancel keeps the tool from being clicked.
using System.ComponentModel;

namespace Infragistics.Win.UltraWinToolbars
{
    public class BeforeShortcutKeyProcessedEventArgs : CancelEventArgs
    {
        public BeforeShortcutKeyProcessedEventArgs(ToolBase tool)
        {
            Tool = tool;
        }

        public ToolBase Tool { get; }
    }

    public delegate void BeforeShortcutKeyProcessedEventHandler(object sender, BeforeShortcutKeyProcessedEventArgs e);
}
