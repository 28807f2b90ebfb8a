using System.Data;
using Galtarix.Reporting.ETLAgent.Config;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables
{
	/// <summary>
	/// Loads data into the status_kc_doc fact table.
	/// </summary>
	internal class LoadStatusKcDoc : ILoadDataTask
	{

        #region fields

        private ILogger _logger = LogRegistry.GetLoggerInstance();

        #endregion fields


        #region public implementation

        /// <summary>
		/// Loads data into the destination table by inserting only new records.
		/// </summary>
		/// <param name="dataProvider">The Data Access Tier (DAO).</param>
		/// <param name="table">The destination table.</param>
		/// <returns>Number of loaded records.</returns>
        public int LoadData(IDBMSProvider dataProvider, DataTable table)
        {
            // With the SQL Server provider this name gets the "#tmp_" prefix, and CreateTempTable
            // applies the same prefix again without doubling it, so the bulk copy reaches the
            // table that was just created.
            string tempTableName = dataProvider.GetTempTableName(table.TableName);
            string tableName = table.TableName;

            // drop and create temp table
            dataProvider.CreateTempTable(tempTableName, table);
            // The number returned is the count of rows in the DataTable, not a count reported by
            // the database. An empty table still creates the temp table and returns 0.
            dataProvider.ExecuteBulkCopyTask(tempTableName, table);
            return table.Rows.Count;
        }

		/// <summary>
		/// Loads data into the destination table by updating existing records.
		/// </summary>
		/// <param name="dataProvider">The Data Access Tier (DAO).</param>
		/// <param name="table">The destination table.</param>
		/// <param name="parentTable">The parent table name.</param>
		/// <returns>Number of loaded records.</returns>
		public int UpdateData(IDBMSProvider dataProvider, DataTable table, string parentTable)
		{
			string tempTableName = dataProvider.GetTempTableName(table.TableName);
			string tmpParentTableName = dataProvider.GetTempTableName(parentTable);
			string tableName = table.TableName;
            int recordsInserted = 0;
			int recordsAffected = 0;


			_logger.LogInfo(this.GetType(), "Adding new records to staging database ...");            

			string destColumns = string.Empty;
			string sourceColumns = string.Empty;

			// The key column is put at the front of both column lists. It fills the {2} and {3}
			// slots, so the insert and select lists keep the same order and the same count.
			destColumns = (table.TableName + "_key,");
			sourceColumns = (table.TableName + "_key,");


            string queryInsertStr =
                "insert /*+ APPEND */" +
                "into {1} ({2}status_kc_doc_id, parent_alt_key, kc_batch_action_key, kc_doc_id, class_tsf_group_value, " +
                "class_tsf_class, class_doc_class, class_form_type, class_tsf_is_conf_class, class_tsf_conf_perc, " +
                "is_exported_completely, is_completed, fields_num, pages_num, tsf_key_strokes_num, tsf_time_ocr_ms, " +
                "tsf_time_extr_ms, tsf_time_spent_ms, tsf_time_class_ms) " +
                "select {3}status_kc_doc_id, parent_alt_key, kc_batch_action_key, kc_doc_id, class_tsf_group_value, " +
                "class_tsf_class, class_doc_class, class_form_type, class_tsf_is_conf_class, class_tsf_conf_perc, " +
                "is_exported_completely, is_completed, fields_num, pages_num, tsf_key_strokes_num, tsf_time_ocr_ms, " +
                "tsf_time_extr_ms, tsf_time_spent_ms, tsf_time_class_ms " +
                "from {0}";

            queryInsertStr = string.Format(
                    queryInsertStr,
                    tempTableName,
                    tableName,
                    destColumns,
                    sourceColumns);

            // This only inserts. Rows already in the destination are never updated or checked for
            // duplicates, so running the same temp data twice inserts it twice.
            recordsInserted = dataProvider.ExecuteNonQuery(queryInsertStr);
            recordsAffected = recordsInserted;

            _logger.LogInfo(this.GetType(), "{0} records affected ...", recordsInserted.ToString());

            return recordsAffected;
        }

        #endregion public implementation

    }
}
