// Stand-in for Infragistics.Win.UltraWinDataSource.RowEndEditEventArgs: the row whose edit ended.
using System;

namespace Infragistics.Win.UltraWinDataSource
{
    public class RowEndEditEventArgs : EventArgs
    {
        public RowEndEditEventArgs(object row)
        {
            Row = row;
        }

        public object Row { get; }
    }
}
