/*
 * Loads page rows from a temp table into page_dim. After the inherited BulkLoad fills _tempTable,
 * PerformUpdates fills doc_key, batch_key and page_key in the temp rows from doc_dim, batch_dim
 * and page_dim. It then uses page_key to split them: rows with a real key update existing pages,
 * and rows still at -1 are inserted as new pages. The last-proc, review, classification and
 * creation merges each change a page only when the arriving timestamp wins. A stop request checked
 * before most steps throws ServiceStoppingException.
 */
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.DorvolinException;
using Galtarix.Reporting.ETLAgent.Logging;
using System.Linq;
using System.Text;
using System.Data;
using Galtarix.Reporting.ETLAgent.Services;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Load
{
    internal class LoadPageDim : LoadDataTaskBase, ILoadDataTask
    {
        /// <summary>
        /// Job key stamped on inserted pages and on pages whose review or classification data
        /// changes; the last-proc and creation merges leave etl_job_key as it is.
        /// </summary>
        private int _etlJobKey;
        public LoadPageDim(DataTable tPageDim, IDBMSProvider dbProvider, int etlJobKey) :
            base(tPageDim, dbProvider)
        {
            _etlJobKey = etlJobKey;
        }

        /// <summary>
        /// The overrides only forward to the base class.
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
            int nRecordsAffected = base.BulkLoad();
            return nRecordsAffected;
        }

        /// <summary>
        /// Order matters: the three key lookups must finish before the page_key != -1 filters and
        /// the page_key = -1 insert can split existing from new pages. The result is the sum of row
        /// counts from all eight statements.
        /// </summary>
        public int PerformUpdates()
        {
            int result = 0;
            // With no inserted rows nothing runs and 0 is returned.
            if (GetInsertedRowCount() > 0)
            {
                int nRecords = 0;
                var tempTable = this._tempTable;

                // Updating document keys
                _logger.LogInfo(GetType(), "Updating document keys  ... ");
                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                    throw new ServiceStoppingException();

                StringBuilder s = new StringBuilder();
                // Copies doc_key from doc_dim onto temp rows by doc_id; there is no insert branch,
                // so temp rows whose doc_id is missing from doc_dim keep their loaded doc_key. The
                // same text, Oracle hint included, goes to every provider; SQL Server reads the
                // hint as a comment.
                s.Append("merge /*+ FIRST_ROWS*/ into {0} tmp using ");
                s.Append("( ");
                s.Append("select doc_key, doc_id from doc_dim ");
                s.Append(") new on (tmp.doc_id = new.doc_id) ");
                s.Append("when matched then update set ");
                s.Append("tmp.doc_key = new.doc_key ");
                result += nRecords = _dbProvider.ExecuteMergeQuery(string.Format(s.ToString(), tempTable));
                _logger.LogInfo(GetType(), "{0} rows affected ", nRecords.ToString());

                // Updating batch keys
                _logger.LogInfo(GetType(), "Updating batch keys  ... ");
                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                    throw new ServiceStoppingException();

                StringBuilder ss = new StringBuilder();
                // Same pattern for batch_key by batch_id.
                ss.Append("merge /*+ FIRST_ROWS*/ into {0} tmp using ");
                ss.Append("( ");
                ss.Append("select batch_key, batch_id from batch_dim ");
                ss.Append(") new on (tmp.batch_id = new.batch_id) ");
                ss.Append("when matched then update set ");
                ss.Append("tmp.batch_key = new.batch_key ");
                result += nRecords = _dbProvider.ExecuteMergeQuery(string.Format(ss.ToString(), tempTable));
                _logger.LogInfo(GetType(), "{0} rows affected ", nRecords.ToString());

                // Updating page keys
                _logger.LogInfo(GetType(), "Updating page keys ... ");
                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                    throw new ServiceStoppingException();

                StringBuilder sss = new StringBuilder();
                // Temp rows whose page_id already exists get its page_key; the rest keep the
                // loaded page_key, and the insert below picks the rows still at -1.
                sss.Append("merge /*+ FIRST_ROWS*/ into {0} tmp using ");
                sss.Append("( ");
                sss.Append("select page_key, page_id from page_dim ");
                sss.Append(") new on (tmp.page_id = new.page_id) ");
                sss.Append("when matched then update set ");
                sss.Append("tmp.page_key = new.page_key ");
                result += nRecords = _dbProvider.ExecuteMergeQuery(string.Format(sss.ToString(), tempTable));
                _logger.LogInfo(GetType(), "{0} rows affected ", nRecords.ToString());

                
                // This log line and stop check cover both the last-proc merge and the insert that
                // follows.
                _logger.LogInfo(GetType(), "Merging page_dim records  ... ");
                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                    throw new ServiceStoppingException();

                //Update last proc data
                StringBuilder lastProc;
                // SQL Server and Oracle place the newer-than test in different parts of MERGE, so
                // only the tail after 'when matched' differs.
                if ((_dbProvider is SqlDataProvider))
                    lastProc = GetUpdateLastProcDataMSSQL();
                else
                    lastProc = GetUpdateLastProcDataOracle();

                StringBuilder sLastProc = new StringBuilder();
                // Combines a head ending in 'when matched' with the dialect tail. SQL Server gets
                // '... when matched and new.dt_last_proc_datetime > ... then update set ...',
                // Oracle gets '... when matched then update set ... where
                // new.dt_last_proc_datetime > ...'. Temp rows at page_key -1 are left out, so
                // pages inserted next are not touched here.
                sLastProc.Append((_dbProvider is SqlDataProvider) ? "merge into page_dim using " : "merge /*+ FIRST_ROWS*/ into page_dim using ");
                // DISTINCT collapses identical temp rows for a page; MERGE fails when one page_dim
                // row is matched by more than one source row.
                sLastProc.Append("(select distinct page_key, last_proc_date_key, last_proc_time_key, dt_last_proc_datetime, batch_key, doc_key, is_exported, tsf_class_key ");
                sLastProc.Append("from {0} where page_key != -1 ");
                sLastProc.Append(") new on (new.page_key = page_dim.page_key) when matched");
                sLastProc.Append(lastProc.ToString());
                result += nRecords = _dbProvider.ExecuteMergeQuery(string.Format(sLastProc.ToString(), tempTable));
                _logger.LogInfo(GetType(), "{0} rows affected ", nRecords.ToString());

                StringBuilder ssss = new StringBuilder();
                // Runs after the last-proc merge and has no stop check or log line of its own. {0}
                // is _tableName, {1} the temp table, {2} the job key. Only rows whose page_key is
                // still -1 after the lookup are inserted.
                ssss.Append("insert /*+ APPEND */ into {0} ");
                ssss.Append("( ");
                // On Oracle the key comes from page_dim_seq.nextval; other providers leave
                // page_key out of the column list, so the database has to supply it.
                if (_dbProvider is OracleDataProvider)
                    ssss.Append("page_key,");
                ssss.Append("page_id, batch_key, doc_key, last_proc_date_key, last_proc_time_key, dt_last_proc_datetime,create_date_key,create_time_key,dt_create_datetime, ");
                ssss.Append("initial_tsf_class_key, tsf_class_key, is_exported, classified_date_key, classified_time_key, dt_last_class_datetime,reviewed_date_key,reviewed_time_key,review_user_key,dt_last_review_datetime, etl_job_key ");
                ssss.Append(") ");
                ssss.Append("select ");
                if (_dbProvider is OracleDataProvider)
                    ssss.Append("page_dim_seq.nextval,");
                ssss.Append("page_id, batch_key, doc_key, last_proc_date_key, last_proc_time_key, dt_last_proc_datetime,create_date_key,create_time_key,dt_create_datetime, ");
                ssss.Append("initial_tsf_class_key, tsf_class_key, is_exported, classified_date_key, classified_time_key, dt_last_class_datetime,reviewed_date_key,reviewed_time_key,review_user_key,dt_last_review_datetime, {2} as etl_job_key ");
                ssss.Append("from {1} ");
                ssss.Append("where {1}.page_key = -1");
                result += nRecords = _dbProvider.ExecuteNonQuery(string.Format(ssss.ToString(), _tableName, tempTable, _etlJobKey));
                _logger.LogInfo(GetType(), "{0} rows affected ", nRecords.ToString());

                //Update review data
                _logger.LogInfo(GetType(), "Updating review data  ... ");
                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                    throw new ServiceStoppingException();

                // Review and classification merges get the job key as {0} and the temp table as
                // {1}; the job key is already written into their text when the builders run.
                var sqlReview = (_dbProvider is SqlDataProvider) ? GetUpdatePageReviewMSSQL() : GetUpdatePageReviewOracle();

                result += nRecords = _dbProvider.ExecuteMergeQuery(string.Format(sqlReview.ToString(), _etlJobKey, tempTable));
                _logger.LogInfo(GetType(), "{0} rows affected ", nRecords.ToString());

                //Update classification data
                _logger.LogInfo(GetType(), "Updating classification data  ... ");
                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                    throw new ServiceStoppingException();

                var sqlClass = (_dbProvider is SqlDataProvider) ? GetUpdatePageClassMSSQL() : GetUpdatePageClassOracle();

                result += nRecords = _dbProvider.ExecuteMergeQuery(string.Format(sqlClass.ToString(), _etlJobKey, tempTable));
                _logger.LogInfo(GetType(), "{0} rows affected ", nRecords.ToString());

                _logger.LogInfo(GetType(), "Updating page_dim date created data  ... ");
                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                    throw new ServiceStoppingException();

                var sqlCreated = (_dbProvider is SqlDataProvider) ? GetUpdatePageCreatedMSSQL() : GetUpdatePageCreatedOracle();

                result += nRecords = _dbProvider.ExecuteMergeQuery(string.Format(sqlCreated.ToString(), tempTable));
                _logger.LogInfo(GetType(), "{0} rows affected ", nRecords.ToString());
            }
            return result; ;
        }

        /// <summary>
        /// This method will only update all page with new value of dt_last_review_datetime
        /// </summary>
        private StringBuilder GetUpdatePageReviewOracle()
        {
            StringBuilder sb = new StringBuilder();
            sb.Append("merge /*+ FIRST_ROWS*/ into page_dim using ");
            sb.Append("(select distinct ");
            sb.Append("page_key, ");
            sb.Append("reviewed_date_key, ");
            sb.Append("reviewed_time_key, ");
            sb.Append("review_user_key, ");
            sb.Append("dt_last_review_datetime ");
            sb.Append("from {1} where page_key != -1 ");
            sb.Append(") new on (new.page_key = page_dim.page_key and page_dim.page_key != -1) ");
            sb.Append("when matched ");
            sb.Append("then update set ");
            sb.Append("reviewed_date_key = new.reviewed_date_key, ");
            sb.Append("reviewed_time_key = new.reviewed_time_key, ");
            sb.Append("review_user_key = new.review_user_key, ");
            sb.Append("dt_last_review_datetime = new.dt_last_review_datetime, ");
            // The job key goes in as literal text here, not as a placeholder for the caller's
            // Format call.
            sb.Append(string.Format("page_dim.etl_job_key = {0} ", _etlJobKey));
            sb.Append("where new.dt_last_review_datetime > page_dim.dt_last_review_datetime");

            return sb;
        }

        /// <summary>
        /// SQL Server form: the later-review test sits in WHEN MATCHED AND since T-SQL MERGE has no
        /// WHERE on the update clause. Example: stored 10:00, arriving 10:05 updates; arriving
        /// 09:55 or 10:00 leaves the row.
        /// </summary>
        private StringBuilder GetUpdatePageReviewMSSQL()
        {
            StringBuilder sb = new StringBuilder();
            sb.Append("merge into page_dim using ");
            sb.Append("(select distinct ");
            sb.Append("page_key, ");
            sb.Append("reviewed_date_key, ");
            sb.Append("reviewed_time_key, ");
            sb.Append("review_user_key, ");
            sb.Append("dt_last_review_datetime ");
            sb.Append("from {1} where page_key != -1 ");
            sb.Append(") new on (new.page_key = page_dim.page_key and page_dim.page_key != -1) ");
            sb.Append("when matched and new.dt_last_review_datetime > page_dim.dt_last_review_datetime ");
            sb.Append("then update set ");
            sb.Append("reviewed_date_key = new.reviewed_date_key, ");
            sb.Append("reviewed_time_key = new.reviewed_time_key, ");
            sb.Append("review_user_key = new.review_user_key, ");
            sb.Append("dt_last_review_datetime = new.dt_last_review_datetime, ");
            sb.Append(string.Format("page_dim.etl_job_key = {0} ", _etlJobKey));

            return sb;
        }

        /// <summary>
        /// This method will only update all page with new value of dt_last_class_datetime
        /// </summary>
        private StringBuilder GetUpdatePageClassOracle()
        {
            StringBuilder sb = new StringBuilder();

            sb.Append("merge /*+ FIRST_ROWS*/ into page_dim using ");
            sb.Append("(select distinct ");
            sb.Append("page_key, ");
            sb.Append("initial_tsf_class_key, ");
            sb.Append("classified_date_key, ");
            sb.Append("classified_time_key, ");
            sb.Append("dt_last_class_datetime ");
            sb.Append("from {1} where page_key != -1 ");
            sb.Append(") new on (new.page_key = page_dim.page_key and page_dim.page_key != -1) ");
            sb.Append("when matched ");
            sb.Append("then update set ");
            sb.Append("initial_tsf_class_key = new.initial_tsf_class_key, ");
            sb.Append("classified_date_key = new.classified_date_key, ");
            sb.Append("classified_time_key = new.classified_time_key, ");
            sb.Append("dt_last_class_datetime = new.dt_last_class_datetime, ");
            sb.Append(string.Format("page_dim.etl_job_key = {0} ", _etlJobKey));
            sb.Append("where new.dt_last_class_datetime > page_dim.dt_last_class_datetime");

            return sb;
        }

        /// <summary>
        /// SQL Server form with the test in WHEN MATCHED AND; the Oracle hint text stays in the
        /// statement, where SQL Server reads it as a comment.
        /// </summary>
        private StringBuilder GetUpdatePageClassMSSQL()
        {
            StringBuilder sb = new StringBuilder();

            sb.Append("merge /*+ FIRST_ROWS*/ into page_dim using ");
            sb.Append("(select distinct ");
            sb.Append("page_key, ");
            sb.Append("initial_tsf_class_key, ");
            sb.Append("classified_date_key, ");
            sb.Append("classified_time_key, ");
            sb.Append("dt_last_class_datetime ");
            sb.Append("from {1} where page_key != -1 ");
            sb.Append(") new on (new.page_key = page_dim.page_key and page_dim.page_key != -1) ");
            sb.Append("when matched and new.dt_last_class_datetime > page_dim.dt_last_class_datetime ");
            sb.Append("then update set ");
            sb.Append("initial_tsf_class_key = new.initial_tsf_class_key, ");
            sb.Append("classified_date_key = new.classified_date_key, ");
            sb.Append("classified_time_key = new.classified_time_key, ");
            sb.Append("dt_last_class_datetime = new.dt_last_class_datetime, ");
            sb.Append(string.Format("page_dim.etl_job_key = {0} ", _etlJobKey));

            return sb;
        }

        /// <summary>
        /// Oracle tail appended after 'when matched': overwrites last-proc keys, batch_key,
        /// doc_key, is_exported and tsf_class_key only when the arriving dt_last_proc_datetime is
        /// later and the page key is not -1.
        /// </summary>
        private static StringBuilder GetUpdateLastProcDataOracle()
        {
            StringBuilder sb = new StringBuilder();
            sb.Append(" then update set ");
            sb.Append("last_proc_date_key = new.last_proc_date_key, ");
            sb.Append("last_proc_time_key = new.last_proc_time_key, ");
            sb.Append("dt_last_proc_datetime = new.dt_last_proc_datetime, ");
            sb.Append("batch_key = new.batch_key, ");
            sb.Append("doc_key = new.doc_key, ");
            sb.Append("is_exported = new.is_exported, ");
            sb.Append("tsf_class_key = new.tsf_class_key ");
            sb.Append("where new.dt_last_proc_datetime > page_dim.dt_last_proc_datetime and page_dim.page_key != -1 ");

            return sb;
        }

        /// <summary>
        /// SQL Server tail: begins with ' and' so it extends the head's WHEN MATCHED into a
        /// condition before THEN; the leading spaces keep the joined text from running words
        /// together.
        /// </summary>
        private static StringBuilder GetUpdateLastProcDataMSSQL()
        {
            StringBuilder sb = new StringBuilder();
            sb.Append(" and new.dt_last_proc_datetime > page_dim.dt_last_proc_datetime ");
            sb.Append(" and page_dim.page_key != -1 ");
            sb.Append("then update set ");
            sb.Append("last_proc_date_key = new.last_proc_date_key, ");
            sb.Append("last_proc_time_key = new.last_proc_time_key, ");
            sb.Append("dt_last_proc_datetime = new.dt_last_proc_datetime, ");
            sb.Append("batch_key = new.batch_key, ");
            sb.Append("is_exported = new.is_exported, ");
            sb.Append("tsf_class_key = new.tsf_class_key, ");
            sb.Append("doc_key = new.doc_key ");

            return sb;
        }

        /// <summary>
        /// Keeps the earliest known creation time: a page takes the arriving creation keys and
        /// datetime when they are earlier than the stored ones or when its stored create_date_key
        /// is -1. Example: stored 09:00, arriving 08:30 updates; arriving 09:30 does not.
        /// </summary>
        private static StringBuilder GetUpdatePageCreatedOracle()
        {
            StringBuilder sb = new StringBuilder();
            sb.Append("merge /*+ FIRST_ROWS*/ into page_dim ");
            sb.Append("using ( ");
            sb.Append("select ");
            sb.Append("p.page_key, ");
            sb.Append("p.create_date_key, p.create_time_key, dt_create_datetime ");
            sb.Append("from {0} p where p.page_key != -1) new ");
            sb.Append("on (page_dim.page_key = new.page_key and page_dim.page_key != -1) ");
            sb.Append("when matched then update set ");
            sb.Append("create_date_key = new.create_date_key, ");
            sb.Append("create_time_key = new.create_time_key, ");
            sb.Append("dt_create_datetime = new.dt_create_datetime ");
            sb.Append("where (new.dt_create_datetime < page_dim.dt_create_datetime or page_dim.create_date_key = -1) ");

            return sb;
        }

        /// <summary>
        /// SQL Server form with the same condition moved into WHEN MATCHED AND; unlike the review
        /// and classification merges, neither form changes etl_job_key.
        /// </summary>
        private static StringBuilder GetUpdatePageCreatedMSSQL()
        {
            StringBuilder sb = new StringBuilder();
            sb.Append("merge into page_dim ");
            sb.Append("using ( ");
            sb.Append("select ");
            sb.Append("p.page_key, ");
            sb.Append("p.create_date_key, p.create_time_key, dt_create_datetime ");
            sb.Append("from {0} p where p.page_key != -1 ) new ");
            sb.Append("on (page_dim.page_key = new.page_key and page_dim.page_key != -1) ");
            sb.Append("when matched and (new.dt_create_datetime < page_dim.dt_create_datetime or page_dim.create_date_key = -1) ");
            sb.Append("then update set ");
            sb.Append("create_date_key = new.create_date_key, ");
            sb.Append("create_time_key = new.create_time_key, ");
            sb.Append("dt_create_datetime = new.dt_create_datetime ");

            return sb;
        }
    }
}
