/*
 * Reads document field status rows. Each status_kc_doc_field row is joined to its status_kc_doc
 * parent, and that parent to its kc_batch_action, so the batch, session-type and session end
 * columns repeat on every field row. Only rows with etl_job_status 1 are taken. ExecuteInt runs
 * the same joins and filter as a count and logs it. ExecuteReader returns the rows ordered by
 * session end time.
 */
using System;
using System.Text;
using System.Data;

using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Extract
{
    class ExtractStatusKcDocField : IExtractDataTask
    {
        private IDBMSProvider _dbProvider = null;
        private ILogger _logger = LogRegistry.GetLoggerInstance();
        int _etlJobKey = -1;

        public ExtractStatusKcDocField(IDBMSProvider dbProvider, int etlJobKey)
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
            sb.Append("select session_kc_batch_id, kc_batch_action_id, kc_doc_id, class_tsf_group_value, ");
            sb.Append("s_type_is_recognition, s_type_is_validation, s_type_is_classification, s_type_is_correction, s_type_is_docreview, ");
            sb.Append("session_end_datetime, status_kc_doc_field.* ");
            sb.Append("from kc_batch_action ");
            sb.Append("  inner join status_kc_doc ");
            sb.Append("  on (kc_batch_action.kc_batch_action_key = status_kc_doc.kc_batch_action_key) ");
            sb.Append("    inner join status_kc_doc_field ");
            sb.Append("    on (status_kc_doc_field.status_kc_doc_key = status_kc_doc.status_kc_doc_key) ");
            // etl_job_status has no table prefix, so it must exist in only one of the three joined
            // tables, or the database rejects the column as ambiguous.
            sb.Append("where etl_job_status = {0} order by session_end_datetime");

            // The placeholder text from FormatParamPlaceHolder replaces {0}, and the status value
            // 1 is bound through the parameter of the same name.
            return this._dbProvider.Select(String.Format(sb.ToString(),
                                    _dbProvider.FormatParamPlaceHolder("etl_job_status")),
                                    _dbProvider.CreateParameter("etl_job_status", (int?)1));
        }

        public int ExecuteInt()
        {
            StringBuilder sb = new StringBuilder();
            sb.Append("select count(*) ");
            sb.Append("from kc_batch_action ");
            sb.Append("  inner join status_kc_doc ");
            sb.Append("  on (kc_batch_action.kc_batch_action_key = status_kc_doc.kc_batch_action_key) ");
            sb.Append("    inner join status_kc_doc_field ");
            sb.Append("    on (status_kc_doc_field.status_kc_doc_key = status_kc_doc.status_kc_doc_key) ");
            sb.Append("where etl_job_status = {0}");

            // This counts joined field rows, not documents: a document with five field rows counts
            // five.
            int rowCount = _dbProvider.ExecuteScalarInt(String.Format(sb.ToString(),
                                                 _dbProvider.FormatParamPlaceHolder("etl_job_status")),
                                                 _dbProvider.CreateParameter("etl_job_status", (int?)1));

            _logger.LogDebug(GetType(), "{0} status_kc_doc_field records found ...", rowCount.ToString());

            return rowCount;
        }
        #endregion
    }
}
