using System;
using System.Threading;
using System.Diagnostics;
using System.ServiceModel;
using System.ServiceModel.Channels;
using Galtarix.Server.Scheduler.Interface;

namespace Galtarix.Server.Scheduler
{
    /// <summary>
    /// The BatchProcessingProxy manages an batch processing process (appro instance).
    /// </summary>
    internal class BatchProcessingProxy
    {
        // It is possible that the MFAppro_BP process runs into a never ending loop
        // and does not published a communication error while a batch is processing.
        // This can be a problem when the process has to processe thousands of batches.
        // To bybass this problem the BPP restarts the MFAppro_BP after ~1000 processed batches by default.
        private const int RestartBatchesLimitDefault = 1000;

        // Loop should end if Batch status updates fail RetryOnErrorLimitDefault times
        private const int RetryOnErrorLimitDefault = 2;
        
        // Default batch mode to use if no 'BatchMode' key exists
        private const BatchMode BatchModeDefault = BatchMode.Default;

        private Process m_Process;
        private IBatchProcessingProcess m_BatchProcessingProcess;
        /// <summary>
        /// Set by the manager thread and polled by the worker thread; it is a plain field, not
        /// volatile.
        /// </summary>
        private bool _forceStoppingBatchProcessingProxy = false;
        /// <summary>
        /// Starts as true so the loop cannot run before Run clears it.
        /// </summary>
        private bool _stopBatchProcessingProxy = true;
        private Thread m_ProxyThread;
        private ChannelFactory<IBatchProcessingProcess> m_factory;
        private BatchProcessingManager m_BatchProcessingManager;
        private int m_Id = -1;
        private SchedulerLogger m_Logger = SchedulerLogger.GetInstance();
        private string m_PipeName;
        private string m_BatchProcessingProcessPath;
        private int m_RegRestartBatchesLimit;
        private int m_RegRetryOnErrorLimit;
        private BatchMode m_BatchMode;
        /// <summary>
        /// Counts finished batches since the last restart; it is reset to 0 when the limit is
        /// reached.
        /// </summary>
        private long m_BatchCounter;
        /// <summary>
        /// Counts consecutive failed loop passes; it is reset after every batch round that ends
        /// without an exception.
        /// </summary>
        private int m_RestartCounter;

        /// <summary>
        ///  Initializes a new instance of the BatchProcessingProxy class.
        /// </summary>
        /// <param name="Id">Unique ID</param>
        /// <param name="PipeName">Unique pipe name for the IPC between BPP.exe and MFAppro_BP.exe process pipe.</param>
        /// <param name="BatchProcessingProcessPath">Full path to the BPP (MFAppro_BP.exe)</param>
        /// <param name="oBatchProcManger">The creating batch processing manager.</param>
        public BatchProcessingProxy(int Id, string PipeName , string BatchProcessingProcessPath, BatchProcessingManager oBatchProcManger)
        {
            m_Id = Id;
            m_PipeName = PipeName;
            this.m_BatchProcessingProcessPath = BatchProcessingProcessPath;
            m_BatchProcessingManager = oBatchProcManger;
            m_RegRestartBatchesLimit = SchedulerHelperClass.RegistryKeyMailroomProcessRestartCounter;
            m_RegRetryOnErrorLimit = SchedulerHelperClass.RegistryKeyMailroomProcessRetryOnError;
            // Negative registry values fall back to the defaults. A restart limit of 0 disables
            // the periodic restart (see BatchLoop), and a retry limit of 0 ends the loop on the
            // first error.
            if (0 > m_RegRestartBatchesLimit)
            {
                m_RegRestartBatchesLimit = RestartBatchesLimitDefault;
            }
            if (0 > m_RegRetryOnErrorLimit)
            {
                m_RegRetryOnErrorLimit = RetryOnErrorLimitDefault;
            }
            int mode = SchedulerHelperClass.RegistryKeyBatchMode;
            // Only 1 and 2 select a mode; any other registry value uses BatchModeDefault.
            if (1 == (int)mode)
            {
                this.m_BatchMode = BatchMode.Server;
            }
            else if (2 == (int)mode)
            {
                this.m_BatchMode = BatchMode.Client;
            }
            else
            {
                // Other / unkown - Default
                this.m_BatchMode = BatchModeDefault;
            }
        }

        #region public methods

        /// <summary>
        /// Unique instance ID for BPP / MFAPPRO_BP pipe client/server connections. 
        /// </summary>
        public int Id
        {
            get { return m_Id; }
        }

        /// <summary>
        /// Start the BatchProcessingProxy and the corresponding MFAppro_BP process.
        /// </summary>
        public void Start()
        {
            // Step 1) Increment NumberOfMailroomProcesses
            try
            {
                // Counter failures are ignored so that a missing counter cannot block starting the
                // process.
                SchedulerHelperClass.NumberOfMailroomProcesses.Increment();
            }
            catch
            {
            }
            // Step 2) Start MFAppro_BP
            StartInternal(true);
        }

        private void StartInternal(bool bStartThread)
        {
            try
            {
                if (m_Process != null)
                {
                    m_Process.Dispose();
                }
                m_Process = new Process();
                m_Process.StartInfo.FileName = this.m_BatchProcessingProcessPath;
                // The pipe address is the only argument given to the child process, which is
                // expected to host the service at that address.
                m_Process.StartInfo.Arguments = this.m_PipeName;
                m_Process.Start();
                // A fixed grace period before connecting; the retry loop below covers processes
                // that take longer.
                Thread.Sleep(2000);
                m_Logger.LogBatchProcessingProxy(LogLevel.DEBUG, m_Id,
                    "Start new Process with PID: " + m_Process.Id.ToString()
                    + ", Pipename: " + m_PipeName
                    + ", BatchProcesingProcessPath: " + m_BatchProcessingProcessPath
                    + ", BatchMode: " + m_BatchMode);

                NetNamedPipeBinding bind = new NetNamedPipeBinding();
                // The 24 h send timeout keeps long-running calls such as WaitForBatchCompletion
                // from timing out on the client side.
                bind.SendTimeout = new TimeSpan(24, 0, 0);

                System.ServiceModel.EndpointAddress epadd = new EndpointAddress(m_PipeName);

                // Retry connecting to the started process for up to 20 seconds.
                Int64 iTimeoutMs = 20 * 1000;
                System.Diagnostics.Stopwatch sw = new System.Diagnostics.Stopwatch();
                sw.Start();

                m_factory = new ChannelFactory<IBatchProcessingProcess>(bind, epadd);
                while (true)
                {
                    try
                    {
                        // A new channel is created on every attempt; InitProcess is the first real
                        // call, so connection failures show up there.
                        m_BatchProcessingProcess = m_factory.CreateChannel();
                        this.InitProcess();
                        break;
                    }
                    catch
                    {
                        // Errors are retried every 100 ms until 20 s have passed, and then the
                        // last exception is rethrown to the caller.
                        if (sw.ElapsedMilliseconds > iTimeoutMs)
                        {
                            throw;
                        }
                    }
                    Thread.Sleep(100);
                }
                sw.Stop();

                // false is used by Restart, which reuses the worker thread that is already running
                // instead of starting a second one.
                if (bStartThread)
                {
                    // Step 3) Start worker-thread for batch processing management
                    Run();
                }
            }
            catch (Exception ex)
            {
                m_Logger.LogBatchProcessingProxy(LogLevel.ERROR, m_Id, ex.Message);
                throw;
            }
        }

        /// <summary>
        /// Terminates or kills the MFAppro_BP process if necessary and the corresponding BatchProcessingProxy
        /// managment thread.
        /// </summary>
        public void Stop()
        {
            StopInternal(true);
            // Step 6) Decrement NumberOfMailroomProcesses
            try
            {
                // The decrement pairs with the increment in Start; Restart does not touch this
                // counter.
                SchedulerHelperClass.NumberOfMailroomProcesses.Decrement();
            }
            catch
            {
            }
        }

        internal void RequestStoppingBatchProcessingProxy()
        {
            m_Logger.LogBatchProcessingProxy(LogLevel.DEBUG, m_Id, "Rquest termination from the batch processing process.");
            // Only asks for the current batch to be cancelled; the worker thread still waits for
            // the batch to return and then calls MustStopProxy.
            _forceStoppingBatchProcessingProxy = true;
        }

        #endregion

        #region private methods

        private void StopInternal(bool bStopThread)
        {
            try
            {
                m_Logger.LogBatchProcessingProxy(LogLevel.DEBUG, m_Id, "Terminate the batch processing process.");
                if (bStopThread)
                {
                    // Step 1) Wait until BP has finished all batches
                    _stopBatchProcessingProxy = true;
                    // Must not be called from the worker thread itself, because it would then wait
                    // for its own thread; Restart passes false for this reason.
                    m_ProxyThread.Join();
                }

                // Step 2) Send Terminate command to MFAppro_BP
                m_BatchProcessingProcess.QuitProcess();
            }
            catch (Exception ex)
            {
                m_Logger.LogBatchProcessingProxy(LogLevel.WARN, m_Id, ex.Message);
            }
            finally
            {
                // Step 3) Kill the MFAppro_BP process if it is still running
                if (!m_Process.HasExited)
                {
                    m_Process.Kill();
                }
            }
            // Step 5) Close WCF channel factory
            try
            {
                // A graceful close gets 1 s; after that the factory is aborted so shutdown is not
                // held up.
                m_factory.Close(new TimeSpan(0,0,1));
            }
            catch 
            {
                try
                {
                    m_factory.Abort();
                }
                catch (Exception ex)
                {
                    m_Logger.LogBatchProcessingProxy(LogLevel.WARN, m_Id, ex.Message);
                }
            }
        }

        /// <summary>
        /// Starts the worker thread.
        /// </summary>
        public void Run()
        {
            // Step 3.1) Set explicit start conditions
            _stopBatchProcessingProxy = false;

            // Step 3.2) Start worker thread
            m_ProxyThread = new Thread(RunLoop);
            m_ProxyThread.Name = "BatchProcessingProxy";
            m_Logger.LogBatchProcessingProxy(LogLevel.TRACE, m_Id, "Start worker Thread");
            m_ProxyThread.Start(this);
        }

        private void Restart()
        {
            m_Logger.LogBatchProcessingProxy(LogLevel.TRACE, m_Id, "Restart");
            StopInternal(false);
            try
            {
                SchedulerHelperClass.NumberOfAutomaticRestartsOfMailroomProcess.Increment();
            }
            catch
            {
            }
            // Runs on the worker thread. If it throws, the exception reaches BatchLoop's catch and
            // counts as a retry.
            StartInternal(false);
        }

        private static void RunLoop(object parameter)
        {
            BatchProcessingProxy oProxy = parameter as BatchProcessingProxy;
            try
            {
                oProxy.BatchLoop();
            }
            catch (Exception ex)
            {
                SchedulerLogger.GetInstance().LogBatchProcessingProxy(LogLevel.ERROR, oProxy.m_Id, ex.Message);
            }
        }

        private void BatchLoop()
        {
            bool _threadTermination = false;
            bool bIdleReported = false;
            m_Logger.LogBatchProcessingProxy(LogLevel.TRACE, m_Id, "Start BatchLoop");
            while (!_stopBatchProcessingProxy)
            {
                try
                {
                    {
                        // Step 3) Wait to mailroom with request and TimeSpan
                        TimeSpan waitValue = new TimeSpan(0, 0, 10);
                        eBatchCompletionState waitResult;
                        bool bAbortSend = false;
                        // Step 3.1)
                        //      Report start of batch processing. GUI must show the correct state of the slot.
                        //      Report process is idle before, if there has been an error.
                        if (!bIdleReported)
                        {
                            m_Logger.LogBatchProcessingProxy(LogLevel.TRACE, m_Id, "Batch processing started");
                        }
                        // Step 3.2) Start next batch
                        m_BatchProcessingProcess.StartProcessNextBatch();
                        do  // Loop until batch done or MFAPpro_BP or BPP must be stopped.
                        {
                            // Step 3.2) Wait for end of batchProcessing 
                            waitResult = m_BatchProcessingProcess.WaitForBatchCompletion(waitValue);
                            // Step 3.2.1) React on wait-result
                            if ((waitResult == eBatchCompletionState.BatchInProcess)
                                && _forceStoppingBatchProcessingProxy
                                && !bAbortSend)
                            {
                                // Step 3.2.2) Cancel current batch, but wait for retrun!
                                m_BatchProcessingProcess.CancelActiveBatch();
                                bAbortSend = true;
                                _forceStoppingBatchProcessingProxy = false;
                            }
                            else if ((waitResult != eBatchCompletionState.BatchInProcess)
                                && m_BatchProcessingManager.MustStopProxy(m_Id, false))
                            {
                                // Step 3.2.3) Break loop to stop proxy-thread
                                this._stopBatchProcessingProxy = true;
                                _threadTermination = true;
                                break;
                            }
                            else if (eBatchCompletionState.NoMoreBatches == waitResult)
                            {
                                if (!bIdleReported)
                                {
                                    // Status update to client
                                    m_Logger.LogBatchProcessingProxy(LogLevel.TRACE, m_Id, "No more batches");
                                }
                                bIdleReported = true;
                                // Backs off 10 s when the queue is empty, on top of the wait call,
                                // before asking for the next batch.
                                System.Threading.Thread.Sleep(10000);
                            }
                            else if (eBatchCompletionState.BatchFinishedProcessing == waitResult)
                            {
                                bIdleReported = false;
                                // For example, with a limit of 1000 the child process is restarted
                                // after every 1000th finished batch.
                                if(m_RegRestartBatchesLimit > 0)
                                {
                                    m_BatchCounter += 1;
                                    if(m_BatchCounter >= m_RegRestartBatchesLimit)
                                    {
                                        m_BatchCounter = 0;
                                        Restart();
                                    }
                                }
                                m_Logger.LogBatchProcessingProxy(LogLevel.TRACE, m_Id, "Batch processing finished");
                            }
                        } while (eBatchCompletionState.BatchInProcess == waitResult);
                        m_RestartCounter = 0;
                    }
                }
                catch (Exception ex)
                {
                    m_RestartCounter += 1;
                    // With the default of 2, up to two restarts follow consecutive errors; the
                    // third error in a row ends the loop.
                    if (m_RestartCounter <= m_RegRetryOnErrorLimit)
                    {
                        m_Logger.LogBatchProcessingProxy(LogLevel.WARN, m_Id, ex.Message);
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
                        catch (Exception exRestart)
                        {
                            m_Logger.LogBatchProcessingProxy(LogLevel.ERROR, m_Id, exRestart.Message);
                        }
                    }
                    else
                    {
                        m_Logger.LogBatchProcessingProxy(LogLevel.ERROR, m_Id, ex.Message);
                        break;
                    }
                }
            }
            if (!_threadTermination)
            {
                // This path is reached when the retry limit is exceeded (or the flag is cleared
                // elsewhere). Passing HasExited forces removal when the child process has died;
                // otherwise the target check decides.
                m_BatchProcessingManager.MustStopProxy(m_Id, m_Process.HasExited);
            }
            m_Logger.LogBatchProcessingProxy(LogLevel.TRACE, m_Id, "End BatchLoop");
        }

        private void InitProcess()
        {
            BatchProcessingInfo oInfo = new BatchProcessingInfo();
            // Tells the child process which scheduler process it serves.
            oInfo.SchedulerProcessID = Process.GetCurrentProcess().Id;
            oInfo.BatchMode = this.m_BatchMode;
            m_BatchProcessingProcess.InitializeProcess(oInfo);
        }
        #endregion
    }
}
