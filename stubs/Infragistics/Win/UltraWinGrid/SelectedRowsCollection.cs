// Stand-in for Infragistics.Win.UltraWinGrid.SelectedRowsCollection: the selected rows of a grid, in
// row order; Clear unselects them all.
using System.Collections;
using System.Collections.Generic;
using System.Linq;

namespace Infragistics.Win.UltraWinGrid
{
    public class SelectedRowsCollection : IEnumerable<UltraGridRow>
    {
        private readonly UltraGrid grid;

        internal SelectedRowsCollection(UltraGrid grid)
        {
            this.grid = grid;
        }

        public int Count
        {
            get { return Enumerable.Count(this); }
        }

        public UltraGridRow this[int index]
        {
            get { return this.ElementAt(index); }
        }

        /// <summary>The rows are kept in row order already.</summary>
        public void Sort()
        {
        }

        public void Clear()
        {
            grid.SelectRow(null, false);
        }

        public IEnumerator<UltraGridRow> GetEnumerator()
        {
            return grid.Rows.Where(row => row.Selected).GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }
}
