/*
 * Composite load task that keeps an ordered list of ILoadDataTask objects and forwards each
 * interface call to every one of them in the order they were added. AddTask supplies both the
 * child tasks and the shared RecordETLTask log, so it must be called before the logging load or
 * update methods run. For each child, the load and update paths record a start in the task log,
 * check the manual stop flag, run the child, log its count and record the end. A stop request
 * surfaces as ServiceStoppingException and is rethrown unlogged; any other exception is logged as
 * an error and rethrown.
 */
using System;
using System.Collections.Generic;
using Galtarix.Reporting.ETLAgent.Warehouse.Load;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.DorvolinException;
using Galtarix.Reporting.ETLAgent.Services;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Load
{
    class LoadDataTaskHost : ILoadDataTask, IDisposable
    {
        /// <summary>
        /// Children run in insertion order, and a task added twice runs twice.
        /// </summary>
        private List<ILoadDataTask> _tasks = new List<ILoadDataTask>();
        private ILogger _logger = LogRegistry.GetLoggerInstance();
        /// <summary>
        /// One log serves all children; each AddTask call overwrites it, so the last one passed is
        /// used.
        /// </summary>
        private RecordETLTask _taskLog;

        #region ILoadDataTask implementation

        public void AddTask(ILoadDataTask task, RecordETLTask taskLog)
        {
            _tasks.Add(task);
            _taskLog = taskLog;
        }

        /// <summary>
        /// There is no try/catch, stop check or task-log entry here, so an exception from one child
        /// skips the remaining children and propagates unlogged.
        /// </summary>
        public void CleanupTempData()
        {
            _logger.DebugEntry(GetType(), "CleanupTempData");
            for (int x = 0; x < _tasks.Count; x++)
            {
                _logger.LogDebug(GetType(), "Cleaning up ..." + _tasks[x].GetType().Name);
                _tasks[x].CleanupTempData();
            }
            _logger.DebugExit(GetType(), "CleanupTempData");
        }

        public void DisposeData()
        {
            _logger.DebugEntry(GetType(), "DisposeData");
            for (int x = 0; x < _tasks.Count; x++)
            {
                _logger.LogDebug(GetType(), "Disposing ..." + _tasks[x].GetType().Name);
                _tasks[x].DisposeData();
            }
            _logger.DebugExit(GetType(), "DisposeData");
        }

        /// <summary>
        /// Runs only the task passed in, whether or not it is in the list, but still relies on the
        /// log set by AddTask.
        /// </summary>
        public int ExecBulkLoadTask(ILoadDataTask task) {
            _logger.DebugEntry(GetType(), "ExecTask");
            int result = 0;
            try
            {
                // The start is recorded before the stop check, so a stop leaves a start entry with
                // no matching end.
                int logId = _taskLog.ETLTaskStart(task.GetType().Name);

                _logger.LogInfo(GetType(), "Executing BulkLoad task {0} ", task.GetType().Name);
                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                {
                    // The catch clause that follows rethrows this exception without the error log,
                    // so a stop is not reported as a failure.
                    throw new ServiceStoppingException();
                }

                result = task.BulkLoad();

                _logger.LogInfo(GetType(), "Load OK ... {0} records affected ...", result.ToString());
                _taskLog.ETLTaskEnd(logId);

                _logger.DebugExit(GetType(), "ExecTask");
                return result;
            }
            catch (ServiceStoppingException) { throw; }
            catch (Exception exc)
            {
                _logger.LogError(GetType(), "Error ExecBulkLoadTask task ", exc);
                throw;
            }
        }

        /// <summary>
        /// Returns the sum of the children's counts; for children returning 3 and 5, it logs 3,
        /// then 5, then a total of 8.
        /// </summary>
        public int BulkLoad()
        {
            _logger.DebugEntry(GetType(), "BulkLoad");
            int total = 0;
            int part = 0;
            try
            {
                for (int x = 0; x < _tasks.Count; x++)
                {
                    ILoadDataTask task = _tasks[x];

                    int logId = _taskLog.ETLTaskStart(task.GetType().Name);

                    _logger.LogInfo(GetType(), "Executing BulkLoad task {0} ", task.GetType().Name);
                    // The flag is checked before each child, so children that already finished
                    // keep their effects when a stop interrupts the loop.
                    if (Semaphore.GetInstance().IsManualServiceStopRequested())
                    {
                        throw new ServiceStoppingException();
                    }

                    // The chained assignment stores this child's count in part for the log line
                    // and also adds it to total.
                    total += part = task.BulkLoad();

                    _logger.LogInfo(GetType(), "Load OK ... {0} records affected ...", part.ToString());
                    _taskLog.ETLTaskEnd(logId);
                }
                _logger.LogInfo(GetType(), "Total ... {0} records loaded ...", total.ToString());

                _logger.DebugExit(GetType(), "BulkLoad");
                return total;
            }
            catch (ServiceStoppingException) { throw; }
            catch (Exception exc)
            {
                _logger.LogError(GetType(), "Error BulkLoad task ", exc);
                throw;
            }
        }

        public int PerformUpdates()
        {
            _logger.DebugEntry(GetType(), "PerformUpdates");
            int total = 0;
            try
            {
                for (int x = 0; x < _tasks.Count; x++)
                {
                    ILoadDataTask task = _tasks[x];
                    int logId = _taskLog.ETLTaskStart(task.GetType().Name);
                  
                    _logger.LogInfo(GetType(), "Executing PerformUpdates task {0} ", task.GetType().Name);
                    if (Semaphore.GetInstance().IsManualServiceStopRequested())
                    {
                        throw new ServiceStoppingException();
                    }

                    total += task.PerformUpdates();

                    // This logs the running total, not the single child's count: with children
                    // returning 3 and 5, it logs 3, then 8.
                    _logger.LogInfo(GetType(), "Updates OK ... Total {0} records affected ...", total.ToString());
                    _taskLog.ETLTaskEnd(logId);
                }

                _logger.DebugExit(GetType(), "PerformUpdates");
                return total;
            }
            catch (ServiceStoppingException) { throw; }
            catch (Exception exc)
            {
                _logger.LogError(GetType(), "Error PerformUpdates task ", exc);
                throw;
            }
        }

        #endregion

        #region IDisposable implementation

        public void Dispose()
        {
            // This only empties and drops the list without calling DisposeData on the children,
            // and any later call on this host fails because _tasks is null.
            _tasks.Clear(); _tasks = null;
        }

        #endregion
    }
}
