// Stand-in for Infragistics.Win.UltraWinListView.UltraListViewItemsCollection: the items of an
// UltraListView, by index or by key (an unknown key throws).
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinListView
{
    public class UltraListViewItemsCollection : IEnumerable<UltraListViewItem>
    {
        private readonly UltraListView listView;

        internal UltraListViewItemsCollection(UltraListView listView)
        {
            this.listView = listView;
        }

        public int Count
        {
            get { return listView.BaseItems.Count; }
        }

        public UltraListViewItem this[int index]
        {
            get { return (UltraListViewItem)listView.BaseItems[index]; }
        }

        public UltraListViewItem this[string key]
        {
            get
            {
                var item = (UltraListViewItem)listView.BaseItems[key];
                if (item == null)
                {
                    throw new KeyNotFoundException("No item has the key '" + key + "'.");
                }

                return item;
            }
        }

        public bool Exists(string key)
        {
            return listView.BaseItems.ContainsKey(key);
        }

        public UltraListViewItem Add(string key, object value)
        {
            var item = new UltraListViewItem(value, null, null) { Key = key };
            AddRange(new[] { item });
            return item;
        }

        public void AddRange(UltraListViewItem[] items)
        {
            listView.BaseItems.AddRange(items);
            foreach (UltraListViewItem item in items)
            {
                listView.ShowImage(item);
            }
        }

        public void Insert(int index, UltraListViewItem item)
        {
            listView.BaseItems.Insert(index, item);
            listView.ShowImage(item);
        }

        public void Clear()
        {
            listView.BaseItems.Clear();
        }

        public IEnumerator<UltraListViewItem> GetEnumerator()
        {
            foreach (UltraListViewItem item in listView.BaseItems)
            {
                yield return item;
            }
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }
}
