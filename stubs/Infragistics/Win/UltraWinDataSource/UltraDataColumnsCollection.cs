// Stand-in for Infragistics.Win.UltraWinDataSource.UltraDataColumnsCollection: the columns of a data
// source's band; each added column becomes a column of the band's table.
using System.Collections;
using System.Collections.Generic;
using System.Data;

namespace Infragistics.Win.UltraWinDataSource
{
    public class UltraDataColumnsCollection : IEnumerable<UltraDataColumn>
    {
        private readonly List<UltraDataColumn> columns = new List<UltraDataColumn>();
        private readonly DataTable table;

        internal UltraDataColumnsCollection(DataTable table)
        {
            this.table = table;
        }

        public int Count
        {
            get { return columns.Count; }
        }

        public UltraDataColumn this[int index]
        {
            get { return columns[index]; }
        }

        public UltraDataColumn Add(string key)
        {
            var column = new UltraDataColumn(key);
            AddRange(new object[] { column });
            return column;
        }

        public void AddRange(object[] newColumns)
        {
            foreach (UltraDataColumn column in newColumns)
            {
                columns.Add(column);
                table.Columns.Add(column.Key, column.DataType);
                column.Table = table;
                if (column.DefaultValue != null) column.DefaultValue = column.DefaultValue;
            }
        }

        public IEnumerator<UltraDataColumn> GetEnumerator()
        {
            return columns.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }
}
