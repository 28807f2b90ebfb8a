/*
 * Applies a staged batch of document rows to doc_dim after the base class has bulk-loaded them
 * into a temporary table. PerformUpdates runs a fixed sequence of SQL statements against that
 * table. First it copies existing doc_dim keys onto staged rows by doc_id. It then merges
 * processing fields into matched documents, inserts the rows still keyed -1 as new documents, and
 * finally merges classification, review and creation details. Each statement's text is chosen per
 * provider, because SQL Server and Oracle differ in where a merge's update condition sits and in
 * how new keys are produced; the affected-row counts are summed and returned.
 */
using System.Data;
using System.Data.OleDb;
using System.Linq;
using System.Text;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.DorvolinException;
using Galtarix.Reporting.ETLAgent.Services;
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension;


namespace Galtarix.Reporting.ETLAgent.Warehouse.Load
{
    /// <summary>
    /// Bulk load, cleanup and disposal are inherited unchanged; this class adds only the SQL that
    /// runs after the bulk load.
    /// </summary>
    class LoadDocumentDim : LoadDataTaskBase, ILoadDataTask
    {

        /// <summary>
        /// Written into etl_job_key through the {2} placeholder by the processing merge and by the
        /// insert; the classification, review and creation merges take etl_job_key from the staged
        /// rows instead. The value is -1 only until the constructor replaces it.
        /// </summary>
        private int _etlJobKey = -1;

        public LoadDocumentDim(DataTable tDocDim, IDBMSProvider dbProvider, int etlJobKey)
                : base( tDocDim, dbProvider)
        {
            _etlJobKey = etlJobKey;
        }

        /// <summary>
        /// These three overrides only delegate to the base class.
        /// </summary>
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

       
        /// <summary>
        /// Returns the total rows affected and runs nothing when the bulk load inserted no rows.
        /// The order is required: the key merge must come first because the processing merge needs
        /// real keys, and the insert picks exactly the rows still at -1. The insert leaves those
        /// staged rows at -1, and every later merge requires doc_key != -1, so documents created in
        /// this run are not touched again. A stop request throws ServiceStoppingException between
        /// steps, and statements that already ran stay run.
        /// </summary>
        public int PerformUpdates()
        {
            int ret = 0;
            int updateCount = 0;

            if (GetInsertedRowCount() > 0)
            {
                //do section updates after we are done with bulk load
                string countQuerySummBatch = _tempTable;
                IDBMSProvider p = _dbProvider;

                /* Key lookups and updates */
                _logger.LogInfo(this.GetType(), "Updating document keys ...");
                // The stop flag is checked before the key merge, the processing merge and each of
                // the last three merges, but not before the insert.
                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                {
                    throw new ServiceStoppingException();
                }

                StringBuilder q10 = new StringBuilder();
                q10.Append("merge /*+ FIRST_ROWS*/ into {0} tmp using ");
                q10.Append("( ");
                q10.Append("select doc_key, doc_id from doc_dim ");
                q10.Append(") new on (tmp.doc_id = new.doc_id) ");
                q10.Append("when matched then update set ");
                q10.Append("tmp.doc_key = new.doc_key ");

                // The chained assignment keeps this step's count for the log line and also adds it
                // to the running total.
                ret += updateCount = _dbProvider.ExecuteMergeQuery(string.Format(q10.ToString(), _tempTable));
                _logger.LogInfo(this.GetType(), "{0} rows affected ", updateCount.ToString());


                /* merge doc dim */
                _logger.LogInfo(this.GetType(), "Merging documents ...");
                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                {
                    throw new ServiceStoppingException();
                }
                // q1 holds only the tail of the merge; the merge head is added here before it runs.
                StringBuilder q1;
                // Any provider that is not SqlDataProvider gets the Oracle tail. Oracle puts the
                // freshness test in a WHERE after the SET list, while SQL Server appends it as AND
                // to WHEN MATCHED.
                if (!(_dbProvider is SqlDataProvider))
                {  
                    q1 = GetUpdateRegardlessOfSessionTypeOracle();
                }
                else
                {
                    q1 = GetUpdateRegardlessOfSessionTypeMSSQL();
                }
                // The head reads only staged rows ({1}) that already carry a real key and matches
                // them on doc_key. It ends at "when matched" so that either tail can continue it,
                // which is why both tails begin with a space.
                StringBuilder q1Head = new StringBuilder();
                q1Head.Append(_dbProvider is SqlDataProvider ? "merge into doc_dim using " : "merge /*+ FIRST_ROWS*/ into doc_dim using ");
                q1Head.Append("( ");
                q1Head.Append("select doc_key, tsf_class_key, form_type_key, doc_class_key, last_proc_date_key, last_proc_time_key, dt_last_proc_datetime, last_proc_user_key, last_proc_station_key, is_exported, export_date_key, export_time_key, group_value_key, action_type ");
                q1Head.Append("from {1} where doc_key != -1 ");
                q1Head.Append(") new on (doc_dim.doc_key = new.doc_key and doc_dim.doc_key != -1) ");
                q1Head.Append("when matched");
                // The head goes in front of the tail; when formatting, {1} is the staged table and
                // {2} is the job key.
                q1.Insert(0, q1Head.ToString());
                ret += updateCount = _dbProvider.ExecuteMergeQuery(string.Format(q1.ToString(), _tableName, _tempTable, _etlJobKey));
                _logger.LogInfo(this.GetType(), "{0} rows affected ", updateCount.ToString());
                

                // Creates doc_dim rows for staged documents the key merge did not match. On Oracle
                // the key comes from doc_dim_seq.nextval, so doc_key appears in both the column
                // list and the select list; on other providers doc_key is left out of both.
                StringBuilder q2 = new StringBuilder();
                q2.Append("insert /*+ APPEND */ into {0} ");
                q2.Append("(");
                if (_dbProvider is OracleDataProvider)
                {  
                    q2.Append("doc_key,");
                }
                q2.Append("doc_id, initial_doc_class_key, doc_class_key, initial_tsf_class_key, tsf_class_key, form_type_key, is_exported, is_aggr, group_value_key, create_date_key, create_time_key, dt_create_datetime, export_date_key, export_time_key, last_proc_date_key, last_proc_time_key, dt_last_proc_datetime, last_proc_station_key, last_proc_user_key, classified_date_key, classified_time_key, dt_last_class_datetime, reviewed_date_key, reviewed_time_key, dt_last_review_datetime, review_user_key, etl_job_key ");
                q2.Append(")");
                q2.Append("select ");
                if (_dbProvider is OracleDataProvider)
                {  
                    q2.Append("doc_dim_seq.nextval,");
                }
                q2.Append("doc_id, initial_doc_class_key, doc_class_key, initial_tsf_class_key, tsf_class_key, form_type_key, is_exported, is_aggr, group_value_key, create_date_key, create_time_key, dt_create_datetime, export_date_key, export_time_key, last_proc_date_key, last_proc_time_key, dt_last_proc_datetime, last_proc_station_key, last_proc_user_key, classified_date_key, classified_time_key, dt_last_class_datetime, reviewed_date_key, reviewed_time_key, dt_last_review_datetime, review_user_key, {2} as etl_job_key ");
                q2.Append("from {1} where {1}.doc_key = -1");

                // Runs through ExecuteNonQuery rather than ExecuteMergeQuery, but its count is
                // added to the total like the others.
                ret += updateCount = p.ExecuteNonQuery(string.Format(q2.ToString(), _tableName, _tempTable, _etlJobKey));
                _logger.LogInfo(this.GetType(), "{0} rows affected ", updateCount.ToString());
                

                /* classification set */
                _logger.LogInfo(this.GetType(), "Update classification set/update values  ...");
                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                {
                    throw new ServiceStoppingException();
                }

                // Overwrites classification fields only for staged rows with action_type 0 whose
                // classification time is later than the stored one.
                StringBuilder q3 = _dbProvider is SqlDataProvider ? GetUpdateClassificationSetMSSQL() : GetUpdateClassificationSetOracle();
                ret += updateCount = _dbProvider.ExecuteMergeQuery(string.Format(q3.ToString(), _tempTable, 4));
                _logger.LogInfo(this.GetType(), "{0} rows affected ", updateCount.ToString());

                /* doc_review set  */
                _logger.LogInfo(this.GetType(), "Update doc_review set/update values  ...");
                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                {
                    throw new ServiceStoppingException();
                }

                // Overwrites reviewer and review time only for staged rows with action_type 0
                // whose review time is later than the stored one.
                StringBuilder q4 = _dbProvider is SqlDataProvider ? GetUpdateReviewMSSQL() : GetUpdateReviewOracle();
                ret += updateCount = _dbProvider.ExecuteMergeQuery(string.Format(q4.ToString(), _tempTable, 16));
                _logger.LogInfo(this.GetType(), "{0} rows affected ", updateCount.ToString());

                /* doc_create set  */
                _logger.LogInfo(this.GetType(), "Update create doc action  ...");
                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                {
                    throw new ServiceStoppingException();
                }

                StringBuilder q5 = _dbProvider is SqlDataProvider ? GetUpdateDocCreateActionMSSQL() : GetUpdateDocCreateActionOracle();
                // Creation rows are picked by the bit in {1}. With 4, an action_type of 5 (binary
                // 101) gives 5 & 4 = 4 and qualifies, while 3 gives 3 & 4 = 0 and does not.
                ret += updateCount = _dbProvider.ExecuteMergeQuery(string.Format(q5.ToString(), _tempTable, 4));
                _logger.LogInfo(this.GetType(), "{0} rows affected ", updateCount.ToString());


            }

            return ret;
        }

        #region create doc updates

        /// <summary>
        /// Keeps the earliest creation. It updates when the stored document has no creation yet
        /// (create_date_key -1) or the staged one is earlier. For example, stored 10:00 and staged
        /// 09:30 is replaced, but staged 10:30 is left alone. The source is not filtered on
        /// doc_key, but the ON clause still excludes -1 keys.
        /// </summary>
        private static StringBuilder GetUpdateDocCreateActionOracle()
        {
            StringBuilder q16 = new StringBuilder();
            q16.Append("merge /*+ FIRST_ROWS*/ into doc_dim using ");
            q16.Append("( ");
            q16.Append("select doc_key, ");
            q16.Append("create_date_key, ");
            q16.Append("create_time_key, ");
            q16.Append("dt_create_datetime, ");
            q16.Append("etl_job_key ");
            q16.Append("from {0} where bitand(action_type, {1}) = {1} ");
            q16.Append(") new on (doc_dim.doc_key = new.doc_key and doc_dim.doc_key != -1 ) ");
            q16.Append("when matched then update set ");
            q16.Append("create_date_key = new.create_date_key, ");
            q16.Append("create_time_key = new.create_time_key, ");
            q16.Append("dt_create_datetime = new.dt_create_datetime, ");
            q16.Append("etl_job_key = new.etl_job_key ");
            q16.Append("where (doc_dim.create_date_key = -1 or new.dt_create_datetime < doc_dim.dt_create_datetime) ");
            return q16;
        }

        /// <summary>
        /// Same rule as the Oracle version; the condition is part of WHEN MATCHED instead of a
        /// trailing WHERE.
        /// </summary>
        private static StringBuilder GetUpdateDocCreateActionMSSQL()
        {
            StringBuilder q16 = new StringBuilder();
            q16.Append("merge into doc_dim using ");
            q16.Append("( ");
            q16.Append("select doc_key, ");
            q16.Append("create_date_key, ");
            q16.Append("create_time_key, ");
            q16.Append("dt_create_datetime, ");
            q16.Append("etl_job_key ");
            q16.Append("from {0} where (action_type & {1}) = {1} ");
            q16.Append(") new on (doc_dim.doc_key = new.doc_key and doc_dim.doc_key != -1) ");
            q16.Append("when matched ");
            q16.Append("and (doc_dim.create_date_key = -1 or new.dt_create_datetime < doc_dim.dt_create_datetime) ");
            q16.Append("then update set ");
            q16.Append("create_date_key = new.create_date_key, ");
            q16.Append("create_time_key = new.create_time_key, ");
            q16.Append("dt_create_datetime = new.dt_create_datetime, ");
            q16.Append("etl_job_key = new.etl_job_key ");
            return q16;
        }
        #endregion

        #region doc_review updates
        /// <summary>
        /// Updates only when the staged review time is strictly later, so an equal time changes
        /// nothing. If either time is NULL the comparison is not true, so the row is not updated.
        /// </summary>
        private static StringBuilder GetUpdateReviewOracle()
        {
            StringBuilder q15 = new StringBuilder();
            q15.Append("merge /*+ FIRST_ROWS*/ into doc_dim using ");
            q15.Append("( ");
            q15.Append("select doc_key, ");
            q15.Append("reviewed_date_key, ");
            q15.Append("reviewed_time_key, ");
            q15.Append("review_user_key, ");
            q15.Append("dt_last_review_datetime, ");
            q15.Append("etl_job_key ");
            q15.Append("from {0} where action_type = 0 and doc_key != -1 ");
            q15.Append(") new on (doc_dim.doc_key = new.doc_key and doc_dim.doc_key != -1) ");
            q15.Append("when matched then update set ");
            q15.Append("reviewed_date_key = new.reviewed_date_key, ");
            q15.Append("reviewed_time_key = new.reviewed_time_key, ");
            q15.Append("review_user_key = new.review_user_key, ");
            q15.Append("dt_last_review_datetime = new.dt_last_review_datetime, ");
            q15.Append("etl_job_key = new.etl_job_key ");
            q15.Append("where new.dt_last_review_datetime > doc_dim.dt_last_review_datetime ");
            return q15;
        }

        /// <summary>
        /// Same rule as the Oracle version, with the time test placed on WHEN MATCHED.
        /// </summary>
        private static StringBuilder GetUpdateReviewMSSQL()
        {
            StringBuilder q15 = new StringBuilder();
            q15.Append("merge into doc_dim using ");
            q15.Append("( ");
            q15.Append("select doc_key, ");
            q15.Append("reviewed_date_key, ");
            q15.Append("reviewed_time_key, ");
            q15.Append("review_user_key, ");
            q15.Append("dt_last_review_datetime, ");
            q15.Append("etl_job_key ");
            q15.Append("from {0} where action_type = 0 and doc_key != -1 ");
            q15.Append(") new on (doc_dim.doc_key = new.doc_key and doc_dim.doc_key != -1) ");
            q15.Append("when matched ");
            q15.Append("and new.dt_last_review_datetime > doc_dim.dt_last_review_datetime ");
            q15.Append("then update set ");
            q15.Append("reviewed_date_key = new.reviewed_date_key, ");
            q15.Append("reviewed_time_key = new.reviewed_time_key, ");
            q15.Append("review_user_key = new.review_user_key, ");
            q15.Append("dt_last_review_datetime = new.dt_last_review_datetime, ");
            q15.Append("etl_job_key = new.etl_job_key ");
            return q15;
        }
        #endregion

        #region classification set updates
        /// <summary>
        /// Same pattern for classification, and a later classification also replaces
        /// initial_tsf_class_key and initial_doc_class_key.
        /// </summary>
        private static StringBuilder GetUpdateClassificationSetOracle()
        {
            StringBuilder q14 = new StringBuilder();
            q14.Append("merge /*+ FIRST_ROWS*/ into doc_dim using ");
            q14.Append("( ");
            q14.Append("select doc_key, ");
            q14.Append("initial_tsf_class_key, ");
            q14.Append("initial_doc_class_key, ");
            q14.Append("classified_date_key, ");
            q14.Append("classified_time_key, ");
            q14.Append("dt_last_class_datetime, ");
            q14.Append("etl_job_key ");
            q14.Append("from {0} where action_type = 0 and doc_key != -1 ");
            q14.Append(") new on (doc_dim.doc_key = new.doc_key and doc_dim.doc_key != -1) ");
            q14.Append("when matched then update set ");
            q14.Append("initial_tsf_class_key = new.initial_tsf_class_key, ");
            q14.Append("initial_doc_class_key = new.initial_doc_class_key, ");
            q14.Append("classified_date_key = new.classified_date_key, ");
            q14.Append("classified_time_key = new.classified_time_key, ");
            q14.Append("dt_last_class_datetime = new.dt_last_class_datetime, ");
            q14.Append("etl_job_key = new.etl_job_key ");
            q14.Append("where new.dt_last_class_datetime > doc_dim.dt_last_class_datetime ");
            return q14;
        }

        private static StringBuilder GetUpdateClassificationSetMSSQL()
        {
            StringBuilder q14 = new StringBuilder();
            q14.Append("merge into doc_dim using ");
            q14.Append("( ");
            q14.Append("select doc_key, ");
            q14.Append("initial_tsf_class_key, ");
            q14.Append("initial_doc_class_key, ");
            q14.Append("classified_date_key, ");
            q14.Append("classified_time_key, ");
            q14.Append("dt_last_class_datetime, ");
            q14.Append("etl_job_key ");
            q14.Append("from {0} where action_type = 0 and doc_key != -1");
            q14.Append(") new on (doc_dim.doc_key = new.doc_key and doc_dim.doc_key != -1) ");
            q14.Append("when matched ");
            q14.Append("and new.dt_last_class_datetime > doc_dim.dt_last_class_datetime ");
            q14.Append("then update set ");
            q14.Append("initial_tsf_class_key = new.initial_tsf_class_key, ");
            q14.Append("initial_doc_class_key = new.initial_doc_class_key, ");
            q14.Append("classified_date_key = new.classified_date_key, ");
            q14.Append("classified_time_key = new.classified_time_key, ");
            q14.Append("dt_last_class_datetime = new.dt_last_class_datetime, ");
            q14.Append("etl_job_key = new.etl_job_key ");
            return q14;
        }
        #endregion

        #region update columns that are outside of various specified sessions
        /// <summary>
        /// Tail for the Oracle processing merge, applied only to staged rows with action_type 0 and
        /// a later processing time. group_value_key keeps the stored value when the staged one is
        /// -1: stored 7 with staged -1 stays 7, while staged 12 becomes 12. etl_job_key gets the
        /// job key {2}, not a staged column.
        /// </summary>
        private static StringBuilder GetUpdateRegardlessOfSessionTypeOracle()
        {
            StringBuilder q1 = new StringBuilder();
            //have to negate the error for merge sql running against current
            q1.Append(" then update set ");
            q1.Append("doc_dim.tsf_class_key = new.tsf_class_key, ");
            q1.Append("doc_dim.form_type_key = new.form_type_key, ");
            q1.Append("doc_dim.doc_class_key = new.doc_class_key, ");
            q1.Append("doc_dim.last_proc_date_key = new.last_proc_date_key, ");
            q1.Append("doc_dim.last_proc_time_key = new.last_proc_time_key, ");
            q1.Append("doc_dim.dt_last_proc_datetime = new.dt_last_proc_datetime, ");
            q1.Append("doc_dim.last_proc_user_key = new.last_proc_user_key, ");
            q1.Append("doc_dim.last_proc_station_key = new.last_proc_station_key, ");
            q1.Append("doc_dim.is_exported = new.is_exported, ");
            q1.Append("doc_dim.export_date_key = new.export_date_key, ");
            q1.Append("doc_dim.export_time_key = new.export_time_key, ");
            q1.Append("doc_dim.group_value_key = CASE WHEN (new.group_value_key != -1) THEN new.group_value_key ELSE doc_dim.group_value_key END, ");
            q1.Append("doc_dim.etl_job_key = {2} ");
            q1.Append("where new.dt_last_proc_datetime > doc_dim.dt_last_proc_datetime and new.action_type = 0 ");
            return q1;
        }
        /// <summary>
        /// Same assignments as the Oracle tail, but the condition comes first because it extends
        /// WHEN MATCHED.
        /// </summary>
        private static StringBuilder GetUpdateRegardlessOfSessionTypeMSSQL()
        {
            StringBuilder q1 = new StringBuilder();
            //have to negate the error for merge sql running against current
            q1.Append(" and new.dt_last_proc_datetime > doc_dim.dt_last_proc_datetime and new.action_type = 0 ");
            q1.Append("then update set ");
            q1.Append("doc_dim.tsf_class_key = new.tsf_class_key, ");
            q1.Append("doc_dim.form_type_key = new.form_type_key, ");
            q1.Append("doc_dim.doc_class_key = new.doc_class_key, ");
            q1.Append("doc_dim.last_proc_date_key = new.last_proc_date_key, ");
            q1.Append("doc_dim.last_proc_time_key = new.last_proc_time_key, ");
            q1.Append("doc_dim.dt_last_proc_datetime = new.dt_last_proc_datetime, ");
            q1.Append("doc_dim.last_proc_user_key = new.last_proc_user_key, ");
            q1.Append("doc_dim.last_proc_station_key = new.last_proc_station_key, ");
            q1.Append("doc_dim.is_exported = new.is_exported, ");
            q1.Append("doc_dim.export_date_key = new.export_date_key, ");
            q1.Append("doc_dim.export_time_key = new.export_time_key, ");
            q1.Append("doc_dim.group_value_key = CASE WHEN (new.group_value_key != -1) THEN new.group_value_key ELSE doc_dim.group_value_key END, ");
            q1.Append("doc_dim.etl_job_key = {2} ");
            return q1;
        }
        #endregion
    }
}
