/*
 * PerformUpdates first runs four key updates on the temp table, then one merge into
 * field_accum_fact. This order is required because the merge matches rows on doc_key and
 * field_key, and those are only filled by the updates. Before each statement the service stop flag
 * is checked. The returned count adds up the rows of all five statements.
 */
using System;
using System.Data;
using System.Text;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Services;
using Galtarix.Reporting.ETLAgent.DorvolinException;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Load
{
    /// <summary>
    /// Loads the accumulated field facts of the status data: resolves the document, batch, field
    /// and group value keys from their names, then merges into field_accum_fact, one row per
    /// document field (doc_key, field_key, field_tbl_index). Known rows take the latest values and
    /// add the new key strokes and character counts; the original value stays as first stored.
    /// </summary>
    class LoadFieldAccumFact : LoadDataTaskBase, ILoadDataTask
    {
        /// <summary>
        /// On a match these columns are overwritten with the staged values; doc_key, field_key,
        /// field_tbl_index and original_value are left out, so they keep what was stored first.
        /// </summary>
        private const string LATEST = "batch_key, group_value_key, dt_last_recog, dt_last_valid, dt_last_correc, dt_last_review, dt_last_class, dt_last_sess, " +
            "field_recog_status_key, field_value, field_confidence_perc, chars_recognized_num, conf_chars_num, chars_validated_num";
        /// <summary>
        /// On a match these counts are added to the stored ones, so merging the same staged rows
        /// twice counts them twice.
        /// </summary>
        private const string SUMS = "key_strok_num, conf_corr_chars_num, conf_incorr_chars_num, unconf_corr_chars_num, unconf_incorr_chars_num";
        /// <summary>
        /// This one list serves as the select list of the source and as the insert column list, so
        /// every name in it must exist in both the temp table and field_accum_fact.
        /// </summary>
        private const string COLUMNS = "batch_key, doc_key, field_key, group_value_key, dt_last_recog, dt_last_valid, dt_last_correc, dt_last_review, dt_last_class, dt_last_sess, " +
            "field_tbl_index, field_recog_status_key, key_strok_num, conf_corr_chars_num, conf_incorr_chars_num, unconf_corr_chars_num, unconf_incorr_chars_num, " +
            "field_value, original_value, field_confidence_perc, chars_recognized_num, conf_chars_num, chars_validated_num, etl_job_key";

        /// <summary>
        /// When a row is updated, the job key is written as a literal; a new row instead takes
        /// etl_job_key from the staged column, because that column is part of COLUMNS.
        /// </summary>
        private int _etlJobKey = -1;

        public LoadFieldAccumFact(DataTable tFieldAccumFact, IDBMSProvider dbProvider, int etlJobKey)
            : base(tFieldAccumFact, dbProvider)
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
            return base.BulkLoad();
        }

        public int PerformUpdates()
        {
            int rowsAffected = 0;
            if (GetInsertedRowCount() > 0)
            {
                // If a name has no match in its dimension, the staged row keeps the key it was
                // loaded with, and the merge then matches on that key.
                rowsAffected += UpdateKey("doc_key", "doc_dim", "doc_id");
                rowsAffected += UpdateKey("batch_key", "batch_dim", "batch_id");
                rowsAffected += UpdateKey("field_key", "field_dim", "field_name");
                rowsAffected += UpdateKey("group_value_key", "group_value_dim", "group_value");

                _logger.LogInfo(GetType(), "Merging field accumulation facts ...");
                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                {
                    throw new ServiceStoppingException();
                }

                StringBuilder q = new StringBuilder();
                q.Append("merge /*+ FIRST_ROWS */ into field_accum_fact using ");
                q.Append("(select " + COLUMNS + " from {0}) new ");
                q.Append("on (field_accum_fact.doc_key = new.doc_key and field_accum_fact.field_key = new.field_key and field_accum_fact.field_tbl_index = new.field_tbl_index) ");
                q.Append("when matched then update set ");
                // The constants must be split on exactly ", "; for example, "batch_key,
                // group_value_key" yields "batch_key = new.batch_key, group_value_key =
                // new.group_value_key, ".
                foreach (string c in LATEST.Split(new[] { ", " }, StringSplitOptions.None))
                    q.Append(c + " = new." + c + ", ");
                foreach (string c in SUMS.Split(new[] { ", " }, StringSplitOptions.None))
                    q.Append(c + " = field_accum_fact." + c + " + new." + c + ", ");
                // The etl_job_key assignment comes last in the SET list, so it takes up the
                // trailing comma left by the loops.
                q.Append("etl_job_key = {1} ");
                q.Append("when not matched then insert (");
                if (_dbProvider is OracleDataProvider)
                {
                    q.Append("field_accum_key, ");
                }
                q.Append(COLUMNS + ") values (");
                if (_dbProvider is OracleDataProvider)
                {
                    q.Append("field_accum_fact_seq.nextval, ");
                }
                // This prefixes every column with "new."; for example, "batch_key, doc_key"
                // becomes "new.batch_key, new.doc_key".
                q.Append("new." + COLUMNS.Replace(", ", ", new.") + ")");

                int count;
                // {0} is filled with the temp table and {1} with _etlJobKey, which goes into the
                // SQL text as a number.
                rowsAffected += count = _dbProvider.ExecuteMergeQuery(String.Format(q.ToString(), _tempTable, _etlJobKey));
                _logger.LogInfo(GetType(), "{0} rows affected ", count.ToString());
            }
            return rowsAffected;
        }

        /// <summary>
        /// Sets a key of the staged rows from the dimension that holds the name; rows without a
        /// match keep their key.
        /// </summary>
        private int UpdateKey(string keyColumn, string table, string nameColumn)
        {
            _logger.LogInfo(GetType(), "Updating {0} ...", keyColumn);
            if (Semaphore.GetInstance().IsManualServiceStopRequested())
            {
                throw new ServiceStoppingException();
            }

            // The scalar subquery needs at most one dimension row per name, and the exists clause
            // limits the update to staged rows that have a match.
            int count = _dbProvider.ExecuteNonQuery(String.Format(
                "update {0} set {0}.{1} = (select {2}.{1} from {2} where {0}.{3} = {2}.{3}) where exists (select 1 from {2} where {0}.{3} = {2}.{3})",
                _tempTable, keyColumn, table, nameColumn));
            _logger.LogInfo(GetType(), "{0} rows affected ", count.ToString());
            // The count covers only the staged rows that found a match.
            return count;
        }
    }
}
