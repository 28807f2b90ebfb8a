/*
 * Moves staged kc_batch_action rows through a status-driven hand-off. ExecuteInt claims up to
 * _batchSize rows by moving them from status 0 to 1. It then runs an existing-session lookup and
 * parks any claimed rows already known, as duplicates, at status 3 with job key -2. ExecuteReader
 * then stamps every row still at status 1 with the job key and returns those rows. ExecuteInt has
 * to run first, because ExecuteReader only sees rows it claimed. SetEtlJobKey can change the key
 * stamped between the two calls.
 */
using System.Data;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.Warehouse.ETLTask;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Extract
{
    class ExtractKCBatchAction : IExtractDataTask
    {
        private IDBMSProvider _stagingProvider;
        private IDBMSProvider _whProvider;
        private IDBMSProvider _bulkStagingProvider;
        /// <summary>
        /// Stays -1 only if a caller passes -1; the constructor and SetEtlJobKey both overwrite it.
        /// </summary>
        private int _etlJobKey = -1;
        private int _batchSize;
        private ILogger _logger = LogRegistry.GetLoggerInstance();


        public ExtractKCBatchAction(IDBMSProvider stagingProvider,
                                    IDBMSProvider whProvider, IDBMSProvider bulkStagingProvider, int etlJobKey, int batchSize)
        {
            _etlJobKey = etlJobKey;
            _stagingProvider = stagingProvider;
            _whProvider = whProvider;
            _bulkStagingProvider = bulkStagingProvider;
            _batchSize = batchSize;
        }

        public void SetEtlJobKey(int etlJobKey)
        {
            _etlJobKey = etlJobKey;
        }

        public IDataReader ExecuteReader()
        {
            //Update etl_job
            _logger.LogDebug(this.GetType(), "Updating etl job ...");
            // Stamps every row at status 1. Duplicates have already been moved to status 3 by
            // ExecuteInt, so they keep job key -2.
            _stagingProvider.ExecuteNonQuery(string.Format("update kc_batch_action set etl_job_key = {0} where etl_job_status = {1}",
                                                        _stagingProvider.FormatParamPlaceHolder("etl_job_key"),
                                                        _stagingProvider.FormatParamPlaceHolder("etl_job_status")),
                                            _stagingProvider.CreateParameter("etl_job_key", _etlJobKey),
                                            _stagingProvider.CreateParameter("etl_job_status", 1));

            _logger.LogDebug(this.GetType(), "Extracting data ...");
            // The caller owns the returned reader and must close it. Rows come back ordered by
            // session end time.
            return _stagingProvider.Select(string.Format(
                                                    "select * from kc_batch_action where etl_job_status = {0} order by session_end_datetime",
                                                    _stagingProvider.FormatParamPlaceHolder("etl_job_status")),
                                _stagingProvider.CreateParameter("etl_job_status", 1));
        }

        public int ExecuteInt()
        {
            string subSelect;
            // The provider's type picks the SQL dialect. SqlDataProvider gets TOP and orders by
            // session start and then end; every other provider gets the ROWNUM form, ordered by
            // session end only.
            if (_stagingProvider is SqlDataProvider)
            {
                //For MSSQL return a SELECT TOP query
                subSelect = string.Format("select top {0} kc_batch_action_key from kc_batch_action where etl_job_status = 0 order by session_start_time, session_end_datetime", _batchSize);
            }
            else
            {
                //For Oracle return query with ROWNUM
                subSelect = string.Format("select kc_batch_action_key from"
                                        + " (select kc_batch_action_key from kc_batch_action where" 
                                        + " etl_job_status = 0 order by session_end_datetime) where rownum <= {0}", _batchSize);
            }
            // The subselect picks which rows are claimed, and retValue holds the number updated.
            // For example, with a batch size of 500 and 200 rows waiting, 200 are claimed.
            int retValue = _stagingProvider.ExecuteNonQuery(string.Format("update {0} set etl_job_status = 1 where kc_batch_action_key in ({2})", "kc_batch_action",
                                        _stagingProvider.FormatParamPlaceHolder("etl_job_status"), subSelect),
                    _stagingProvider.CreateParameter("etl_job_status", 1));


            //Lookup Existing Records and Set Session Keys accordingly
            GetExistingBatchSessions getExisting = 
                new GetExistingBatchSessions(_whProvider, _stagingProvider, _bulkStagingProvider);
            // Runs between the claim and the duplicate update. The update below matches claimed
            // rows against existing_id_values.
            getExisting.Execute();

            // Duplicates get status 3 and job key -2, so they drop out of the status-1 filter used
            // by ExecuteReader.
            int duplicateCount = _stagingProvider.ExecuteNonQuery(string.Format("update {0} set etl_job_key = {1}, etl_job_status = {2}" +
                                                                      " where etl_job_status = 1" +
                                                                      " and kc_batch_action_id in " +
                                                                      " (select kc_batch_action_id from existing_id_values" +
                                                                      " where existing_id_values.existing_record_id = {0}.kc_batch_action_id)",
                                                                      "kc_batch_action",
                                                                      _stagingProvider.FormatParamPlaceHolder("etl_job_key_neg"),
                                                                      _stagingProvider.FormatParamPlaceHolder("etl_job_status")),
                                                                      _stagingProvider.CreateParameter("etl_job_key_neg", -2),
                                                                      _stagingProvider.CreateParameter("etl_job_status", 3));

            // For example, 200 claimed with 15 duplicates leaves 185 rows reported for processing.
            retValue = retValue - duplicateCount;
            _logger.LogDebug(this.GetType(), "{0} kc_batch_action records found ...", retValue.ToString());
            // Counts rows still at status 0, meaning those beyond this batch's size that a later
            // call can claim.
            int remainingRecords = _stagingProvider.ExecuteScalarInt("select count(*) from kc_batch_action where etl_job_status = 0");
            _logger.LogDebug(this.GetType(), "{0} kc_batch_action records remaining ...", remainingRecords.ToString());
            if (duplicateCount > 0)
            {
                // Duplicate warnings go to the logger from GetLoggerInstanceEx, not to _logger.
                ILogger _duplicateLogger = LogRegistry.GetLoggerInstanceEx();

                _duplicateLogger.LogWarning(this.GetType(), "{0} duplicate batch actions discarded ...", duplicateCount.ToString(), 1101);
                    _logger.LogInfo(this.GetType(), "Duplicate etl_job_status set to 3 ...");
            }


            // A positive result is the number of rows ready to read. -2 means none are usable but
            // more are waiting: for example, 15 claimed, all duplicates, with 30 left. -1 means
            // everything claimed was a duplicate and nothing is left. 0 means nothing was claimed.
            if (retValue > 0)
            {
                return retValue;
            }
            else if (remainingRecords > 0) 
            {
                return -2;
            }
            else if (duplicateCount > 0)
            {
                return -1;
            }
            else
            {
                return 0;
            }
        }
    }
}
