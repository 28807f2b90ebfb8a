/*
 * Claims a batch of pending batch_edit rows in the staging database and passes their IDs to the
 * transformation. ExecuteInt moves up to batchSize of the oldest status 0 rows to status 1 and
 * runs GetExistingBatchEdits with the warehouse, staging and bulk staging providers. It then sets
 * status 3 and etl_job_key -2 on status 1 rows whose batch_edit_id is listed in
 * existing_id_values, and returns a code to the caller. ExecuteReader then stamps the current job
 * key on every status 1 row and returns their batch_edit_id and action_datetime. In this class,
 * rows reach status 1 only through ExecuteInt.
 */
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;
using System.Data;
using System.Text;
using Galtarix.Reporting.ETLAgent.Warehouse.ETLTask;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Extract
{
    class ExtractBatchEdit : IExtractDataTask
    {
        IDBMSProvider _stagingProvider;
        IDBMSProvider _whProvider;
        IDBMSProvider _bulkStagingProvider;

        ILogger _logger = LogRegistry.GetLoggerInstance();

        int _etlJobKey = -1;
        /// <summary>
        /// Upper bound on the rows moved from status 0 to status 1 per ExecuteInt call; it is
        /// formatted straight into the TOP or ROWNUM clause.
        /// </summary>
        int _batchSize = 0;

        public ExtractBatchEdit(IDBMSProvider stagingProvider, IDBMSProvider whProvider, IDBMSProvider bulkStagingProvider, int etlJobKey, int batchSize)
        {
            _etlJobKey = etlJobKey;
            _stagingProvider = stagingProvider;
            _whProvider = whProvider;
            _bulkStagingProvider = bulkStagingProvider;
            _batchSize = batchSize;
        }
        
        /// <summary>
        /// Changes the key that the next ExecuteReader writes into etl_job_key.
        /// </summary>
        public void SetEtlJobKey(int etlJobKey)
        {
            _etlJobKey = etlJobKey;
        }
                        
        public IDataReader ExecuteReader()
        {
            // The key update covers every status 1 row, not only those claimed by the latest
            // ExecuteInt. It runs before the select, so each row returned is already tagged with
            // this job's key in the table.
            _logger.LogDebug(this.GetType(), "Updating etl job ...");

            // update the IDs to be processed
            _stagingProvider.ExecuteNonQuery(
                string.Format("update batch_edit set etl_job_key = {0} where etl_job_status = {1}",
                    _stagingProvider.FormatParamPlaceHolder("etl_job_key"),
                    _stagingProvider.FormatParamPlaceHolder("etl_job_status")),
                _stagingProvider.CreateParameter("etl_job_key", _etlJobKey),
                _stagingProvider.CreateParameter("etl_job_status", 1));

            // extract from staging
            _logger.LogDebug(this.GetType(), "Extracting data ...");
            StringBuilder sb = new StringBuilder();

            sb.Append("select batch_edit_id, action_datetime ");
            sb.Append("from batch_edit ");

            sb.Append("where etl_job_status = 1 ");

            return _stagingProvider.Select(sb.ToString());
        }

        public int ExecuteInt()
        {
            // SQL Server takes TOP; otherwise ROWNUM is used, applied after ORDER BY, so both
            // branches take the oldest batchSize pending rows.
            string subselect = (_stagingProvider is SqlDataProvider ?
                string.Format("select top {0} batch_edit_key from batch_edit where  etl_job_status = 0 order by action_datetime", _batchSize) :
                string.Format("select batch_edit_key from (select batch_edit_key from batch_edit where etl_job_status = 0 order by action_datetime) where rownum <= {0}", _batchSize));

            // ret is the number of rows moved to status 1, at most _batchSize.
            int ret = _stagingProvider.ExecuteNonQuery(
                string.Format("update {0} set etl_job_status = {1} where batch_edit_key in ({2})",
                    "batch_edit",
                    _stagingProvider.FormatParamPlaceHolder("etl_job_status"),
                    subselect),
                _stagingProvider.CreateParameter("etl_job_status", 1));


            // Runs after rows are claimed and before the duplicate update that reads
            // existing_id_values.
            GetExistingBatchEdits getExistingBatchEdits = new GetExistingBatchEdits(this._whProvider, this._stagingProvider, this._bulkStagingProvider);
            getExistingBatchEdits.Execute();

            // update the duplicate IDs with etl_job_key = -2
            int retDup = _stagingProvider.ExecuteNonQuery(
                string.Format("update {0} set etl_job_key = {1}, etl_job_status = {2} where etl_job_status = 1 and batch_edit_id in " +
                    " (select batch_edit_id from existing_id_values where existing_id_values.existing_record_id = {0}.batch_edit_id)",
                    "batch_edit",
                    _stagingProvider.FormatParamPlaceHolder("etl_job_key_neg"),
                    _stagingProvider.FormatParamPlaceHolder("etl_job_status")),
                _stagingProvider.CreateParameter("etl_job_key_neg", -2),
                _stagingProvider.CreateParameter("etl_job_status", 3));

            // The duplicate update matches status 1 rows, so retDup is subtracted to leave the
            // rows still to transform. For example, 100 claimed with 30 duplicates gives ret 70.
            ret -= retDup;
            
            _logger.LogDebug(this.GetType(), "{0} batch_edit records found ...", ret.ToString());

            // get the remaining record count
            int unusedCount = _stagingProvider.ExecuteScalarInt("select count(*) from batch_edit where etl_job_status = 0");
            
            _logger.LogDebug(this.GetType(), "{0} batch_edit records remaining ...", unusedCount.ToString());

            // Discarded duplicates are reported through the extended logger with the
            // BatchEditDuplicateId event id.
            if (retDup > 0)                       
            {
                ILogger logger = LogRegistry.GetLoggerInstanceEx();

                logger.LogWarning(this.GetType(), "{0} duplicate batch edits discarded ...", retDup.ToString(), (int)LogEventId.BatchEditDuplicateId);
                _logger.LogInfo(this.GetType(), "Duplicate etl_job_status set to 3 ...");
            }
            
            // Return codes: a positive count when rows remain to transform, -2 when none remain
            // but status 0 rows are still pending, -1 when only duplicates were found and nothing
            // is pending, and 0 otherwise. For example, 100 claimed, 100 duplicates and 40 pending
            // gives -2.
            if (ret > 0)
                return ret;

            // any unused records will lead to a another round of transformation
            if (unusedCount > 0)
                return -2;

            if (retDup > 0)
                return -1;

            return 0;
        }
    }
}
