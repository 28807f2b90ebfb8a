using System;

using System.ServiceModel;
using System.Diagnostics;
using System.Threading;
using System.ServiceModel.Channels;
using Galtarix.Server.Scheduler.Interface;

namespace Galtarix.Server.Scheduler
{
    /// <summary>
    /// Proxy for an external extraction process: starts the process, feeds it with tasks
    /// of the task manager and passes the results back.
    /// </summary>
    public class ExtractionProcessProxy
    {
        // Members used to store Proxy Thread Status
        const int m_RestartCounterLimitDefault = 1000;
        /// <summary>
        /// Only replaces a negative registry value; a registry value of 0 is kept and turns off
        /// both retry on error and automatic restart, because each use first checks the limit is
        /// greater than 0.
        /// </summary>
        const int m_RetryOnErrorCounterLimitDefault = 2;
        /// <summary>
        /// 60 * 24 = 1440 minutes. It becomes the binding SendTimeout, so one ProcessTask call may
        /// block for up to a day.
        /// </summary>
        const int m_ExtractionTimeoutDefault = 60 * 24;   // Unit=minutes, 24h timeout for batches


        /// <summary>
        /// Stays -1 only when no Id has been set. The constructor always overwrites it with the
        /// caller's value, so -1 can reach this field only if the caller passes it.
        /// </summary>
        int m_Id = -1;

        SchedulerLogger m_Logger;
        string m_PipeName;
        IActivationCodesProvider m_ActivationCodesProvider;
        string m_ExtractionProcessPath;
        Process m_Process;
        eExtractionProcessState m_InternalState = eExtractionProcessState.ProcessInitialization;
        IExtractionProcess m_ExtractionProcess;
        Thread m_ProxyThread;
        TaskManager m_TaskManager;
        BatchSessionManager m_BatchSessionManager;
        ResourceManager m_ExtractionProcessManager;
        bool m_bInErrorState;
        ChannelFactory<IExtractionProcess> m_factory;
        Mutex m_Mutex;

        // Temporal Informationen to create restart diagnostic information
        string m_RecentXFolder;
        string m_RecentProject;

        // Counter restart ExtractionProcess logic
        int m_RestartCounter;                  // Actual counter
        int m_RestartCounterLimit;             // Restart ExtractionProcess counter limit
        int m_RetryOnErrorCounterLimit;        // Resend task ExtractionProcess counter limit
        int m_ExtractionTimeout;               // Timeout for ExtractionProcess in Minutes

        Partition m_Partition;

        int m_NumberOfOCRProcesses;
        bool m_bNumberOfOCRProcessesChanged;

        // For GetPerformanceData
        int m_PageCounter;
        int _docCounterInst1;
        int _docCounterInst2;
        DateTime m_StartTime = default( DateTime );           // Last Time instatiated 
        DateTime m_CurrentTaskStartTime = default( DateTime );// For calc of utilisation        
        TimeSpan m_RunTime = default( TimeSpan );
        /// <summary>
        /// Guards m_InternalState, m_CurrentTaskStartTime, m_RunTime and m_StartTime. The task
        /// thread and the reporting caller both read and write them.
        /// </summary>
        Mutex m_PerformanceTimerMutex;

        // Values of the most recently received task
        int m_PrevTask_GlobalDocumentID;
        string m_PrevTask_XFolderPath;
        int m_PrevTask_TaskState;
        int m_PrevTask_BatchModeState;
        string m_PrevTask_ProjectPath;
        bool m_PrevTask_Extraction;
        bool m_PrevTask_Classify;
        bool m_PrevTask_Validate;
        int m_PrevTask_ServerInstance;
        bool m_PrevTask_ReturnValue;
        int m_PrevTask_PageCount;
        bool m_PrevTask_BatchStructureModified;
        bool m_PrevTask_FolderFieldsModified;
        bool m_PrevTask_DocumentStructureModified;
        bool m_PrevTask_DocumentFieldsModified;
        bool m_PrevTask_DocumentsClassChanged;
        ProcessedInfo m_PrevTask_ProcessedInfo;
        string m_PrevTask_ActionItemsPath;
        bool m_PrevTask_TrackActionItems;
        /// <summary>
        /// These two are public and are rewritten for every task received. A reader on another
        /// thread can see the total from one task and the processed count from another.
        /// </summary>
        public int m_PrevTask_TotalPageCount;
        public int m_PrevTask_ProcessedPageCount;
        int m_PrevTask_TaskID;
        int m_PrevTask_SessionID;
        
        /// <summary>
        /// Allocate an extraction proxy class. Extraction process will be started within Run method.
        /// </summary>
        /// <param name="oEPM">Shared Extraction Process Manager</param>
        public ExtractionProcessProxy(int Id, ResourceManager oEPM, string PipeName, 
                                      IActivationCodesProvider ActivationCodesProvider,
                                      string ExtractionProcessPath )
        {
            m_Logger = SchedulerLogger.GetInstance();

            m_Id = Id;
       
            m_ExtractionProcessManager = oEPM;
            m_PipeName = PipeName;
            m_ActivationCodesProvider = ActivationCodesProvider;
            m_ExtractionProcessPath = ExtractionProcessPath;

            
            m_TaskManager = null;
            m_BatchSessionManager = null;

            m_RecentXFolder = "";
            m_RecentProject = "";

            m_Mutex = new Mutex( false );
            m_PerformanceTimerMutex = new Mutex( false );
            // Restart attempts for ExpressExtractionProcess.exe
            m_RestartCounterLimit = Galtarix.Server.Scheduler.Interface.SchedulerHelperClass.RegistryKeyExtractionProcessRestartCounter;
            // ResendTask attempts after error result
            m_RetryOnErrorCounterLimit = Galtarix.Server.Scheduler.Interface.SchedulerHelperClass.RegistryKeyExtractionProcessRetryOnError;
            // Min till Extraction time out
            m_ExtractionTimeout = Galtarix.Server.Scheduler.Interface.SchedulerHelperClass.RegistryKeyExtractionProcessTimeout;
            
            // Overwrite unlogic values by default values
            if (m_RestartCounterLimit < 0) m_RestartCounterLimit = m_RestartCounterLimitDefault;
            // A negative value would disable retries; the default of 2 gives up to three
            // ProcessTask calls per task.
            if (m_RetryOnErrorCounterLimit < 0) m_RetryOnErrorCounterLimit = m_RetryOnErrorCounterLimitDefault;
            if (m_ExtractionTimeout < 0) m_ExtractionTimeout = m_ExtractionTimeoutDefault;

            m_Logger.LogExtractionProxy(Interface.LogLevel.TRACE, m_Id, "Create ExtractionProcessProxy");
        }

        /// <summary>
        /// Return Id of this process if it is not -1, otherwise there is an error.
        /// </summary>
        public int Id
        {
            get
            {
                return m_Id;
            }
        }
        /// <summary>
        /// get Performance data from engine
        /// <param name="docCountInst1">Value of Counter DocCount per Instance 1 in Request</param>
        /// <param name="docCountInst2">Value of Counter DocCount per Instance 2 in Request</param>
        /// <param name="pageCount">Value of Counter PageCount in Request</param>
        /// <param name="utilisation">Value of Performance Counter in Request</param>
        /// <param name="ocrCount">Value of Number of RecognitionProcesses</param>
        /// <param name="bIsActive">Set true if processor is active else set false</param>
        /// Resets Timer and Counter Values
        /// </summary>
        public void ResetTimerAndValues(out int docCountInst1, out int docCountInst2,
                          out int pageCount, out double utilisation,
                          out int ocrCount, out bool isActive )
        {
            // Takes the same mutex the task loop holds while it switches state and adds run time.
            // This keeps the run time read here and the reset below consistent with the loop.
            m_PerformanceTimerMutex.WaitOne( );

            utilisation = 0;
            isActive = false;
            
            docCountInst1 = _docCounterInst1;
            docCountInst2 = _docCounterInst2;
            pageCount = m_PageCounter;

            // Reset values
            _docCounterInst1 = 0;
            _docCounterInst2 = 0;
            m_PageCounter = 0;

            // Calculate utilisation
            DateTime now = DateTime.Now;

            // Mark if this ExtractionProcess is active
            if ( m_InternalState == eExtractionProcessState.ProcessingTask)
            {
                // Counts the part of the current task done so far. m_CurrentTaskStartTime is reset
                // to now below, so the loop later adds only the rest and the time is never counted
                // twice.
                m_RunTime += now - m_CurrentTaskStartTime;
                isActive = true;
            }

            // m_StartTime is default(DateTime) until the first reset. On the first call TotalTime
            // is therefore huge and the utilisation comes out near zero.
            TimeSpan TotalTime = now - m_StartTime;
            if ( TotalTime.TotalMilliseconds > 0 )
            {
                // This is the fraction of wall time spent on tasks. For example, 45 s of task time
                // in a 60 s window gives 0.75.
                utilisation = m_RunTime.TotalMilliseconds / TotalTime.TotalMilliseconds;
            }

            // store number of OCR Processes
            ocrCount = m_NumberOfOCRProcesses;
            
            // Reset Timer and Values
            m_StartTime = now;
            m_RunTime = default( TimeSpan );
            m_CurrentTaskStartTime = now;

            m_PerformanceTimerMutex.ReleaseMutex( );
        }


        /// <summary>
        /// Sets maximal number of recognition engine processes
        /// </summary>
        public int MaximumRecognitionProcesses
        {
            get
            {
                return m_NumberOfOCRProcesses;
            }
            set
            {
                // Only a real change raises the flag. DoTask then sends the new count to the
                // running process once, before the next ProcessTask call.
                if ( m_NumberOfOCRProcesses != value )
                {
                    m_NumberOfOCRProcesses = value;
                    m_bNumberOfOCRProcessesChanged = true;
                }
            }
        }
        /// <summary>
        /// Sets Partition
        /// </summary>
        public Partition Partition
        {
            set
            {
                m_Partition = value;
            }
        }
        /// <summary>
        /// Returns true if the task loop of this ExtractionProcess has terminated with an error.
        /// </summary>
        public bool IsInErrorState
        {
            get
            {
                return m_bInErrorState;
            }
        }
        /// <summary>
        /// Starts extraction process
        /// </summary>
        void Start()
        {
            try
            {

                //  Try to start an named pipe instance of koeps.exe
                m_Process = new Process();
                m_Process.StartInfo.FileName = m_ExtractionProcessPath;
                m_Process.StartInfo.Arguments = m_PipeName;
                m_Process.Start();
                // Gives the new process time to open its pipe endpoint before the first connect
                // attempt. The retry loop below covers slower starts.
                Thread.Sleep(2000);

                m_Logger.LogExtractionProxy(Interface.LogLevel.INFO, m_Id, "Start new Process with PID: " + m_Process.Id.ToString() + ", Pipename: " + m_PipeName + ", ExtractionProcessPath: " + m_ExtractionProcessPath);
                NetNamedPipeBinding Binding = new NetNamedPipeBinding();

                // Increase send timeout for ExpressApi.ProcessTask()
                // This is a client side timeout which is currently not supported for a duplex channel.
                Binding.SendTimeout = new TimeSpan(0, m_ExtractionTimeout, 0);

                EndpointAddress EndPoint;
                EndPoint = new EndpointAddress(m_PipeName);

                // This limit covers the connect-and-init retries only, not the 2 s sleep above.
                // Once 20 s have passed, the last failure is rethrown to the caller.
                long MillisecondsTimeout = 20000;   //we wait 20 seconds
                System.Diagnostics.Stopwatch chronometer = new System.Diagnostics.Stopwatch();
                chronometer.Start();
                m_factory = new ChannelFactory<IExtractionProcess>(Binding, EndPoint);
                while (true)
                {
                    try
                    {
                        // A new channel is made on each try because a failed channel cannot be
                        // used again. InitExtractionProcess sends the activation codes and the OCR
                        // process count.
                        m_ExtractionProcess = m_factory.CreateChannel();
                        InitExtractionProcess();
                        break; //Exit While
                    }
                    catch
                    {
                        if (chronometer.ElapsedMilliseconds > MillisecondsTimeout)
                            throw;

                        //The leave the default attempts the client will open the
                        //duplex channel and then throw an exception expecting the
                        //server to connect. You can subscribe the Faulted event
                        //on the duplex channel and be called whenever the attempt
                        //was made and failed in order to avoid these exceptions
                        Thread.Sleep(100); //Set intentionally lower than 500 see above reasoning.
                    }
                }
                chronometer.Stop();
            }
            catch (Exception e)
            {
                m_Logger.LogExtractionProxy(Interface.LogLevel.ERROR, m_Id, e.Message);
                throw;
            }
            finally 
            {
                // try incrementing counter of extraction processes
                try
                {
                    // Runs in finally, so the counter goes up even when the start or connect
                    // failed. If Stop later finds m_Process set, it decrements the counter again.
                    Galtarix.Server.Scheduler.Interface.SchedulerHelperClass.NumberOfExtractionProcesses.Increment();
                }
                catch ( Exception )
                {
                    // *** don't worry
                }
            }
        }
        /// <summary>
        /// Stops extraction process: 
        /// - Closes channel
        /// - Kills process
        /// </summary>
        /// <param name="bRestart">=true during restart of a ExtractionProcess. Only used vor ErrorLogging</param>
        public void Stop(Boolean bRestart)
        {
            try
            {
                m_Logger.LogExtractionProxy(Interface.LogLevel.TRACE, m_Id, "Stop");
                // Asks the process to quit over the channel first. Any failure is only logged, so
                // the channel close and the kill below always run.
                m_ExtractionProcess.QuitProcess();
            }
            catch (Exception e)
            {
                m_Logger.LogExtractionProxy(
                    bRestart ? Interface.LogLevel.WARN : Interface.LogLevel.ERROR, 
                    m_Id, 
                    e.Message);
            }
            finally
            {
                try
                {
                    // Waits at most 1 s for a graceful close. Abort is the fallback, so Stop never
                    // hangs on a broken pipe.
                    m_factory.Close(new TimeSpan(0,0,1));
                }
                catch
                {
                    try
                    {
                        m_factory.Abort();
                    }
                    catch
                    {
                    }
                }

                if (m_Process == null)
                {
                    m_Logger.LogExtractionProxy(Interface.LogLevel.WARN, m_Id, "Stop: trying to stop a deleted process.");
                }
                else
                {
                    // Kill on a process that has already exited would throw. That is why HasExited
                    // is checked first.
                    if (m_Process.HasExited)
                    {
                        m_Logger.LogExtractionProxy(Interface.LogLevel.TRACE, m_Id, "Stop: Process already exited.");
                    }
                    else
                    {
                        m_Logger.LogExtractionProxy(Interface.LogLevel.TRACE, m_Id, "Stop: Killing process.");
                        m_Process.Kill();
                    }

                    m_Process.Dispose();

                    // A null m_Process makes TaskLoop call Start again and makes a repeat Stop
                    // only log a warning.
                    m_Process = null;

                    // try decrementing counter of extraction processes
                    try
                    {
                        Galtarix.Server.Scheduler.Interface.SchedulerHelperClass.NumberOfExtractionProcesses.Decrement();
                    }
                    catch (Exception)
                    {
                        // *** don't worry
                    }
                }
            }
        }
        /// <summary>
        /// Start ExtractionProcessProxy
        /// Initialize oBatchInfo dependent object reference
        /// </summary>
        /// <param name="TaskManager">The TaskManager. Single instances this object is used by all ExtractionProcesses</param>
        /// <param name="BatchSessionManager">The BatchSessionManager. Single instances this object is used by all ExtractionProcesses</param>
        public void Run( TaskManager TaskManager, BatchSessionManager BatchSessionManager )
        {
            m_TaskManager = TaskManager;
            m_BatchSessionManager = BatchSessionManager;

            // Start thread
            m_ProxyThread = new Thread(RunLoop);
            m_ProxyThread.Name = "ExtractionProcessProxy";
            // The proxy is passed as the thread argument because RunLoop is static.
            m_ProxyThread.Start(this);
        }

        /// <summary>
        /// The out-own-thread running method.
        /// </summary>
        /// <param name="parameter">ExtractionProcessProxy instance of current process</param>
        private static void RunLoop(object parameter)
        {
            ExtractionProcessProxy myParameter = parameter as ExtractionProcessProxy;
            try
            {
                myParameter.m_bInErrorState = false;        
                myParameter.TaskLoop();
            }
            catch (Exception e)
            {
                // The thread ends here without restarting. Only IsInErrorState shows that this
                // process no longer serves tasks.
                myParameter.m_bInErrorState = true;     // This ExtractionProcess looks unhealty
                SchedulerLogger.GetInstance().LogExtractionProxy(Interface.LogLevel.ERROR, myParameter.m_Id, e.Message);
                // Don't throw this error, but store it in the error state
            }
        }
        /// <summary>
        /// Initializes extraction process and sets number of recognition engine instances
        /// </summary>
        void InitExtractionProcess()
        {
            ExtractionProcessInfo ECInfo = new ExtractionProcessInfo();

            m_Logger.LogExtractionProxy(Interface.LogLevel.TRACE, m_Id, "InitExtractionProcess. Thread " + Thread.CurrentContext.ContextID.ToString());

            InitSchedulerObject initializationParameters = null;
            if ( m_ActivationCodesProvider != null )
            {
                initializationParameters = m_ActivationCodesProvider.ActivationCodes;
            }

            if ( initializationParameters != null )
            {
                ECInfo.ImageCode = initializationParameters.ImageCode;
                ECInfo.XDocCode = initializationParameters.XDocCode;
                ECInfo.ProjectCode = initializationParameters.ProjectCode;
                ECInfo.RecognizerCode = initializationParameters.RecognizerCode;
                ECInfo.SupportHighAvailability = initializationParameters.SupportHighAvailability;
                ECInfo.HAMaxRetrySeconds = initializationParameters.HAMaxRetrySeconds;
                ECInfo.HAMilliSecondsBetweenTries = initializationParameters.HAMilliSecondsBetweenTries;
            }

            // Sends the scheduler's own process id, not the worker's.
            ECInfo.ProcessID = Process.GetCurrentProcess().Id;

            m_ExtractionProcess.InitializeProcess(ECInfo);
            m_ExtractionProcess.SetNumberOfOCRProcesses(m_NumberOfOCRProcesses);
        }

        /// <summary>
        /// Runs the loop that gets tasks, extracts and feeds back results.
        /// This loop is a run in its own thread created in Run()
        /// </summary>
        void TaskLoop()
        {
            bool bContinue = true;

            m_Logger.LogExtractionProxy(Interface.LogLevel.TRACE, m_Id, "Start TaskLoop. Thread " + Thread.CurrentThread.ManagedThreadId.ToString());

            // Start process, if it wasn't started already at creation
            if ( m_Process == null) 
            {
                // Any failure to start or connect escapes to RunLoop and ends this proxy in the
                // error state.
                Start();
            }

            while ( bContinue )
            {
                SchedulerTask oTask = null;
                SchedulerTask Task = null;
                InternalSchedulerTask oInternalTask = null;

                // Wait for job, inner state: WaitingForTask:
                m_InternalState = eExtractionProcessState.WaitingForTask;

                // Wait until TaskManager returns a task
                oInternalTask = m_TaskManager.Get( );

                // The state switch and start time are set under the mutex, so ResetTimerAndValues
                // never sees ProcessingTask with a stale start time.
                m_PerformanceTimerMutex.WaitOne( );   
                m_InternalState = eExtractionProcessState.ProcessingTask;
                m_CurrentTaskStartTime = DateTime.Now;
                m_PerformanceTimerMutex.ReleaseMutex( );

                if (oInternalTask != null )
                {
                    m_PrevTask_GlobalDocumentID = oInternalTask.GlobalDocumentID;
                    m_PrevTask_XFolderPath = oInternalTask.XFolderPath;
                    m_PrevTask_TaskState = (int)oInternalTask.TaskState;
                    m_PrevTask_BatchModeState = (int)oInternalTask.BatchModeState;
                    m_PrevTask_ProjectPath = oInternalTask.ProjectPath;
                    m_PrevTask_Extraction = oInternalTask.Extraction;
                    m_PrevTask_Classify = oInternalTask.Classify;
                    m_PrevTask_Validate = oInternalTask.Validate;
                    m_PrevTask_ServerInstance = oInternalTask.ServerInstance;
                    m_PrevTask_ReturnValue = oInternalTask.ReturnValue;
                    m_PrevTask_PageCount = oInternalTask.PageCount;
                    m_PrevTask_BatchStructureModified = oInternalTask.BatchStructureModified;
                    m_PrevTask_FolderFieldsModified = oInternalTask.FolderFieldsModified;
                    m_PrevTask_DocumentStructureModified = oInternalTask.DocumentStructureModified;
                    m_PrevTask_DocumentFieldsModified = oInternalTask.DocumentFieldsModified;
                    m_PrevTask_DocumentsClassChanged = oInternalTask.DocumentsClassChanged;
                    m_PrevTask_ProcessedInfo = oInternalTask.ProcessedInfo;
                    m_PrevTask_TrackActionItems = oInternalTask.TrackActionItems;
                    m_PrevTask_ActionItemsPath = oInternalTask.TrackingFilename;
                    if (m_PrevTask_ProcessedInfo != null)
                    {
                        m_PrevTask_TotalPageCount = m_PrevTask_ProcessedInfo.TotalPageCount;
                        m_PrevTask_ProcessedPageCount = m_PrevTask_ProcessedInfo.ProcessedPageCount;
                    }
                    else
                    {
                        m_PrevTask_TotalPageCount = -1;
                        m_PrevTask_ProcessedPageCount = -1;
                    }

                    m_PrevTask_TaskID = oInternalTask.TaskID;
                    m_PrevTask_SessionID = oInternalTask.SessionID;

                    // Counts received tasks that were already in the Error state. When the count
                    // reaches m_RestartCounterLimit, the loop restarts the process.
                    if (oInternalTask.TaskState == eTask.Error)             // If last task went wrong
                    {
                        m_RestartCounter++;
                    }
               
                    try
                    {
                        // Process task in External Process, m_InternalState is still waitingForTask:
                        oTask = new SchedulerTask(oInternalTask);

                        // Store these values, if last task produced an error. Just to support the administrator
                        // in understanding  ExtractionProcess restart
                        m_RecentXFolder = oTask.XFolderPath;
                        m_RecentProject = oTask.ProjectPath;

                        // Do the extraction job on ExtractionProcess: -----------------------------
                        Task = DoTask(oTask, oInternalTask.EmptyActivationCodes);
                        // -------------------------------------------------------------------------
                    
                        // Evaluate logging, update counters:
                        m_PerformanceTimerMutex.WaitOne( );
                        if (oTask.TaskState != eTask.Error)
                        {
                            if (oTask.ServerInstance == 0)
                            {
                                _docCounterInst1++;
                            }

                            if (oTask.ServerInstance == 1)
                            {
                                _docCounterInst2++;
                            }

                            m_PageCounter += oTask.PageCount;
                        }
                        m_PerformanceTimerMutex.ReleaseMutex( );

                        // Evaluation of error results: --------------------
                        if ( Task.ErrorCode != eReturnCode.NoError )
                        {
                            // ensure that the script prints all messages relevant to the user to the batch message.
                            m_Logger.LogExtractionProxy(Interface.LogLevel.ERROR, m_Id, "Error in TaskLoop: Thread " + Thread.CurrentThread.ManagedThreadId.ToString() + "Message: " + Task.ErrorMessage);
                            oInternalTask.ErrorCode = Task.ErrorCode;
                            oInternalTask.ErrorMessage = Task.ErrorMessage;
                        }
                        else // if no error: copy results from external ExtractionProcess to Batch memory ------------------
                        {
                            oInternalTask.CopyRequiredFromTask( Task );
                        }                   
                    }

                    catch (FaultException e)
                    {
                        oInternalTask.ErrorMessage =  e.Message;
                        oInternalTask.ErrorCode = eReturnCode.ServiceError;
                        m_Logger.LogExtractionProxy(Interface.LogLevel.ERROR, m_Id, "FaultException in TaskLoop: Thread " + Thread.CurrentThread.ManagedThreadId.ToString() + "Message: " + oInternalTask.ErrorMessage);
                    }

                    catch (Exception e)
                    {
                        oInternalTask.ErrorMessage = e.Message;
                        oInternalTask.ErrorCode = eReturnCode.InternalError;
                        m_Logger.LogExtractionProxy(Interface.LogLevel.ERROR, m_Id, "Exception in TaskLoop: Thread " + Thread.CurrentThread.ManagedThreadId.ToString() + "Message: " + oInternalTask.ErrorMessage);
                    }

                    // This section is to measure CPU utilization: -------
                    DateTime now = DateTime.Now;                
                    m_PerformanceTimerMutex.WaitOne( );   
                    m_InternalState = eExtractionProcessState.InternalManagement;
                    TimeSpan RunTime = now.Subtract( m_CurrentTaskStartTime );
                    m_RunTime = m_RunTime.Add( RunTime );
                    m_PerformanceTimerMutex.ReleaseMutex( );

                    // Process internal management tasks directly thereafter: ----------------------------------------
                    m_BatchSessionManager.MarkTaskAsDone(oInternalTask);

                    // Update statistics   [PR4882] -----------
                    if (null != Task && null != Task.ProcessedInfo)
                    {
                        m_Partition.ProcessedInfoFeedback(Task.ProcessedInfo);
                    }
                }

                Boolean bForceTermination = false;
                if ( m_RestartCounterLimit > 0 ) 
                {
                    // Automatic restart
                    if ( m_RestartCounter >= m_RestartCounterLimit )
                    {
                        // Reset before Restart. If Restart throws, the count still starts again
                        // from zero.
                        m_RestartCounter = 0;  // Reset counter

                        try
                        {
                            Restart();
                        }
                        catch ( Exception )
                        {
                            // This item is broken
                            bForceTermination = true;
                        }
                    }
                }
                // The partition is asked after every pass, including passes with no task.
                if (MustTerminate(bForceTermination))
                {
                    // Terminates thread if the partition requests it
                    bContinue = false;
                }
            }
        }

        /// <summary>
        /// Processes a SchedulerTask in the external process and returns a new SchedulerTask
        /// containing the result. This function throws an exception if external process failes
        /// </summary>
        /// <param name="Task">SchedulerTask containing information about task to be done</param>
        SchedulerTask DoTask(SchedulerTask Task, bool bEmptyActivationCodes)
        {            
            SchedulerTask NewTask = null;
            int retryCounter = 0;

            while (NewTask == null)
            {
                try
                {
                    // Sent inside the try, so a failure here is also retried with a restart.
                    if (m_bNumberOfOCRProcessesChanged)
                    {
                        m_Logger.LogExtractionProxy(Interface.LogLevel.INFO, m_Id, string.Format("Changing Recognition Processes to {0}", m_NumberOfOCRProcesses));
                        m_bNumberOfOCRProcessesChanged = false;
                        m_ExtractionProcess.SetNumberOfOCRProcesses(m_NumberOfOCRProcesses);
                    }

                    NewTask = m_ExtractionProcess.ProcessTask(Task, bEmptyActivationCodes);

                    // For example, with a limit of 2: the first and second error results each
                    // cause a restart and a resend. The third error result is returned to the
                    // caller.
                    if (NewTask.ErrorCode != eReturnCode.NoError)
                    {
                        retryCounter = retryCounter + 1;
                        if (m_RetryOnErrorCounterLimit > 0 && retryCounter <= m_RetryOnErrorCounterLimit) 
                        {
                            // A throw from Restart here lands in the catch below. That counts one
                            // more retry and restarts again.
                            Restart();
                            NewTask = null;
                        }
                        else
                        {
                            break;
                        }
                    }
                }
                catch (Exception e)
                {
                    retryCounter = retryCounter + 1;
                    try
                    {
                        SchedulerHelperClass.NumberOfAutomaticRestartsOfExtractionProcessWithError.Increment();
                    }
                    catch ( Exception )
                    {
                        // *** don't worry
                    }
                    // The process is restarted even when the retry limit is spent, so the next
                    // task finds a fresh process.
                    Restart();

                    if (m_RetryOnErrorCounterLimit > 0 && retryCounter <= m_RetryOnErrorCounterLimit)
                    {
                        // retry
                    }
                    else
                    {
                        Console.WriteLine(e.Message);
                        // Rethrows the original exception. TaskLoop records it on the task as a
                        // ServiceError or an InternalError.
                        throw;
                    }
                }
            }

            return NewTask;
        }

        /// <summary>
        /// MustTerminate asks the partition whether this extraction process shall be terminated.
        /// </summary>
        /// <param name="bForcePartitionTermination">If forced by internal failures
        /// the partition and thus the extraction process shall be terminated.</param>
        private bool MustTerminate( bool bForcePartitionTermination )
        {
            // Terminates thread if enough queing was completed 
            return m_Partition.MustTerminate( this, bForcePartitionTermination );
        }

        /// <summary>
        /// Restarts the external process and counts the restart, so that the
        /// Server admin can monitor the count of External Process Restarts. 
        /// </summary>
        void Restart()
        {
            m_Logger.LogExtractionProxy(Interface.LogLevel.TRACE, m_Id, "Restart");

            // Stop nulls m_Process and closes the factory, so the following Start makes a new
            // process and a new channel.
            this.Stop(true);
            try
            {
                SchedulerHelperClass.NumberOfAutomaticRestartsOfExtractionProcess.Increment();
            }
            catch ( Exception )
            {
                // *** don't worry
            }
            // A throw from Start propagates. TaskLoop then forces termination, and DoTask counts
            // it as one more failed retry.
            this.Start();
        }       
    }
}
