/*
 * Folds the current ETL run's document session snapshot into the per-document totals held in
 * doc_accum_fact. BulkLoad creates a temp table shaped like DocAccumFact and keeps its name in
 * _docAccumFactTempTable. PerformUpdates then runs six SQL statements in a fixed order. It inserts
 * documents that are missing, with zero measures, and stages per-document sums in that temp table.
 * It adds those sums onto doc_accum_fact, then overwrites page_num, field_num and the
 * classification columns from each document's latest matching session. The last four statements
 * each come in an UPDATE ... FROM form for SqlDataProvider and an Oracle MERGE ... WHEN MATCHED
 * form for any other provider.
 */
using System;
using System.Data;
using System.Text;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Services;
using Galtarix.Reporting.ETLAgent.DorvolinException;
using Galtarix.Reporting.ETLAgent.Warehouse.Fact;
using Galtarix.Reporting.Common;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Load

{
    class LoadDocAccumFact : LoadDataTaskBase, ILoadDataTask 
    {
        /// <summary>
        /// Written as etl_job_key into every row the update statements touch; the new-document
        /// insert writes -1 instead, which later statements replace for any document they match.
        /// </summary>
        private int _etlJobKey = -1;
        /// <summary>
        /// Set only by BulkLoad; PerformUpdates formats this name into the staging and sum-adding
        /// statements, so BulkLoad has to run first or those statements get an empty table name.
        /// </summary>
        private string _docAccumFactTempTable = String.Empty;

        public LoadDocAccumFact(IDBMSProvider dbProvider, int etlJobKey, int docSnapshotRecCount):
            base(null, dbProvider)
        {
            _etlJobKey = etlJobKey;
            // Seeds the base inserted-row count with the snapshot's record count rather than with
            // rows loaded by this class; PerformUpdates reads it back as its gate.
            SetInsertedRowCount(docSnapshotRecCount);
        }

        public override void CleanupTempData()
        {
            base.CleanupTempData();
        }

        public override void DisposeData()
        {
            base.DisposeData();
        }

        /// <summary>
        /// Creates the staging temp table before delegating to the base load, so the table exists
        /// and its name is stored when PerformUpdates runs.
        /// </summary>
        public override int BulkLoad()
        {
            DocAccumFact factTable = new DocAccumFact();
            DataTable factData = factTable.CreateTableSchema();
            _docAccumFactTempTable = _dbProvider.GetTempTableName(factData.TableName);
            _dbProvider.CreateTempTable(_docAccumFactTempTable, factData);
            return base.BulkLoad();
        }

        /// <summary>
        /// Returns the sum of the counts each statement reports, so a document touched by several
        /// steps counts once per step; a new document with one classified session can add up to 6.
        /// A manual stop request is checked before each statement and raises
        /// ServiceStoppingException, so the remaining statements are skipped and those already run
        /// stay as the provider left them.
        /// </summary>
        public int PerformUpdates()
        {
            int effectedRows = 0;

            // With a count of zero or less, none of the statements run and 0 is returned.
            if (GetInsertedRowCount() > 0)
            {
                /*
                 * Will insert doc_accum_fact, which are not present in db yet
                 */
                int rowsAffected = 0;
                DocSessSnapshotFact docSessSnapshotFact = new DocSessSnapshotFact();
                // Derived the same way BulkLoad derives its own temp name; the staged sums are
                // read from this table, and the later updates use it to pick which documents to
                // touch.
                string tempTableName = _dbProvider.GetTempTableName(docSessSnapshotFact.GetTableName());

                _logger.LogInfo(GetType(), "insert not existing records into doc_accum_fact table ...");

                // Throwing at this first check leaves doc_accum_fact untouched by this call.
                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                {
                    throw new ServiceStoppingException();
                }

                StringBuilder sqlInsertNewDocAccumKey = new StringBuilder();
                // The APPEND hint is an Oracle direct-path insert hint and only a block comment to
                // SQL Server, so this one statement serves both providers.
                sqlInsertNewDocAccumKey.Append("insert /*+ APPEND */ into doc_accum_fact ");
                sqlInsertNewDocAccumKey.Append("(batch_key, doc_key, ms_in_ocr, ms_in_extr, ms_in_class, key_strok_num, ");
                sqlInsertNewDocAccumKey.Append("page_num, field_num, is_confly_classified, class_confidence_perc, etl_job_key) ");
                // New documents start with every measure at zero because the later add-sums step
                // only updates rows that already exist; a new document staged with ms_in_ocr 200
                // ends with 0 + 200 = 200.
                sqlInsertNewDocAccumKey.Append("select distinct batch_key, doc_key, 0, 0, 0, 0, 0, 0 , 0, 0, -1 ");
                sqlInsertNewDocAccumKey.Append("from doc_sess_snapshot_fact where not exists ");
                sqlInsertNewDocAccumKey.Append("(");
                // Matching on doc_key alone means a document already in doc_accum_fact is never
                // inserted again, whatever its batch_key.
                sqlInsertNewDocAccumKey.Append(" select 1 from doc_accum_fact where doc_accum_fact.doc_key = doc_sess_snapshot_fact.doc_key");
                sqlInsertNewDocAccumKey.Append(")");
                effectedRows += rowsAffected = _dbProvider.ExecuteNonQuery(sqlInsertNewDocAccumKey.ToString());
                _logger.LogInfo(GetType(), "{0} rows affected ", rowsAffected.ToString());

                /*
                 * Replace sum(*) in doc_accum_fact for sessions accumulated before, with new sums
                 */
                _logger.LogInfo(GetType(), "insert sums from temp session into temporary accum table ...");
                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                {
                    throw new ServiceStoppingException();
                }

                StringBuilder sqlInsertSumsToTemp = new StringBuilder();
                // Stages one row per (batch_key, doc_key) with the four measures summed over the
                // snapshot temp table; {0} is the accum temp table, {1} the snapshot temp table
                // and {2} the job key.
                sqlInsertSumsToTemp.Append("insert into {0} ");
                sqlInsertSumsToTemp.Append("(batch_key, doc_key, ms_in_ocr, ms_in_extr, ms_in_class, key_strok_num, ");
                sqlInsertSumsToTemp.Append("page_num, field_num, is_confly_classified, class_confidence_perc, etl_job_key) ");
                sqlInsertSumsToTemp.Append("select ");
                sqlInsertSumsToTemp.Append("batch_key, ");
                sqlInsertSumsToTemp.Append("doc_key, ");
                sqlInsertSumsToTemp.Append("sum(ms_in_ocr), ");
                sqlInsertSumsToTemp.Append("sum(ms_in_extr), ");
                sqlInsertSumsToTemp.Append("sum(ms_in_class), ");
                sqlInsertSumsToTemp.Append("sum(key_strok_num), ");
                sqlInsertSumsToTemp.Append("0,0,0,0,{2} ");  //For rows, which exist in doc_accum_fact this columns will not be updated
                sqlInsertSumsToTemp.Append("from {1} ");
                // Two sessions of one document with ms_in_ocr 120 and 80 stage a single row
                // holding 200.
                sqlInsertSumsToTemp.Append("group by batch_key, doc_key ");
                effectedRows += rowsAffected = _dbProvider.ExecuteNonQuery(String.Format(sqlInsertSumsToTemp.ToString(), _docAccumFactTempTable, tempTableName, _etlJobKey));
                _logger.LogInfo(GetType(), "{0} rows affected ", rowsAffected.ToString());

                _logger.LogInfo(GetType(), "update sums in doc_accum_fact table by adding the ones from the temp table ...");

                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                {
                    throw new ServiceStoppingException();
                }

                // Any provider that is not a SqlDataProvider gets the Oracle MERGE text.
                StringBuilder sqlUpdateSums = (_dbProvider is SqlDataProvider) ? GetUpdateSumsByAddNewValuesMSSQL() : GetUpdateSumsByAddNewValuesOracle();
                // In both variants {0} is the accum temp table holding the staged sums and {1} the
                // job key.
                effectedRows += rowsAffected = _dbProvider.ExecuteMergeQuery(String.Format(sqlUpdateSums.ToString(), _docAccumFactTempTable, _etlJobKey));
                _logger.LogInfo(GetType(), "{0} rows affected ", rowsAffected.ToString());
                
                /*
                 * Update Latest doc_accum_fact Data from temp session snapshot
                 */
                _logger.LogInfo(GetType(), "update latest values from session snapshot ...");

                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                {
                    throw new ServiceStoppingException();
                }

                StringBuilder sqlUpdateLatest = (_dbProvider is SqlDataProvider) ? GetUpdateLatestFromSessionSnapshotMSSQL() : GetUpdateLatestFromSessionSnapshotOracle();
                // Here {0} is the job key and {1} the snapshot temp table, unlike the order used
                // for the sums.
                effectedRows += rowsAffected = _dbProvider.ExecuteMergeQuery(String.Format(sqlUpdateLatest.ToString(), _etlJobKey, tempTableName));
                _logger.LogInfo(GetType(), "{0} rows affected ", rowsAffected.ToString());

                /*
                 * Update Last field_num Data from temp session snapshot
                 */
                _logger.LogInfo(GetType(), "update latest field number from session snapshot ...");

                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                {
                    throw new ServiceStoppingException();
                }
                StringBuilder sqlUpdateFields = (_dbProvider is SqlDataProvider) ? GetUpdateFieldsFromSessionSnapshotMSSQL() : GetUpdateFieldsFromSessionSnapshotOracle();
                // Same argument order as the page_num update.
                effectedRows += rowsAffected = _dbProvider.ExecuteMergeQuery(String.Format(sqlUpdateFields.ToString(), _etlJobKey, tempTableName));
                _logger.LogInfo(GetType(), "{0} rows affected ", rowsAffected.ToString());
                

                /*
                 * Classification info update
                 */
                _logger.LogInfo(GetType(), "update classification from session snapshot ...");

                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                {
                    throw new ServiceStoppingException();
                }
                StringBuilder sqlUpdateClassification = (_dbProvider is SqlDataProvider) ? GetUpdateClassificationFromSessionSnapshotMSSQL() : GetUpdateClassificationFromSessionSnapshotOracle();
                // The classification variants take three arguments: {0} the
                // SessionType.Classification value used as a bit mask, {1} the job key and {2} the
                // snapshot temp table.
                effectedRows += rowsAffected = _dbProvider.ExecuteMergeQuery(String.Format(sqlUpdateClassification.ToString(),
                                                                                (int)SessionType.Classification, _etlJobKey, tempTableName));
                _logger.LogInfo(GetType(), "{0} rows affected ", rowsAffected.ToString());
            }

            return effectedRows;
        }

        #region SQL queries

        /// <summary>
        /// Builds an Oracle MERGE that copies is_confly_classified and class_confidence_perc from
        /// each document's latest session whose session_type carries the classification bits, for
        /// documents listed in temp table {2}. With only a WHEN MATCHED branch, documents that have
        /// no such session keep their current values.
        /// </summary>
        private static StringBuilder GetUpdateClassificationFromSessionSnapshotOracle()
        {
            StringBuilder sqlUpdateClassification = new StringBuilder();
            sqlUpdateClassification.Append("merge /*+ FIRST_ROWS */into doc_accum_fact using ");
            sqlUpdateClassification.Append("( ");
            sqlUpdateClassification.Append("select ");
            sqlUpdateClassification.Append("ds_max.doc_key, ");
            sqlUpdateClassification.Append("is_confly_classified, ");
            sqlUpdateClassification.Append("class_confidence_perc, ");
            sqlUpdateClassification.Append("{1} as etl_job_key ");
            sqlUpdateClassification.Append("from doc_sess_snapshot_fact ds, ");
            sqlUpdateClassification.Append("( ");
            sqlUpdateClassification.Append("select doc_key, ");
            sqlUpdateClassification.Append("max(dt_end_datetime) as maxTime ");
            sqlUpdateClassification.Append("from doc_sess_snapshot_fact ");
            sqlUpdateClassification.Append("where exists (select 1 from {2} tmp where tmp.doc_key = doc_sess_snapshot_fact.doc_key) ");
            // bitand(x, mask) = mask keeps sessions whose type holds every bit of the mask; for a
            // mask of 4, type 6 passes (6 & 4 = 4) and type 3 does not (3 & 4 = 0).
            sqlUpdateClassification.Append("and bitand(session_type, {0}) = {0} ");
            sqlUpdateClassification.Append("group by doc_key ");
            sqlUpdateClassification.Append(") ds_max ");
            sqlUpdateClassification.Append("where ");
            sqlUpdateClassification.Append("ds.doc_key = ds_max.doc_key ");
            sqlUpdateClassification.Append("and ds_max.maxTime = ds.dt_end_datetime ");
            // The bit test is repeated on the outer row so that another session ending at the same
            // moment, but without the classification bit, is not picked.
            sqlUpdateClassification.Append("and bitand(ds.session_type, {0}) = {0} ");
            sqlUpdateClassification.Append(") new on (doc_accum_fact.doc_key = new.doc_key) ");
            sqlUpdateClassification.Append("when matched then update set ");
            sqlUpdateClassification.Append("is_confly_classified = new.is_confly_classified, ");
            sqlUpdateClassification.Append("class_confidence_perc = new.class_confidence_perc, ");
            sqlUpdateClassification.Append("etl_job_key = new.etl_job_key ");
            return sqlUpdateClassification;
        }

        /// <summary>
        /// SQL Server form using UPDATE ... FROM and the &amp; operator; ISNULL writes 0 where the
        /// chosen session holds null classification values.
        /// </summary>
        private static StringBuilder GetUpdateClassificationFromSessionSnapshotMSSQL()
        {
            StringBuilder sqlUpdateClassification = new StringBuilder();
            sqlUpdateClassification.Append("update doc_accum_fact set ");
            sqlUpdateClassification.Append("is_confly_classified = ISNULL(ds.is_confly_classified,0), ");
            sqlUpdateClassification.Append("class_confidence_perc = ISNULL(ds.class_confidence_perc,0), ");
            sqlUpdateClassification.Append("etl_job_key = {1} ");
            sqlUpdateClassification.Append("from doc_sess_snapshot_fact ds, ");
            sqlUpdateClassification.Append("(");
            sqlUpdateClassification.Append("   select doc_key, ");
            sqlUpdateClassification.Append("   max(dt_end_datetime) as maxTime ");
            sqlUpdateClassification.Append("   from doc_sess_snapshot_fact ");
            sqlUpdateClassification.Append("   where exists (select 1 from {2} tmp where tmp.doc_key = doc_sess_snapshot_fact.doc_key) ");
            sqlUpdateClassification.Append("   and session_type & {0} = {0} ");
            sqlUpdateClassification.Append("   group by doc_key ");
            sqlUpdateClassification.Append(") ds_max ");
            sqlUpdateClassification.Append("where doc_accum_fact.doc_key = ds_max.doc_key ");
            sqlUpdateClassification.Append("and doc_accum_fact.doc_key = ds.doc_key ");
            sqlUpdateClassification.Append("and ds_max.maxTime = ds.dt_end_datetime ");
            sqlUpdateClassification.Append("and ds.session_type & {0} = {0} ");
            return sqlUpdateClassification;
        }

        /// <summary>
        /// Builds an Oracle MERGE that sets page_num from each document's most recent session by
        /// dt_end_datetime, taken among doc_sess_snapshot_fact rows whose doc_key appears in temp
        /// table {1}.
        /// </summary>
        private StringBuilder GetUpdateLatestFromSessionSnapshotOracle()
        {
            StringBuilder sqlUpdateLatest = new StringBuilder();
            sqlUpdateLatest.Append("merge /*+ FIRST_ROWS*/ into doc_accum_fact ");
            sqlUpdateLatest.Append("using ");
            sqlUpdateLatest.Append("( ");
            sqlUpdateLatest.Append("select ");
            sqlUpdateLatest.Append("ds.doc_key, ");
            sqlUpdateLatest.Append("ds.page_num, {0} as etl_job_key ");
            sqlUpdateLatest.Append("from doc_sess_snapshot_fact ds, ");
            sqlUpdateLatest.Append("( ");
            sqlUpdateLatest.Append("select doc_key, max(dt_end_datetime) as maxTime ");
            sqlUpdateLatest.Append("from doc_sess_snapshot_fact ");
            sqlUpdateLatest.Append("where exists (select 1 from {1} tmp ");
            sqlUpdateLatest.Append("where tmp.doc_key = doc_sess_snapshot_fact.doc_key) ");
            sqlUpdateLatest.Append("group by doc_key ");
            sqlUpdateLatest.Append(") ds_max ");
            sqlUpdateLatest.Append("where ds.doc_key = ds_max.doc_key ");
            sqlUpdateLatest.Append("and ds.dt_end_datetime = ds_max.maxTime ");
            sqlUpdateLatest.Append(") new on (doc_accum_fact.doc_key = new.doc_key) ");
            sqlUpdateLatest.Append("when matched then update set ");
            sqlUpdateLatest.Append("page_num = new.page_num, ");
            sqlUpdateLatest.Append("etl_job_key = new.etl_job_key ");
            return sqlUpdateLatest;
        }

        /// <summary>
        /// SQL Server form of the page_num update, joining doc_accum_fact to the session row whose
        /// end time equals the per-document maximum from ds_max.
        /// </summary>
        private StringBuilder GetUpdateLatestFromSessionSnapshotMSSQL()
        {
            StringBuilder sqlUpdateLatest = new StringBuilder();
            sqlUpdateLatest.Append("update doc_accum_fact set ");
            sqlUpdateLatest.Append("page_num = ds.page_num, ");
            sqlUpdateLatest.Append("etl_job_key = {0}");
            sqlUpdateLatest.Append("from doc_sess_snapshot_fact ds, ");
            sqlUpdateLatest.Append("(");
            sqlUpdateLatest.Append("  select distinct doc_key, ");
            sqlUpdateLatest.Append("  max(dt_end_datetime) as maxTime ");
            sqlUpdateLatest.Append("  from doc_sess_snapshot_fact ");
            sqlUpdateLatest.Append("  where exists (select 1 from {1} tmp where tmp.doc_key = doc_sess_snapshot_fact.doc_key) ");
            sqlUpdateLatest.Append("  group by doc_key ");
            sqlUpdateLatest.Append(") ds_max ");
            sqlUpdateLatest.Append("where doc_accum_fact.doc_key = ds_max.doc_key ");
            sqlUpdateLatest.Append("and doc_accum_fact.doc_key = ds.doc_key ");
            sqlUpdateLatest.Append("and ds_max.maxTime = ds.dt_end_datetime ");
            return sqlUpdateLatest;
        }

        /// <summary>
        /// Oracle MERGE for field_num; unlike the page_num update, the latest session is searched
        /// only among sessions with field_num &gt; 0, so a document whose sessions all report 0
        /// fields keeps its current field_num.
        /// </summary>
        private StringBuilder GetUpdateFieldsFromSessionSnapshotOracle()
        {
            StringBuilder sqlUpdateFields = new StringBuilder();
            sqlUpdateFields.Append("merge /*+ FIRST_ROWS*/ into doc_accum_fact using ");
            sqlUpdateFields.Append("( ");
            sqlUpdateFields.Append("select ");
            sqlUpdateFields.Append("ds.doc_key, ");
            sqlUpdateFields.Append("ds.field_num, ");
            sqlUpdateFields.Append("{0} as etl_job_key ");
            sqlUpdateFields.Append("from doc_sess_snapshot_fact ds, ");
            sqlUpdateFields.Append("( ");
            sqlUpdateFields.Append("select doc_key, max(dt_end_datetime) as maxTime ");
            sqlUpdateFields.Append("from doc_sess_snapshot_fact where field_num > 0 ");
            sqlUpdateFields.Append("and exists (select 1 from {1} tmp where tmp.doc_key = doc_sess_snapshot_fact.doc_key) ");
            sqlUpdateFields.Append("group by doc_key ");
            sqlUpdateFields.Append(") ds_max ");
            sqlUpdateFields.Append("where ds.doc_key = ds_max.doc_key ");
            sqlUpdateFields.Append("and ds_max.maxTime = ds.dt_end_datetime ");
            sqlUpdateFields.Append(") new on (doc_accum_fact.doc_key = new.doc_key) ");
            sqlUpdateFields.Append("when matched then update set ");
            sqlUpdateFields.Append("field_num = new.field_num, ");
            sqlUpdateFields.Append("etl_job_key = new.etl_job_key ");
            return sqlUpdateFields;
        }

        /// <summary>
        /// SQL Server form of the field_num update, with the same field_num &gt; 0 filter in the
        /// subquery.
        /// </summary>
        private StringBuilder GetUpdateFieldsFromSessionSnapshotMSSQL()
        {
            StringBuilder sqlUpdateFields = new StringBuilder();
            sqlUpdateFields.Append("update doc_accum_fact set ");
            sqlUpdateFields.Append("field_num = ds.field_num, ");
            sqlUpdateFields.Append("etl_job_key = {0} ");
            sqlUpdateFields.Append("from doc_sess_snapshot_fact ds, ");
            sqlUpdateFields.Append("(");
            sqlUpdateFields.Append("  select doc_key, ");
            sqlUpdateFields.Append("  max(dt_end_datetime) as maxTime ");
            sqlUpdateFields.Append("  from doc_sess_snapshot_fact ");
            sqlUpdateFields.Append("  where exists (select 1 from {1} tmp where tmp.doc_key = doc_sess_snapshot_fact.doc_key) ");
            sqlUpdateFields.Append("  and field_num > 0 ");
            sqlUpdateFields.Append("  group by doc_key ");
            sqlUpdateFields.Append(") ds_max ");
            sqlUpdateFields.Append("where doc_accum_fact.doc_key = ds_max.doc_key ");
            sqlUpdateFields.Append("and doc_accum_fact.doc_key = ds.doc_key ");
            sqlUpdateFields.Append("and ds_max.maxTime = ds.dt_end_datetime ");
            return sqlUpdateFields;
        }

        /// <summary>
        /// Builds an Oracle MERGE that adds the staged sums in {0} onto the matching doc_accum_fact
        /// row: an ms_in_ocr of 500 plus a staged 200 becomes 700. Staged rows without a matching
        /// doc_key change nothing.
        /// </summary>
        private static StringBuilder GetUpdateSumsByAddNewValuesOracle()
        {
            StringBuilder sqlUpdateSumsAdd = new StringBuilder();
            sqlUpdateSumsAdd.Append("merge /*+ FIRST_ROWS*/ into doc_accum_fact using ");
            sqlUpdateSumsAdd.Append("( ");
            sqlUpdateSumsAdd.Append("select ");
            sqlUpdateSumsAdd.Append("doc_key, ");
            sqlUpdateSumsAdd.Append("ms_in_ocr, ");
            sqlUpdateSumsAdd.Append("ms_in_extr, ");
            sqlUpdateSumsAdd.Append("ms_in_class, ");
            sqlUpdateSumsAdd.Append("key_strok_num, ");
            sqlUpdateSumsAdd.Append("{1} as etl_job_key ");
            sqlUpdateSumsAdd.Append("from {0} ");
            sqlUpdateSumsAdd.Append(") new on (doc_accum_fact.doc_key = new.doc_key) ");
            sqlUpdateSumsAdd.Append("when matched then update set ");
            sqlUpdateSumsAdd.Append("ms_in_ocr = doc_accum_fact.ms_in_ocr + new.ms_in_ocr, ");
            sqlUpdateSumsAdd.Append("ms_in_extr = doc_accum_fact.ms_in_extr + new.ms_in_extr, ");
            sqlUpdateSumsAdd.Append("ms_in_class = doc_accum_fact.ms_in_class + new.ms_in_class, ");
            sqlUpdateSumsAdd.Append("key_strok_num = doc_accum_fact.key_strok_num + new.key_strok_num, ");
            sqlUpdateSumsAdd.Append("etl_job_key = new.etl_job_key ");
            return sqlUpdateSumsAdd;
        }

        /// <summary>
        /// SQL Server form: UPDATE ... FROM the staged table aliased df, matched on doc_key, adding
        /// each measure to the stored one.
        /// </summary>
        private static StringBuilder GetUpdateSumsByAddNewValuesMSSQL()
        {
            StringBuilder sqlUpdateSumsAdd = new StringBuilder();
            sqlUpdateSumsAdd.Append("update doc_accum_fact set ");
            sqlUpdateSumsAdd.Append("ms_in_ocr = doc_accum_fact.ms_in_ocr + df.ms_in_ocr, ");
            sqlUpdateSumsAdd.Append("ms_in_extr = doc_accum_fact.ms_in_extr + df.ms_in_extr, ");
            sqlUpdateSumsAdd.Append("ms_in_class = doc_accum_fact.ms_in_class + df.ms_in_class, ");
            sqlUpdateSumsAdd.Append("key_strok_num = doc_accum_fact.key_strok_num + df.key_strok_num, ");
            sqlUpdateSumsAdd.Append("etl_job_key = {1} ");
            sqlUpdateSumsAdd.Append("from {0} df ");
            sqlUpdateSumsAdd.Append("where df.doc_key = doc_accum_fact.doc_key ");
            return sqlUpdateSumsAdd;
        }

        #endregion            
    }
}
