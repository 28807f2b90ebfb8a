/*
 * Stages workstation rows (machine_name, site_name, call_date, call_info). LoadData bulk-copies
 * the DataTable into a temp table named after it, and UpdateData inserts those rows into the real
 * table.
 */
using System.Linq;
using System.Data;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables
{
    class LoadWorkstation : ILoadDataTask
    {
        public int LoadData(Galtarix.Reporting.ETLAgent.DataAccess.IDBMSProvider dataProvider, DataTable table)
        {
            string targetTableTmp = dataProvider.GetTempTableName(table.TableName);
            dataProvider.CreateTempTable(targetTableTmp, table);
            dataProvider.ExecuteBulkCopyTask(targetTableTmp, table);

            return table.Rows.Count;
        }

        public int UpdateData(Galtarix.Reporting.ETLAgent.DataAccess.IDBMSProvider dataProvider, DataTable table, string parentTable)
        {
            string targetTableTmp = dataProvider.GetTempTableName(table.TableName);
            string targetTable    = table.TableName;

            int affected = 0;

            string  keyColumn = "";
            string  keyValue = "";

	        // On Oracle, a key taken from the table's own sequence is placed ahead of the columns;
	        // with other providers the key is omitted.
	        if(dataProvider is OracleDataProvider)
	        {
		        keyColumn = table.TableName + "_key,";
                keyValue = table.TableName + "_seq.nextval,";
	        }

			affected = dataProvider.ExecuteNonQuery(string.Format(@"insert /*+ APPEND */into {1} ({2}machine_name, site_name, call_date, call_info) select {3}machine_name, site_name, call_date, call_info from {0}", targetTableTmp, targetTable, keyColumn, keyValue ) );

            // The count is the one returned by ExecuteNonQuery for the insert-select.
            return affected;
        }
    }
}
