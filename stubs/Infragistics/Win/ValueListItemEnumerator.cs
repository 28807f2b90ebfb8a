// Stand-in for Infragistics.Win.ValueListItemEnumerator: walks the items of a ValueList.
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win
{
    public class ValueListItemEnumerator : IEnumerator<ValueListItem>
    {
        private readonly List<ValueListItem> items;
        private int position = -1;

        internal ValueListItemEnumerator(List<ValueListItem> items)
        {
            this.items = new List<ValueListItem>(items);
        }

        public ValueListItem Current
        {
            get { return items[position]; }
        }

        object IEnumerator.Current
        {
            get { return Current; }
        }

        public bool MoveNext()
        {
            return ++position < items.Count;
        }

        public void Reset()
        {
            position = -1;
        }

        public void Dispose()
        {
        }
    }
}
