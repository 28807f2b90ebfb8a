// Stand-in for Infragistics.Win.UltraWinDataSource.UltraDataRow: a row of a data source's band (a row of the band's
// table); its cells are read and written by column index or key.
using System.Data;

namespace Infragistics.Win.UltraWinDataSource
{
    public class UltraDataRow
    {
        private DataRow row;

        internal UltraDataRow(DataRow row)
        {
            this.row = row;
            Values = row.RowState == DataRowState.Detached || row.RowState == DataRowState.Deleted ? new object[0] : row.ItemArray;
        }

        /// <summary>The row of the band's table.</summary>
        internal DataRow DataRow
        {
            get { return row; }
            set { row = value; }
        }

        /// <summary>The cell values as they were when the row was taken, kept for moving it (remove, then insert).</summary>
        internal object[] Values { get; }

        public int Index
        {
            get { return row.Table.Rows.IndexOf(row); }
        }

        public object this[int column]
        {
            get { return row[column]; }
            set { row[column] = value; }
        }

        public object this[string column]
        {
            get { return row[column]; }
            set { row[column] = value; }
        }

        public object GetCellValue(int column)
        {
            return row[column];
        }

        /// <summary>Sets the value of a cell of the row.</summary>
        public void SetCellValue(int column, object value)
        {
            this[column] = value;
        }
    }
}
