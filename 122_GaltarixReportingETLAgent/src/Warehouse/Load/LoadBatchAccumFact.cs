using System;
using System.Text;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Services;
using Galtarix.Reporting.ETLAgent.DorvolinException;
using Galtarix.Reporting.ETLAgent.Warehouse.Fact;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Load
{
    /// <summary>
    /// Keeps one running total row per batch_key in batch_accum_fact, summed from the batch session
    /// snapshot rows of this job (the temp table that LoadBatchSessionSnapshot filled).
    /// </summary>
    internal class LoadBatchAccumFact : LoadDataTaskBase, ILoadDataTask
    {
        private const string SUMS = "sess_duration_sec, key_strok_num, docs_created_num, docs_deleted_num, pages_scanned_num, pages_replaced_num, pages_deleted_num";

        private int _etlJobKey = -1;

        /// <summary>
        /// The session snapshot record count stands in for the inserted count: with none,
        /// PerformUpdates does nothing.
        /// </summary>
        public LoadBatchAccumFact(IDBMSProvider dbProvider, int etlJobKey, int batchSessRecCount)
            : base(null, dbProvider)
        {
            _etlJobKey = etlJobKey;
            SetInsertedRowCount(batchSessRecCount);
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
        /// There is nothing to bulk load; the totals come from the session snapshot temp table.
        /// </summary>
        public override int BulkLoad()
        {
            return GetInsertedRowCount();
        }

        /// <summary>
        /// Adds the new sessions' counts to the batch totals, or inserts a total row for a batch
        /// seen for the first time. Running it twice for the same snapshot counts it twice.
        /// </summary>
        public int PerformUpdates()
        {
            int rowsAffected = 0;
            if (GetInsertedRowCount() > 0)
            {
                _logger.LogInfo(GetType(), "Merging batch totals from session snapshot ...");
                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                {
                    throw new ServiceStoppingException();
                }

                string snapshotTemp = _dbProvider.GetTempTableName(new BatchSessSnapshotFact().GetTableName());
                string[] sums = SUMS.Split(new[] { ", " }, StringSplitOptions.None);

                StringBuilder q = new StringBuilder();
                q.Append("merge /*+ FIRST_ROWS */ into batch_accum_fact using ");
                q.Append("(select batch_key, count(*) as sess_num");
                foreach (string c in sums) q.Append(", sum(" + c + ") as " + c);
                q.Append(" from {0} where batch_key != -1 group by batch_key) new ");
                q.Append("on (batch_accum_fact.batch_key = new.batch_key) ");
                q.Append("when matched then update set sess_num = batch_accum_fact.sess_num + new.sess_num, ");
                foreach (string c in sums) q.Append(c + " = batch_accum_fact." + c + " + new." + c + ", ");
                q.Append("etl_job_key = {1} ");
                q.Append("when not matched then insert (batch_key, sess_num, " + SUMS + ", etl_job_key) ");
                q.Append("values (new.batch_key, new.sess_num");
                foreach (string c in sums) q.Append(", new." + c);
                q.Append(", {1})");

                rowsAffected = _dbProvider.ExecuteMergeQuery(String.Format(q.ToString(), snapshotTemp, _etlJobKey));
                _logger.LogInfo(GetType(), "{0} rows affected ", rowsAffected.ToString());
            }
            return rowsAffected;
        }
    }
}
