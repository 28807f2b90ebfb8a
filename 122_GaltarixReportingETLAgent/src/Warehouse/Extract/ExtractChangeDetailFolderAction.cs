/*
 * Reads change_details_folder_act rows whose batch_edit parent has etl_job_status 1, together with
 * that parent's session columns. ExecuteInt counts rows over the same join and filter, so its
 * result matches the reader's row count as long as the data does not change between the two calls.
 * Both queries put the provider's placeholder into {0} and pass the status as a parameter instead
 * of writing it into the SQL.
 */
using System;
using System.Text;
using System.Data;

using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Extract
{
    class ExtractChangeDetailFolderAction : IExtractDataTask
    {
        private IDBMSProvider _dbProvider = null;
        private ILogger _logger = LogRegistry.GetLoggerInstance();
        int _etlJobKey = -1;

        public ExtractChangeDetailFolderAction(IDBMSProvider dbProvider, int etlJobKey)
        {
            _dbProvider = dbProvider;
            _etlJobKey = etlJobKey;
        }

        public void SetEtlJobKey(int etlJobKey)
        {
            _etlJobKey = etlJobKey;
        }

        #region IExtractDataTask Members

        public IDataReader ExecuteReader()
        {
            StringBuilder sb = new StringBuilder();
            sb.Append("select batch_edit_id, etl_job_status, etl_job_key, session_machine_name, session_module, session_module_id, session_kc_user, session_kc_user_fullname, session_station_id, session_batch_name, session_batch_descr, session_batch_priority, session_kc_batch_id, session_batch_class, session_batch_class_descr, session_site_name, session_site_id, ");
            sb.Append("change_details_folder_act.* ");
            sb.Append("from batch_edit ");
            sb.Append("  inner join change_details_folder_act ");
            sb.Append("  on (batch_edit.batch_edit_key = change_details_folder_act.batch_edit_key) ");
            // Ordering by action_datetime hands rows to the consumer oldest first.
            sb.Append("where etl_job_status = {0} order by change_details_folder_act.action_datetime");

            // String.Format only swaps in the provider-specific placeholder text. The value 1
            // travels as the typed parameter named etl_job_status, so the placeholder name and the
            // parameter name must match.
            return _dbProvider.Select(String.Format(sb.ToString(),
                                        _dbProvider.FormatParamPlaceHolder("etl_job_status")),
                                        _dbProvider.CreateParameter("etl_job_status", (int?)1));
        }

        public int ExecuteInt()
        {
            StringBuilder sb = new StringBuilder();
            sb.Append("select count(*) ");
            sb.Append("from batch_edit ");
            sb.Append("  inner join change_details_folder_act ");
            sb.Append("  on (batch_edit.batch_edit_key = change_details_folder_act.batch_edit_key) ");
            sb.Append("where etl_job_status = {0}");

            int rowCount = _dbProvider.ExecuteScalarInt(String.Format(sb.ToString(),
                                                    _dbProvider.FormatParamPlaceHolder("etl_job_status")),
                                                    _dbProvider.CreateParameter("etl_job_status", (int?)1));

            _logger.LogDebug(GetType(), "{0} change_details_folder_act records found ... ...", rowCount.ToString());

            return rowCount;
        }

        #endregion
    }

}
