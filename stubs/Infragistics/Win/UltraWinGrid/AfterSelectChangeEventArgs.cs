// Stand-in for Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs: the kind of grid item (rows) whose selection changed.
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
