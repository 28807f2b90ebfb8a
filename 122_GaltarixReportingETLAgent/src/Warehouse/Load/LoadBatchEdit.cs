/*
 * Copies bulk-loaded batch edit rows into batch_edit_fact. BulkLoad uses the base class to create
 * and fill a temp table from the DataTable. PerformUpdates then inserts from that temp table. It
 * inserts nothing unless BulkLoad has recorded loaded rows first.
 */
using System.Linq;
using System.Text;
using System.Data;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Load
{
    internal class LoadBatchEdit : LoadDataTaskBase, ILoadDataTask
    {
        public LoadBatchEdit(DataTable tBatchEditFact, DataAccess.IDBMSProvider dbProvider)
            : base(tBatchEditFact, dbProvider)
        { }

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
            int recordCount = 0, rowCount = 0;
            #region perform inserts
            
            // GetInsertedRowCount is set only by BulkLoad, so without a prior BulkLoad with rows
            // this step is skipped and 0 is returned.
            if (GetInsertedRowCount() > 0)
            {
                _logger.LogInfo(GetType(), "Inserting new records ...");
                StringBuilder insert = new StringBuilder();
                insert.Append("insert /*+ APPEND */ into batch_edit_fact (");
                // On Oracle the key column is listed and filled from batch_edit_fact_seq.nextval.
                // Other providers leave batch_edit_key out of both lists, so only batch_edit_id
                // and date_key are copied.
                if (_dbProvider is Galtarix.Reporting.ETLAgent.DataAccess.OracleDataProvider)
                    insert.Append("batch_edit_key,");
                insert.Append(" batch_edit_id, date_key) ");
                insert.Append(" select ");
                if (_dbProvider is Galtarix.Reporting.ETLAgent.DataAccess.OracleDataProvider)
                    insert.Append("batch_edit_fact_seq.nextval,");
                insert.Append(" batch_edit_id, date_key from {0} ");
                recordCount += (rowCount = _dbProvider.ExecuteNonQuery(string.Format(insert.ToString(), _tempTable)));
                _logger.LogInfo(GetType(), "{0} rows affected ", rowCount.ToString());
            }
            #endregion
            // Returns the rows inserted, or 0 when the insert was skipped.
            return recordCount;
        }
    }
}
