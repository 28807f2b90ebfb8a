// Stand-in for Infragistics.Win.UltraWinGrid.RowsCollection: the rows of a grid, one per item of the
// bound list, in the list's order. Refresh re-reads the list: rows of items still there are kept,
// items added get new rows, rows of items removed go.
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinGrid
{
    public class RowsCollection : IEnumerable<UltraGridRow>
    {
        private readonly UltraGrid grid;
        private List<UltraGridRow> rows = new List<UltraGridRow>();

        internal RowsCollection(UltraGrid grid)
        {
            this.grid = grid;
        }

        public int Count
        {
            get { return rows.Count; }
        }

        public UltraGridRow this[int index]
        {
            get { return rows[index]; }
        }

        /// <summary>Moves a row to another place in the grid (its item stays where it is in the list).</summary>
        public void Move(UltraGridRow row, int index)
        {
            rows.Remove(row);
            rows.Insert(index, row);
            for (int i = 0; i < rows.Count; i++)
            {
                rows[i].Index = i;
            }

            grid.RefreshView();
        }

        public void Refresh(RefreshRow action)
        {
            grid.RefreshRows();
        }

        /// <summary>Matches the rows to the list's items and raises InitializeRow for each row.</summary>
        internal void Sync(IList items)
        {
            var kept = new Dictionary<object, UltraGridRow>(ReferenceComparer.Instance);
            foreach (UltraGridRow row in rows)
            {
                if (row.ListObject != null && !kept.ContainsKey(row.ListObject))
                {
                    kept.Add(row.ListObject, row);
                }

                row.Index = -1;
            }

            var synced = new List<UltraGridRow>(items.Count);
            foreach (object item in items)
            {
                UltraGridRow row;
                if (item == null || !kept.TryGetValue(item, out row) || row.Index >= 0)
                {
                    row = new UltraGridRow(grid, item);
                }

                row.Index = synced.Count;
                synced.Add(row);
            }

            foreach (UltraGridRow row in rows)
            {
                if (row.Index < 0)
                {
                    row.IsSelected = false;
                }
            }

            rows = synced;
            foreach (UltraGridRow row in rows)
            {
                grid.FireInitializeRow(row);
            }
        }

        public RowEnumerator GetEnumerator()
        {
            return new RowEnumerator(rows);
        }

        IEnumerator<UltraGridRow> IEnumerable<UltraGridRow>.GetEnumerator()
        {
            return GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }
}
