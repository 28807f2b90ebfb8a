/*
 * Moves a batch of change-detail rows into the staging database in two steps. LoadData creates a
 * provider-named temp table and bulk-copies the DataTable into it. UpdateData then copies those
 * rows from the temp table into the table named by the DataTable with one insert-select. LoadData
 * must run first for the same table name, because UpdateData reads the temp table it filled.
 */
using System;
using System.Data;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.Integration.DTO;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables
{
    internal class LoadChangeDetailsBatchAct : ILoadDataTask
    {

        private ILogger _logger = LogRegistry.GetLoggerInstance();

        public int LoadData(IDBMSProvider dataProvider, DataTable table)
        {
            String tmpTableName = dataProvider.GetTempTableName(table.TableName);
            String tableName = table.TableName;

            dataProvider.CreateTempTable(tmpTableName, table);
            dataProvider.ExecuteBulkCopyTask(tmpTableName, table);

            // The count comes from the in-memory DataTable, not from the database.
            return table.Rows.Count;
        }

        public int UpdateData(IDBMSProvider dataProvider, DataTable table, String parentTable)
        {
            String tmpTableName = dataProvider.GetTempTableName(table.TableName);
            String parentTmpTableName = dataProvider.GetTempTableName(parentTable);
            String tableName = table.TableName;
            int affectedRows = 0;
            int rows = 0;

            _logger.LogInfo(this.GetType(), "Adding new records to staging database ...");

            String pkColumn = String.Empty;
            String pkValue = String.Empty;

            // On Oracle the key column is filled from a sequence; on other providers both strings
            // stay empty and the key column is left out of the insert. For a table "t" on Oracle
            // the column list starts "t_key,batch_edit_key" and the select list starts
            // "t_seq.nextval,batch_edit_key".
            if (dataProvider is OracleDataProvider)
            {
                pkColumn = table.TableName + "_key,";
                pkValue = table.TableName + "_seq.nextval,";
            }

            rows = dataProvider.ExecuteNonQuery(
                        String.Format("insert /*+ APPEND */into {1} ({2}batch_edit_key, parent_alt_key, action_type, is_interactive, action_datetime, sequence_num) select {3}batch_edit_key, parent_alt_key, action_type, is_interactive, action_datetime, sequence_num from {0}", 
						tmpTableName, tableName, pkColumn, pkValue));
            affectedRows += rows;
            _logger.LogInfo(this.GetType(), "{0} records affected ...", rows.ToString());

            return affectedRows;
        }
    }
}
