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

        /// <summary>Adds a row whose cells are empty.</summary>
        public UltraDataRow Add()
        {
            return new UltraDataRow(table.Rows.Add());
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
        /// <summary>Removes a row.</summary>
        public void Remove(UltraDataRow row)
        {
            table.Rows.Remove(row.DataRow);
        }

        /// <summary>Removes the row at a place.</summary>
        public void RemoveAt(int index)
        {
            table.Rows.RemoveAt(index);
        }

        /// <summary>Inserts a new row with these cell values at a place.</summary>
        public UltraDataRow Insert(int index, object[] cellValues)
        {
            DataRow inserted = table.NewRow();
            inserted.ItemArray = cellValues;
            table.Rows.InsertAt(inserted, index);
            return new UltraDataRow(inserted);
        }

        /// <summary>Inserts a row (one that was removed) at a place, with its cell values.</summary>
        public void Insert(int index, UltraDataRow row)
        {
            object[] values = row.Values;
            DataRow inserted = table.NewRow();
            inserted.ItemArray = values;
            table.Rows.InsertAt(inserted, index);
            row.DataRow = inserted;
        }
    }
}
