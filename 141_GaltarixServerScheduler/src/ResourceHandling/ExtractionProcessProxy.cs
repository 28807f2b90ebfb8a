/*
 * Drives one external extraction worker process from its own thread. Run starts a loop that
 * launches the worker and connects over a named-pipe WCF channel. The loop takes tasks from the
 * TaskQueue, sends each one to the worker with retries and restarts, writes the outcome back onto
 * the task and hands it to the BatchSessionManager. Document and page counts and busy time are
 * shared under a mutex with ResetTimerAndValues, which returns them per interval along with
 * utilisation. The worker is restarted after a configured number of documents, and the Partition
 * decides after every pass whether the loop ends.
 */
using System;
using System.Diagnostics;
using System.Globalization;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Threading;
using Galtarix.Server.Scheduler.Interface;
using Galtarix.Server.Scheduler.Partitions;
using Galtarix.Mailroom.Application;

namespace Galtarix.Server.Scheduler.ResourceHandling
{
    public class ExtractionProcessProxy : IDisposable
    {
        /// <summary>
        /// Static and read each time a worker is initialised; if it is null or returns null, the
        /// worker is initialised without activation codes set.
        /// </summary>
        public static IActivationCodesProvider ActivationCodesProvider = null;

        private const string PIPE_NAME_TEMPLATE = "net.pipe://localhost/Scheduler-{0}";
        /// <summary>
        /// The string built from this names the ready event shared with the worker; the Global
        /// prefix places it in the machine-wide namespace.
        /// </summary>
        private const string MUTEX_NAME_TEMPLATE = @"Global\Scheduler-Extraction-Process-{0}";

        private readonly SchedulerLogger _logger;
        private readonly int _restartCounterLimit; // if 0, the process will not be restarted.
        /// <summary>
        /// Value in minutes, used as the channel send timeout, so a call to the worker that runs
        /// longer than this fails.
        /// </summary>
        private readonly int _extractionTimeout;
        private readonly int _retryOnErrorCounterLimit; // if 0, OCR is not retried on an error.

        private readonly int _id;

        private Process _process;
        private IExtractionProcess _extractionProcess;
        private ExtractionProcessState _internalState = ExtractionProcessState.ProcessInitialization;
        private Thread _proxyThread;
        private TaskQueue _taskQueue;
        private BatchSessionManager _batchSessionManager;

        private bool _inErrorState;
        private ChannelFactory<IExtractionProcess> _factory;
        /// <summary>
        /// Counts document tasks since the last count-based restart; it is compared with
        /// _restartCounterLimit at the end of each loop pass.
        /// </summary>
        private int _restartCounter;
        private Partition _partition;
        private int _numberOfOcrProcesses;
        /// <summary>
        /// Set by the MaximumRecognitionProcesses setter and consumed by DoTask, which pushes the
        /// new count to the worker before the next task.
        /// </summary>
        private bool _numberOfOcrProcessesChanged = false;
        
        /// <summary>
        /// Per-interval tallies, incremented by TaskLoop and read and zeroed by
        /// ResetTimerAndValues; Inst1 and Inst2 count documents for ServerInstance 0 and 1.
        /// </summary>
        private int _pageCounter;
        private int _docCounterInst1;
        private int _docCounterInst2;

        /// <summary>
        /// _startTime marks the start of the reporting interval and _currentTaskStartTime the start
        /// of the running task or the last reset; _runTime is the busy time accumulated in the
        /// interval.
        /// </summary>
        private DateTime _startTime;
        private DateTime _currentTaskStartTime;
        private TimeSpan _runTime;
        private readonly Mutex _performanceTimerMutex;

        /// <summary>
        /// Must be set before the first Start, which launches this executable.
        /// </summary>
        public static string ExtractionProcessPath;
        private static int _uid;

        public ExtractionProcessProxy()
        {
            _logger = SchedulerLogger.GetInstance();
            int id = GetUniqueId();
            _id = id;
            _performanceTimerMutex = new Mutex(false);
            _extractionTimeout = Configuration.Instance.RegistryKeyExtractionProcessTimeout;
            _restartCounterLimit = Configuration.Instance.RegistryKeyExtractionProcessRestartCounter;    //number of restarts until process is not recreated
            _retryOnErrorCounterLimit = Configuration.Instance.RegistryKeyExtractionProcessRetryOnError; // if 0, OCR is not retried on an error.

			_logger.LogExtractionProxy(LogLevel.Debug, _id, "Create ExtractionProcessProxy");
        }

        public int Id
        {
            get { return _id; }
        }

        /// <summary>
        /// Returns the tallies for the interval since the last call and begins a new interval.
        /// Utilisation is busy time over elapsed time: with 60 s elapsed and 45 s spent in tasks it
        /// is 0.75. A task still running contributes its time so far, and _currentTaskStartTime is
        /// moved to now so that portion is not counted again when the task finishes.
        /// </summary>
        public void ResetTimerAndValues(out int docCountInst1, out int docCountInst2, out int pageCount, out double utilisation, out int ocrCount, out bool isActive)
        {
            _performanceTimerMutex.WaitOne();

            utilisation = 0.0;
            isActive = false;

            docCountInst1 = _docCounterInst1;
            docCountInst2 = _docCounterInst2;
            pageCount = _pageCounter;
            _docCounterInst1 = 0;
            _docCounterInst2 = 0;
            _pageCounter = 0;

            DateTime now = DateTime.Now;
            if (_internalState == ExtractionProcessState.ProcessingTask)
            {
                _runTime += (now - _currentTaskStartTime);
                isActive = true;
            }
            TimeSpan runTimeSinceLast = now - _startTime;
            // Avoids dividing by zero when two calls fall within the clock's resolution.
            if (runTimeSinceLast.TotalMilliseconds > 0)
            {
                utilisation = ((double)_runTime.TotalMilliseconds) / ((double)runTimeSinceLast.TotalMilliseconds);
            }

            ocrCount = _numberOfOcrProcesses;

            _startTime = now;
            _runTime = new TimeSpan();
            _currentTaskStartTime = now;

            _performanceTimerMutex.ReleaseMutex();
        }

        public int MaximumRecognitionProcesses
        {
            set
            {
                // Only a real change sets the flag, so assigning the same value does not cause an
                // extra call to the worker.
                if (_numberOfOcrProcesses != value)
                {
                    _numberOfOcrProcesses = value;
                    _numberOfOcrProcessesChanged = true;
                }
            }
            get
            {
                return _numberOfOcrProcesses;
            }
        }
        
        public Partition Partition
        {
            set { _partition = value; }
        }

        public bool IsInErrorState
        {
            get { return _inErrorState; }
        }

        /// <summary>
        /// Launches a fresh worker and connects to it. The worker is given the pipe name and the
        /// event name and has up to 300 seconds to become ready; then a channel is built and the
        /// worker is initialised. Any failure kills and drops the process and rethrows the
        /// exception to the caller.
        /// </summary>
        private void Start()
        {
            try
            {
                Guid uniqueId = Guid.NewGuid();

                string pipeName = WorkerChannel.Address(String.Format(CultureInfo.InvariantCulture, PIPE_NAME_TEMPLATE, uniqueId));
                // The GUID in N format, digits only, makes the event name unique for each start.
                string mutexName = String.Format(CultureInfo.InvariantCulture, MUTEX_NAME_TEMPLATE, uniqueId.ToString("N"));

                _logger.LogExtractionProxy(LogLevel.Debug, _id, String.Format("Starting process {0} ...", pipeName));

                using (EventWaitHandle processReadyEvent = CreateExtractionProcessEventHandle(mutexName))
                {
                    _process = CreateProcess(ExtractionProcessPath, pipeName, mutexName);

                    Boolean waitResult = WorkerChannel.WaitForReady(processReadyEvent, _process, pipeName, TimeSpan.FromSeconds(300)); //wait 5 minutes for new extraction process
                    // A failed wait is split in two: if the process has already exited, or cannot
                    // be queried, the start crashed; otherwise the 300-second limit ran out.
                    if(!waitResult)
                    {
                        var message = string.Format(CultureInfo.InvariantCulture, "Failed to start service hosting process ({0}). The process exited on start (or crashed).", _process.Id);
                        bool exitSucceeded;
                        try
                        {
                            exitSucceeded = _process.WaitForExit(0);
                            if(exitSucceeded)
                            {
                                throw new ApplicationException(message);
                            }
                        }
                        catch
                        {
                           throw new ApplicationException(message);
                        }
                        throw new ApplicationException(String.Format(CultureInfo.InvariantCulture, "Failed to start service hosting process ({0}). Initialization waiting time is exceeded.", _process.Id));
                    }
                }

                _logger.LogExtractionProxy(LogLevel.Debug, _id, string.Format("Start new Process with PID: {0}, Pipename: {1}, ExtractionProcessPath: {2}", _process.Id, pipeName, ExtractionProcessPath));

				Binding nnpb = WorkerChannel.CreateBinding(new Uri(pipeName));
				nnpb.SendTimeout = new TimeSpan(0, _extractionTimeout, 0);
				_factory = new ChannelFactory<IExtractionProcess>(nnpb, new EndpointAddress(pipeName));

                _extractionProcess = _factory.CreateChannel();

               
                InitExtractionProcess();
            }
            catch (Exception exception)
            {
                _logger.LogExtractionProxy(LogLevel.Error, _id, exception.Message);
                if (_process != null)
                {
                    try
                    {
                        _process.Kill();
                    }
                    catch (Exception)
                    {
                        // if the process has been already killed -> ignore it.
                    }
                    _process.Dispose();
                    _process = null;
                }
                throw;
            }
            finally
            {
                // Runs whether the start succeeded or failed, so the performance counter is raised
                // once per Start call; Stop lowers it again.
                try
                {
                    SchedulerHelperClass.NumberOfExtractionProcesses.Increment();
                }
                catch
                {
                    // ignore
                }
            }
        }

        /// <summary>
        /// Creates the named manual-reset event that the worker signals when it is ready. The
        /// access rule grants Everyone modify and synchronize rights, so a worker running under
        /// another account can open and set the event. If an event with that name already exists,
        /// it is opened instead.
        /// </summary>
        private static EventWaitHandle CreateExtractionProcessEventHandle(string mutexName)
        {
            var rule = new System.Security.AccessControl.EventWaitHandleAccessRule(
                    new System.Security.Principal.SecurityIdentifier(System.Security.Principal.WellKnownSidType.WorldSid, null),
                    System.Security.AccessControl.EventWaitHandleRights.Modify | System.Security.AccessControl.EventWaitHandleRights.Synchronize,
                    System.Security.AccessControl.AccessControlType.Allow);

            var security = new System.Security.AccessControl.EventWaitHandleSecurity();
            security.AddAccessRule(rule);

            bool created;
            var instance = new EventWaitHandle(false, EventResetMode.ManualReset, mutexName, out created, security);
            return instance;
        }

        private static Process CreateProcess(string fileName, string pipeName, string mutexName)
        {
            // The worker receives the pipe name and the event name as two space-separated
            // arguments.
            var arguments = string.Format("{0} {1}", pipeName, mutexName);
            var processInfo = new Process
                {
                    StartInfo =
                        {
                            FileName = fileName, Arguments = arguments
                        },
                    EnableRaisingEvents = true
                };

            processInfo.Start();

            return processInfo;
        }

        /// <summary>
        /// Asks the worker to quit, then closes the channel factory, aborting it if the close fails
        /// within one second. It kills the process if it is still running and lowers the process
        /// counter. Every step catches its own exceptions, so Stop also completes on a worker that
        /// is already gone; passing restart only lowers the log level of a failed quit request to
        /// Warning.
        /// </summary>
        public void Stop(bool restart)
        {
            try
            {
                _logger.LogExtractionProxy(LogLevel.Debug, _id, "Stop");
                _extractionProcess.QuitProcess();
            }
            catch (Exception exception)
            {
                _logger.LogExtractionProxy(restart ? LogLevel.Warning : LogLevel.Error, _id, exception.Message);
            }
            finally
            {
                // Close connection
                try
                {
                    if (_factory != null)
                    {
                        _factory.Close(new TimeSpan(0, 0, 1));
                    }
                }
                catch
                {
                    // ignore
                    try
                    {
                        if (_factory != null)
                        {
                            _factory.Abort();
                        }
                    }
                    catch
                    {
                        // ignore
                    }
                }
                // End Close Connection

                // Try to kill extraction process
                try
                {
                    if (_process == null)
                    {
                        _logger.LogExtractionProxy(LogLevel.Warning, _id, "Stop: trying to stop a deleted process.");
                    }
                    else
                    {
                        if (_process.HasExited)
                        {
                            _logger.LogExtractionProxy(LogLevel.Debug, _id, "Stop: Process already exited.");
                        }
                        else
                        {
                            _logger.LogExtractionProxy(LogLevel.Debug, _id, "Stop: Killing process.");
                            _process.Kill();
                        }
                        _process.Dispose();
                        _process = null;
                    }
                }
                catch (Exception exception)
                {
                    _logger.LogExtractionProxy(LogLevel.Error, _id, string.Format("Exception while trying to kill the extraction process: {0}", exception.ToString()));
                }
                
                try
                {
                    SchedulerHelperClass.NumberOfExtractionProcesses.Decrement();
                }
                catch
                {
                    // ignore
                }
            }
        }

        /// <summary>
        /// Stores the queue and the session manager used by the loop, starts a dedicated thread and
        /// returns at once.
        /// </summary>
        public void Run(TaskQueue taskQueue, BatchSessionManager batchSessionManager)
        {
            _taskQueue = taskQueue;
            _batchSessionManager = batchSessionManager;
            _proxyThread = new Thread(RunLoop);
            _proxyThread.Name = "ExtractionProcessProxy";
            _proxyThread.Start(this);
        }

        /// <summary>
        /// Any exception escaping TaskLoop ends the thread, sets IsInErrorState to true and logs
        /// the message; nothing here restarts the loop.
        /// </summary>
        private static void RunLoop(object parameter)
        {
            ExtractionProcessProxy proxy = parameter as ExtractionProcessProxy;
            try
            {
                proxy._inErrorState = false;
                proxy.TaskLoop();
            }
            catch (Exception exception)
            {
                proxy._inErrorState = true;

                var logger = SchedulerLogger.GetInstance();
                logger.LogExtractionProxy(LogLevel.Error, proxy._id, exception.Message);
            }
        }

        /// <summary>
        /// Sends the worker its start-up settings over the new channel: activation codes and
        /// high-availability retry values when the provider supplies them, plus this process's id.
        /// The current recognition process count is sent right after, so every start and restart
        /// applies it again.
        /// </summary>
        private void InitExtractionProcess()
        {
            var extractionProcessInfo = new ExtractionProcessInfo();

            _logger.LogExtractionProxy(LogLevel.Debug, _id, "InitExtractionProcess. Thread " + System.Threading.Thread.CurrentContext.ContextID.ToString(CultureInfo.InvariantCulture));

            InitSchedulerObject initObject = null;
            if (ActivationCodesProvider != null)
            {
                initObject = ActivationCodesProvider.ActivationCodes;
            }

            if (initObject != null)
            {
                extractionProcessInfo.ImageCode = initObject.ImageCode;
                extractionProcessInfo.XDocCode = initObject.XDocCode;
                extractionProcessInfo.ProjectCode = initObject.ProjectCode;
                extractionProcessInfo.RecognizerCode = initObject.RecognizerCode;
                extractionProcessInfo.SupportHighAvailability = initObject.SupportHighAvailability;
                extractionProcessInfo.HAMaxRetrySeconds = initObject.MaxRetrySeconds;
                extractionProcessInfo.HAMilliSecondsBetweenTries = initObject.MilliSecondsBetweenTries;
            }

            extractionProcessInfo.ProcessID = Process.GetCurrentProcess().Id;

            _extractionProcess.InitializeProcess(extractionProcessInfo);
            _extractionProcess.SetNumberOfOCRProcesses(_numberOfOcrProcesses);
        }

        /// <summary>
        /// Main loop of the proxy thread. Each pass blocks on the queue and runs the task through
        /// DoTask. It then records counts and busy time, writes the outcome onto the original task,
        /// marks the task done and may restart the worker. The loop continues until the Partition
        /// reports termination.
        /// </summary>
        private void TaskLoop()
        {
            var logger = SchedulerLogger.GetInstance();
            logger.LogExtractionProxy(LogLevel.Debug, _id, "Start TaskLoop. Thread " + System.Threading.Thread.CurrentThread.ManagedThreadId.ToString(CultureInfo.InvariantCulture));

            // Starts the worker only if no process is held yet.
            if (_process == null)
            {
                Start();
            }

            bool forceTermination;
            InternalSchedulerTask task;

            do
            {
                SchedulerTask result = null;
                _internalState = ExtractionProcessState.WaitingForTask;
                task = _taskQueue.Get();
                
                _performanceTimerMutex.WaitOne();
                // The state and the task start time change together under the mutex, so
                // ResetTimerAndValues never sees one without the other.
                _internalState = ExtractionProcessState.ProcessingTask;
                _currentTaskStartTime = DateTime.Now;
                _performanceTimerMutex.ReleaseMutex();

                if (task != null) // may be null when terminating. 
                {
                    // Only document tasks count toward the restart limit.
                    if (task.TaskState == eTask.ProcessDocument)
                    {
                        // if a task has been executed, increment the counter.
                        _restartCounter++;
                    }

                    try
                    {
                        // The worker gets a copy; the original task receives either the result
                        // through CopyRequiredFromTask or the error code and message.
                        SchedulerTask taskCopy = new SchedulerTask(task);
                        result = DoTask(taskCopy, task.EmptyActivationCodes);
                        _performanceTimerMutex.WaitOne();
                        // Counts are taken only when DoTask returned; a thrown exception skips
                        // them. Pages are added for any ServerInstance, but documents only for 0
                        // and 1.
                        if (taskCopy.TaskState == eTask.ProcessDocument)
                        {
                            if (taskCopy.ServerInstance == 0)
                            {
                                _docCounterInst1++;
                            }
                            if (taskCopy.ServerInstance == 1)
                            {
                                _docCounterInst2++;
                            }
                            _pageCounter += taskCopy.PageCount;
                        }
                        _performanceTimerMutex.ReleaseMutex();
                        if (result.ErrorCode != eReturnCode.NoError)
                        {
                            logger.LogExtractionProxy(LogLevel.Error, _id, "Error in TaskLoop: Thread " + System.Threading.Thread.CurrentThread.ManagedThreadId.ToString(CultureInfo.InvariantCulture) + "Message: " + result.ErrorMessage);
                            task.ErrorCode = result.ErrorCode;
                            task.ErrorMessage = result.ErrorMessage;
                        }
                        else
                        {
                            task.CopyRequiredFromTask(result);
                        }
                    }
                    catch (FaultException faultException)
                    {
                        // Errors are recorded on the task rather than rethrown, so the task is
                        // still marked done and the loop goes on.
                        task.ErrorMessage = faultException.Message;
                        task.ErrorCode = eReturnCode.TaskError;
                        logger.LogExtractionProxy(LogLevel.Error, _id, "FaultException in TaskLoop: Thread " + System.Threading.Thread.CurrentThread.ManagedThreadId.ToString(CultureInfo.InvariantCulture) + "Message: " + task.ErrorMessage);
                    }
                    catch (Exception exception)
                    {
                        task.ErrorMessage = exception.Message;
                        task.ErrorCode = eReturnCode.TaskError;
                        logger.LogExtractionProxy(LogLevel.Error, _id, "Exception in TaskLoop: Thread " + System.Threading.Thread.CurrentThread.ManagedThreadId.ToString(CultureInfo.InvariantCulture) + "Message: " + task.ErrorMessage);
                    }

                    DateTime taskFinishTime = DateTime.Now;
                    _performanceTimerMutex.WaitOne();
                    // Busy time is the span from the task's start time to now, added to the
                    // interval total; if ResetTimerAndValues ran in between, the start time was
                    // moved to the reset point, so only the remainder is added.
                    _internalState = ExtractionProcessState.InternalManagement;
                    TimeSpan taskRunTime = taskFinishTime.Subtract(_currentTaskStartTime);
                    _runTime = _runTime.Add(taskRunTime);
                    _performanceTimerMutex.ReleaseMutex();

                    // The task is marked done after the timing update; feedback to the partition
                    // follows only for results that carry ProcessedInfo.
                    _batchSessionManager.MarkTaskAsDone(task);

                    if (result != null)
                    {
                        if (result.ProcessedInfo != null)
                        {
                            _partition.ProcessedInfoFeedback(result.ProcessedInfo);
                        }
                    }
                }
                forceTermination = false;
                // With a limit of 0 the worker is never restarted by count; with 50 it is
                // restarted after every 50th document task. A failed restart passes
                // forceTermination to the Partition.
                if ((_restartCounterLimit > 0) && (_restartCounter >= _restartCounterLimit))
                {
                     _restartCounter = 0;

                    try
                    {
                        Restart();
                    }
                    catch
                    {
                        forceTermination = true;
                    }
                }
            }
            while (!MustTerminate(forceTermination));
        }

        /// <summary>
        /// Sends one task to the worker, restarting and retrying on failure. An error code in the
        /// result is retried while the retries stay within _retryOnErrorCounterLimit; with a limit
        /// of 2, three failing calls end with the third error result being returned. An exception
        /// restarts the worker first and is rethrown once the limit is exceeded, or at once if the
        /// limit is 0 or less.
        /// </summary>
        private SchedulerTask DoTask(SchedulerTask task, bool emptyActivationCodes)
        {
            SchedulerTask result = null;
            int retryCounter = 0;
            while (result == null)
            {
                try
                {
                    // A pending change to the recognition process count is sent before the task; a
                    // restart also applies it again through InitExtractionProcess.
                    if (_numberOfOcrProcessesChanged)
                    {
                        _logger.LogExtractionProxy(LogLevel.Debug, _id, string.Format("Changing Recognition Processes to {0}", _numberOfOcrProcesses));
                        _numberOfOcrProcessesChanged = false;
                        _extractionProcess.SetNumberOfOCRProcesses(_numberOfOcrProcesses);
                    }
                    result = _extractionProcess.ProcessTask(task, emptyActivationCodes);
                    if (result.ErrorCode != eReturnCode.NoError)
                    {
                        retryCounter++;
                        if ((_retryOnErrorCounterLimit > 0) && (retryCounter <= _retryOnErrorCounterLimit))
                        {
                            // Restart process and adjust number of recognition processes.
                            Restart();
                            result = null;
                        }
                        else
                        {
                            break; // exit loop when retry for all retries failed.
                        }
                    } 
                }
                catch (Exception exception)
                {
                    retryCounter++;
                    // Restart runs before the limit check, so a new worker is started even when
                    // the exception is then rethrown; an exception from Restart propagates in its
                    // place.
                    Restart();
                    result = null;

                    if ((_retryOnErrorCounterLimit <= 0) || (retryCounter > _retryOnErrorCounterLimit))
                    {
                        Console.WriteLine(exception.Message);
                        throw;
                    }
                }
            }
            return result;
        }

        /// <summary>
        /// The Partition decides whether this proxy's loop ends; forceTermination tells it that the
        /// worker could not be restarted.
        /// </summary>
        private bool MustTerminate(bool bForceTermination)
        {
            return _partition.MustTerminate(this, bForceTermination);
        }

        /// <summary>
        /// Stops the worker in restart mode, counts the automatic restart and starts a fresh
        /// worker; an exception from Start propagates to the caller.
        /// </summary>
        private void Restart()
        {
            _logger.LogExtractionProxy(LogLevel.Debug, _id, "Restart");
            Stop(true);
            try
            {
                SchedulerHelperClass.NumberOfAutomaticRestartsOfExtractionProcess.Increment();
            }
            catch{}
            Start();
        }

        /// <summary>
        /// Ids are shared across the whole process and start at 1; Interlocked keeps them unique
        /// across threads.
        /// </summary>
        private static int GetUniqueId()
        {
            return Interlocked.Increment(ref _uid);
        }

        #region IDisposable Members

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        private bool _disposed;

        /// <summary>
        /// Only the process handle and the mutex are released here; the worker itself is ended by
        /// Stop.
        /// </summary>
        private void Dispose(bool disposing)
        {
            if (_disposed == false)
            {
                if (disposing)
                {
                    // dispose managed resources
                    if (_process != null)
                    {
                        _process.Dispose();
                        _process = null;
                    }
                    _performanceTimerMutex.Dispose();
                }
            }
            _disposed = true;
        }
        #endregion
    }
}
