// Stand-in for Infragistics.Win.UltraWinDataSource.UltraDataRow: a row of a data source's band (a row of the band's
// table); its cells are read and written by column index or key.
using System.Data;

namespace Infragistics.Win.UltraWinDataSource
{
    public class UltraDataRow
    {
        private readonly DataRow row;

        internal UltraDataRow(DataRow row)
        {
            this.row = row;
        }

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
    }
}
