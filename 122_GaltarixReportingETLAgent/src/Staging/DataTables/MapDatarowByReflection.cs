using System;
using System.Data;
using System.Reflection;
using Galtarix.Reporting.Integration.DTO;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables
{
    /// <summary>
    /// Maps any object onto a new row, using the column attribute on each property to choose the
    /// target column.
    /// </summary>
    class MapDatarowByReflection : IMapDataTask
    {
        /// <summary>
        /// The data object to map
        /// </summary>
        private object _o;

        public MapDatarowByReflection(object o)
        {
            _o = o;
        }

        public object GetObject()
        {
            return _o;
        }

        /// <summary>
        /// Map the simple properties of the data object to a new row of the Data Table.
        /// The column of each property is taken from its column attribute.
        /// Date values are clamped to the range the database accepts.
        /// </summary>
        /// <param name="table"></param>
        public DataRow MapDataRow(ref DataTable table)
        {
            DataRow row = table.NewRow();
            // The row is added to the table before its values are set, so a row is added even if a
            // later property throws.
            table.Rows.Add(row);
            PropertyInfo[] properties = _o.GetType().GetProperties();
            object[] attributes;
            ColumnAttributes column;
            foreach (PropertyInfo property in properties)
            {
                // Generic and array properties are skipped; every other public property must carry
                // a column attribute or attributes[0] throws.
                if (!property.PropertyType.IsGenericType && !property.PropertyType.IsArray)
                {
                    attributes = property.GetCustomAttributes(typeof(ColumnAttributes), false);
                    column = (ColumnAttributes)attributes[0];
                    row[column.ColumnName] = property.GetValue(_o, null);
                    if (column.DataType == typeof(DateTime))
                    {
                        // Dates are held between 1 Jan 1753 and 31 Dec 9999 23:59:59; for example,
                        // DateTime.MinValue is stored as 1 Jan 1753.
                        DateTime minDate = new DateTime(1753, 1, 1, 0, 0, 0);
                        DateTime maxDate = new DateTime(9999, 12, 31, 23, 59, 59);
                        if ((DateTime)row[column.ColumnName] < minDate)
                        {
                            row[column.ColumnName] = minDate;
                        }
                        if ((DateTime)row[column.ColumnName] > maxDate)
                        {
                            row[column.ColumnName] = maxDate;
                        }
                    }
                }
            }
            return row;
        }
    }
}
