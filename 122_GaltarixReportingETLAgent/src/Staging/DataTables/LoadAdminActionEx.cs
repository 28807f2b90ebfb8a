/*
 * Wraps another admin-action load task and adds duplicate marking. LoadData passes straight
 * through. UpdateData first sets is_dupl = 1 on staged rows whose admin_action_id already exists
 * in admin_action, logs a warning when any were found, and only then calls the wrapped task.
 */
using System;
using System.Linq;
using System.Text;
using System.Data;
using Galtarix.Reporting.ETLAgent.Util;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables
{
    // AdminAction - Add duplicate detection
    internal class LoadAdminActionEx : ILoadDataTask
    {
        /// <summary>
        /// The wrapped task. It is set once in the constructor, and both methods end by delegating
        /// to it.
        /// </summary>
        ILoadDataTask _loadAdminActionTask;
        ILogger _logger = LogRegistry.GetLoggerInstance();

        public LoadAdminActionEx(ILoadDataTask loadAdminActionTask)
        {
            _loadAdminActionTask = loadAdminActionTask;
        }

        public Int32 LoadData(IDBMSProvider dataProvider, DataTable table)
        {
            return _loadAdminActionTask.LoadData(dataProvider, table);
        }

        public Int32 UpdateData(IDBMSProvider dataProvider, DataTable table, string parentTable)
        {
            string tempTableName = dataProvider.GetTempTableName(table.TableName);
            
            
            StringBuilder c = new StringBuilder();
            // Both {0} markers become the temp table name, so the subquery is correlated to each
            // staged row. For example, a staged row with admin_action_id 42 is flagged only if
            // admin_action already holds 42.
            c.Append("update {0} set is_dupl = 1 where admin_action_id in ");
            c.Append("(select admin_action_id from admin_action where {0}.admin_action_id = admin_action.admin_action_id)");


            Int32 updateCount = dataProvider.ExecuteNonQuery(string.Format(c.ToString(), tempTableName));

            if (updateCount > 0)
            {
                // Log warning message, if duplicate entries were found
                ILogger logger4j = LogRegistry.GetLoggerInstanceEx();
                logger4j.LogWarning(this.GetType(), "{0} batch admin actions, that have already been processed. These records will be discarded.", updateCount.ToString(), 1101);
            }

            // The flags are set before this call, so the wrapped update already sees is_dupl on
            // the staged rows.
            return _loadAdminActionTask.UpdateData(dataProvider, table, parentTable);
        }
    }
}
