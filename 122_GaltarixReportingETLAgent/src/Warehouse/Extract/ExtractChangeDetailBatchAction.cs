using System;
using System.Linq;
using System.Text;
using System.Data;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.Warehouse.Fact;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Extract
{
    /// <summary>
    /// Extracts change detail records for batch actions still marked new, together with the session
    /// context of the batch edit that owns them.
    /// </summary>
    class ExtractChangeDetailBatchAction : IExtractDataTask
    {
        /// <summary>
        /// Provides access to data in the WH database.
        /// </summary>
        private IDBMSProvider _dbProvider;

        /// <summary>
        /// Handles message logging in the WH database.
        /// </summary>
        private ILogger _logger = LogRegistry.GetLoggerInstance();

        /// <summary>
        /// The ETL Job key for current job
        /// </summary>
        private Int32 _etlJobKey = -1;

        public ExtractChangeDetailBatchAction(IDBMSProvider dbProvider, Int32 etlJobKey)
        {
            _dbProvider = dbProvider;
            _etlJobKey = etlJobKey;
        }

        public void SetEtlJobKey(Int32 etlJobKey)
        {
            _etlJobKey = etlJobKey;
        }

        /// <summary>
        /// Rows are ordered by action time so the audit facts are produced in the order the actions
        /// happened.
        /// </summary>
        public IDataReader ExecuteReader()
        {
            StringBuilder sb = new StringBuilder();
            //pick up the current user and station from the batch_edit staging table. The object states refer to the time stamp of the log record in the change_details_batch_object
            sb.Append("select batch_edit_id, etl_job_status, etl_job_key, session_machine_name, session_module, session_module_id, session_kc_user, session_kc_user_fullname, session_station_id, session_batch_name, session_batch_descr, session_batch_priority, session_kc_batch_id, session_batch_class, session_batch_class_descr, session_site_name, session_site_id, ");
            // Every column of the detail table is returned, so adding a column there changes the
            // reader shape that the transform receives.
            sb.Append("change_details_batch_act.* "); //pick up the detail object
            sb.Append("from batch_edit ");
            sb.Append("  inner join change_details_batch_act ");
            sb.Append("  on (batch_edit.batch_edit_key = change_details_batch_act.batch_edit_key) ");
            // The status value 1 is written into the text here, while ExecuteInt passes it as a
            // parameter; both must keep the same value so the count matches the rows read.
            sb.Append("where etl_job_status = 1 order by change_details_batch_act.action_datetime");

            return _dbProvider.Select(sb.ToString());
        }

        /// <summary>
        /// Counts the same join as ExecuteReader with the same status filter.
        /// </summary>
        public Int32 ExecuteInt()
        {
            StringBuilder sb = new StringBuilder();
            sb.Append("select count(*) ");
            //FROM clause needs to be the same as in ExecuteReader above
            sb.Append("from batch_edit ");
            sb.Append("  inner join change_details_batch_act ");
            sb.Append("  on (batch_edit.batch_edit_key = change_details_batch_act.batch_edit_key) ");
            sb.Append("where etl_job_status = {0}");

            Int32 recCount = _dbProvider.ExecuteScalarInt(string.Format(sb.ToString(),
                                         _dbProvider.FormatParamPlaceHolder("etl_job_status")),
                                         _dbProvider.CreateParameter("etl_job_status", 1)); //1 = "new" status
            _logger.LogDebug(this.GetType(), "{0} change_details_batch_act records found ... ...", recCount.ToString());
            return recCount;
        }
    }
}
