/*
 * Builds DataTables whose columns mirror the properties of a type that carry ColumnAttributes,
 * with an added is_dupl flag column. It also copies column definitions, but not rows, from one
 * table into another.
 */
using System;
using System.Linq;
using System.Data;
using System.Reflection;
using Galtarix.Reporting.Integration.DTO;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables
{
    internal class DataTableFactory
    {
        public DataTable CreateTable(Type type, string tableName)
        {
            DataTable dtbl = new DataTable(tableName);
            // Preallocates storage for 500000 rows.
            dtbl.MinimumCapacity = 500000;
            PropertyInfo[] ppinfo = type.GetProperties();
            foreach (PropertyInfo pinfo in ppinfo)
            {
                // Generic and array properties get no column, and neither do properties without a
                // ColumnAttributes (the data objects' aliases and XML text forms).
                Object[] arr = pinfo.GetCustomAttributes(typeof(ColumnAttributes), false);
                if (pinfo.PropertyType.IsGenericType == false && 
                    pinfo.PropertyType.IsArray == false && arr.Length > 0) 
                {
                    ColumnAttributes cattr = (ColumnAttributes)arr[0];
                    dtbl.Columns.Add(cattr.ColumnName, cattr.DataType);
                }
            }
            // is_dupl is always the last column, after the attribute columns.
            DataColumn colStatus = dtbl.Columns.Add("is_dupl", typeof(Boolean));
            colStatus.DefaultValue = 0;
            return dtbl;
        }

        /// <summary>
        /// columnList is split on commas and trimmed, so "a, b" adds a and b, and names already in
        /// dest are skipped. A name missing from source makes source.Columns[s] null, and the next
        /// line then throws.
        /// </summary>
        public void AddColumns(DataTable dest, DataTable source, string columnList)
        {
          string[] columns = columnList.Split(',');
          foreach (string column in columns) 
          {
            string s = column.Trim();
            if (!dest.Columns.Contains(s)) 
            {
              DataColumn dataCol = source.Columns[s];
              dest.Columns.Add(dataCol.ColumnName, dataCol.DataType);
            }
          }
        }
    
        /// <summary>
        /// Copies the name and type of every source column that dest lacks, while existing dest
        /// columns keep their own types.
        /// </summary>
        public void AddColumns(DataTable dest, DataTable source)
        {
          foreach (DataColumn dataCol in source.Columns) 
          {
            if (!dest.Columns.Contains(dataCol.ColumnName)) 
            {
              dest.Columns.Add(dataCol.ColumnName, dataCol.DataType);
            }
          }
        }
    }
}
