/*
 * Stages document-level change actions in two calls. LoadData creates a temp table named after the
 * DataTable and bulk-copies the rows into it. UpdateData then moves those rows into the staging
 * table with one insert-select.
 */
using System.Data;

using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables {
	/// <summary>
	/// Loads document-level change-detail actions in the same two steps as the page and folder
	/// variants: bulk-copy into a temp table, then insert-select into the staging table.
	/// </summary>
	internal class LoadChangeDetailsDocAct : ILoadDataTask {
		private ILogger _logger = LogRegistry.GetLoggerInstance();

		/// <summary>
		/// Must run before UpdateData, which derives the same temp table name from table.TableName
		/// and reads what is copied here.
		/// </summary>
		public int LoadData(IDBMSProvider dataProvider, DataTable table) {
			string tmpTblName = dataProvider.GetTempTableName(table.TableName);

			dataProvider.CreateTempTable(tmpTblName, table);
			dataProvider.ExecuteBulkCopyTask(tmpTblName, table);
			return table.Rows.Count;
		}

		public int UpdateData(IDBMSProvider dataProvider, DataTable table, string parentTable) {
			string tmpTblName = dataProvider.GetTempTableName(table.TableName);
			string tblName = table.TableName;

			_logger.LogInfo(GetType(), "Adding new records to staging database ...");

			// Only Oracle gets an explicit key, taken from <table>_seq.nextval.
			string sequenceNamePrefix = string.Empty;
			string sequenceValueAction = string.Empty;
			// For example, on Oracle a table named change_details_doc_act gets
			// change_details_doc_act_key filled from change_details_doc_act_seq.nextval. On other
			// providers both prefixes stay empty and the key column is left out of the insert.
			if (dataProvider is OracleDataProvider) {
				sequenceNamePrefix = table.TableName + "_key,";
				sequenceValueAction = table.TableName + "_seq.nextval,";
			}

			// The insert list and the select list name the same columns in the same order, so a
			// column added to one must be added to the other.
			int totalAffected =
				dataProvider.ExecuteNonQuery(string.Format(
				                             	@"insert /*+ APPEND */into {1} ({2}batch_edit_key, parent_alt_key, doc_id, action_type, action_datetime, other_doc_id, export_connector, export_doc_id, is_interactive, reject_note, sequence_num) 
select {3}batch_edit_key, parent_alt_key, doc_id, action_type, action_datetime, other_doc_id, export_connector, export_doc_id, is_interactive, reject_note, sequence_num from {0}",
				                             	tmpTblName, tblName, sequenceNamePrefix, sequenceValueAction));
			_logger.LogInfo(GetType(), "{0} records affected ...", totalAffected.ToString());
			return totalAffected;
		}
	}
}
