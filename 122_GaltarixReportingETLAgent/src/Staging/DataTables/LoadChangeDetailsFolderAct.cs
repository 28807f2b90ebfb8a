/*
 * Stages one DataTable in a temporary table, then appends it to the staging table of the same
 * name. LoadData creates the temp table, bulk-copies the rows and reports the DataTable's row
 * count. UpdateData needs that temp table and copies every temp row with one insert-select,
 * returning the database's affected-row count.
 */
using System.Data;

using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables {
	internal class LoadChangeDetailsFolderAct : ILoadDataTask {
		#region class member declaration
		private ILogger _logger = LogRegistry.GetLoggerInstance();
		#endregion

		#region ILoadDataTask Members

		public int LoadData(IDBMSProvider dataProvider, DataTable table) {
			string tmpTblName = dataProvider.GetTempTableName(table.TableName);
			string tblName = table.TableName;

			dataProvider.CreateTempTable(tmpTblName, table);
			dataProvider.ExecuteBulkCopyTask(tmpTblName, table);
			return table.Rows.Count;
		}

		public int UpdateData(IDBMSProvider dataProvider, DataTable table, string parentTable) {
			string tmpTblName = dataProvider.GetTempTableName(table.TableName);
			string tmpParentTblName = dataProvider.GetTempTableName(parentTable);
			string tblName = table.TableName;

			// totals
			int totalActions = 0;
			int totalAffected = 0;

			//load new records (use more columns if necessary)
			_logger.LogInfo(GetType(), "Adding new records to staging database ...");

			string sequenceNamePrefix = string.Empty;
			string sequenceValueAction = string.Empty;
			// On Oracle the key column <table>_key is filled from <table>_seq.nextval; each
			// fragment carries its own trailing comma. For a table t, the statement becomes
			// 'insert ... (t_key,batch_edit_key, ...) select t_seq.nextval,batch_edit_key, ...';
			// on other providers both fragments are empty.
			if (dataProvider is OracleDataProvider) {
				sequenceNamePrefix = table.TableName + "_key,";
				sequenceValueAction = table.TableName + "_seq.nextval,";
			}

		    int totalNewActions = totalActions;
			// Copies all temp rows with no filter, so the count logged and returned is exactly the
			// inserted rows.
			int newRecordsAffected =
				dataProvider.ExecuteNonQuery(string.Format(
				                             	@"insert /*+ APPEND */into {1} ({2}batch_edit_key, parent_alt_key, folder_id, action_type, is_interactive, action_datetime, sequence_num) 
select {3}batch_edit_key, parent_alt_key, folder_id, action_type, is_interactive, action_datetime, sequence_num from {0}",
				                             	tmpTblName, tblName, sequenceNamePrefix, sequenceValueAction));
			totalAffected = newRecordsAffected;
			totalActions = totalNewActions + newRecordsAffected;
			_logger.LogInfo(GetType(), "{0} records affected ...", totalAffected.ToString());
			return totalAffected;
		}

		#endregion
	}
}
