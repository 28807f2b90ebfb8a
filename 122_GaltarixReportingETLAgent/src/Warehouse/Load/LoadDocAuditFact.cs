/*
 * Loads document audit rows into a temporary table through the base bulk load, resolves their
 * batch and document keys from batch_dim and doc_dim, and then appends them to object_audit_fact.
 * PerformUpdates does nothing while the inserted row count is zero, so the rows have to be staged
 * first. The three statements run in a fixed order, because the insert copies the batch_key and
 * doc_key values that the two merges have just written. Before each statement the service stop
 * flag is checked, so a stop request ends the run between statements with
 * ServiceStoppingException.
 */
using System;
using System.Data;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.DorvolinException;
using System.Text;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Load
{
    /// <summary>
    /// Loads document audit facts through a temporary table named with the "doc_" prefix, which
    /// keeps it apart from the page and general audit temp tables.
    /// </summary>
    class LoadDocAuditFact : LoadDataTaskBase, ILoadDataTask
    {
        public LoadDocAuditFact(DataTable tObjectAuditFact, IDBMSProvider dbProvider)
            : base(tObjectAuditFact, dbProvider)
        {
            // The base constructor has already run at this point, so the prefixed name is built
            // from the _tableName it left behind.
            _tempTable = _dbProvider.GetTempTableName("doc_" + _tableName);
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

        /// <summary>
        /// Fills in the batch and document keys on the temp table from their dimensions, then
        /// inserts into object_audit_fact, as the page audit load does.
        /// </summary>
        public int PerformUpdates()
        {
            // This total adds up the rows touched by both merges and by the insert, so it counts
            // some rows more than once and is not a count of distinct facts.
            int affected = 0;
            if (GetInsertedRowCount() > 0)
            {
                int currAffected = 0;
                _logger.LogInfo(GetType(), "Updating batch keys ...");

                // When a stop request arrives between statements, the merges that have already run
                // stay applied to the temp table.
                if (Services.Semaphore.GetInstance().IsManualServiceStopRequested())
                {
                    throw new ServiceStoppingException();
                }

                StringBuilder qUpdBatch = new StringBuilder();
                // The merge only has an update branch, so a staged row whose batch_id has no
                // batch_dim row keeps whatever batch_key it was loaded with; {0} is the temp
                // table.
                qUpdBatch.Append("merge /*+ FIRST_ROWS*/ into {0} tmp using ");
                qUpdBatch.Append("( ");
                qUpdBatch.Append("select batch_key, batch_id from batch_dim ");
                qUpdBatch.Append(") new on (tmp.batch_id = new.batch_id) ");
                qUpdBatch.Append("when matched then update set ");
                qUpdBatch.Append("tmp.batch_key = new.batch_key ");

                // Through the chained assignment, currAffected holds the count of this statement
                // for the log line while affected keeps the running total.
                affected += currAffected = _dbProvider.ExecuteMergeQuery(String.Format(qUpdBatch.ToString(), _tempTable));
                _logger.LogInfo(GetType(), "{0} rows affected ", currAffected.ToString());

                _logger.LogInfo(GetType(), "Updating document keys ...");

                if (Services.Semaphore.GetInstance().IsManualServiceStopRequested())
                {
                    throw new ServiceStoppingException();
                }

                StringBuilder qUpdDoc = new StringBuilder();
                // This works the same way as the batch merge, matching doc_id against doc_dim; a
                // document that is not in the dimension keeps its staged doc_key.
                qUpdDoc.Append("merge /*+ FIRST_ROWS*/ into {0} tmp using ");
                qUpdDoc.Append("( ");
                qUpdDoc.Append("select doc_key, doc_id from doc_dim ");
                qUpdDoc.Append(") new on (tmp.doc_id = new.doc_id) ");
                qUpdDoc.Append("when matched then update set ");
                qUpdDoc.Append("tmp.doc_key = new.doc_key ");

                affected += currAffected = _dbProvider.ExecuteMergeQuery(String.Format(qUpdDoc.ToString(), _tempTable));
                _logger.LogInfo(GetType(), "{0} rows affected ", currAffected.ToString());

                _logger.LogInfo(GetType(), "Inserting document audit facts ...");

                if (Services.Semaphore.GetInstance().IsManualServiceStopRequested())
                {
                    throw new ServiceStoppingException();
                }

                StringBuilder qInsert = new StringBuilder();
                qInsert.Append("insert /*+ APPEND */ into object_audit_fact (");
                // On Oracle, object_audit_key is filled from object_audit_fact_seq; with other
                // providers the column is left out, and the database assigns it.
                if (_dbProvider is OracleDataProvider)
                {
                    qInsert.Append("object_audit_key,");
                }
                // The columns of this list and the select list below must stay in the same order,
                // one to one, because the insert maps them by position.
                qInsert.Append("batch_key, folder_key, doc_key, page_key, date_key, time_key, user_key, mod_key, station_key, machine_key, object_action_key, reject_note_key, export_mod_key, is_interactive, sequence_num, etl_job_key ");
                qInsert.Append(")");
                qInsert.Append("select ");
                if (_dbProvider is OracleDataProvider)
                {
                    qInsert.Append("object_audit_fact_seq.nextval,");
                }
                qInsert.Append("batch_key, folder_key, doc_key, page_key, date_key, time_key, user_key, mod_key, station_key, machine_key, object_action_key, reject_note_key, export_mod_key, is_interactive, sequence_num, etl_job_key");
                qInsert.Append(" from {0} ");
                // The insert goes through ExecuteNonQuery, while both merges go through
                // ExecuteMergeQuery.
                affected += currAffected = _dbProvider.ExecuteNonQuery(String.Format(qInsert.ToString(), _tempTable));

                _logger.LogInfo(GetType(), "{0} rows affected ", currAffected.ToString());
            }
            // The result is 0 when no rows were staged.
            return affected;
        }
    }
}
