// Stand-in for Infragistics.Win.ValueListItemsCollection: the items of a ValueList.
using System.Collections;
using System.Collections.Generic;
using System.Linq;

namespace Infragistics.Win
{
    public class ValueListItemsCollection : IEnumerable<ValueListItem>
    {
        private readonly List<ValueListItem> items = new List<ValueListItem>();

        internal ValueListItemsCollection(ValueList valueList)
        {
            ValueList = valueList;
        }

        public ValueList ValueList { get; }

        public int Count
        {
            get { return items.Count; }
        }

        public ValueListItem this[int index]
        {
            get { return items[index]; }
        }

        /// <summary>Adds the item itself (not an item whose value is the item).</summary>
        public int Add(ValueListItem item)
        {
            AddRange(new[] { item });
            return items.Count - 1;
        }

        public ValueListItem Add(object dataValue)
        {
            return Add(dataValue, null);
        }

        public ValueListItem Add(object dataValue, string displayText)
        {
            var item = new ValueListItem(dataValue, displayText);
            AddRange(new[] { item });
            return item;
        }

        public void AddRange(ValueListItem[] newItems)
        {
            foreach (ValueListItem item in newItems)
            {
                item.Owner = ValueList;
                items.Add(item);
            }

            ValueList.OnItemChanged();
        }

        public void Remove(ValueListItem item)
        {
            items.Remove(item);
            ValueList.OnItemChanged();
        }

        public void Clear()
        {
            foreach (ValueListItem item in items)
            {
                item.Owner = null;
            }

            items.Clear();
            ValueList.OnItemChanged();
        }

        public ValueListItemEnumerator GetEnumerator()
        {
            return new ValueListItemEnumerator(items);
        }

        IEnumerator<ValueListItem> IEnumerable<ValueListItem>.GetEnumerator()
        {
            return GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }

        internal void Reorder(IEnumerable<ValueListItem> order)
        {
            List<ValueListItem> sorted = order.ToList();
            items.Clear();
            items.AddRange(sorted);
        }

        /// <summary>Inserts an entry at a place.</summary>
        public ValueListItem Insert(int index, object dataValue, string displayText)
        {
            var item = new ValueListItem(dataValue, displayText) { Owner = ValueList };
            items.Insert(index, item);
            ValueList.OnItemChanged();
            return item;
        }

        /// <summary>The position of an entry in the list, -1 for none.</summary>
        public int IndexOf(ValueListItem item)
        {
            for (int i = 0; i < Count; i++)
            {
                if (ReferenceEquals(this[i], item))
                {
                    return i;
                }
            }

            return -1;
        }

        public void RemoveAt(int index)
        {
            Remove(items[index]);
        }

        /// <summary>Inserts the item itself at a place.</summary>
        public ValueListItem Insert(int index, ValueListItem item)
        {
            item.Owner = ValueList;
            items.Insert(index, item);
            ValueList.OnItemChanged();
            return item;
        }
    }
}
