/*
 * Loads batch rows from a temp table into the batch_dim warehouse table. Loading, cleanup and
 * disposal are left to LoadDataTaskBase. PerformUpdates does nothing unless GetInsertedRowCount is
 * positive; otherwise it runs two merges in order. The first copies existing batch_dim keys onto
 * temp rows by batch_id. The second updates matched batch_dim rows and inserts unmatched ones. The
 * order matters because the second merge matches on batch_key, which holds the warehouse key only
 * after the first merge has filled it in. Before each merge the service semaphore is checked, and
 * a requested manual stop aborts with ServiceStoppingException.
 */
using System;
using System.Data;
using System.IO;
using System.Linq;
using System.Text;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.DorvolinException;
using Galtarix.Reporting.ETLAgent.Services;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Load
{
    /// <summary>
    /// Cleanup, disposal and bulk load only delegate to LoadDataTaskBase; this class adds the
    /// batch-specific merges.
    /// </summary>
    class LoadBatchDim : LoadDataTaskBase,ILoadDataTask
    {
        #region Public Methods

        public LoadBatchDim(DataTable tBatchDim, IDBMSProvider dbProvider)
            : base(tBatchDim, dbProvider)
        {

        }

        public override void CleanupTempData()
        {
            base.CleanupTempData();
        }

        public override void DisposeData()
        {
            base.DisposeData();
        }

        public override int BulkLoad()
        {
            return base.BulkLoad();
        }

        /// <summary>
        /// Returns the sum of the rows reported by both merges. It returns 0 without running any
        /// SQL when no rows were inserted.
        /// </summary>
        public int PerformUpdates()
        {
            int affectedRowCount = 0;
            if (GetInsertedRowCount() > 0)
            {
                int rowCount = 0; ;
                _logger.LogInfo(this.GetType(), "Update keys ...");
                // This check runs before each merge, so a stop requested between the two steps
                // ends the job before the second merge touches batch_dim.
                if (Galtarix.Reporting.ETLAgent.Services.Semaphore.GetInstance().IsManualServiceStopRequested())
                {
                    throw new ServiceStoppingException();
                }
                StringBuilder sQuery1 = new StringBuilder();
                // Copies batch_dim.batch_key onto each temp row whose batch_id already exists in
                // batch_dim, ignoring batch_dim rows keyed -1. Example: if batch_dim holds
                // batch_id X with key 42, the temp row for X gets batch_key 42. Temp rows with no
                // match keep their incoming batch_key.
                sQuery1.Append("merge /*+ FIRST_ROWS*/ into {0} tmp using ");
                sQuery1.Append("( ");
                sQuery1.Append("select batch_key, batch_id from batch_dim ");
                sQuery1.Append(") new on (tmp.batch_id = new.batch_id and new.batch_key != -1) ");
                sQuery1.Append("when matched then update set ");
                sQuery1.Append("tmp.batch_key = new.batch_key ");

                // {0} becomes the temp table name. The merge's row count is logged and added to
                // the running total.
                affectedRowCount += rowCount = _dbProvider.ExecuteMergeQuery(string.Format(sQuery1.ToString(), _tempTable));
                _logger.LogInfo(this.GetType(), "{0} rows affected ", rowCount.ToString());

                #region MergeData
                _logger.LogInfo(this.GetType(), "Merging batch data ...");
                if (Galtarix.Reporting.ETLAgent.Services.Semaphore.GetInstance().IsManualServiceStopRequested())
                {
                    throw new ServiceStoppingException();
                }

                StringBuilder sQuery = new StringBuilder();
                // Matches on batch_key, so it relies on the keys copied by the first merge.
                // batch_dim rows keyed -1 are never matched.
                sQuery.Append("merge /*+ FIRST_ROWS APPEND */ into batch_dim using ");
                sQuery.Append("( ");
                sQuery.Append("select ");
                sQuery.Append("batch_key, batch_name, batch_id, create_date_key, create_time_key, export_date_key, export_time_key, delete_date_key, delete_time_key, last_proc_date_key, last_proc_time_key, create_station_key, create_user_key, last_proc_station_key, last_proc_user_key, last_proc_mod_key, dt_last_proc_datetime, next_mod_key, batch_state, batch_class_key, batch_priority, batch_descr, is_exported, is_deleted, etl_job_key ");
                sQuery.Append("from {0} ");
                sQuery.Append(") new on (batch_dim.batch_key = new.batch_key and batch_dim.batch_key != -1) ");
                sQuery.Append("when matched then update set ");
                // Create station, user, time and date keys change only when the incoming value is
                // not -1. Example: a stored create_user_key of 5 with incoming -1 stays 5, while
                // incoming 9 sets it to 9.
                sQuery.Append("batch_dim.create_station_key = CASE WHEN (new.create_station_key <> -1) THEN new.create_station_key ELSE batch_dim.create_station_key END, ");
                sQuery.Append("batch_dim.create_user_key = CASE WHEN (new.create_user_key <> -1) THEN new.create_user_key ELSE batch_dim.create_user_key END, ");
                sQuery.Append("batch_dim.create_time_key = CASE WHEN (new.create_time_key <> -1) THEN new.create_time_key ELSE batch_dim.create_time_key END, ");
                sQuery.Append("batch_dim.create_date_key = CASE WHEN (new.create_date_key <> -1) THEN new.create_date_key ELSE batch_dim.create_date_key END, ");
                // The exported and deleted flags can be set here but never cleared. An incoming 1
                // sets the flag and takes the new date and time keys. Any other incoming value
                // leaves the flag and its keys as stored.
                sQuery.Append("batch_dim.is_exported = CASE WHEN (new.is_exported = 1) THEN 1 ELSE batch_dim.is_exported END, ");
                sQuery.Append("batch_dim.export_time_key = CASE WHEN (new.is_exported = 1) THEN new.export_time_key ELSE batch_dim.export_time_key END, ");
                sQuery.Append("batch_dim.export_date_key = CASE WHEN (new.is_exported = 1) THEN new.export_date_key ELSE batch_dim.export_date_key END, ");
                sQuery.Append("batch_dim.is_deleted = CASE WHEN (new.is_deleted = 1) THEN 1 ELSE batch_dim.is_deleted END, ");
                sQuery.Append("batch_dim.delete_time_key = CASE WHEN (new.is_deleted = 1) THEN new.delete_time_key ELSE batch_dim.delete_time_key END, ");
                sQuery.Append("batch_dim.delete_date_key = CASE WHEN (new.is_deleted = 1) THEN new.delete_date_key ELSE batch_dim.delete_date_key END, ");
                // etl_job_key is overwritten on every matched row. Columns not listed in this
                // branch keep their stored values on a match, such as batch_name, batch_state and
                // the last-processed keys.
                sQuery.Append("batch_dim.etl_job_key = new.etl_job_key ");
                // Unmatched temp rows are inserted without batch_key, so the database supplies
                // that column.
                sQuery.Append("when not matched then insert ");
                sQuery.Append(" (batch_name, batch_id, create_date_key, create_time_key, export_date_key, export_time_key, delete_date_key, delete_time_key, last_proc_date_key, last_proc_time_key, create_station_key, create_user_key, last_proc_station_key, last_proc_user_key, last_proc_mod_key, dt_last_proc_datetime, next_mod_key, batch_state, batch_class_key, batch_priority, batch_descr, is_exported, is_deleted, etl_job_key) ");
                sQuery.Append(" values ");
                sQuery.Append(" (new.batch_name, new.batch_id, new.create_date_key, new.create_time_key, new.export_date_key, new.export_time_key, new.delete_date_key, new.delete_time_key, new.last_proc_date_key, new.last_proc_time_key, new.create_station_key, new.create_user_key, new.last_proc_station_key, new.last_proc_user_key, new.last_proc_mod_key, new.dt_last_proc_datetime, new.next_mod_key, new.batch_state, new.batch_class_key, new.batch_priority, new.batch_descr, new.is_exported, new.is_deleted, new.etl_job_key) ");
                affectedRowCount += rowCount = _dbProvider.ExecuteMergeQuery(string.Format(sQuery.ToString(), _tempTable));
                _logger.LogInfo(this.GetType(), "{0} rows affected ", rowCount.ToString());
                #endregion
            }
            return affectedRowCount;
        }

        #endregion // Public Methods

        #region Private Methods

        /// <summary>
        /// Picks the statement by provider type: an UPDATE … FROM for SqlDataProvider and a MERGE
        /// for any other provider. {0} is set to the temp table. Both statements change the same
        /// columns by the same rules as the matched branch of the second merge in PerformUpdates.
        /// </summary>
        private int UpdateWithLatestValues()
        {
            StringBuilder sQuery = new StringBuilder();
            int affectedRowCount = 0;
            StringBuilder sbUpdateQuery = (_dbProvider is SqlDataProvider) ? GetUpdateStatusInfoMSSQL() : GetUpdateStatusInfoOracle();
            affectedRowCount += _dbProvider.ExecuteMergeQuery(String.Format(sbUpdateQuery.ToString(), _tempTable));
            return affectedRowCount;
        }

        /// <summary>
        /// This MERGE has only a matched branch, so temp rows with no batch_dim match are ignored
        /// rather than inserted.
        /// </summary>
        static private StringBuilder GetUpdateStatusInfoOracle()
        {
            StringBuilder sbQuery = new StringBuilder();
            sbQuery.Append("merge /*+ FIRST_ROWS*/ into batch_dim using ");            
            sbQuery.Append("( ");
            sbQuery.Append("select ");
            sbQuery.Append("batch_key, ");
            sbQuery.Append("create_station_key , ");
            sbQuery.Append("create_user_key , ");
            sbQuery.Append("create_time_key , ");
            sbQuery.Append("create_date_key, ");
            sbQuery.Append("is_exported, ");
            sbQuery.Append("export_time_key , ");
            sbQuery.Append("export_date_key, ");
            sbQuery.Append("is_deleted , ");
            sbQuery.Append("delete_time_key, ");
            sbQuery.Append("delete_date_key, ");
            sbQuery.Append("etl_job_key ");
            sbQuery.Append("from {0} ");
            sbQuery.Append(") new on (batch_dim.batch_key = new.batch_key and batch_dim.batch_key != -1) ");
            sbQuery.Append("when matched then update set ");
            sbQuery.Append("batch_dim.create_station_key = CASE WHEN (new.create_station_key <> -1) THEN new.create_station_key ELSE batch_dim.create_station_key END, ");
            sbQuery.Append("batch_dim.create_user_key = CASE WHEN (new.create_user_key <> -1) THEN new.create_user_key ELSE batch_dim.create_user_key END, ");
            sbQuery.Append("batch_dim.create_time_key = CASE WHEN (new.create_time_key <> -1) THEN new.create_time_key ELSE batch_dim.create_time_key END, ");
            sbQuery.Append("batch_dim.create_date_key = CASE WHEN (new.create_date_key <> -1) THEN new.create_date_key ELSE batch_dim.create_date_key END, ");
            sbQuery.Append("batch_dim.is_exported = CASE WHEN (new.is_exported = 1) THEN 1 ELSE batch_dim.is_exported END, ");
            sbQuery.Append("batch_dim.export_time_key = CASE WHEN (new.is_exported = 1) THEN new.export_time_key ELSE batch_dim.export_time_key END, ");
            sbQuery.Append("batch_dim.export_date_key = CASE WHEN (new.is_exported = 1) THEN new.export_date_key ELSE batch_dim.export_date_key END, ");
            sbQuery.Append("batch_dim.is_deleted = CASE WHEN (new.is_deleted = 1) THEN 1 ELSE batch_dim.is_deleted END, ");
            sbQuery.Append("batch_dim.delete_time_key = CASE WHEN (new.is_deleted = 1) THEN new.delete_time_key ELSE batch_dim.delete_time_key END, ");
            sbQuery.Append("batch_dim.delete_date_key = CASE WHEN (new.is_deleted = 1) THEN new.delete_date_key ELSE batch_dim.delete_date_key END, ");
            sbQuery.Append("batch_dim.etl_job_key = new.etl_job_key ");
            return sbQuery;
        }

        /// <summary>
        /// Joins batch_dim to the temp table, aliased b, in the FROM clause. It uses the same CASE
        /// rules as the Oracle merge and skips batch_dim rows whose batch_key is -1.
        /// </summary>
        static private StringBuilder GetUpdateStatusInfoMSSQL()
        {
            StringBuilder sbQuery = new StringBuilder();
            sbQuery.Append("update ");
            sbQuery.Append("batch_dim ");
            sbQuery.Append("set ");
            sbQuery.Append("create_station_key = CASE WHEN (b.create_station_key <> -1) THEN b.create_station_key ELSE batch_dim.create_station_key END, ");
            sbQuery.Append("create_user_key = CASE WHEN (b.create_user_key <> -1) THEN b.create_user_key ELSE batch_dim.create_user_key END, ");
            sbQuery.Append("create_time_key = CASE WHEN (b.create_time_key <> -1) THEN b.create_time_key ELSE batch_dim.create_time_key END, ");
            sbQuery.Append("create_date_key = CASE WHEN (b.create_date_key <> -1) THEN b.create_date_key ELSE batch_dim.create_date_key END, ");
            sbQuery.Append("is_exported = CASE WHEN (b.is_exported = 1) THEN 1 ELSE  batch_dim.is_exported END, ");
            sbQuery.Append("export_date_key = CASE WHEN (b.is_exported = 1) THEN b.export_date_key ELSE batch_dim.export_date_key END, ");
            sbQuery.Append("export_time_key = CASE WHEN (b.is_exported = 1) THEN b.export_time_key ELSE batch_dim.export_time_key END, ");
            sbQuery.Append("is_deleted =  CASE WHEN (b.is_deleted = 1) THEN 1 ELSE batch_dim.is_deleted END, ");
            sbQuery.Append("delete_time_key = CASE WHEN (b.is_deleted = 1) THEN b.delete_time_key ELSE batch_dim.delete_time_key END, ");
            sbQuery.Append("delete_date_key = CASE WHEN (b.is_deleted = 1) THEN b.delete_date_key ELSE batch_dim.delete_date_key END, ");
            sbQuery.Append("etl_job_key = b.etl_job_key ");
            sbQuery.Append("from {0} b ");
            sbQuery.Append("where batch_dim.batch_key = b.batch_key and batch_dim.batch_key != -1 ");
            return sbQuery;
        }

        /// <summary>
        /// Builds CSV text: one header line of column names, then one line per row with each value
        /// from ToString. Every value, including the first, is preceded by ", ", so each line
        /// starts with the separator.
        /// </summary>
        private void DumpTable(DataTable table)
        {
            string csvStr = string.Empty;
            string rowStr = string.Empty;
            foreach (DataColumn col in table.Columns)
            {
                rowStr = rowStr + ", " + col.ColumnName;
            }
            csvStr = csvStr + rowStr + System.Environment.NewLine;
            foreach (DataRow row in table.Rows)
            {
                rowStr = string.Empty;
                foreach (DataColumn col in table.Columns)
                {
                    rowStr = rowStr + ", " + row[col.ColumnName].ToString();
                }
                csvStr = csvStr + rowStr + System.Environment.NewLine;
            }
            // File.WriteAllText replaces any existing file at this fixed path, and throws if the
            // folder does not exist.
            File.WriteAllText(@"c:\temp\temp.csv", csvStr);
        }

        #endregion // Private Methods
    }
}
