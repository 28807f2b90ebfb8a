// Stand-in for Infragistics.Win.UltraWinTree.BeforeSortChangeEventArgs: the columns a header click would sort
// by; a handler may cancel.
using System.ComponentModel;

namespace Infragistics.Win.UltraWinTree
{
    public class BeforeSortChangeEventArgs : CancelEventArgs
    {
        public BeforeSortChangeEventArgs(UltraTreeNodeColumn[] sortedColumns)
        {
            SortedColumns = sortedColumns;
        }

        public UltraTreeNodeColumn[] SortedColumns { get; }
    }

    public delegate void BeforeSortChangeEventHandler(object sender, BeforeSortChangeEventArgs e);
}
