/*
 * Reads, from the staging tables, the page change detail rows of every batch edit whose
 * etl_job_status is 1 (Extracted in StageJobStatus), together with that batch edit's session
 * columns. ExecuteInt counts the rows with the same join and filter, and ExecuteReader returns the
 * rows themselves through the provider's Select, ordered by action time.
 */
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;
using System.Data;
using System.Text;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Extract
{
    /// <summary>
    /// Extracts page change detail records of the batch edits marked for processing, together
    /// with the session context of the batch edit that owns them.
    /// </summary>
    class ExtractChangeDetailPageAction : IExtractDataTask
    {
        IDBMSProvider _dbProvider;
        ILogger _logger = LogRegistry.GetLoggerInstance();

        int _etlJobKey = -1;

        public ExtractChangeDetailPageAction(IDBMSProvider dbProvider, int etlJobKey)
        {
            _dbProvider = dbProvider;
            _etlJobKey = etlJobKey;
        }

        /// <summary>
        /// Replaces the key given to the constructor. Neither query shown here reads it.
        /// </summary>
        public void SetEtlJobKey(int etlJobKey)
        {
            _etlJobKey = etlJobKey;
        }
                        
        /// <summary>
        /// Reads change_details_page_act rows whose batch edit is marked for processing
        /// (etl_job_status 1), ordered by action time.
        /// </summary>
        public IDataReader ExecuteReader()
        {
            StringBuilder sb = new StringBuilder();
            // The session columns come from batch_edit. change_details_page_act.* then appends
            // every column of the page action row.
            sb.Append("select batch_edit_id, etl_job_status, etl_job_key, session_machine_name, session_module, session_module_id, " +
                "session_kc_user, session_kc_user_fullname, session_station_id, session_batch_name, session_batch_descr, session_batch_priority, " +
                "session_kc_batch_id, session_batch_class, session_batch_class_descr, session_site_name, session_site_id, "
            );
            sb.Append("change_details_page_act.* ");

            sb.Append("from batch_edit ");

            sb.Append("  inner join change_details_page_act ");
            // Because this is an inner join, a batch edit with no page actions yields no rows.
            sb.Append("  on (batch_edit.batch_edit_key = change_details_page_act.batch_edit_key) ");

            // {0} is left open for the provider's parameter placeholder, so one SQL text serves
            // each DBMS provider. Ordering by action_datetime hands the actions on in the order
            // they happened.
            sb.Append("where etl_job_status = {0} order by change_details_page_act.action_datetime");            

            // The placeholder and the parameter both use the name etl_job_status. The bound value
            // is 1.
            return _dbProvider.Select(string.Format(sb.ToString(), _dbProvider.FormatParamPlaceHolder("etl_job_status")),
                _dbProvider.CreateParameter("etl_job_status", 1));
        }

        public int ExecuteInt()
        {
            StringBuilder sb = new StringBuilder();
            sb.Append("select count(*) ");

            sb.Append("from batch_edit ");

            sb.Append("  inner join change_details_page_act ");
            sb.Append("  on (batch_edit.batch_edit_key = change_details_page_act.batch_edit_key) ");

            // Same join and filter as ExecuteReader, so the count matches the rows the reader
            // returns while the statuses stay unchanged.
            sb.Append("where etl_job_status = {0}");
            
            // count query
            int retVal = _dbProvider.ExecuteScalarInt(string.Format(sb.ToString(), _dbProvider.FormatParamPlaceHolder("etl_job_status")), _dbProvider.CreateParameter("etl_job_status", 1));
            _logger.LogDebug(this.GetType(), "{0} change_details_page_act records found ... ...", retVal.ToString());

            return retVal;
        }
    }
}
