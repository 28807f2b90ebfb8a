namespace Galtarix.Server.Scheduler.Partitions
{
    using System;
    using System.Collections.Generic;
    using System.Globalization;
    using System.Threading;
    using Galtarix.Server.Scheduler.Interface;

    /// <summary>This class provides task-specific support to manage a task queue.</summary>
    public class TaskQueue : IDisposable
    {
        #region Private Fields
        /// <summary>
        /// Shared by every TaskQueue instance, so task IDs stay unique across queues within the
        /// process.
        /// </summary>
        private static int _nextTaskId;

        // Signal the sleeping thread if some work appear
        private readonly Semaphore _semaphore;

        // General mutex to control queue, signal etc
        // ReSharper disable once InconsistentNaming
        private readonly Mutex _mutex;

        // To know how many threads are waiting. Needed to optimize signaling threads.
        private int _threadSleepCounter;

        /// <summary>
        /// Tasks never move between queues, so a task sits in the high queue from Add until Get or
        /// CancelSession removes it.
        /// </summary>
        private readonly SchedulerLogger _logger;

        // Access protected by _mutex
        private Queue<InternalSchedulerTask> _lowQueue;
        // Access protected by _mutex
        private Queue<InternalSchedulerTask> _highQueue;
        private bool _disposed;
        #endregion

        #region Constructors and Destructors
        /// <summary>Initializes a new instance of the TaskQueue class.</summary>
        public TaskQueue()
        {
            _logger = SchedulerLogger.GetInstance();
            _logger.LogTaskManager(LogLevel.Debug, "Create TaskQueue");

            // Precondition: Methods using the mutex handling needs to the aquire mutex
            _highQueue = new Queue<InternalSchedulerTask>();
            _lowQueue = new Queue<InternalSchedulerTask>();
            _mutex = new Mutex(false);

            // Starts at zero so a waiter blocks until Add or WakeUpAll releases it. The
            // int.MaxValue limit keeps Release(n) from throwing for any sleeper count.
            _semaphore = new Semaphore(0, int.MaxValue);
        }
        #endregion

        #region Public Properties
        /// <summary>
        /// Read without the mutex, so the value can be stale by the time the caller uses it.
        /// </summary>
        public int WaitCounter
        {
            get { return _threadSleepCounter; }
        }
        #endregion

        #region Public Methods

        /// <summary>Add method. The method adds an element to the queue.</summary>
        /// <param name="oSchedulerTask">The task that will be added.</param>
        public void Add(InternalSchedulerTask oSchedulerTask)
        {
            _mutex.WaitOne();
            try
            {
                ValidateTask(oSchedulerTask);
                // Any PUSH task goes to the high queue even when HighPriority is false, so it is
                // served ahead of every queued low-priority task.
                if (oSchedulerTask.HighPriority || oSchedulerTask.TaskState == eTask.PUSH)
                {
                    _highQueue.Enqueue(oSchedulerTask);
                }
                else
                {
                    _lowQueue.Enqueue(oSchedulerTask);
                }

                // Release only when someone is counted as asleep, and decrement first. One Add
                // wakes at most one sleeper, and the count keeps matching the waiters the
                // semaphore still owes.
                if (_threadSleepCounter > 0)
                {
                    _threadSleepCounter--;

                    // Signal to extractor to pick up new task
                    _semaphore.Release(1);
                }
            }
            finally
            {
                _mutex.ReleaseMutex();
            }
        }

        /// <summary>Get method. Called by managers / partitions.</summary>
        /// <returns>A single task, or null if the queue was empty.</returns>
        public InternalSchedulerTask Get()
        {
            InternalSchedulerTask oDoc = null;

            // Wait for access to the queue
            _mutex.WaitOne();

            // Fetch a document from the queue, with priority to the high queue
            if (_highQueue.Count > 0)
            {
                oDoc = _highQueue.Dequeue();
            }
            else if (_lowQueue.Count > 0)
            {
                oDoc = _lowQueue.Dequeue();
            }

            // If still no document found we are empty
            if (oDoc == null)
            {
                // Counted under the mutex so that an Add running after SignalAndWait releases the
                // mutex sees this thread and releases the semaphore for it.
                _threadSleepCounter++;

                // Soon as we release _mutex, we should sleep on the semaphore
                WaitHandle.SignalAndWait(_mutex, _semaphore);
                // Even when woken by Add, the caller gets null and has to call Get again to take
                // the task. Another thread may dequeue it first, in which case this caller goes
                // back to sleep.
                return null;
            }

            // Release the mutex to let other ExtractionManagers handle their queues
            _mutex.ReleaseMutex();

            return oDoc;
        }

        /// <summary>
        /// Wakes every sleeping Get caller at once, for example before shutdown. Each one returns
        /// null. The counter is reset so that a later Add does not release again for threads that
        /// are already awake.
        /// </summary>
        internal void WakeUpAll()
        {
            try
            {
                _mutex.WaitOne();

                if (_threadSleepCounter > 0)
                {
                    // A sleeper's count is raised before it actually waits on the semaphore, but
                    // the permit stays banked, so a thread that has not started its wait yet still
                    // wakes.
                    _semaphore.Release(_threadSleepCounter);
                }

                _threadSleepCounter = 0;
            }
            finally
            {
                _mutex.ReleaseMutex();
            }
        }

        /// <summary>Cancels all tasks for the specified session ID.</summary>
        /// <param name="sessionId">The ID of the session.</param>
        /// <returns>A list with cancelled tasks.</returns>
        public List<InternalSchedulerTask> CancelSession(int sessionId)
        {
            // Takes matching tasks out of both queues and leaves the other tasks in their original
            // order. An unknown session ID yields an empty list and leaves the queues as they
            // were.
            _logger.LogTaskManager(LogLevel.Debug, "Begin: Cancel Session with ID: " + sessionId.ToString(CultureInfo.InvariantCulture));
            _mutex.WaitOne();
            List<InternalSchedulerTask> cancelledTasks = new List<InternalSchedulerTask>();

            try
            {
                // Filter out (i.e. remove) tasks in the high queue with the given session ID
                if (_highQueue.Count > 0)
                {
                    // Rebuilt into a new queue because Queue<T> has no removal from the middle and
                    // cannot be changed while being enumerated.
                    Queue<InternalSchedulerTask> filteredQueue = new Queue<InternalSchedulerTask>();
                    foreach (InternalSchedulerTask task in _highQueue)
                    {
                        if (task.SessionID != sessionId)
                        {
                            filteredQueue.Enqueue(task);
                        }
                        else
                        {
                            cancelledTasks.Add(task);
                        }
                    }

                    _highQueue = filteredQueue;
                }

                // Filter out (i.e. remove) tasks in the low queue with the given session ID
                if (_lowQueue.Count > 0)
                {
                    Queue<InternalSchedulerTask> filteredQueue = new Queue<InternalSchedulerTask>();
                    foreach (InternalSchedulerTask task in _lowQueue)
                    {
                        if (task.SessionID != sessionId)
                        {
                            filteredQueue.Enqueue(task);
                        }
                        else
                        {
                            cancelledTasks.Add(task);
                        }
                    }

                    _lowQueue = filteredQueue;
                }
            }
            catch (Exception ex)
            {
                _logger.LogTaskManager(LogLevel.Error, ex.Message);
                // Logged, then rethrown to the caller. The mutex is still released in finally.
                throw ex;
            }
            finally
            {
                _mutex.ReleaseMutex();
                _logger.LogTaskManager(LogLevel.Debug, "End: Cancel Session with ID: " + sessionId.ToString(CultureInfo.InvariantCulture));
            }

            return cancelledTasks;
        }

        /// <summary>Gets the next available task ID.</summary>
        /// <returns>The next available task ID.</returns>
        public int GetNextTaskID()
        {
            // Atomic, so concurrent callers on any thread never get the same ID. The first ID
            // handed out is 1.
            return Interlocked.Increment(ref _nextTaskId);
        }

        /// <summary>Gets the number of documents in the task queue.</summary>
        /// <returns>The number of documents in the task queue.</returns>
        public int GetCurrentNumberOfDocuments()
        {
            _mutex.WaitOne();
            int nQueueSize = _highQueue.Count;
            nQueueSize += _lowQueue.Count;
            _mutex.ReleaseMutex();
            return nQueueSize;
        }

        /// <summary>
        /// Rejects an UndefinedTask before it reaches either queue, so every queued task has a
        /// known state. Add calls this while holding the mutex, and the exception leaves the queue
        /// unchanged.
        /// </summary>
        public static void ValidateTask(InternalSchedulerTask oSchedulerTask)
        {
            if (oSchedulerTask.TaskState == eTask.UndefinedTask)
            {
                throw new Exception("The given key is not in the TaskQueue priority list. Check the TaskState. Given state: " + oSchedulerTask.TaskState);
            }
        }

        #endregion

        #region IDisposable Members

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// The _disposed flag makes repeated Dispose calls harmless. No native handles are freed
        /// from a finalizer path.
        /// </summary>
        private void Dispose(bool disposing)
        {
            if (!_disposed)
            {
                if (disposing)
                {
                    // Dispose managed resources
                    _semaphore.Dispose();
                    _mutex.Dispose();
                }
                _disposed = true;
            }
        }
        #endregion

    }
}
