/*
 * Tracks the tasks of one batch session and lets a consumer block until one of them finishes.
 * Producers call Add, workers call MarkTaskAsDone, and a reader loops on WaitForTaskCompleted. All
 * three share the pending list, the done queue and the sleeper count under one mutex, and the
 * semaphore wakes sleeping readers. CancelSession removes pending tasks and wakes every sleeper
 * once none remain. The session also watches the process given by id and raises
 * BatchSessionProxyExited with the session id when that process exits.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Globalization;
using System.Threading;
using Galtarix.Server.Scheduler.Interface;
namespace Galtarix.Server.Scheduler.Partitions
{
    internal class BatchSession : IDisposable
    {
        public delegate void BatchSessionProxyExitedEventHandler(object sender, int id);
        public event BatchSessionProxyExitedEventHandler BatchSessionProxyExited;
        private readonly Semaphore _semaphore;
        private readonly Mutex _mutex;
        /// <summary>
        /// Number of readers currently blocked on the semaphore; it is only changed while the mutex
        /// is held.
        /// </summary>
        private int _threadSleepCounter;
        private readonly List<InternalSchedulerTask> _taskList;
        private readonly Queue<InternalSchedulerTask> _taskDoneQueue;
        private readonly SchedulerLogger _logger;
        private readonly int _sessionId;
        private readonly Process _process;

        private void SessionProcessExited(object sender, EventArgs e)
        {
            if (BatchSessionProxyExited != null)
            {
                BatchSessionProxyExited(this, _sessionId);
            }
        }

        public BatchSession(int processId, int sessionId)
        {
            _logger = SchedulerLogger.GetInstance();
            _sessionId = sessionId;
            _mutex = new Mutex();
            // The count starts at zero, so readers block until a release comes; the maximum count
            // is effectively unbounded.
            _semaphore = new Semaphore(0, int.MaxValue);
            _taskList = new List<InternalSchedulerTask>();
            _taskDoneQueue = new Queue<InternalSchedulerTask>();
            _logger.LogSessionProxy(LogLevel.Debug, _sessionId, "Create BatchSession: ProcessID " + processId.ToString(CultureInfo.InvariantCulture) + " SessionID " + sessionId.ToString(CultureInfo.InvariantCulture));
            try
            {
                // Exited is raised only when EnableRaisingEvents is set; any failure to open or
                // watch the process aborts construction with an exception.
                Process proc = Process.GetProcessById(processId);
                proc.EnableRaisingEvents = true;
                proc.Exited += SessionProcessExited;
                _process = proc;
            }
            catch (Exception ex)
            {
                _logger.LogSessionProxy(LogLevel.Warning, _sessionId, "Could not access EnableRaiseEvents. Administration rights required. Message: " + ex.Message);
                throw new Exception("Could not run without administration rights");
            }
        }

        public void Add(InternalSchedulerTask oTask)
        {
            _mutex.WaitOne();
            _taskList.Add(oTask);
            _mutex.ReleaseMutex();
            _logger.LogSessionProxy(LogLevel.Debug, _sessionId, "Add Task with ID: " + oTask.TaskID.ToString(CultureInfo.InvariantCulture));
        }

        internal void MarkTaskAsDone(InternalSchedulerTask oTask)
        {
            _mutex.WaitOne();
            if (!_taskList.Remove(oTask))
            {
                _logger.LogSessionProxy(LogLevel.Error, _sessionId, "Remove task from task list failed.");
            }
            // The payload is cleared before the task is queued as done, so the consumer receives
            // the task without its data.
            oTask.Data = null;
            _taskDoneQueue.Enqueue(oTask);
            // The semaphore is released only when a waiter has registered itself, which keeps its
            // count within the number of waiters.
            if (_threadSleepCounter > 0)
            {
                _threadSleepCounter--;
                _semaphore.Release(1);
            }
            _mutex.ReleaseMutex();
            _logger.LogSessionProxy(LogLevel.Debug, _sessionId, "MarkTaskAsDone - ID: " + oTask.TaskID.ToString(CultureInfo.InvariantCulture));
        }

        public InternalSchedulerTask WaitForTaskCompleted()
        {
            InternalSchedulerTask oInternalSchedulerTask = null;

            TimeSpan timeout = new TimeSpan(0, 0, 30);

            while (true)
            {
                // The mutex is taken on every pass, because SignalAndWait below gives it up while
                // sleeping and does not hold it on wake-up.
                _mutex.WaitOne();
                // In case of cancel first handle done tasks
                if (_taskDoneQueue.Count > 0)
                {
                    oInternalSchedulerTask = _taskDoneQueue.Dequeue();
                }
                else if (_taskList.Count == 0)
                {
                    // With no finished tasks and nothing pending, nothing more can complete, so
                    // null tells the caller the session is drained; cancelled readers also end
                    // here after waking.
                    _mutex.ReleaseMutex();
                    return null;
                }
                if(oInternalSchedulerTask != null)
                {
                    break;
                }
                _threadSleepCounter++;
                // Releases the mutex and starts waiting on the semaphore in one step, with a
                // 30-second limit, so a MarkTaskAsDone arriving between the count increment and
                // the wait cannot be lost.
                if (!WaitHandle.SignalAndWait(_mutex, _semaphore, timeout, false))
                {
                    // After a timeout the sleeper registration is withdrawn under the mutex, and a
                    // new task with ErrorCode TimeoutRetry and ids -1 is returned instead of null,
                    // so the caller can tell a timeout from a drained session.
                    _mutex.WaitOne();
                    _threadSleepCounter--;
                    _mutex.ReleaseMutex();

                    SchedulerTask oSchedulerTask = new SchedulerTask();
                    oSchedulerTask.ErrorCode = eReturnCode.TimeoutRetry;
                    InternalSchedulerTask oTask = new InternalSchedulerTask(oSchedulerTask, -1, -1, false, false);
                    return oTask;
                }
            }
            // Reached only through the break, with the mutex still held from the top of the loop.
            _mutex.ReleaseMutex();
            return oInternalSchedulerTask;
        }

        /// <summary>
        /// Drops tasks from the pending list and wakes waiters once none remain; tasks already in
        /// the done queue are still returned by WaitForTaskCompleted.
        /// </summary>
        public void CancelSession(IEnumerable<InternalSchedulerTask> removedTasks)
        {
            try
            {
                _mutex.WaitOne();
                _logger.LogSessionProxy(LogLevel.Debug, _sessionId, "CancelSession");
                foreach (var task in removedTasks)
                {
                    _taskList.Remove(task);
                }
                // Sleepers are woken only once nothing is pending, so each one wakes, finds an
                // empty list and returns null after the done queue is drained; releasing the whole
                // count gives exactly one release per sleeper.
                if (_taskList.Count == 0 && _threadSleepCounter > 0)
                {
                    _semaphore.Release(_threadSleepCounter);
                    _threadSleepCounter = 0;
                }
            }
            catch (Exception ex)
            {
                _logger.LogSessionProxy(LogLevel.Error, _sessionId, ex.Message);
                throw;
            }
            finally
            {
                _mutex.ReleaseMutex();
            }
        }

        #region IDisposable Members

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        private bool _disposed;

        private void Dispose(bool disposing)
        {
            if (_disposed == false)
            {
                // The Exited handler is detached before the process is disposed, so the event is
                // no longer raised on this session.
                if (disposing)
                {
                    // dispose managed resources
                    _process.Exited -= SessionProcessExited;
                    _process.Dispose();
                    _semaphore.Dispose();
                    _mutex.Dispose();
                }
            }
            _disposed = true;
        }

        #endregion
    }
}
