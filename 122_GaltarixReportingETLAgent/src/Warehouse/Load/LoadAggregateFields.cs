/*
 * Builds field-level aggregates for documents that are exported and not yet aggregated. BulkLoad
 * only creates an empty temp table with the FieldAggregateFact schema. PerformUpdates then fills
 * that temp table with per-group sums, merges the sums into field_aggregate_fact, and marks the
 * source documents in doc_dim as aggregated. BulkLoad must run before PerformUpdates, since the
 * temp table name is set there.
 */
using System.Linq;
using System.Text;
using System.Data;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Load
{
    internal class LoadAggregateFields : LoadDataTaskBase, ILoadDataTask
    {
        /// <summary>
        /// Written into every aggregate row and onto each document flagged by this run.
        /// </summary>
        private int _etlJobKey = -1;
        /// <summary>
        /// Name of this task's own temp table; set only by BulkLoad.
        /// </summary>
        private string _fldAggrTempTable = string.Empty;

        /// <summary>
        /// The base gets a null table, so its _tableName and _tempTable stay empty and its BulkLoad
        /// loads nothing. This class tracks its own temp table in _fldAggrTempTable.
        /// </summary>
        public LoadAggregateFields(DataAccess.IDBMSProvider dbProvider, int etlJobKey)
            : base(null, dbProvider)
        {
            _etlJobKey = etlJobKey;
        }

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
            Galtarix.Reporting.ETLAgent.Warehouse.Fact.FieldAggregateFact tableBase =
                new Galtarix.Reporting.ETLAgent.Warehouse.Fact.FieldAggregateFact();
            DataTable fldAggrTable = tableBase.CreateTableSchema();
            _fldAggrTempTable = _dbProvider.GetTempTableName(tableBase.GetTableName());
            _dbProvider.CreateTempTable(_fldAggrTempTable, fldAggrTable);

            // No rows are loaded here, so the result is always 0; PerformUpdates fills the temp
            // table.
            return 0;
        }

        /// <summary>
        /// Runs the three steps in a fixed order and returns the sum of their row counts. A stop
        /// request is checked before each step, so a stop can leave the earlier steps done and the
        /// later ones not run.
        /// </summary>
        public int PerformUpdates()
        {
            int recordCount = 0, rowCount = 0;
            #region insert summaries into temp aggregates table
            
            _logger.LogInfo(GetType(), "Inserting sums into temporary table aggregates ....");
            // When the stop check throws, nothing has yet been written by this method.
            if (Services.Semaphore.GetInstance().IsManualServiceStopRequested())
            {
                throw new DorvolinException.ServiceStoppingException();
            }
            StringBuilder fieldInsert = new StringBuilder();
            fieldInsert.Append("insert into {0} ");
            // The column list must stay in the same order as the select list below, because the
            // insert matches them by position.
            fieldInsert.Append("(field_key, batch_key, group_value_key, total_docs_num, total_pages_num, total_fields_num, valid_corr_field_num, valid_incorr_field_num, invalid_corr_field_num, invalid_incorr_field_num, total_chars_num, conf_corr_chars_num, conf_incorr_chars_num, unconf_corr_chars_num, unconf_incorr_chars_num, etl_job_key) ");
            fieldInsert.Append("select ");
            fieldInsert.Append("faf.field_key, ");
            fieldInsert.Append("faf.batch_key, ");
            fieldInsert.Append("dd.group_value_key, ");
            // Neither count is distinct, so docs and fields are both counts of joined rows in the
            // field_key, batch_key, group_value_key group.
            fieldInsert.Append("count(faf.doc_key) as docs, ");
            fieldInsert.Append("sum(daf.page_num) as pages, ");
            fieldInsert.Append("count(faf.field_key) as fields, ");
            fieldInsert.Append("sum(frs.valid_corr_num) as valid_corr_field_num, ");
            fieldInsert.Append("sum(frs.valid_incorr_num) as valid_incorr_num, ");
            fieldInsert.Append("sum(frs.invalid_corr_num) as invalid_corr_num, ");
            fieldInsert.Append("sum(frs.invalid_incorr_num) as invalid_incorr_num, ");
            // total_chars_num is the sum of the four character counts. For example, 5 + 1 + 3 + 2
            // gives 11.
            fieldInsert.Append("sum(faf.conf_corr_chars_num) + sum (faf.conf_incorr_chars_num) + sum (faf.unconf_corr_chars_num) + sum (faf.unconf_incorr_chars_num) as total_chars_num, ");
            fieldInsert.Append("sum(faf.conf_corr_chars_num) as conf_corr_chars_num, ");
            fieldInsert.Append("sum(faf.conf_incorr_chars_num) as conf_incorr_chars_num, ");
            fieldInsert.Append("sum(faf.unconf_corr_chars_num) as unconf_corr_chars_num, ");
            fieldInsert.Append("sum(faf.unconf_incorr_chars_num) as unconf_incorr_chars_num, ");
            fieldInsert.Append("{1} as etl_job_key ");
            fieldInsert.Append("from ");
            fieldInsert.Append("doc_dim dd ");
            fieldInsert.Append("inner join field_accum_fact faf on (faf.doc_key = dd.doc_key) ");
            fieldInsert.Append("inner join field_recog_status_dim frs on (faf.field_recog_status_key = frs.field_recog_status_key) ");
            fieldInsert.Append("inner join doc_accum_fact daf on (daf.doc_key = dd.doc_key) ");
            // Only documents with is_exported = 1, is_aggr = 0 and tsf_class_key other than -1 are
            // summed.
            fieldInsert.Append("where dd.is_exported = 1 and dd.is_aggr=0 and dd.tsf_class_key != -1 ");
            // A document must also have snapshot rows for both the INDEXING and the
            // GALTARIX_CAPTURE session types; either one alone is not enough.
            fieldInsert.Append("and exists (select 1 from doc_sess_snapshot_fact ds1 where ds1.doc_key = dd.doc_key and ds1.session_type = {2}) ");
            fieldInsert.Append("and exists (select 1 from doc_sess_snapshot_fact ds2 where ds2.doc_key = dd.doc_key and ds2.session_type = {3}) ");
            fieldInsert.Append("group by faf.field_key, faf.batch_key, dd.group_value_key ");            
            // {0} is the temp table, {1} the job key, and {2} and {3} the two session types, cast
            // to int.
            recordCount += (rowCount = _dbProvider.ExecuteNonQuery(string.Format(fieldInsert.ToString(), _fldAggrTempTable, _etlJobKey, (int)Common.SessionType.INDEXING, (int)Common.SessionType.GALTARIX_CAPTURE)));
            _logger.LogInfo(GetType(), "{0} rows affected ", rowCount.ToString());

            #endregion


            #region merge field levels aggregates from the aggregates table
            
            _logger.LogInfo(GetType(), "Merging field aggregates ....");
            if (Services.Semaphore.GetInstance().IsManualServiceStopRequested())
            {
                throw new DorvolinException.ServiceStoppingException();
            }           
            StringBuilder fieldMerge = new StringBuilder();
            // Rows are matched on field_key, batch_key and group_value_key. A match adds the new
            // counts to the stored ones: a stored total_docs_num of 10 with a new 4 becomes 14. A
            // row with no match is inserted as is.
            fieldMerge.Append("merge /*+ APPEND */ into field_aggregate_fact using ( ");
            fieldMerge.Append("select ");
            fieldMerge.Append("field_key, batch_key, group_value_key, total_docs_num, total_pages_num, ");
            fieldMerge.Append("total_fields_num, valid_corr_field_num, valid_incorr_field_num, invalid_corr_field_num, ");
            fieldMerge.Append("invalid_incorr_field_num, total_chars_num, conf_corr_chars_num, conf_incorr_chars_num, ");
            fieldMerge.Append("unconf_corr_chars_num, unconf_incorr_chars_num, etl_job_key ");
            fieldMerge.Append("from {0} ) new ");
            fieldMerge.Append("on ( ");
            fieldMerge.Append("new.field_key = field_aggregate_fact.field_key ");
            fieldMerge.Append("and new.batch_key = field_aggregate_fact.batch_key ");
            fieldMerge.Append("and new.group_value_key = field_aggregate_fact.group_value_key ");
            fieldMerge.Append(") ");
            fieldMerge.Append("when matched then update set ");
            fieldMerge.Append("valid_corr_field_num = field_aggregate_fact.valid_corr_field_num + new.valid_corr_field_num, ");
            fieldMerge.Append("valid_incorr_field_num  = field_aggregate_fact.valid_incorr_field_num  + new.valid_incorr_field_num , ");
            fieldMerge.Append("invalid_corr_field_num = field_aggregate_fact.invalid_corr_field_num + new.invalid_corr_field_num, ");
            fieldMerge.Append("invalid_incorr_field_num  =  field_aggregate_fact.invalid_incorr_field_num + new.invalid_incorr_field_num , ");
            fieldMerge.Append("total_chars_num  = field_aggregate_fact.total_chars_num  + new.total_chars_num , ");
            fieldMerge.Append("conf_corr_chars_num  = field_aggregate_fact.conf_corr_chars_num  + new.conf_corr_chars_num , ");
            fieldMerge.Append("conf_incorr_chars_num  = field_aggregate_fact.conf_incorr_chars_num  + new.conf_incorr_chars_num , ");
            fieldMerge.Append("unconf_corr_chars_num  = field_aggregate_fact.unconf_corr_chars_num  + new.unconf_corr_chars_num , ");
            fieldMerge.Append("unconf_incorr_chars_num  = field_aggregate_fact.unconf_incorr_chars_num  + new.unconf_incorr_chars_num , ");
            fieldMerge.Append("total_docs_num = field_aggregate_fact.total_docs_num + new.total_docs_num, ");
            fieldMerge.Append("total_pages_num = field_aggregate_fact.total_pages_num + new.total_pages_num, ");
            fieldMerge.Append("total_fields_num = field_aggregate_fact.total_fields_num +  new.total_fields_num, ");
            // The job key is overwritten rather than summed, so a merged row names the latest job
            // that touched it.
            fieldMerge.Append("etl_job_key = new.etl_job_key ");
            fieldMerge.Append("when not matched then insert ");
            fieldMerge.Append("( ");
            fieldMerge.Append("field_key, batch_key, group_value_key, total_docs_num, total_pages_num, ");
            fieldMerge.Append("total_fields_num, valid_corr_field_num, valid_incorr_field_num, invalid_corr_field_num, ");
            fieldMerge.Append("invalid_incorr_field_num, total_chars_num, conf_corr_chars_num, conf_incorr_chars_num, ");
            fieldMerge.Append("unconf_corr_chars_num, unconf_incorr_chars_num, etl_job_key ");
            fieldMerge.Append(") ");
            fieldMerge.Append("values ");
            fieldMerge.Append("( ");
            fieldMerge.Append("new.field_key, new.batch_key, new.group_value_key, new.total_docs_num, new.total_pages_num, ");
            fieldMerge.Append("new.total_fields_num, new.valid_corr_field_num, new.valid_incorr_field_num, new.invalid_corr_field_num, ");
            fieldMerge.Append("new.invalid_incorr_field_num, new.total_chars_num, new.conf_corr_chars_num, new.conf_incorr_chars_num, ");
            fieldMerge.Append("new.unconf_corr_chars_num, new.unconf_incorr_chars_num, new.etl_job_key ");
            fieldMerge.Append(") ");
            // The merge goes through ExecuteMergeQuery, not ExecuteNonQuery.
            recordCount += (rowCount = _dbProvider.ExecuteMergeQuery(string.Format(fieldMerge.ToString(), _fldAggrTempTable)));
            _logger.LogInfo(GetType(), "{0} rows affected ", rowCount.ToString());
            
            #endregion


            #region update doc dimension flag to mark records as aggregated
            
            // This must run after the insert. The insert selects only documents with is_aggr = 0,
            // so flagging them first would leave nothing to sum.
            _logger.LogInfo(GetType(), "Updating documents is_aggr flag ....");
            if (Services.Semaphore.GetInstance().IsManualServiceStopRequested())
            {
                throw new DorvolinException.ServiceStoppingException();
            }            
            StringBuilder docUpdate = GetUpdateDocIsAggrFlag();
            // Placeholders here differ from the insert: {0} is the job key and {1} and {2} are the
            // session types.
            recordCount += (rowCount = _dbProvider.ExecuteNonQuery(string.Format(docUpdate.ToString(),
                _etlJobKey,
                (int)Common.SessionType.INDEXING,
                (int)Common.SessionType.GALTARIX_CAPTURE)));
            _logger.LogInfo(GetType(), "{0} rows affected ", rowCount.ToString());
            
            #endregion

            return recordCount;
        }

        /// <summary>
        /// Repeats the insert's document filter, so every document summed in this run gets is_aggr
        /// = 1 and the job key, and is left out of the next run's sums.
        /// </summary>
        private StringBuilder GetUpdateDocIsAggrFlag()
        {
            StringBuilder query = new StringBuilder();
            query.Append("update doc_dim set is_aggr = 1, etl_job_key = {0} where doc_key in ");
            query.Append("( ");
            query.Append("  select distinct d.doc_key ");
            query.Append("  from doc_dim d, doc_sess_snapshot_fact ds ");
            query.Append("  where d.doc_key = ds.doc_key ");
            query.Append("  and d.is_exported = 1 and d.is_aggr=0 and d.tsf_class_key != -1 ");
            query.Append("  and exists (select 1 from doc_sess_snapshot_fact ds1 where ds1.doc_key = ds.doc_key ");
            query.Append("       and ds1.session_type = {1})");
            query.Append("  and exists (select 1 from doc_sess_snapshot_fact ds2 where ds2.doc_key = ds.doc_key ");
            query.Append("       and ds2.session_type = {2})");
            query.Append(")");
            return query;
        }
    }
}
