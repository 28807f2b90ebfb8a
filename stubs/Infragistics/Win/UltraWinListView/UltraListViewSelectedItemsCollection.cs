// Stand-in for Infragistics.Win.UltraWinListView.UltraListViewSelectedItemsCollection: the selected
// items of an UltraListView, in list order; adding an item selects it (clearing the others first if asked), Clear
// unselects all.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinListView
{
    public class UltraListViewSelectedItemsCollection : IEnumerable<UltraListViewItem>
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

        /// <summary>The first selected item, in list order.</summary>
        public UltraListViewItem First
        {
            get { return Selected().FirstOrDefault(); }
        }

        public IEnumerator<UltraListViewItem> GetEnumerator()
        {
            return Selected().ToList().GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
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

        public void Add(UltraListViewItem item, bool clearExistingSelection)
        {
            if (clearExistingSelection)
            {
                Clear();
            }

            Add(item);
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
