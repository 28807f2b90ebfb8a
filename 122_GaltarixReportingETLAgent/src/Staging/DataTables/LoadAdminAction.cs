/*
 * Moves a batch of admin-action rows into the database in two phases. LoadData bulk-copies the
 * in-memory DataTable into a newly created temp table. UpdateData then insert-selects those rows
 * from the temp table into the table named after the DataTable. LoadData must run before
 * UpdateData, because the insert reads from the temp table that LoadData creates and fills.
 */
using Galtarix.Reporting.ETLAgent.DataAccess;
using System.Data;
using System.Linq;
using Galtarix.Reporting.ETLAgent.Util;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables
{
    class LoadAdminAction: ILoadDataTask
    {
        public int LoadData(IDBMSProvider dataProvider, DataTable table)
        {
            string targetTable = dataProvider.GetTempTableName(table.TableName);
            dataProvider.CreateTempTable(targetTable, table);
            dataProvider.ExecuteBulkCopyTask(targetTable, table);
            // The count comes from the DataTable itself, not from the database.
            return table.Rows.Count;
        }

        public int UpdateData(IDBMSProvider dataProvider, DataTable table, string parentTable)
        {
            string targetTable = dataProvider.GetTempTableName(table.TableName);
            string sourceTable = table.TableName;
            int generatedCount = 0;
            string targetColumnKey = string.Empty;
            string targetColumnKeyVal = string.Empty;
            // For an Oracle provider, the key column is filled from a sequence named after the
            // table. For example, for table admin_action the column list gains "admin_action_key,"
            // and the values gain "admin_action_seq.nextval,". For other providers both strings
            // stay empty, so no key column is listed.
            if (dataProvider is OracleDataProvider)
            {
                targetColumnKey = table.TableName + "_key,";
                targetColumnKeyVal = table.TableName + "_seq.nextval,";
            }
            // {0} is the temp table and {1} the real table. The key strings end in a comma so they
            // can prefix the column list. The returned value is the provider's affected-row count.
            generatedCount = dataProvider.ExecuteNonQuery(string.Format("insert /*+ APPEND */into {1} ({2}admin_action_id, etl_job_key, action_id, action_type_id, action_mod_name, action_mod_id, action_user, action_user_fullname, action_station_id, action_machine_name, action_site_id, action_site_name, action_datetime, context_id, sequence_num, p1_type, p1_value, p1_version, p2_type, p2_value, p2_version, p3_type, p3_value, p3_version, p4_type, p4_value, p4_version, p5_type, p5_value, p5_version) select {3}admin_action_id, etl_job_key, action_id, action_type_id, action_mod_name, action_mod_id, action_user, action_user_fullname, action_station_id, action_machine_name, action_site_id, action_site_name, action_datetime, context_id, sequence_num, p1_type, p1_value, p1_version, p2_type, p2_value, p2_version, p3_type, p3_value, p3_version, p4_type, p4_value, p4_version, p5_type, p5_value, p5_version from {0}", targetTable, table.TableName, targetColumnKey, targetColumnKeyVal));
            return generatedCount;
        }
    }
}
