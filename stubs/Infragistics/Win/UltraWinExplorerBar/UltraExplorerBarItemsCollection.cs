// Stand-in for Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItemsCollection: the items of a group, by index
// or key.
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinExplorerBar
{
    public class UltraExplorerBarItemsCollection : IEnumerable<UltraExplorerBarItem>
    {
        private readonly List<UltraExplorerBarItem> items = new List<UltraExplorerBarItem>();
        private readonly UltraExplorerBarGroup group;

        internal UltraExplorerBarItemsCollection(UltraExplorerBarGroup group)
        {
            this.group = group;
        }

        public int Count
        {
            get { return items.Count; }
        }

        public UltraExplorerBarItem this[int index]
        {
            get { return items[index]; }
        }

        /// <summary>The item of the key (also "Items.Item(key)" in VB), or null.</summary>
        public UltraExplorerBarItem this[string key]
        {
            // Unlike this stub, Infragistics throws on an unknown key.
            get { return items.Find(i => i.Key == key); }
        }

        public void AddRange(UltraExplorerBarItem[] newItems)
        {
            foreach (UltraExplorerBarItem item in newItems)
            {
                item.Group = group;
                // Infragistics rejects a duplicate key; here it is added and the key indexer finds
                // the first.
                items.Add(item);
            }

            group.Bar?.ShowGroups();
        }

        public IEnumerator<UltraExplorerBarItem> GetEnumerator()
        {
            return items.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }

        /// <summary>Adds an item with a key and caption and gives it.</summary>
        public UltraExplorerBarItem Add(string key, string text)
        {
            var item = new UltraExplorerBarItem(key) { Text = text };
            AddRange(new[] { item });
            return item;
        }

        public void Remove(UltraExplorerBarItem item)
        {
            items.Remove(item);
            group.Bar?.ShowGroups();
        }

        public void Clear()
        {
            items.Clear();
            group.Bar?.ShowGroups();
        }

        public int IndexOf(UltraExplorerBarItem item)
        {
            return items.IndexOf(item);
        }
    }
}
