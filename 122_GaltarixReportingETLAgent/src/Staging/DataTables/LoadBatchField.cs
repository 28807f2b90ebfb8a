/*
 * Stages batch field rows in two steps. LoadData creates a temp table shaped like the DataTable
 * and bulk copies its rows into it. UpdateData then copies those rows into the staging table named
 * by table.TableName with one insert-select. Both methods get the temp table name from the
 * provider for the same table name, so LoadData has to run first.
 */
using System.Linq;
using System.Data;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables
{
    class LoadBatchField : ILoadDataTask
    {
        private ILogger _logger = LogRegistry.GetLoggerInstance();

        public int LoadData(IDBMSProvider dataProvider, DataTable table)
        {
            string tempTable = dataProvider.GetTempTableName(table.TableName);
            string tableName = table.TableName;

            // create temp table
            dataProvider.CreateTempTable(tempTable, table);

            // load ETLMemory to temp table in staging db
            dataProvider.ExecuteBulkCopyTask(tempTable, table);

            // The count comes from the in-memory DataTable, not from the database, so it is the
            // number of rows handed to the bulk copy.
            return table.Rows.Count;
        }

        public int UpdateData(IDBMSProvider dataProvider, DataTable table, string parentTable)
        {
            string tempTable = dataProvider.GetTempTableName(table.TableName);
            string tempParentTable = dataProvider.GetTempTableName(parentTable);
            string tableName = table.TableName;
            
            int totalRecordsAffected = 0;
            int recordsAffected = 0;

            _logger.LogInfo(this.GetType(), "Adding new records to staging database ...");

            string key = string.Empty;
            string seq = string.Empty;
            // Only for Oracle, a key column and its sequence's nextval go in front of both column
            // lists. For a table named abc these are "abc_key," and "abc_seq.nextval,". Other
            // providers get empty prefixes, so both lists start at kc_batch_action_key.
            if (dataProvider is OracleDataProvider)
            {
                key = table.TableName + "_key,";
                seq = table.TableName + "_seq.nextval,";
            }

            int currItemRecords = dataProvider.ExecuteNonQuery(
                string.Format(
                "insert /*+ APPEND */into {1} ({2}kc_batch_action_key, parent_alt_key, field_name, field_value) select {3}kc_batch_action_key, parent_alt_key, field_name, field_value from {0}",
                tempTable, tableName, key, seq));

            recordsAffected = currItemRecords;
            totalRecordsAffected += currItemRecords;
            _logger.LogInfo(this.GetType(), "{0} records affected ...", recordsAffected.ToString());
            // The result is the affected-row count the provider reports for the insert.
            return recordsAffected;
        }
    }
}
