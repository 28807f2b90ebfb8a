/*
 * Orders ListView rows by the text of one column, ascending or descending according to the owning
 * list's Sorting setting; the parameterless constructor uses column 0.
 */
namespace CysaBex
{
    using System;
    using System.Collections;
    using System.Windows.Forms;

    public class ListViewItemComparer : IComparer
    {
        private int intCol;

        public ListViewItemComparer(int column)
        {
            intCol = column;
        } 

        public ListViewItemComparer()
        {
            intCol = 0;
        }

        public virtual int Compare(object x, object y)
        {
            // Any Sorting value other than Ascending, including None, falls through to the swapped
            // comparison below, giving descending order.
            if ((x as ListViewItem).ListView.Sorting == SortOrder.Ascending)
                return String.Compare((x as ListViewItem).SubItems[intCol].Text, (y as ListViewItem).SubItems[intCol].Text);

            return String.Compare((y as ListViewItem).SubItems[intCol].Text, (x as ListViewItem).SubItems[intCol].Text);
        }
    }
}
