// Stand-in for Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs: the row that was double-clicked and the part
// of it (a cell unless said otherwise).
using System;

namespace Infragistics.Win.UltraWinGrid
{
    public class DoubleClickRowEventArgs : EventArgs
    {
        public DoubleClickRowEventArgs(UltraGridRow row)
            : this(row, RowArea.Cell)
        {
        }

        public DoubleClickRowEventArgs(UltraGridRow row, RowArea rowArea)
        {
            Row = row;
            RowArea = rowArea;
        }

        public UltraGridRow Row { get; }

        public RowArea RowArea { get; }
    }

    public delegate void DoubleClickRowEventHandler(object sender, DoubleClickRowEventArgs e);
}
