// Stand-in for Infragistics.Win.UltraWinDataSource.UltraDataRowsCollection: the rows of a data source's band,
// kept as the rows of the band's DataTable; a row is added from its cell values in column order.
using System.Data;

namespace Infragistics.Win.UltraWinDataSource
{
    public class UltraDataRowsCollection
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

        public void Add(object[] cellValues)
        {
            table.Rows.Add(cellValues);
        }
    }
}
