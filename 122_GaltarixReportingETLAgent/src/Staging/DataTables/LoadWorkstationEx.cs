/*
 * Wraps another workstation load task. LoadData passes straight through. UpdateData first
 * refreshes workstations already in staging and removes them from the temp table, then lets the
 * wrapped task insert whatever remains.
 */
using System.Data;
using System.Text;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables
{
    /// <summary>
    /// Wraps the workstation load: workstations already known in staging get the newer call date,
    /// site and call info and are taken out of the temp table, so the wrapped update inserts only
    /// new workstations.
    /// </summary>
    internal class LoadWorkstationEx : ILoadDataTask
    {
        ILoadDataTask _loadWorkstationTask;
        ILogger _logger = LogRegistry.GetLoggerInstance();

        public LoadWorkstationEx(ILoadDataTask loadWorkstationTask)
        {
            _loadWorkstationTask = loadWorkstationTask;
        }

        public int LoadData(IDBMSProvider dataProvider, DataTable table)
        {
            return _loadWorkstationTask.LoadData(dataProvider, table);
        }

        public int UpdateData(IDBMSProvider dataProvider, DataTable table, string parentTable)
        {
            string tempTableName = dataProvider.GetTempTableName(table.TableName);
            string targetTable = table.TableName;

            StringBuilder c = new StringBuilder();
            // {0} is the temp table and {1} the staging table. A staging row changes only when the
            // temp table has the same machine_name with a later call_date: a staged 09:00 call
            // meeting an incoming 10:00 call is updated, while an incoming 08:00 call leaves it
            // unchanged.
            c.Append("update {1} set ");
            c.Append("site_name = (select t.site_name from {0} t where t.machine_name = {1}.machine_name), ");
            c.Append("call_date = (select t.call_date from {0} t where t.machine_name = {1}.machine_name), ");
            c.Append("call_info = (select t.call_info from {0} t where t.machine_name = {1}.machine_name) ");
            c.Append("where exists (select 1 from {0} t where t.machine_name = {1}.machine_name and t.call_date > {1}.call_date)");
            int updated = dataProvider.ExecuteNonQuery(string.Format(c.ToString(), tempTableName, targetTable));
            _logger.LogInfo(GetType(), "{0} known workstations updated ...", updated.ToString());

            // Must follow the update, which still reads these temp rows. It also drops known
            // machines whose call was not newer, so the wrapped task does not re-insert a machine
            // already in staging.
            dataProvider.ExecuteNonQuery(string.Format("delete from {0} where machine_name in (select machine_name from {1})", tempTableName, targetTable));

            // Sums the updated count and the wrapped task's count.
            return updated + _loadWorkstationTask.UpdateData(dataProvider, table, parentTable);
        }
    }
}
