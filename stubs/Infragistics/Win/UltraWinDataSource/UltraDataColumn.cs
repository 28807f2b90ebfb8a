// Stand-in for Infragistics.Win.UltraWinDataSource.UltraDataColumn: a column of a data source's band,
// known by its key; its values are text unless DataType says otherwise.
using System;

namespace Infragistics.Win.UltraWinDataSource
{
    public class UltraDataColumn
    {
        public UltraDataColumn(string key)
        {
            Key = key;
        }

        public string Key { get; }

        public Type DataType { get; set; } = typeof(string);
    }
}
