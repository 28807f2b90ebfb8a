/*
 * Copies administrative audit rows from the task's temp table into admin_audit_fact with one
 * insert-select statement, after checking whether the service was asked to stop. PerformUpdates
 * runs the copy only when the base class reports inserted rows, and it returns the affected count.
 * The remaining overrides only pass through to the base class.
 */
using System;
using System.Data;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.DorvolinException;
using System.Text;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Load
{
    /// <summary>
    /// Loads administrative audit facts. The admin transform resolves every key itself, so the
    /// rows are copied from the temp table as they are.
    /// </summary>
    class LoadAdminAuditFact : LoadDataTaskBase, ILoadDataTask
    {
        /// <summary>
        /// The same list serves as both the target columns and the select columns, so the temp
        /// table must use the same column names as admin_audit_fact.
        /// </summary>
        private const string COLUMNS = "admin_audit_id, sequence_num, date_key, time_key, action_id, action_type_id, context_id, " +
            "param1_type, param1_value_key, param1_version_key, param2_type, param2_value_key, param2_version_key, " +
            "param3_type, param3_value_key, param3_version_key, param4_type, param4_value_key, param4_version_key, " +
            "param5_type, param5_value_key, param5_version_key, program_key, station_key, machine_key, user_key, etl_job_key";

        public LoadAdminAuditFact(DataTable tAdminAuditFact, IDBMSProvider dbProvider)
            : base(tAdminAuditFact, dbProvider)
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
            return base.BulkLoad();
        }

        public int PerformUpdates()
        {
            int affected = 0;
            // With no inserted rows, no statement runs and 0 is returned.
            if (GetInsertedRowCount() > 0)
            {
                _logger.LogInfo(GetType(), "Inserting admin audit facts ...");

                // Checked before the insert runs, so a stop request raises
                // ServiceStoppingException instead of starting the copy.
                if (Services.Semaphore.GetInstance().IsManualServiceStopRequested())
                {
                    throw new ServiceStoppingException();
                }

                // On Oracle the key is taken from the admin_audit_fact_seq sequence.
                StringBuilder qInsert = new StringBuilder();
                qInsert.Append("insert /*+ APPEND */ into admin_audit_fact (");
                if (_dbProvider is OracleDataProvider)
                {
                    qInsert.Append("admin_audit_key,");
                }
                qInsert.Append(COLUMNS);
                qInsert.Append(") select ");
                if (_dbProvider is OracleDataProvider)
                {
                    qInsert.Append("admin_audit_fact_seq.nextval,");
                }
                qInsert.Append(COLUMNS);
                // String.Format fills {0} with the temp table name. COLUMNS contains no braces, so
                // formatting changes nothing else.
                qInsert.Append(" from {0} ");
                affected = _dbProvider.ExecuteNonQuery(String.Format(qInsert.ToString(), _tempTable));

                _logger.LogInfo(GetType(), "{0} rows affected ", affected.ToString());
            }
            return affected;
        }
    }
}
