/*
 * Stages batch-edit rows and copies them onward. LoadData creates a temp table shaped like the
 * DataTable, bulk-copies the rows into it and returns the row count. UpdateData then inserts the
 * staged rows from that temp table into the table named after the DataTable. Both methods derive
 * the temp table name from table.TableName in the same way, so LoadData must run first for the
 * same table.
 */
using System;
using System.Linq;
using System.Data;
using Galtarix.Reporting.ETLAgent.Util;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables
{
    internal class LoadBatchEdit : ILoadDataTask
    {
        public Int32 LoadData(IDBMSProvider dataProvider, DataTable table)
        {
            string tempTableName = dataProvider.GetTempTableName(table.TableName);
            dataProvider.CreateTempTable(tempTableName, table);
            dataProvider.ExecuteBulkCopyTask(tempTableName, table);

            // The count comes from the in-memory DataTable rather than from the database, so it is
            // the number of rows handed to the bulk copy.
            return table.Rows.Count;
        }

        public Int32 UpdateData(IDBMSProvider dataProvider, DataTable table, string parentTable)
        {
            string tempTableName = dataProvider.GetTempTableName(table.TableName);

            Int32 retVal = 0;
            string newColumns = string.Empty, existingColumns = string.Empty;

            // Both column lists start with the table's own key column, for example
            // "batch_edit_key," for a table named batch_edit. That key then comes first in both
            // the insert list and the select list, and the two lists stay aligned.
            newColumns = table.TableName + "_key,";
            existingColumns = table.TableName + "_key,";

            // Intentional, just to make CheckProcessedRecordIds() compatible
            retVal = dataProvider.ExecuteNonQuery(
                string.Format(@"insert /*+ APPEND */into {1} ({2}batch_edit_id, etl_job_key, session_machine_name, session_module, session_module_id, " +
                               "session_kc_user, session_kc_user_fullname, session_station_id, session_batch_name, session_batch_descr, session_batch_priority, " +
                               "session_kc_batch_id, session_batch_class, session_batch_class_descr, session_site_name, session_site_id, action_datetime) " +
                               "select {3}batch_edit_id, etl_job_key, session_machine_name, session_module, session_module_id, session_kc_user, " +
                               "session_kc_user_fullname, session_station_id, session_batch_name, session_batch_descr, session_batch_priority, session_kc_batch_id, " +
                               "session_batch_class, session_batch_class_descr, session_site_name, session_site_id, action_datetime from {0}",
                    tempTableName,
                    table.TableName,
                    newColumns,
                    existingColumns
                )
            );

            // This is the affected-row count returned by the insert, not the DataTable's row
            // count.
            return retVal;
        }
    }
}
