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

        /// <summary>The value of the column's cells in a new row (the table column's default value).</summary>
        public object DefaultValue
        {
            get { return Table?.Columns[Key].DefaultValue ?? defaultValue; }
            set
            {
                defaultValue = value;
                if (Table != null) Table.Columns[Key].DefaultValue = value;
            }
        }

        private object defaultValue;

        /// <summary>Kept as set: whether the column's cells may be edited.</summary>
        public DefaultableBoolean ReadOnly { get; set; }

        /// <summary>The table of the band that holds the column, or null.</summary>
        internal System.Data.DataTable Table { get; set; }
    }
}
