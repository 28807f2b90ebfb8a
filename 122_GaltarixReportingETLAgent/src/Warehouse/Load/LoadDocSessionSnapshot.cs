using System;
using System.Data;
using System.Text;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Services;
using Galtarix.Reporting.ETLAgent.DorvolinException;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Load
{
    /// <summary>
    /// Loads staged document session snapshot rows into doc_sess_snapshot_fact. The temp table
    /// stays until cleanup, because the document totals (LoadDocAccumFact) are summed from it.
    /// </summary>
    class LoadDocSessionSnapshot : LoadDataTaskBase, ILoadDataTask
    {
        private const string COLUMNS = "doc_key, batch_key, batch_sess_snapshot_key, mod_key, station_key, user_key, end_date_key, end_time_key, " +
            "dt_end_datetime, session_type, doc_sess_duration_ms, class_confidence_perc, field_num, is_confly_classified, key_strok_num, " +
            "ms_in_class, ms_in_extr, ms_in_ocr, page_num, etl_job_key";

        public LoadDocSessionSnapshot(DataTable tDocSessionSnapshot, IDBMSProvider dbProvider) : base(tDocSessionSnapshot, dbProvider) { }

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
        /// Resolves the document, batch and batch session keys from their ids, then copies the
        /// rows into the fact table. Returns the rows touched by all four statements.
        /// </summary>
        public int PerformUpdates()
        {
            int rowsAffected = 0;
            if (GetInsertedRowCount() > 0)
            {
                rowsAffected += UpdateKey("doc_key", "doc_dim", "doc_id");
                rowsAffected += UpdateKey("batch_key", "batch_dim", "batch_id");
                rowsAffected += UpdateKey("batch_sess_snapshot_key", "batch_sess_snapshot_fact", "batch_sess_id");

                _logger.LogInfo(GetType(), "Inserting document session snapshot facts ...");
                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                {
                    throw new ServiceStoppingException();
                }

                StringBuilder qInsert = new StringBuilder();
                qInsert.Append("insert /*+ APPEND */ into {0} (");
                if (_dbProvider is OracleDataProvider)
                {
                    qInsert.Append("doc_sess_snapshot_key,");
                }
                qInsert.Append(COLUMNS);
                qInsert.Append(") select ");
                if (_dbProvider is OracleDataProvider)
                {
                    qInsert.Append("doc_sess_snapshot_fact_seq.nextval,");
                }
                qInsert.Append(COLUMNS);
                qInsert.Append(" from {1} ");

                int count;
                rowsAffected += count = _dbProvider.ExecuteNonQuery(String.Format(qInsert.ToString(), _tableName, _tempTable));
                _logger.LogInfo(GetType(), "{0} rows affected ", count.ToString());
            }
            return rowsAffected;
        }

        /// <summary>
        /// Sets a key of the staged rows from the table that holds the id; rows without a match
        /// keep their key (the exists clause stops the scalar subquery from setting it to null).
        /// </summary>
        private int UpdateKey(string keyColumn, string table, string idColumn)
        {
            _logger.LogInfo(GetType(), "Updating {0} ...", keyColumn);
            if (Semaphore.GetInstance().IsManualServiceStopRequested())
            {
                throw new ServiceStoppingException();
            }

            int count = _dbProvider.ExecuteNonQuery(String.Format(
                "update {0} set {0}.{1} = (select {2}.{1} from {2} where {0}.{3} = {2}.{3}) where exists (select 1 from {2} where {0}.{3} = {2}.{3})",
                _tempTable, keyColumn, table, idColumn));
            _logger.LogInfo(GetType(), "{0} rows affected ", count.ToString());
            return count;
        }
    }
}
