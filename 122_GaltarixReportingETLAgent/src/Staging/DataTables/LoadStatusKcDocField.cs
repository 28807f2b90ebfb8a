/*
 * Loads document field rows into staging in two steps that must run in order. LoadData creates a
 * temporary table from the DataTable, bulk-copies its rows into it and returns the DataTable's own
 * row count. UpdateData then appends every temp row to the table of the same name with one
 * insert-select and returns the row count the database reports.
 */
using System.Data;

using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;


namespace Galtarix.Reporting.ETLAgent.Staging.DataTables {
	internal class LoadStatusKcDocField : ILoadDataTask {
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
			// On Oracle the statement gains a leading key column <table>_key in the insert list
			// and <table>_seq.nextval in the select, each with its trailing comma. For table s
			// this gives '(s_key,status_kc_doc_key, ...' and 'select
			// s_seq.nextval,status_kc_doc_key, ...'; elsewhere both fragments are empty and the
			// column lists are unchanged.
			if (dataProvider is OracleDataProvider) {
				sequenceNamePrefix = table.TableName + "_key,";
				sequenceValueAction = table.TableName + "_seq.nextval,";
			}

		    int totalNewActions = totalActions;
			// The insert and select lists name the same fourteen columns in the same order, which
			// the positional insert-select needs. The insert has no filter, so a temp table of 10
			// rows returns and logs 10.
			int newRecordsAffected = dataProvider.ExecuteNonQuery(string.Format(
                @"insert /*+ APPEND */into {1} ({2}status_kc_doc_key, parent_alt_key, field_name, field_value, 
row_num, recog_conf_perc, conf_char_num, tsf_corr_conf_char_num, tsf_corr_inconf_char_num, 
tsf_incorr_conf_char_num, tsf_incorr_inconf_char_num, tsf_is_orig_valid, tsf_is_changed, 
key_strokes_num) 
select {3}status_kc_doc_key, parent_alt_key, field_name, field_value, 
row_num, recog_conf_perc, conf_char_num, tsf_corr_conf_char_num, tsf_corr_inconf_char_num, 
tsf_incorr_conf_char_num, tsf_incorr_inconf_char_num, tsf_is_orig_valid, tsf_is_changed, 
key_strokes_num from {0}",
			                                                               tmpTblName, tblName, sequenceNamePrefix,
			                                                               sequenceValueAction));
			totalAffected = newRecordsAffected;
			totalActions = totalNewActions + newRecordsAffected;
			_logger.LogInfo(GetType(), "{0} records affected ...", totalAffected.ToString());
			return totalAffected;
		}
		#endregion
	}
}
