// Stand-in for Infragistics.Win.UltraWinGrid.RowEnumerator: walks the rows of a rows collection.
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinGrid
{
    public class RowEnumerator : IEnumerator<UltraGridRow>
    {
        private readonly IEnumerator<UltraGridRow> rows;

        internal RowEnumerator(IEnumerable<UltraGridRow> rows)
        {
            this.rows = rows.GetEnumerator();
        }

        public UltraGridRow Current
        {
            get { return rows.Current; }
        }

        object IEnumerator.Current
        {
            get { return rows.Current; }
        }

        public bool MoveNext()
        {
            return rows.MoveNext();
        }

        public void Reset()
        {
            rows.Reset();
        }

        public void Dispose()
        {
            rows.Dispose();
        }
    }
}
