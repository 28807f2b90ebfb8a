// Stand-in for Infragistics.Win.UltraWinGrid.RowEventArgs: the row that an event is about.
using System;

namespace Infragistics.Win.UltraWinGrid
{
    public class RowEventArgs : EventArgs
    {
        public RowEventArgs(UltraGridRow row)
        {
            Row = row;
        }

        public UltraGridRow Row { get; }
    }
}
