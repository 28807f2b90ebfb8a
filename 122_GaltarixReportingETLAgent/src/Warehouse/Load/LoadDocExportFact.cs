/*
 * Loads export document facts: the inherited BulkLoad fills _tempTable, then PerformUpdates
 * resolves doc_key from doc_dim by doc_id and appends the temp rows to doc_export_fact. A manual
 * service stop request checked before each statement aborts with ServiceStoppingException, and the
 * return value sums both statements' row counts.
 */
using Galtarix.Reporting.ETLAgent.DataAccess;
using System.Linq;
using System.Data;
using Galtarix.Reporting.ETLAgent.DorvolinException;
using Galtarix.Reporting.ETLAgent.Services;
using Galtarix.Reporting.ETLAgent.Logging;


namespace Galtarix.Reporting.ETLAgent.Warehouse.Load
{
    internal class LoadDocExportFact : LoadDataTaskBase, ILoadDataTask
    {

        public LoadDocExportFact(DataTable tObjectAuditFact, IDBMSProvider dbProvider)
            : base(tObjectAuditFact, dbProvider)
        {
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
            int nRecordsAffected = base.BulkLoad();
            return nRecordsAffected;
        }

        public int PerformUpdates()
        {
            int result = 0;
            // When the base reports no inserted rows, both statements are skipped and 0 is
            // returned.
            if (GetInsertedRowCount() > 0)
            {
                int nRecords = 0;

                _logger.LogInfo(GetType(), "Updating document keys ...");
                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                    throw new ServiceStoppingException();

                // EXISTS limits the update to rows with a matching doc_id, so unmatched rows keep
                // their loaded doc_key instead of getting the NULL the scalar subquery would give.
                result += nRecords = _dbProvider.ExecuteNonQuery(string.Format("update {0} set {0}.doc_key = (select doc_dim.doc_key from doc_dim where {0}.doc_id = doc_dim.doc_id) "
                        + " where exists (select 1 from doc_dim where {0}.doc_id = doc_dim.doc_id) ", _tempTable));
                _logger.LogInfo(GetType(), "{0} rows affected ", nRecords.ToString());

                _logger.LogInfo(GetType(), "Inserting export document facts ...");
                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                    throw new ServiceStoppingException();

                // Unlike the batch field fact load there is no existence check here, so each temp
                // row, with its doc_key resolved or not, becomes a new doc_export_fact row.
                result += nRecords = _dbProvider.ExecuteNonQuery(
                                                @"insert into doc_export_fact (doc_key, export_mod_key, export_date_key, export_time_key, export_station_key, export_doc_id, etl_job_key) "
                                                + " select doc_key, export_mod_key, export_date_key, export_time_key, export_station_key, export_doc_id, etl_job_key "
                                                + " from " + _tempTable
                                                );

                _logger.LogInfo(GetType(), "{0} rows affected ", nRecords.ToString());



            }
            return result;
        }

    }
}
