// Stand-in for Infragistics.Win.UltraWinGrid.BeforeRowsDeletedEventArgs: the rows about to be deleted; a cancel
// keeps them, DisplayPromptMsg asks the user first.
using System.ComponentModel;

namespace Infragistics.Win.UltraWinGrid
{
    public class BeforeRowsDeletedEventArgs : CancelEventArgs
    {
        public BeforeRowsDeletedEventArgs(UltraGridRow[] rows, bool displayPromptMsg)
        {
            Rows = rows;
            DisplayPromptMsg = displayPromptMsg;
        }

        public UltraGridRow[] Rows { get; }

        public bool DisplayPromptMsg { get; set; }
    }
}
