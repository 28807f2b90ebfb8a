// Stand-in for Infragistics.Win.UltraWinGrid.SelectedRowsCollection: the selected rows of a grid, in
// the order in which they were selected (Sort puts them in row order); Clear unselects them all.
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

        /// <summary>Puts the selected rows in row order.</summary>
        public void Sort()
        {
            foreach (UltraGridRow row in this.OrderBy(row => row.Index).ToList())
            {
                row.IsSelected = false;
                row.IsSelected = true;
            }
        }

        public void Clear()
        {
            grid.SelectRow(null, false);
        }

        public IEnumerator<UltraGridRow> GetEnumerator()
        {
            return grid.Rows.Where(row => row.Selected).OrderBy(row => row.SelectedAt).GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }
}
