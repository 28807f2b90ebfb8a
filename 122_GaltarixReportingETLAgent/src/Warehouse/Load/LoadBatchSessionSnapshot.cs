/*
 * Loads batch session snapshot facts from a staging table into the target fact table. Construction
 * hands the data table and provider to LoadDataTaskBase. The cleanup, dispose and bulk-load
 * overrides only delegate to the base. PerformUpdates runs after rows have reached the temp table.
 * It first resolves batch_key from batch_dim by batch_id and then copies every temp row into the
 * fact table, stopping early if a manual service stop is requested.
 */
using System;
using System.Data;
using System.Text;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Services;
using Galtarix.Reporting.ETLAgent.DorvolinException;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Load
{
    /// <summary>
    /// Base-class fields used here (_dbProvider, _logger, _tableName, _tempTable) are supplied by
    /// LoadDataTaskBase.
    /// </summary>
    class LoadBatchSessionSnapshot : LoadDataTaskBase, ILoadDataTask
    {
        public LoadBatchSessionSnapshot(DataTable tBatchSessionSnapshot, IDBMSProvider dbProvider) : base(tBatchSessionSnapshot, dbProvider) { }

        #region ILoadDataTask Overrides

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

        #endregion

        #region ETL Methods

        /// <summary>
        /// Does nothing and returns 0 when no rows were inserted into the temp table. Otherwise it
        /// returns the sum of the rows touched by the batch key update and the fact insert.
        /// </summary>
        public int PerformUpdates()
        {
            int rowsAffected = 0;
            if (this.GetInsertedRowCount() > 0)
            {
                int count = 0;

                _logger.LogInfo(this.GetType(), "Updating batch keys ...");

                // A stop check before each statement lets a manual service stop abort between
                // steps by throwing ServiceStoppingException.
                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                {
                    throw new ServiceStoppingException();
                }

                // The EXISTS filter limits the update to temp rows with a matching batch_dim row;
                // without it, unmatched rows would get NULL from the subquery instead of keeping
                // their batch_key.
                rowsAffected += count = _dbProvider.ExecuteNonQuery(String.Format("update {0} set {0}.batch_key = (select batch_dim.batch_key from batch_dim where {0}.batch_id = batch_dim.batch_id) where exists(select 1 from batch_dim where {0}.batch_id = batch_dim.batch_id) ", _tempTable));
                
                    _logger.LogInfo(this.GetType(), "{0} rows affected ", count.ToString());

                _logger.LogInfo(this.GetType(), "Updating batch session snapshot facts ...");

                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                {
                    throw new ServiceStoppingException();
                }

                StringBuilder semiEmptyQry = new StringBuilder();
                // {0} is the target fact table and {1} the temp table, filled in by String.Format
                // below. The APPEND hint is read by Oracle and is only a comment to other
                // databases.
                semiEmptyQry.Append("insert /*+ APPEND */ into {0} (");

                // On Oracle the key column is added here and paired with the sequence value in the
                // SELECT list, so both lists grow by exactly one entry.
                if (_dbProvider is OracleDataProvider)
                {
                    semiEmptyQry.Append("batch_sess_snapshot_key,");
                }

                semiEmptyQry.Append(" batch_sess_id, mod_key, station_key, user_key, batch_key, start_date_key, start_time_key, end_date_key, end_time_key, dt_end_datetime, session_type, is_attended_sess, batch_state, sess_duration_sec, docs_created_num, docs_deleted_num, docs_compl_num, pages_scanned_num, pages_replaced_num, pages_deleted_num, form_types_changed_num, key_strok_num, conf_classes_changed_num, sugg_classes_accepted_num, sugg_classes_changed_num, corr_split_points_num, wrong_split_points_num, missed_split_points_num, folders_split_num, folders_merged_num, folders_created_num, folders_deleted_num, docs_unclassified_num, batch_rule_failure_num, batch_rule_problem_num, doc_rule_failure_num, doc_rule_problem_num, folder_rule_failure_num, folder_rule_problem_num, docs_num, pages_num, ms_in_class_sep, etl_job_key ");
                semiEmptyQry.Append(" )");

                semiEmptyQry.Append("select ");

                if (_dbProvider is OracleDataProvider)
                {
                    semiEmptyQry.Append("batch_sess_snapshot_fact_seq.nextval,");
                }

                // This select list must match the column list above item for item and in the same
                // order, since the insert maps columns by position.
                semiEmptyQry.Append("batch_sess_id, mod_key, station_key, user_key, batch_key, start_date_key, start_time_key, end_date_key, end_time_key, dt_end_datetime, session_type, is_attended_sess, batch_state, sess_duration_sec, docs_created_num, docs_deleted_num, docs_compl_num, pages_scanned_num, pages_replaced_num, pages_deleted_num, form_types_changed_num, key_strok_num, conf_classes_changed_num, sugg_classes_accepted_num, sugg_classes_changed_num, corr_split_points_num, wrong_split_points_num, missed_split_points_num, folders_split_num, folders_merged_num, folders_created_num, folders_deleted_num, docs_unclassified_num, batch_rule_failure_num, batch_rule_problem_num, doc_rule_failure_num, doc_rule_problem_num, folder_rule_failure_num, folder_rule_problem_num, docs_num, pages_num, ms_in_class_sep, etl_job_key");
                semiEmptyQry.Append(" from {1} ");

                // Copies every temp table row into the fact table in one statement; count is reset
                // to this statement's result before being logged.
                rowsAffected += count = _dbProvider.ExecuteMergeQuery(String.Format(semiEmptyQry.ToString(), _tableName, _tempTable));

                _logger.LogInfo(this.GetType(), "{0} rows affected ", count.ToString());
            }

            return rowsAffected;
        }

        #endregion

    }
}
