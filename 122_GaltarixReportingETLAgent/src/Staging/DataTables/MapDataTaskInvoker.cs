/*
 * Runs one mapping task; if it throws, the task's class name and a dump of its source object are
 * logged before the exception is rethrown.
 */
using System;
using System.Data;
using Galtarix.Reporting.ETLAgent.Logging;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables
{
    class MapDataTaskInvoker
    {
        ILogger _logger = LogRegistry.GetLoggerInstance();

        public void Execute(IMapDataTask task, ref DataTable table)
        {
            try
            {
                task.MapDataRow(ref table);
            }
            catch(Exception e)
            {
                _logger.LogError(GetType(), "Error mapping data row {0} ", task.GetType().Name, e);
                _logger.DumpSerializable(GetType(), task.GetObject(), task.GetObject().GetType(), "");
                // throw; keeps the original stack trace for the caller.
                throw;
            }
        }
    }
}
