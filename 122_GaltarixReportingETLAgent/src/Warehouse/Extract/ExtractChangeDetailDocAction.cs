/*
 * Reads change_details_doc_act rows joined to their batch_edit session columns, keeping only
 * batch_edit rows whose etl_job_status equals StageJobStatus.Extracted. ExecuteInt counts the same
 * join and logs the count, and ExecuteReader returns the rows themselves. Both methods format a
 * provider-specific placeholder into the query text and bind the status value as a named
 * parameter.
 */
using System.Data;
using System.Text;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Extract
{
    class ExtractChangeDetailDocAction: IExtractDataTask
    {
        #region Private Data
        private IDBMSProvider _dbProvider;
        private ILogger _logger = LogRegistry.GetLoggerInstance();
        /// <summary>
        /// Starts at -1 and is replaced by the constructor argument or by SetEtlJobKey.
        /// </summary>
        private int _etlJobKey = -1;
        #endregion

        #region ctor
        public ExtractChangeDetailDocAction(IDBMSProvider dbProvider, int etlJobKey)
        {
            _dbProvider = dbProvider;
            _etlJobKey = etlJobKey;
        }
        #endregion

        #region Public ExtractTask Contract
        public void SetEtlJobKey(int etlJobKey)
        {
            _etlJobKey = etlJobKey;
        }

        public IDataReader ExecuteReader()
        {
            StringBuilder sQuery = new StringBuilder();

            sQuery.Append("select batch_edit_id, etl_job_status, etl_job_key, session_machine_name, session_module, session_module_id, session_kc_user, session_kc_user_fullname, session_station_id, session_batch_name, session_batch_descr, session_batch_priority, session_kc_batch_id, session_batch_class, session_batch_class_descr, session_site_name, session_site_id, ");
            // The session columns come from batch_edit, and every column of change_details_doc_act
            // follows them in the same row.
            sQuery.Append("change_details_doc_act.* ");
            sQuery.Append("from batch_edit ");
            sQuery.Append("  inner join change_details_doc_act ");
            sQuery.Append("  on (batch_edit.batch_edit_key = change_details_doc_act.batch_edit_key) ");
            // The {0} token is filled in by string.Format with the provider's placeholder, not
            // with the status value. Rows come back in action_datetime order.
            sQuery.Append("where etl_job_status = {0} order by change_details_doc_act.action_datetime");

            // The status is cast to int? and bound as the parameter named etl_job_status, the same
            // name used to build the placeholder, so the two stay paired.
            return _dbProvider.Select(string.Format(sQuery.ToString(), _dbProvider.FormatParamPlaceHolder("etl_job_status")), _dbProvider.CreateParameter("etl_job_status", (int?)StageJobStatus.Extracted));
        }

        public int ExecuteInt()
        {
            StringBuilder sQuery = new StringBuilder();

            sQuery.Append("select count(*) ");
            sQuery.Append("from batch_edit ");
            sQuery.Append("  inner join change_details_doc_act ");
            sQuery.Append("  on (batch_edit.batch_edit_key = change_details_doc_act.batch_edit_key) ");
            // Same join and filter as ExecuteReader, so the count matches the number of rows the
            // reader would return; no ordering is needed for a count.
            sQuery.Append("where etl_job_status = {0}");

            int rv = _dbProvider.ExecuteScalarInt(string.Format(sQuery.ToString(), _dbProvider.FormatParamPlaceHolder("etl_job_status")), _dbProvider.CreateParameter("etl_job_status", (int?)StageJobStatus.Extracted));
            // The count is logged at debug level before it is returned.
            _logger.LogDebug(GetType(), "{0} change_details_doc_act records found ... ...", rv.ToString());
            return rv;
        }
        #endregion


    }
}
