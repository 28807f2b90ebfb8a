// Stand-in for Infragistics.Win.UltraWinGrid.CancelableCellEventArgs: the cell about to be acted on; a
// handler that sets Cancel stops the action.
using System.ComponentModel;

namespace Infragistics.Win.UltraWinGrid
{
    public class CancelableCellEventArgs : CancelEventArgs
    {
        public CancelableCellEventArgs(UltraGridCell cell)
        {
            Cell = cell;
        }

        public UltraGridCell Cell { get; }
    }
}
