// Stand-in for Infragistics.Win.UltraWinGrid.SelectedColsCollection: the headers of the selected columns
// of a grid, in the order they were selected. The grid selects whole rows only, so only AddRange adds
// to it.
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinGrid
{
    public class SelectedColsCollection : IEnumerable<ColumnHeader>
    {
        private readonly List<ColumnHeader> headers = new List<ColumnHeader>();

        public int Count
        {
            get { return headers.Count; }
        }

        public ColumnHeader this[int index]
        {
            get { return headers[index]; }
        }

        public void AddRange(ColumnHeader[] columns)
        {
            headers.AddRange(columns);
        }

        public void Clear()
        {
            headers.Clear();
        }

        public IEnumerator<ColumnHeader> GetEnumerator()
        {
            return headers.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }
}
