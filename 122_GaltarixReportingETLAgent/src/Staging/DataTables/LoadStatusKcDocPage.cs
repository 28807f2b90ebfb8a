/*
 * Stages page rows (status_kc_doc_key, parent_alt_key, page_id). LoadData bulk-copies a filled
 * DataTable into a temp table named after it, and UpdateData copies those rows into the real table
 * with one insert-select.
 */
using System.Linq;
using System.Data;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables
{
    class LoadStatusKcDocPage : ILoadDataTask
    {
        private ILogger _logger = LogRegistry.GetLoggerInstance();

		public int LoadData(Galtarix.Reporting.ETLAgent.DataAccess.IDBMSProvider dataProvider, DataTable table)
        {
			string targetTableTmp = dataProvider.GetTempTableName(table.TableName);
            string targetTable = table.TableName;

			dataProvider.CreateTempTable(targetTableTmp, table);
            dataProvider.ExecuteBulkCopyTask(targetTableTmp, table);

            // This is the DataTable's row count, not a count reported by the database.
            return table.Rows.Count;
        }

		public int UpdateData(Galtarix.Reporting.ETLAgent.DataAccess.IDBMSProvider dataProvider, DataTable table, string parentTable)
        {
			string targetTableTmp = dataProvider.GetTempTableName(table.TableName); 
            string parentTableTmp = dataProvider.GetTempTableName(parentTable);
            string targetTable = table.TableName;

            int affected   = 0;
			// new records
            int affectedIn = 0;

            _logger.LogInfo(GetType(), "Adding new records to staging database ...");
            // add new rows

		    string  keyColumn = "";
            string  keyValue = "";

	        // On Oracle the key column is filled from a sequence named after the table. For a
	        // table t, {2} becomes "t_key," and {3} "t_seq.nextval,". With other providers both
	        // stay empty and the key is left out of the insert.
	        if(dataProvider is OracleDataProvider)
	        {
		        keyColumn = table.TableName + "_key,";
                keyValue = table.TableName + "_seq.nextval,";
	        }

            // The trailing commas let the key parts sit in front of the fixed column lists; the
            // APPEND hint asks Oracle for a direct-path insert.
            affected = dataProvider.ExecuteNonQuery(string.Format(@"insert /*+ APPEND */into {1} ({2}status_kc_doc_key, parent_alt_key, page_id) select {3}status_kc_doc_key, parent_alt_key, page_id from {0}", targetTableTmp, targetTable, keyColumn, keyValue) );
            _logger.LogInfo(GetType(), "{0} records affected ...", affected.ToString());
            affectedIn += affected;
            return affectedIn;
        }
    }
}
