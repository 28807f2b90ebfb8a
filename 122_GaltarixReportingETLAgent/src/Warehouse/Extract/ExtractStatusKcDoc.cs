/*
 * Reads document status records for the batch actions at etl_job_status 1. ExecuteReader joins
 * kc_batch_action to status_kc_doc on kc_batch_action_key, takes the session and s_type_is_*
 * columns plus every status_kc_doc column, and orders the rows by session_end_datetime. ExecuteInt
 * counts the rows of the same join and filter, so both methods agree while the status is
 * unchanged.
 */
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;
using System.Data;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Extract
{
    class ExtractStatusKcDoc : IExtractDataTask
    {
        IDBMSProvider _dbProvider;
        ILogger _logger = LogRegistry.GetLoggerInstance();

        int _etlJobKey = -1;

        public ExtractStatusKcDoc(IDBMSProvider dbProvider, int etlJobKey)
        {
            _dbProvider = dbProvider;
            _etlJobKey = etlJobKey;
        }

        public void SetEtlJobKey(int etlJobKey)
        {
            _etlJobKey = etlJobKey;
        }
                        
        public IDataReader ExecuteReader()
        {
            // The status 1 filter is a bound parameter named etl_job_status, and its placeholder
            // syntax is taken from the provider, so the query text follows that provider's
            // parameter style.
            return _dbProvider.Select(string.Format(
                "select " +
                "session_kc_batch_id, " +
                "kc_batch_action_id, " +
                "session_module_id, " +
                "session_module, " +
                "session_site_id, " +
                "session_site_name, " +
                "session_station_id, " +
                "session_kc_user, " +
                "session_kc_user_fullname, " +
                "session_event_type, " +
                "session_end_datetime, " +
                "s_type_is_recognition, " +
                "s_type_is_validation, " +
                "s_type_is_classification, " +
                "s_type_is_correction, " +
                "s_type_is_docreview, " +
                "status_kc_doc.* " +
                "from kc_batch_action inner join status_kc_doc on " +
                " (kc_batch_action.kc_batch_action_key = status_kc_doc.kc_batch_action_key) " +
                " where etl_job_status = {0} " +
                "order by session_end_datetime",
                _dbProvider.FormatParamPlaceHolder("etl_job_status")),
                _dbProvider.CreateParameter("etl_job_status", 1));
        }

        public int ExecuteInt()
        {
            // This counts joined rows, so a batch action with several status_kc_doc rows is
            // counted once per row, and one with none is not counted.
            int retVal = _dbProvider.ExecuteScalarInt(
                string.Format("select count(*) from kc_batch_action inner join status_kc_doc on " +
                    " (kc_batch_action.kc_batch_action_key = status_kc_doc.kc_batch_action_key) " +
                    "where etl_job_status = {0}", 
                    _dbProvider.FormatParamPlaceHolder("etl_job_status")), 
                _dbProvider.CreateParameter("etl_job_status", 1));

            // The count is logged at debug level before it is returned to the caller.
            _logger.LogDebug(this.GetType(), "{0} status_kc_doc records found ...", retVal.ToString());
            
            return retVal;
        }
    }
}
