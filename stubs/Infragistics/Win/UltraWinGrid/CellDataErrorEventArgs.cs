// Stand-in for Infragistics.Win.UltraWinGrid.CellDataErrorEventArgs: text typed into a cell that its
// column's type does not take. The handler says whether the grid shows its error message, puts the
// cell's value back and keeps the cell in edit mode.
using System;

namespace Infragistics.Win.UltraWinGrid
{
    public class CellDataErrorEventArgs : EventArgs
    {
        public bool RaiseErrorEvent { get; set; } = true;

        public bool RestoreOriginalValue { get; set; }

        public bool StayInEditMode { get; set; }
    }
}
