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
        /// <summary>Kept as set.</summary>
        public bool AllowMoving { get; set; }

        /// <summary>Kept as set.</summary>
        public bool AllowSizing { get; set; }

        /// <summary>Kept as set.</summary>
        public bool AllowSorting { get; set; }

        /// <summary>Kept as set.</summary>
        public System.Type DataType { get; set; }
    }
}
