// Stand-in for Infragistics.Win.UltraWinDataSource.UltraDataRowsCollection: the rows of a data source's band, the
// rows of the band's table in order; Add appends a row of cell values.
using System.Collections;
using System.Collections.Generic;
using System.Data;

namespace Infragistics.Win.UltraWinDataSource
{
    public class UltraDataRowsCollection : IEnumerable<UltraDataRow>
    {
        private readonly DataTable table;

        internal UltraDataRowsCollection(DataTable table)
        {
            this.table = table;
        }

        public int Count
        {
            get { return table.Rows.Count; }
        }

        public UltraDataRow this[int index]
        {
            get { return new UltraDataRow(table.Rows[index]); }
        }

        public UltraDataRow Add(object[] cellValues)
        {
            return new UltraDataRow(table.Rows.Add(cellValues));
        }

        public void Clear()
        {
            table.Rows.Clear();
        }

        public IEnumerator<UltraDataRow> GetEnumerator()
        {
            foreach (DataRow row in table.Rows) yield return new UltraDataRow(row);
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }
}
