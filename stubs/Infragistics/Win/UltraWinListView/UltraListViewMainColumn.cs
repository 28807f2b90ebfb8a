// Stand-in for Infragistics.Win.UltraWinListView.UltraListViewMainColumn: the column of the items'
// own texts, by which the list sorts.
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinListView
{
    public class UltraListViewMainColumn
    {
        private readonly UltraListView listView;

        internal UltraListViewMainColumn(UltraListView listView)
        {
            this.listView = listView;
        }

        public Sorting Sorting
        {
            get { return listView.Sorting == SortOrder.Ascending ? Sorting.Ascending : Sorting.None; }
            set { listView.Sorting = value == Sorting.Ascending ? SortOrder.Ascending : SortOrder.None; }
        }
    }
}
