// Stand-in for Infragistics.Win.UltraWinListView.UltraListViewMainColumn: the column of the items'
// own texts, by which the list sorts; the details view shows it as the list's first column, with its text as header
// (none until one is set: WinForms would name an unnamed header "ColumnHeader").
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinListView
{
    public class UltraListViewMainColumn
    {
        private readonly UltraListView listView;

        internal UltraListViewMainColumn(UltraListView listView)
        {
            this.listView = listView;
            listView.Columns.Add(header);
        }

        private readonly ColumnHeader header = new ColumnHeader { Width = 200, Text = "" };

        public string Text
        {
            get { return header.Text; }
            set { header.Text = value; }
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
