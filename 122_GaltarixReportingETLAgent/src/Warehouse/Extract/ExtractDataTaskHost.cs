/*
 * Wraps another extract task and adds logging, a check for a manual service stop before each call,
 * and, for ExecuteReader, start and end records through RecordETLTask. The wrapped task comes from
 * the constructor or SetTask. SetTaskLogger must be called before ExecuteReader, because that
 * method uses the task logger without a null check. A stop request surfaces as
 * ServiceStoppingException and is rethrown without an error log, while any other exception is
 * logged and then rethrown.
 */
using System;
using Galtarix.Reporting.ETLAgent.DataAccess;
using System.Data;
using Galtarix.Reporting.ETLAgent.Util;
using Galtarix.Reporting.ETLAgent.Warehouse.Load;
using Galtarix.Reporting.ETLAgent.Logging;
using System.Runtime;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Extract
{
    class ExtractDataTaskHost : IExtractDataTask
    {
        public const int RESULT_ONLY_DUPLICATES_NO_REMAINING_FOUND = -1;
        public const int RESULT_ONLY_DUPLICATES_WITH_REMAINING_FOUND = -2;

        /// <summary>
        /// The wrapped task; SetTask can replace it between calls.
        /// </summary>
        IExtractDataTask _task;
        RecordETLTask _taskLog = null;
        ILogger _logger = LogRegistry.GetLoggerInstance();

        #region IExtractDataTask Members

        public ExtractDataTaskHost(IExtractDataTask task)
        {
            _task = task;
        }

        public void SetTask(IExtractDataTask task)
        {
            _task = task;
        }

        public void SetTaskLogger(RecordETLTask taskLog)
        {
            _taskLog = taskLog;
        }

        public void SetEtlJobKey(int etlJobKey)
        {
            _task.SetEtlJobKey(etlJobKey);
        }
        
        public IDataReader ExecuteReader()
        {
            _logger.DebugEntry(GetType(), "ExecuteReader");

            try
            {
                // The start record is written before the stop check, and ETLTaskEnd runs only
                // after the reader is obtained, so a stop or an exception leaves the start record
                // with no end time.
                int taskDetailKey = _taskLog.ETLTaskStart(_task.GetType().Name);

                _logger.LogInfo(GetType(), "Extracting data as IDataReader for task {0} ", _task.GetType().Name);

                // check for service stop request
                if (Galtarix.Reporting.ETLAgent.Services.Semaphore.GetInstance().IsManualServiceStopRequested())
                {
                    throw new DorvolinException.ServiceStoppingException();

                }

                // The reader from the wrapped task is returned as is; this host neither reads nor
                // closes it.
                IDataReader rv = _task.ExecuteReader();

                _logger.LogInfo(GetType(), "IDataReader ready ... ");
                _logger.DebugExit(GetType(), "ExecuteReader");
                _taskLog.ETLTaskEnd(taskDetailKey);
                return rv;
            }
            catch (DorvolinException.ServiceStoppingException)
            {
                // Caught ahead of the general handler so that a stop request is passed up without
                // being logged as an error.
                throw;
            }
            catch (Exception ex)
            {
                _logger.LogError(GetType(), "Error extract IDataReader task {0} ", _task.GetType().Name, ex);

                throw;
            }
        }

        /// <summary>
        /// No start or end record is written here, so counting does not need a task logger.
        /// </summary>
        public int ExecuteInt()
        {
            _logger.DebugEntry(GetType(), "ExecuteInt");

            try
            {
                _logger.LogInfo(GetType(), "Counting records to extract - task {0} ", _task.GetType().Name);

                // check for service stop request
                if (Galtarix.Reporting.ETLAgent.Services.Semaphore.GetInstance().IsManualServiceStopRequested())
                {
                    throw new DorvolinException.ServiceStoppingException();

                }

                int rv = _task.ExecuteInt();

                // Zero and negative counts both log as 0; for example, a result of -2 logs "0
                // records to extract found ...", but -2 is still returned.
                _logger.LogInfo(GetType(), "{0} records to extract found ... ", rv > 0 ? rv.ToString() : "0");

                _logger.DebugExit(GetType(), "ExecuteInt");
                return rv;
            }
            catch (DorvolinException.ServiceStoppingException)
            {
                throw;
            }
            catch (Exception ex)
            {
                _logger.LogError(GetType(), "Error extract int data task {0}", _task.GetType().Name, ex);

                throw;
            }
        }

        #endregion
    }
}
