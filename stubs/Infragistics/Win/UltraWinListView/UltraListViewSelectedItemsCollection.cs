// Stand-in for Infragistics.Win.UltraWinListView.UltraListViewSelectedItemsCollection: the selected
// items of an UltraListView, in list order; adding an item selects it, Clear unselects all.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinListView
{
    public class UltraListViewSelectedItemsCollection
    {
        private readonly UltraListView listView;

        internal UltraListViewSelectedItemsCollection(UltraListView listView)
        {
            this.listView = listView;
        }

        public int Count
        {
            get { return Selected().Count(); }
        }

        public UltraListViewItem this[int index]
        {
            get { return Selected().ElementAt(index); }
        }

        private IEnumerable<UltraListViewItem> Selected()
        {
            return listView.Items.Where(item => item.Selected);
        }

        public void Add(UltraListViewItem item)
        {
            if (item == null)
            {
                throw new ArgumentNullException(nameof(item));
            }

            item.Selected = true;
        }

        public void Clear()
        {
            foreach (ListViewItem item in listView.BaseItems)
            {
                item.Selected = false;
            }
        }
    }
}
