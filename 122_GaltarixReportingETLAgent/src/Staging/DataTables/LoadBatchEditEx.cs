/*
 * Wraps another load task so that batch edits already in the batch_edit table are marked before
 * the wrapped task's update runs. Loading is passed straight through. The update first sets
 * is_dupl = 1 on the matching temp-table rows and logs how many were hit, then returns whatever
 * the wrapped task's UpdateData returns.
 */
using System.Linq;
using System.Text;
using System.Data;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables
{
    internal class LoadBatchEditEx : ILoadDataTask
    {
        private ILoadDataTask _loadBatchEditTask;
        Logging.ILogger _logger = Logging.LogRegistry.GetLoggerInstance();
        public LoadBatchEditEx(ILoadDataTask loadBatchEditTask)
        {
            _loadBatchEditTask = loadBatchEditTask;
        }

        public int LoadData(DataAccess.IDBMSProvider dataProvider, DataTable table)
        {
            return _loadBatchEditTask.LoadData(dataProvider, table);
        }

        public int UpdateData(DataAccess.IDBMSProvider dataProvider, DataTable table, string parentTable)
        {
            
            string tempTable = dataProvider.GetTempTableName(table.TableName);
            
            StringBuilder query = new StringBuilder();
            // {0} is replaced in both places by the temp table name, so the subquery matches temp
            // rows to batch_edit by batch_edit_id.
            query.Append("update {0} set is_dupl = 1 where batch_edit_id in ");
            query.Append("(select batch_edit_id from batch_edit where {0}.batch_edit_id = batch_edit.batch_edit_id)");
            int rows = dataProvider.ExecuteNonQuery(string.Format(query.ToString(), tempTable));
            // The warning is written only when at least one row was marked; the count and 1101 are
            // passed as arguments to LogWarning.
            if (rows > 0)
            {
                Logging.ILogger logger = Logging.LogRegistry.GetLoggerInstanceEx();
                logger.LogWarning(GetType(), "{0} batch edit actions, that have already been processed. These records will be discarded.", rows.ToString(), 1101);
            }            
            // This runs after the marking, so the wrapped update sees the is_dupl flags already
            // set.
            return _loadBatchEditTask.UpdateData(dataProvider, table, parentTable);
        }
    }
}
