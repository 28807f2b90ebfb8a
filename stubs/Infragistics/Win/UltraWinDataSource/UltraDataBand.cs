// Stand-in for Infragistics.Win.UltraWinDataSource.UltraDataBand: the root band of a data source, its
// columns kept as the columns of a DataTable whose rows are the data source's rows.
using System.Data;

namespace Infragistics.Win.UltraWinDataSource
{
    public class UltraDataBand
    {
        internal UltraDataBand()
        {
            Table = new DataTable("Band 0");
            Columns = new UltraDataColumnsCollection(Table);
        }

        internal DataTable Table { get; }

        public UltraDataColumnsCollection Columns { get; }
    }
}
