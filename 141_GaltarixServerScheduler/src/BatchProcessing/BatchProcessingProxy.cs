/*
 * Runs one external batch processing process per instance and drives it from its own thread.
 * StartInternal launches the executable with a fresh pipe name and event name, waits up to 300
 * seconds for it to become ready, opens a WCF channel over the named pipe and sends initialization
 * data. Run then starts the thread that calls StartProcessNextBatch and polls
 * WaitForBatchCompletion in 10-second steps. After each completed wait the loop asks
 * BatchProcessingManager.MustStopProxy whether to quit; on true the manager moves the proxy to its
 * stopped pool and a pool thread calls Stop and Dispose. The child is restarted in place after a
 * configured number of batches, or after an error up to a configured number of consecutive
 * retries.
 */
using System;
using System.Diagnostics;
using System.Globalization;
using System.IO;
using System.Runtime.InteropServices;
using System.Runtime.Remoting;
using System.Security.AccessControl;
using System.Security.Principal;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Threading;
using Galtarix.Server.Scheduler.Interface;
using Galtarix.Mailroom.Application;

namespace Galtarix.Server.Scheduler.BatchProcessing
{
    public class BatchProcessingProxy : IDisposable
    {
        /// <summary>
        /// The placeholder is filled with a new GUID on every start, so each child and each restart
        /// gets its own pipe address.
        /// </summary>
        private const string PIPE_NAME_TEMPLATE = "net.pipe://localhost/Scheduler-{0}";
        /// <summary>
        /// The Global\ prefix puts the named event in the machine-wide kernel namespace, so the
        /// child can open it from any session; the GUID is inserted in "N" format, 32 hex digits
        /// without hyphens.
        /// </summary>
        private const string MUTEX_NAME_TEMPLATE = @"Global\Scheduler-Batch-Processing-Process-{0}";

        private readonly int _id;
        private readonly BatchProcessingManager _batchProcessingManager;
        private readonly SchedulerLogger _logger;
        /// <summary>
        /// Number of completed batches after which the child is restarted; zero or less turns this
        /// off.
        /// </summary>
        private readonly int _regRestartBatchesLimit;
        /// <summary>
        /// Number of consecutive failed loop iterations that still lead to a restart; one more
        /// failure ends the loop.
        /// </summary>
        private readonly int _regRetryOnErrorLimit;
        private readonly BatchMode _batchMode;
        private Process _process;
        private IBatchProcessingProcess _batchProcessingProcess;
        /// <summary>
        /// Starts true so no loop runs until Run clears it; set again by StopInternal or when the
        /// manager says to stop, and read only between batches.
        /// </summary>
        private bool _stopBatchProcessingProxy = true;
        /// <summary>
        /// Set by RequestStoppingBatchProcessingProxy and cleared once CancelActiveBatch has been
        /// sent after a timed-out wait.
        /// </summary>
        private bool _forceStoppingBatchProcessingProxy;
        private Thread _proxyThread;
        private ChannelFactory<IBatchProcessingProcess> _factory;
        /// <summary>
        /// Counts completed batches since the last restart; only advanced while the restart limit
        /// is above zero.
        /// </summary>
        private long _batchCounter;
        /// <summary>
        /// Counts consecutive failures; reset to zero whenever a batch iteration finishes without
        /// an exception.
        /// </summary>
        private int _restartCounter;

        // Path Exe of the batch processing process
        public static string BatchProcessingProcessPath;

        // Id generator for BatchProcessingProxy
        private static int _uid;

        private bool _disposed;

        /// <summary>
        /// The restart limit, retry limit and batch mode are read once here, so later configuration
        /// changes only reach proxies created afterwards.
        /// </summary>
        public BatchProcessingProxy(BatchProcessingManager batchProcManger)
        {
            _logger = SchedulerLogger.GetInstance();

            // The manager keys its active and stopped pools by this id.
            var id = GetNextId();
            _id = id;
            _batchProcessingManager = batchProcManger;

            _regRestartBatchesLimit = Configuration.Instance.RegistryKeyMailroomProcessRestartCounter;
            _regRetryOnErrorLimit = Configuration.Instance.RegistryKeyMailroomProcessRetryOnError;
            _batchMode = Configuration.Instance.RegistryKeyBatchMode;
        }

        public int Id
        {
            get
            {
                return _id;
            }
        }

        /// <summary>
        /// Called by the manager's AddAndStartProxy while it holds its mutex; the proxy only enters
        /// the active pool if this returns without throwing. Statistics failures are ignored so
        /// they never block the start.
        /// </summary>
        public void Start()
        {
            // Statistik: Anzahl der (Mailroom-) Prozesse erhoehen
            try
            {
                SchedulerHelperClass.NumberOfMailroomProcesses.Increment();
            }
            catch 
            {          
            }
           
            StartInternal(true);
        }

        /// <summary>
        /// bStartThread is false when Restart calls this from the running loop thread, which keeps
        /// running and simply uses the new channel.
        /// </summary>
        private void StartInternal(bool bStartThread)
        {
            string pipeName;
          
            try
            {
                // Named Pipes and Events are global kernel objects; make sure that the name is unique
                var gid = Guid.NewGuid();
                pipeName = WorkerChannel.Address(string.Format(CultureInfo.InvariantCulture, PIPE_NAME_TEMPLATE, gid));
                string mutexName = string.Format(CultureInfo.InvariantCulture, MUTEX_NAME_TEMPLATE, gid.ToString("N"));

                _logger.LogBatchProcessingProxy(LogLevel.Info, _id, string.Format("Starting process {0} ...", pipeName));

                // The event is created before the child starts, so it already exists when the
                // child, given its name on the command line, looks for it.
                var ehandle = CreateBatchProcessingProcessEventHandle(mutexName);
                try
                {
                    // On a restart the Process object of the previous child is released before it
                    // is replaced.
                    if (_process != null)
                    {
                        _process.Dispose();
                    }
                    _process = CreateProcess(BatchProcessingProcessPath, pipeName, mutexName);

                    // When readiness fails, a child that has already exited, or cannot be queried,
                    // gives the "exited on start" message, otherwise the timeout message; either
                    // way an ApplicationException reaches the catch below.
                    if (WorkerChannel.WaitForReady(ehandle, _process, pipeName, TimeSpan.FromSeconds(300)) == false)
                    {
                        string exceptionMessage = string.Format(CultureInfo.InvariantCulture,
                                                    "Failed to start service hosting process ({0}). The process exited on start (or crashed).",
                                                    _process.Id);
                        try
                        {
                            // intentionally non-blocking
                            if (_process.WaitForExit(0))
                            {
                                // process exited before timeout -> raise ApplicationException
                                throw new ApplicationException(exceptionMessage);
                            }
                        }
                        catch (Exception )
                        {
                            // seems, we were not able to access the process - still raise ApplicationException
                            throw new ApplicationException(exceptionMessage);
                        }
                        throw new ApplicationException(string.Format(CultureInfo.InvariantCulture,
                                                            "Failed to start service hosting process ({0}). Initialization waiting time is exceeded.",
                                                            _process.Id));
                    }
                }
                finally
                {
                    // The event is only needed for the start handshake and is released whether or
                    // not the child became ready.
                    if (ehandle != null)
                    {
                        ehandle.Dispose();
                    }
                }
              

                _logger.LogBatchProcessingProxy(LogLevel.Info, _id, string.Format(
                    "Start new Process with PID: {0}, Pipename: {1}, BatchProcesingProcessPath: {2}, BatchMode: {3}",
                    _process.Id, pipeName, BatchProcessingProcessPath, _batchMode));

                // The 24-hour send timeout lets a single long StartProcessNextBatch call finish
                // without the call timing out.
                var binding = WorkerChannel.CreateBinding(new Uri(pipeName)); binding.SendTimeout = new TimeSpan(24, 0, 0); // timeout for long running method (StartProcessNextBatch)
                // Kept in a field so StopInternal can close or abort it.
                _factory = new ChannelFactory<IBatchProcessingProcess>(binding, new EndpointAddress(pipeName));

                _batchProcessingProcess = _factory.CreateChannel();
                // The child receives the scheduler's process id and the batch mode before any
                // batch is requested.
                InitProcess();

                if (bStartThread)
                {
                    Run();
                }
              }
            catch (Exception ex)
            {
                // Any start failure kills and releases the child and sets _process to null before
                // rethrowing; a null _process later makes BatchLoop force this proxy's removal
                // from the manager's pools.
                _logger.LogBatchProcessingProxy(LogLevel.Error, _id, ex.Message);
                // make sure we don't have zombie processes
                if (_process != null)
                {
                    try
                    {
                        _process.Kill();
                    }
                    catch (Exception)
                    {
                    }
                    _process.Dispose();
                    _process = null;
                }
                throw;
            }
        }

        /// <summary>
        /// Creates the BatchProcessingProcess event handle.
        /// </summary>
        /// <param name="mutexName">Name of the event wait handle.</param>
        /// <returns>The created event wait handle.</returns>
        private static EventWaitHandle CreateBatchProcessingProcessEventHandle(string mutexName)
        {
            // Everyone is granted Modify and Synchronize, so a child running under another account
            // can still set and wait on the event.
            var everyone = new SecurityIdentifier(WellKnownSidType.WorldSid, null);
            var hs = new EventWaitHandleAccessRule(everyone, EventWaitHandleRights.Modify | EventWaitHandleRights.Synchronize, AccessControlType.Allow);
            var ehs = new EventWaitHandleSecurity();
            ehs.AddAccessRule(hs);

            bool createdNew;
            // Manual reset and initially unsignaled, so once the child sets it the signal stays
            // set for WaitForReady.
            var ewh = new EventWaitHandle(false, EventResetMode.ManualReset, mutexName, out createdNew, ehs);

            return ewh;
        }

        private static Process CreateProcess(string fileName, string pipeName, string mutexName)
        {
            // Pipe name and event name are passed as two space-separated arguments without
            // quoting.
            const string argTemplate = @"{0} {1}";

            //concatenate the 2 cmd line arguments, to pipe name and mutex name, to start the process with
            string args = string.Format(argTemplate, pipeName, mutexName);

            // EnableRaisingEvents lets the Process object raise its Exited event when the child
            // ends.
            var p = new Process
            {
                StartInfo = { FileName = fileName, Arguments = args },
                EnableRaisingEvents = true
            };

            p.Start();
            return p;
        }

        /// <summary>
        /// Called from the manager's InternalWaitForBppTermination on a thread-pool thread after
        /// MustStopProxy has moved this proxy to the stopped pool; the join inside therefore waits
        /// for BatchLoop to return on the proxy thread.
        /// </summary>
        public void Stop()
        {
            StopInternal(true);

            // Statistik: Anzahl der (Mailroom-) Prozesse verringern
            try
            {
                SchedulerHelperClass.NumberOfMailroomProcesses.Decrement();
            }
            catch
            { 
            }

         }

        /// <summary>
        /// Only sets a flag; the loop acts on it at the next timed-out wait of a running batch. The
        /// manager's StopAllBatchProcessingProxies calls this for every active proxy.
        /// </summary>
        internal void RequestStoppingBatchProcessingProxy()
        {
            _logger.LogBatchProcessingProxy(LogLevel.Info, _id, "Rquest termination from the batch processing process.");
            _forceStoppingBatchProcessingProxy = true;
        }
        
        /// <summary>
        /// This function stops the running batch processing process if it exists. 
        /// - shutdown the proxy thread
        /// - send the help method QuitProcess to the batch processing process
        /// - force the termination of the process if needed
        /// </summary>
        private void StopInternal(bool bStopThread)
        {
            try
            {
                try
                {
                    _logger.LogBatchProcessingProxy(LogLevel.Info, _id, "Terminate the batch processing process.");

                    // Restart passes false because it runs on the proxy thread itself, and joining
                    // the current thread would block forever.
                    if (bStopThread)
                    {
                        // Stop thread, wait for termination 
                        _stopBatchProcessingProxy = true;
                        // The loop checks the flag only between batches, so this can wait for the
                        // current batch to complete.
                        _proxyThread.Join();
                  }
                      
                    // QuitProcess asks the child to exit; if the channel is already broken the
                    // failure is logged as a warning and the kill below ends the child.
                    _batchProcessingProcess.QuitProcess();
                }
                catch (Exception ex)
                {
                    _logger.LogBatchProcessingProxy(LogLevel.Warning, _id, ex.Message);
                    //process might already have gone down
                }
                
            }
            finally
            {
                //just to be on the save side, make sure the process finishes
                if (_process != null && !_process.HasExited)
                {
                    // Reached when QuitProcess failed or the child has not exited yet.
                    _process.Kill();
                }
            }
           
            try
            {
                if (_factory != null)
                {
                    // Closing waits at most one second; if that fails the factory is aborted
                    // instead.
                    _factory.Close(new TimeSpan(0, 0, 1));
                }
            }
            catch
            {
                try
                {
                    if (_factory != null)
                    {
                        _factory.Abort();
                    }
                }
                catch (Exception ex)
                {
                    _logger.LogBatchProcessingProxy(LogLevel.Warning, _id, ex.Message);
                    //process might already have gone down
                }
            }
        }

        /// <summary>
        /// The flag is cleared before the thread starts, so BatchLoop does not exit at once.
        /// </summary>
        private void Run()
        {
            _stopBatchProcessingProxy = false;

            _proxyThread = new Thread(RunLoop) { Name = "BatchProcessingProxy" };
            _logger.LogBatchProcessingProxy(LogLevel.Debug, _id, "Start worker Thread");

            // Start thread
            _proxyThread.Start(this);
        }

        /// <summary>
        /// Runs on the proxy thread: the old child is quit and its channel closed without a join,
        /// then a new child and channel replace them. A failure in StartInternal propagates into
        /// BatchLoop.
        /// </summary>
        private void Restart()
        {
            _logger.LogBatchProcessingProxy(LogLevel.Debug, _id, "Restart");

            StopInternal(false);

            // Statistik: Anzahl der automatischen Restarts erhoehen
            try
            {
                SchedulerHelperClass.NumberOfAutomaticRestartsOfMailroomProcess.Increment();
            }
            catch
            { 
            }

            StartInternal(false);
        }
        
        /// <summary>
        /// Static entry point that receives the proxy as its parameter; it logs any exception
        /// escaping BatchLoop, since an unhandled exception on a thread would end the whole
        /// scheduler process.
        /// </summary>
        private static void RunLoop(object parameter)
        {
            var thisProxy = parameter as BatchProcessingProxy;
            try
            {
                thisProxy.BatchLoop();
            }
            catch (Exception ex)
            {
                SchedulerLogger.GetInstance().LogBatchProcessingProxy(LogLevel.Error, thisProxy._id, ex.Message);
            }

        }

        /// <summary>
        /// BatchProcessing main loop
        /// Main loop for the batch processing process. Loop over the internal
        /// StartProcessNextBatch (startstask) and WaitForBatchCompletion (endtask)
        /// calls.
        /// The WaitForBatchCompletion method is called with a finite time and the 
        /// method can return TaskState_NoTask. This must be also checked in the outer 
        /// processloop if this proxy should be stopped.
        /// </summary>
        private void BatchLoop()
        {
            // mustKillBPP records that MustStopProxy already returned true inside the loop, so the
            // final call after the loop is skipped; nobatch suppresses repeated start and "No more
            // batches" log lines while there is no work.
            bool mustKillBPP = false;
            bool nobatch = false;

            _logger.LogBatchProcessingProxy(LogLevel.Debug, _id, "Start BatchLoop");
            var waitTimespan = new TimeSpan(0, 0, 10);

            while (!_stopBatchProcessingProxy)
            {
                try
                {
                    eBatchCompletionState enBatchState;
                    bool cancelSend = false;

                    if (!nobatch)
                    {
                        _logger.LogBatchProcessingProxy(LogLevel.Debug, _id, "Batch processing started");
                    }

                    _batchProcessingProcess.StartProcessNextBatch();
                    do
                    {
                        // Each wait returns after at most 10 seconds; WaitTimedOut repeats the
                        // inner loop for the same batch.
                        enBatchState = _batchProcessingProcess.WaitForBatchCompletion(waitTimespan); 

                        // CancelActiveBatch is sent at most once per batch; clearing the force
                        // flag keeps the same request from cancelling a later batch.
                        if (enBatchState == eBatchCompletionState.WaitTimedOut && _forceStoppingBatchProcessingProxy && !cancelSend)
                        {
                            // Release task resources of the batch processing process
                            // The current task is released and the next StartProcessNextTask call
                            // starts with the next task.
                            _batchProcessingProcess.CancelActiveBatch();
                            cancelSend = true;
                            _forceStoppingBatchProcessingProxy = false;
                        }
                        else
                        {
                            // Timed-out waits never consult the manager. For any other state the
                            // manager decides; for example, with target 1 and two active proxies,
                            // the first to finish a batch gets true and leaves the active pool, so
                            // the second then gets false.
                            if (enBatchState != eBatchCompletionState.WaitTimedOut && _batchProcessingManager.MustStopProxy(_id, false))
                            {
                                _stopBatchProcessingProxy = true;
                                mustKillBPP = true;
                                break;
                            }

                            else if (enBatchState == eBatchCompletionState.NoMoreBatches)
                            {
                                if (!nobatch)
                                {
                                    _logger.LogBatchProcessingProxy(LogLevel.Debug, _id, "No more batches");
                                }
                                nobatch = true;
                                // While idle the proxy waits 10 seconds before asking for the next
                                // batch.
                                Thread.Sleep(10 * 1000);
                            }
                        
                            else if (enBatchState == eBatchCompletionState.BatchDone)
                            {
                                nobatch = false;
                                //check if we have to keep mailroom process restart counter
                                if (_regRestartBatchesLimit > 0)
                                {
                                    _batchCounter++;
                                    // Example with a limit of 3: the counter reaches 1, 2 and then
                                    // 3 on the third completed batch, is reset to 0 and the child
                                    // is restarted before the next batch starts.
                                    if (_batchCounter >= _regRestartBatchesLimit)
                                    {
                                        _batchCounter = 0;
                                        Restart();
                                    }
                                }

                                _logger.LogBatchProcessingProxy(LogLevel.Debug, _id, "Batch processing finished");
                            }
                        }
                    }
                    while (enBatchState == eBatchCompletionState.WaitTimedOut);

                    // the batch was proceed, reset the error counter
                    _restartCounter = 0;
                }
                catch (Exception ex)
                {
                    // Example with a retry limit of 2: the first and second consecutive failures
                    // each restart the child and the third ends the loop; with a limit of 0 the
                    // first failure ends it.
                    _restartCounter++;
                    if (_restartCounter <= _regRetryOnErrorLimit)
                    {
                        // restart
                        _logger.LogBatchProcessingProxy(LogLevel.Warning, _id, ex.Message);

                        // restart statistics
                        try
                        {
                            SchedulerHelperClass.NumberOfAutomaticRestartsOfMailroomProcessWithError.Increment();
                        }
                        catch
                        { 
                        }

                        try
                        {
                            Restart();
                        }
                        catch (Exception restartEx)
                        {
                            _logger.LogBatchProcessingProxy(LogLevel.Warning, _id, restartEx.Message);
                        }
                    }
                    else
                    {
                        _logger.LogBatchProcessingProxy(LogLevel.Error, _id, ex.Message);

                        break;  //error limit overrun, break loop and stop thread
                    }
                } 
            } 

            // Terminate the batch processing process if the process is still 
            // running. If the process is not running BPPCount will be adjusted.
            if (!mustKillBPP)
            {
                // If the manager has not already removed this proxy, removal is forced when the
                // child has exited or _process is null after a failed start; otherwise the manager
                // removes it only if the target count is below the active count.
                _batchProcessingManager.MustStopProxy(_id, _process == null || _process.HasExited);
            }

            _logger.LogBatchProcessingProxy(LogLevel.Debug, _id, "End BatchLoop");
        }

        /// <summary>
        /// Initialize batch processing process. This method is called after the
        /// remoting object is created.
        /// </summary>
        private void InitProcess()
        {
            var bip = new BatchProcessingInfo
            {
                SchedulerProcessID = Process.GetCurrentProcess().Id,
                BatchMode = _batchMode
            };

            _batchProcessingProcess.InitializeProcess(bip);
        }

        private int GetNextId()
        {
            // Interlocked keeps ids distinct when proxies are created concurrently; the first
            // proxy gets 1.
            return Interlocked.Increment(ref _uid);
        }

        #region Implementation of IDisposable

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// The flag makes repeated Dispose calls harmless. Only the Process object is released
        /// here; the manager calls Stop before this, which ends the child and closes the channel.
        /// </summary>
        private void Dispose(bool disposing)
        {
            if (!_disposed)
            {
                if (disposing)
                {
                    if (_process != null)
                    {
                        _process.Dispose();
                        _process = null;
                    }
                }
                _disposed = true;
            }
        }

        #endregion
    }
}
