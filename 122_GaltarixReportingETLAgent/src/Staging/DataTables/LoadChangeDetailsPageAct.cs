/*
 * Stages a page-action DataTable through a temporary table. LoadData must run first: it creates
 * the temp table, bulk-copies the rows and returns the DataTable's row count. UpdateData then
 * appends every temp row to the table of the same name in a single insert-select and returns the
 * affected-row count reported by the database.
 */
using System.Data;

using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables {
	internal class LoadChangeDetailsPageAct : ILoadDataTask {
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
			// Only for Oracle is a key column named after the table added and fed from the
			// matching sequence. For table p, the statement gains 'p_key,' in the column list and
			// 'p_seq.nextval,' in the select; other providers get empty strings, leaving both
			// lists unchanged.
			if (dataProvider is OracleDataProvider) {
				sequenceNamePrefix = table.TableName + "_key,";
				sequenceValueAction = table.TableName + "_seq.nextval,";
			}

		    int totalNewActions = totalActions;
			// The column lists must stay in the same order on both sides, since the insert maps
			// columns by position; the select has no filter, so every staged row is appended.
			int newRecordsAffected =
				dataProvider.ExecuteNonQuery(string.Format(
				                             	@"insert /*+ APPEND */into {1} ({2}batch_edit_key, parent_alt_key, page_id, other_page_id, doc_id, action_type, action_datetime, is_interactive, reject_note, sequence_num) 
select {3}batch_edit_key, parent_alt_key, page_id, other_page_id, doc_id, action_type, action_datetime, is_interactive, reject_note, sequence_num from {0}",
				                             	tmpTblName, tblName, sequenceNamePrefix, sequenceValueAction));
			totalAffected = newRecordsAffected;
			totalActions = totalNewActions + newRecordsAffected;
			_logger.LogInfo(GetType(), "{0} records affected ...", totalAffected.ToString());
			return totalAffected;
		}

		#endregion
	}
}
