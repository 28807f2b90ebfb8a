// Stand-in for Infragistics.Win.UltraWinGrid.InitializeRowEventArgs: a row that was made for an item of the data source or refreshed, for the caller to fill its cells.
using System;

namespace Infragistics.Win.UltraWinGrid
{
    public class InitializeRowEventArgs : EventArgs
    {
        public InitializeRowEventArgs(UltraGridRow row)
        {
            Row = row;
        }

        public UltraGridRow Row { get; }
    }
}
