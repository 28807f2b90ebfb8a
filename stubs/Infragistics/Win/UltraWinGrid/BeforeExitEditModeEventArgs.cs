// Stand-in for Infragistics.Win.UltraWinGrid.BeforeExitEditModeEventArgs: a cell is about to leave
// edit mode, either keeping the edit or (CancellingEditOperation, on Escape) dropping it; setting
// Cancel keeps the cell in edit mode.
using System.ComponentModel;

namespace Infragistics.Win.UltraWinGrid
{
    public class BeforeExitEditModeEventArgs : CancelEventArgs
    {
        public BeforeExitEditModeEventArgs(bool cancellingEditOperation)
        {
            CancellingEditOperation = cancellingEditOperation;
        }

        public bool CancellingEditOperation { get; }
    }
}
