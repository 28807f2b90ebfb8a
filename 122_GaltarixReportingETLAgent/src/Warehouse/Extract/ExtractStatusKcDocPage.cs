using System;
using System.Linq;
using System.Text;
using System.Data;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Extract
{
    /// <summary>
    /// Extracts the page-level status rows that are still marked new, joined up through their
    /// document and batch action, for the current ETL job.
    /// </summary>
    class ExtractStatusKcDocPage : IExtractDataTask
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

        /// <summary>
        /// The job key is kept here and can be replaced later through SetEtlJobKey; neither query
        /// in this class filters on it.
        /// </summary>
        public ExtractStatusKcDocPage(IDBMSProvider dbProvider, Int32 etlJobKey)
        {
            _dbProvider = dbProvider;
            _etlJobKey = etlJobKey;
        }

        public void SetEtlJobKey(Int32 etlJobKey)
        {
            _etlJobKey = etlJobKey;
        }

        /// <summary>
        /// Rows come back ordered by session end time so later steps see pages in the order their
        /// sessions finished.
        /// </summary>
        public IDataReader ExecuteReader()
        {
            StringBuilder sb = new StringBuilder();
            sb.Append("select session_kc_batch_id, kc_batch_action_id, kc_doc_id, "); //the columns we need for the STG table
            sb.Append("s_type_is_recognition, s_type_is_validation, s_type_is_classification, s_type_is_correction, s_type_is_docreview, "); //the columns we need for the TF table
            sb.Append("class_tsf_class, class_form_type, session_kc_user, session_kc_user_fullname,  session_end_datetime, is_exported_completely, page_id ");
            sb.Append("from kc_batch_action ");  //batch_action is parent of doc and doc is parent of page, hence the relationships
            sb.Append("  inner join status_kc_doc ");
            sb.Append("  on (kc_batch_action.kc_batch_action_key = status_kc_doc.kc_batch_action_key) ");
            sb.Append("    inner join status_kc_doc_page ");
            sb.Append("    on (status_kc_doc_page.status_kc_doc_key = status_kc_doc.status_kc_doc_key) ");
            // The placeholder is formatted by the provider, since the parameter marker syntax
            // differs between Oracle and SQL Server.
            sb.Append("where etl_job_status = {0} order by session_end_datetime"); //{0} is a substitution for DB provider who will put there the specific parameter placeholder format

            // Only rows whose etl_job_status equals 1 are selected; the format call must run
            // before Select so the placeholder exists in the text.
            return _dbProvider.Select(string.Format(sb.ToString(), _dbProvider.FormatParamPlaceHolder("etl_job_status")), //{0} is here
                                            _dbProvider.CreateParameter("etl_job_status", 1)); //status = 1 = "new" record
        }

        /// <summary>
        /// Returns how many rows ExecuteReader would yield; the join and the where clause have to
        /// match it or the count will disagree with the rows read.
        /// </summary>
        public Int32 ExecuteInt()
        {
            StringBuilder sb = new StringBuilder();
            sb.Append("select count(*) ");
            //FROM clause needs to be the same as in ExecuteReader above
            sb.Append("from kc_batch_action ");
            sb.Append("  inner join status_kc_doc ");
            sb.Append("  on (kc_batch_action.kc_batch_action_key = status_kc_doc.kc_batch_action_key) ");
            sb.Append("    inner join status_kc_doc_page ");
            sb.Append("    on (status_kc_doc_page.status_kc_doc_key = status_kc_doc.status_kc_doc_key) ");
            sb.Append("where etl_job_status = {0}");

            Int32 recCount = _dbProvider.ExecuteScalarInt(string.Format(sb.ToString(),
                                         _dbProvider.FormatParamPlaceHolder("etl_job_status")),
                                         _dbProvider.CreateParameter("etl_job_status", 1)); //1 = "new" status
            _logger.LogDebug(this.GetType(), "{0} status_kc_doc_page records found ...", recCount.ToString());
            return recCount;
        }
    }
}
