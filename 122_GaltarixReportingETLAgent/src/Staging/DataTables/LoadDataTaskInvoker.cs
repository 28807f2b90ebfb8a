/*
 * Runs an ILoadDataTask's load or update step with logging. Before either step it checks for a
 * manual service stop and throws ServiceStoppingException if one was requested. Load also empties
 * the DataTable it was given once the task has loaded it. Both methods log a failure and rethrow
 * it, so callers still see every exception.
 */
using System;
using System.Data;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables
{
    internal class LoadDataTaskInvoker
    {
        private Logging.ILogger _logger = Logging.LogRegistry.GetLoggerInstance();

        public LoadDataTaskInvoker()
        {
        }

        public int Load(ILoadDataTask task, DataAccess.IDBMSProvider provider, DataTable table)
        {
            _logger.DebugEntry(GetType(), "Load");
            try
            {
                _logger.LogInfo(GetType(), "Bulk Load {0} ", task.GetType().Name);
                // The stop check comes before any database work, so a stopping service skips the
                // task entirely.
                if (Services.Semaphore.GetInstance().IsManualServiceStopRequested())
                {
                    throw new DorvolinException.ServiceStoppingException();
                }
                int c = task.LoadData(provider, table);
                table.PrimaryKey = null; //avoid big decimal exceptions on Oracle, when the database engine tries to find empty values in BigInt columns (primary keys)
                // Rows and columns are removed after loading, so the same DataTable cannot be used
                // for a later Update or Load call; callers must pass data needed later some other
                // way.
                table.Clear();
                table.Columns.Clear();
                // Forces a full collection so that the memory held by the rows just cleared is
                // reclaimed before the next table is loaded.
                GC.Collect(3);
                _logger.LogInfo(GetType(), "Load OK ... {0} records affected ", c.ToString());
                _logger.DebugExit(GetType(), "Load");
                return c;
            }
            catch (Exception ex)
            {
                _logger.LogError(GetType(), "Could not load data ", ex);
                throw;
            }
        }

        public int Update(ILoadDataTask task, DataAccess.IDBMSProvider provider, DataTable table, string parentTable = null)
        {
            _logger.DebugEntry(GetType(), "Update");
            try
            {
                _logger.LogInfo(GetType(), "Updating {0} ", task.GetType().Name);
                if (Services.Semaphore.GetInstance().IsManualServiceStopRequested())
                {
                    throw new DorvolinException.ServiceStoppingException();
                }
                int c = task.UpdateData(provider, table, parentTable);
                _logger.LogInfo(GetType(), "Update OK ... {0} records affected ", c.ToString());
                _logger.DebugExit(GetType(), "Update");                
                return c;
            }
            catch (DorvolinException.ServiceStoppingException)
            {
                throw;
            }            
            catch (Exception ex)
            {
                _logger.LogError(GetType(), "Could not update data ", ex);
                throw;
            }
        }

    }
}
