/*
 * Loads general audit rows into object_audit_fact. The base class bulk-loads the DataTable into a
 * temp table named by the provider, and PerformUpdates then copies every temp row into the fact
 * table with a single insert-select. Unlike the page loader, no dimension keys are resolved first,
 * so the temp rows must already carry them.
 */
using System;
using System.Data;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.DorvolinException;
using System.Text;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Load
{
    class LoadGenAuditFact : LoadDataTaskBase, ILoadDataTask
    {
        public LoadGenAuditFact(DataTable tObjectAuditFact, IDBMSProvider dbProvider)
            : base(tObjectAuditFact, dbProvider)
        {            
            // The "gen_" prefix separates this temp table from the "page_" temp table of
            // LoadPageAuditFact when both are built from the same table name.
            _tempTable = _dbProvider.GetTempTableName("gen_" + _tableName);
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
            int affected = 0;
            // When the bulk load inserted no rows, no SQL is run and 0 is returned.
            if (GetInsertedRowCount() > 0)
            {
                int currAffected = 0; 

                _logger.LogInfo(GetType(), "Inserting general audit facts ...");

                // A requested manual stop aborts before the insert, leaving the temp table filled
                // but nothing copied into the fact table.
                if (Services.Semaphore.GetInstance().IsManualServiceStopRequested())
                {
                    throw new ServiceStoppingException();
                }

                StringBuilder qInsert = new StringBuilder();
                qInsert.Append("insert /*+ APPEND */ into object_audit_fact (");
                // On Oracle the fact key is filled from object_audit_fact_seq.nextval, so the
                // column and the sequence call are added to both lists; other providers omit the
                // column. The insert list and select list must keep the same column order.
                if (_dbProvider is OracleDataProvider)
                {
                    qInsert.Append("object_audit_key,");
                }
                qInsert.Append("batch_key, folder_key, doc_key, page_key, date_key, time_key, user_key, mod_key, station_key, machine_key, object_action_key, reject_note_key, export_mod_key, is_interactive, sequence_num, etl_job_key ");
                qInsert.Append(")");
                qInsert.Append("select ");
                if (_dbProvider is OracleDataProvider)
                {
                    qInsert.Append("object_audit_fact_seq.nextval,");
                }
                qInsert.Append("batch_key, folder_key, doc_key, page_key, date_key, time_key, user_key, mod_key, station_key, machine_key, object_action_key, reject_note_key, export_mod_key, is_interactive, sequence_num, etl_job_key");                
                qInsert.Append(" from {0} ");
                affected += currAffected = _dbProvider.ExecuteNonQuery(String.Format(qInsert.ToString(), _tempTable));

                _logger.LogInfo(GetType(), "{0} rows affected ", currAffected.ToString());
            }
            return affected;
        }
    }
}
