// Stand-in for Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs: the columns a header click would sort
// by; a handler may cancel.
using System.ComponentModel;

namespace Infragistics.Win.UltraWinGrid
{
    public class BeforeSortChangeEventArgs : CancelEventArgs
    {
        public BeforeSortChangeEventArgs(UltraGridColumn[] sortedColumns)
        {
            SortedColumns = sortedColumns;
        }

        public UltraGridColumn[] SortedColumns { get; }
    }

    public delegate void BeforeSortChangeEventHandler(object sender, BeforeSortChangeEventArgs e);
}
