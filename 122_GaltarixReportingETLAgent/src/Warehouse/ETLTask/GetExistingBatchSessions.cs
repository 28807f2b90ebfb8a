/*
 * Builds the id list in two hops because staging ids and warehouse sessions live in different
 * databases. Ids of staging batch actions with status 1 are bulk-copied into the warehouse's
 * existing_id_values, joined there against batch_sess_snapshot_fact, and the matches are
 * bulk-copied back into staging's existing_id_values in chunks. The warehouse provider holds the
 * id list and the join, the staging provider reads the ids and the final count, and the bulk
 * staging provider empties and fills the staging table. Both existing_id_values tables are emptied
 * at the start of their step, so each call replaces the previous run's contents.
 */
using System.Text;
using System.Data;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Warehouse.ETLTask
{
    /// <summary>
    /// Copies the ids of staging batch actions whose session already exists in the warehouse
    /// (batch_sess_snapshot_fact) into the staging existing_id_values table and returns their
    /// count.
    /// </summary>
    class GetExistingBatchSessions : IETLTask
    {
        IDBMSProvider _whProvider;

        IDBMSProvider _stagingProvider;

        IDBMSProvider _bulkStagingProvider;
        ILogger _logger = LogRegistry.GetLoggerInstance();

        public GetExistingBatchSessions(IDBMSProvider whProvider, IDBMSProvider stagingProvider, IDBMSProvider bulkStagingProvider)
        {
            this._whProvider = whProvider;
            _stagingProvider = stagingProvider;
            _bulkStagingProvider = bulkStagingProvider;
        }

        public int Execute()
        {
            // truncate in WH
            _logger.LogInfo(GetType(), "Truncating existing id values table in warehouse DB ... ");
            // Emptying first keeps ids from an earlier run out of the join below; otherwise they
            // could match and be counted again.
            _whProvider.TruncateTable("existing_id_values");

            //-------------------------------

            // Get the distinct IDs of new records
            _logger.LogInfo(GetType(), "Getting ID values for processing staging records ... ");
            // Status 1 selects the batch actions marked for the current extraction; distinct sends
            // each id to the warehouse only once.
            IDataReader procReader = _stagingProvider.Select(@"select distinct kc_batch_action_id from kc_batch_action where etl_job_status = 1");

            //-------------------------------

            DataTable tAuditIds = new DataTable();

            tAuditIds.Columns.Add("existing_record_id", typeof(string));

            //-------------------------------

            _logger.LogInfo(GetType(), "Loading ... ");
            tAuditIds.BeginLoadData();
            while (procReader.Read())
            {
                DataRow drs = tAuditIds.NewRow();
                // The id column is read as text, matching the string existing_record_id column it
                // is copied into.
                drs["existing_record_id"] = procReader.GetString(0);
                tAuditIds.Rows.Add(drs);
            }

            // Clean up procReader
            procReader.Close();
            tAuditIds.EndLoadData();

            // The join below runs inside the warehouse, so the staging ids must be there first.
            _whProvider.ExecuteBulkCopyTask("existing_id_values", tAuditIds);
            tAuditIds.Dispose();

            //-------------------------------

            // Join IDs of new records with processed warehouse records
            _logger.LogInfo(GetType(), "Joining ID values for processing staging records with processed warehouse records ... ");
            StringBuilder sb = new StringBuilder();
            sb.Append(@"select distinct batch_sess_id ");
            sb.Append("from batch_sess_snapshot_fact, existing_id_values ");
            sb.Append(@"where batch_sess_id = existing_record_id");

            _logger.LogInfo(GetType(), "Truncating existing id values table in staging DB ... ");
            // Cleared before loading so that the count at the end covers only the matches of this
            // call.
            _bulkStagingProvider.TruncateTable("existing_id_values");

            //-------------------------------
            _logger.LogInfo(GetType(), "Getting existing batch sessions from warehouse ... ");
            IDataReader reader = _whProvider.Select(sb.ToString());

            DataTable tStagingExistingBatches = new DataTable();
            tStagingExistingBatches.Columns.Add("existing_record_id", typeof(string));

            _logger.LogInfo(GetType(), "Loading ... ");

            int recordsMigrated = 0;
            tStagingExistingBatches.BeginLoadData();
            try
            {
            while (reader.Read())
            {
                DataRow drs = tStagingExistingBatches.NewRow();
                drs["existing_record_id"] = reader.GetString(0);

                tStagingExistingBatches.Rows.Add(drs);
                recordsMigrated++;

                if (recordsMigrated % 100000 == 0)
                {
                    //do the migration and clean the data
                    _logger.LogInfo(GetType(), "Adding existing batch sessions from warehouse to temporary staging table ... ");
                    _bulkStagingProvider.ExecuteBulkCopyTask("existing_id_values", tStagingExistingBatches);
                    // Without clearing, the next flush would copy these rows a second time.
                    tStagingExistingBatches.Rows.Clear();
                }
            }
            }
            finally
            {
                reader.Close();
                reader.Dispose();
            }

            tStagingExistingBatches.EndLoadData();

            _logger.LogInfo(GetType(), "Adding existing batch sessions from warehouse to temporary staging table ... ");
            // Copies whatever is left after the last full chunk, which may be no rows at all.
            _bulkStagingProvider.ExecuteBulkCopyTask("existing_id_values", tStagingExistingBatches);
            tStagingExistingBatches.Dispose();

            // Counted after every copy has finished, so the returned number is the total of
            // matched sessions now in staging.
            int rowsAffected = _stagingProvider.ExecuteScalarInt("select count(*) from existing_id_values");

            _logger.LogInfo(GetType(), "{0} rows affected ", rowsAffected.ToString());

            return rowsAffected;
        }
    }
}
