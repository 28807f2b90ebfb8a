// Stand-in for Infragistics.Win.UltraWinGrid.BeforeRowsDeletedEventArgs: rows are about to be deleted; setting
// Cancel keeps them, DisplayPromptMsg says whether the grid asks first (this grid never asks).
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
