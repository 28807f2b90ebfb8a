/*
 * Moves batch audit rows from a temporary table into object_audit_fact. The constructor names the
 * temporary table, and the base class does the bulk load, cleanup and disposal. PerformUpdates
 * then fills each temporary row's batch_key from batch_dim by batch_id and inserts every temporary
 * row into object_audit_fact. When no rows were bulk inserted it does nothing and returns 0;
 * otherwise it returns the merged and inserted row counts added together.
 */
using System;
using System.Text;
using System.Data;

using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.Util;
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension;
using Galtarix.Reporting.ETLAgent.Warehouse.Fact;
using Galtarix.Reporting.ETLAgent.Warehouse.Transform.Lookup;
using Galtarix.Reporting.ETLAgent.Services;
using Galtarix.Reporting.ETLAgent.DorvolinException;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Load
{
    class LoadBatchAuditFact : LoadDataTaskBase, ILoadDataTask
    {
        public LoadBatchAuditFact(DataTable tObjectAuditFact, IDBMSProvider dbProvider) : base(tObjectAuditFact, dbProvider)
        {
            // The provider derives the temporary name from "batch_" plus the base table name.
            _tempTable = _dbProvider.GetTempTableName("batch_" + _tableName);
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
            int opCount = 0;

            if (GetInsertedRowCount() > 0)
            {
                int rowsAffected = 0;
                _logger.LogInfo(this.GetType(), "Updating batch keys in temporary table ...");
                // A requested manual stop is checked before each statement and aborts the step
                // with ServiceStoppingException.
                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                    throw new ServiceStoppingException();

                StringBuilder sb = new StringBuilder();

                // Must run before the insert below, which copies batch_key straight from the
                // temporary table; rows whose batch_id has no batch_dim match keep their current
                // batch_key.
                sb.Append("merge /*+ FIRST_ROWS*/ into {0} tmp using ");
                sb.Append("( ");
                sb.Append("select batch_key, batch_id from batch_dim ");
                sb.Append(") new on (tmp.batch_id = new.batch_id) ");
                sb.Append("when matched then update set ");
                sb.Append("tmp.batch_key = new.batch_key ");

                opCount += rowsAffected = _dbProvider.ExecuteMergeQuery(String.Format(sb.ToString(), _tempTable));
                _logger.LogInfo(this.GetType(), "{0} rows affected ", rowsAffected.ToString());

                // -------------------------------

                _logger.LogInfo(this.GetType(), "Inserting batch audit facts ...");
                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                    throw new ServiceStoppingException();

                sb = new StringBuilder();
                // On Oracle the surrogate key comes from object_audit_fact_seq, so
                // object_audit_key here and nextval in the select are added in matching first
                // positions.
                sb.Append("insert /*+ APPEND */ into object_audit_fact (");

                // OracleDataProvider
                if (_dbProvider is OracleDataProvider)
                    sb.Append("object_audit_key,");

                sb.Append("batch_key, folder_key, doc_key, page_key, date_key, time_key, user_key, mod_key, station_key, machine_key, object_action_key, reject_note_key, export_mod_key, is_interactive, sequence_num, etl_job_key ");
                sb.Append(")");
                sb.Append("select ");

                //OracleDataProvider
                if (_dbProvider is OracleDataProvider)
                    sb.Append("object_audit_fact_seq.nextval,");

                sb.Append("batch_key, folder_key, doc_key, page_key, date_key, time_key, user_key, mod_key, station_key, machine_key, object_action_key, reject_note_key, export_mod_key, is_interactive, sequence_num, etl_job_key");
                // No filter: every temporary row is inserted, including ones that found no batch
                // match.
                sb.Append(" from {0} ");

                opCount += rowsAffected = _dbProvider.ExecuteNonQuery(String.Format(sb.ToString(), _tempTable));
                _logger.LogInfo(this.GetType(), "{0} rows affected ", rowsAffected.ToString());
            }
            return opCount;
        }
    }
}
