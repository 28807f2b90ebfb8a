// Stand-in for Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs: the kind of grid item (row,
// column header or cell) whose selection changed.
using System;

namespace Infragistics.Win.UltraWinGrid
{
    public class AfterSelectChangeEventArgs : EventArgs
    {
        public AfterSelectChangeEventArgs(Type type)
        {
            Type = type;
        }

        public Type Type { get; }
    }
}
