using System.Collections.Generic;
using System.Data;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension
{
    /// <summary>
    /// Reads the distinct values of a pre-updatable dimension from a table mapped in memory, in the
    /// shape of its staging query: the named source columns, with -1 for the key column and the job
    /// key for etl_job_key where the table has no such column.
    /// </summary>
    internal class SimpleDimensionReader : WSADataReader
    {
        public SimpleDimensionReader(DataTable memoryTable, string[] sourceColumnNames, int etlJobKey)
            : base(CreateTable(memoryTable, sourceColumnNames, etlJobKey), null)
        {
        }

        private static DataTable CreateTable(DataTable memoryTable, string[] sourceColumnNames, int etlJobKey)
        {
            DataTable values = new DataTable(memoryTable.TableName);
            foreach (string column in sourceColumnNames)
            {
                values.Columns.Add(column, memoryTable.Columns.Contains(column) ? memoryTable.Columns[column].DataType : typeof(int));
            }

            HashSet<string> seen = new HashSet<string>();
            foreach (DataRow row in memoryTable.Rows)
            {
                object[] items = new object[sourceColumnNames.Length];
                for (int i = 0; i < sourceColumnNames.Length; i++)
                {
                    string column = sourceColumnNames[i];
                    if (memoryTable.Columns.Contains(column))
                        items[i] = row[column];
                    else
                        items[i] = column == "etl_job_key" ? etlJobKey : -1;
                }
                if (seen.Add(string.Join("\u0001", items)))
                {
                    values.Rows.Add(items);
                }
            }
            return values;
        }
    }
}
