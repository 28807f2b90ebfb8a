// Stand-in for Infragistics.Win.UltraWinTree.CellValueChangedEventArgs: the cell that the user changed and
// its new value.
using System;

namespace Infragistics.Win.UltraWinTree
{
    public class CellValueChangedEventArgs : EventArgs
    {
        public CellValueChangedEventArgs(UltraTreeNodeCell cell, object currentValue)
        {
            Cell = cell;
            CurrentValue = currentValue;
        }

        public UltraTreeNodeCell Cell { get; }

        public UltraTreeNodeColumn Column
        {
            get { return Cell.Column; }
        }

        public UltraTreeNode Node
        {
            get { return Cell.Node; }
        }

        public object CurrentValue { get; }
    }

    public delegate void CellValueChangedEventHandler(object sender, CellValueChangedEventArgs e);
}
