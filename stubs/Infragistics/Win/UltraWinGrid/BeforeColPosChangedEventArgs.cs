// Stand-in for Infragistics.Win.UltraWinGrid.BeforeColPosChangedEventArgs and its handler: the headers of the
// columns about to be moved, already at their new positions; a cancel keeps the columns where they were.
using System.ComponentModel;

namespace Infragistics.Win.UltraWinGrid
{
    public class BeforeColPosChangedEventArgs : CancelEventArgs
    {
        public BeforeColPosChangedEventArgs(ColumnHeader[] columnHeaders)
        {
            ColumnHeaders = columnHeaders;
        }

        public ColumnHeader[] ColumnHeaders { get; }
    }

    public delegate void BeforeColPosChangedEventHandler(object sender, BeforeColPosChangedEventArgs e);
}
