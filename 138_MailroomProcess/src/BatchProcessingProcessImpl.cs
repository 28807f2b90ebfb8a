using System;
using System.Diagnostics;
using System.Security;
using System.Threading;
using System.Runtime.InteropServices;
using System.ServiceModel;
using Microsoft.Win32;
using Galtarix.Capture.Server.Mailroom;
using Galtarix.Mailroom.Licensing;
using Galtarix.OEM;
using Galtarix.Server.Scheduler.Interface;
using Galtarix.Shared;

namespace MailroomProcess
{
    /// <summary>
    /// Implementation of proxy class which is connected to the scheduler.  <br></br>
    /// This class starts a thread which implements the interface to the Mailroom processing
    /// logic.  Singaling to this thread will start batch processing. Two events are used
    /// to synchronize this thread with the S/DK instance:  <br></br>
    /// 
    /// Batch processing starts with event m_StartBatcEvent. After this event m_BatchFinshedEvent
    /// must be waited on now and then, up to an amount of time configured in the
    /// Galtarix Scheduler configuration.  <br></br>
    /// 
    /// During batch processing the scheduler at any time may start the cancel batch mode.  <br></br>
    /// 
    /// Cancel batch mode is canceld properly when batch process mode is finished
    /// (clsMailroom.ProcessBatch() returns), so clsMailroom.CancelBatch() returns, and the
    /// thread main loop runs into its first statement and waits for the next m_StartBatcEvent.
    /// </summary>
    [ServiceBehavior(InstanceContextMode = InstanceContextMode.Single, ConcurrencyMode = ConcurrencyMode.Multiple, IncludeExceptionDetailInFaults = true)]
    class BatchProcessingProcessImpl : IBatchProcessingProcess, IDisposable
    {
        // key needed for decryption of password
        private const string SECKEY = "<encryption-key>";

        private Thread m_STAThread;
        private clsMailroom m_MailroomServer = null;

        // value true signals exit to the STA thread:
        private bool m_bExit = false;

        // value returned by m_MailroomServer.ProcessBatch()
        private bool m_bBatchProcessed = false;

        // Scheduler signals to start batch processing
        private AutoResetEvent m_StartBatchEvent;

        // STA thread signals when batch has been processed
        private AutoResetEvent m_BatchFinshedEvent;

        // STA thread signals termination (when STA thread finishes resources have to be released
        // and m_MailroomServer.Logout() may be called (which may launch a message loop).
        private ManualResetEvent m_STAThreadTerminated = null;

        // store process from which BatchProcessingProcessImpl was started
        private Process m_SchedulerProcess;

        // logger
        private SchedulerLogger m_Logger;
        // store own process id (needed also at process termination...)
        private int m_ProcessId = -1;

        // store batch mode during BatchProcessingProcessImpl is running:
        private BatchMode m_BatchMode;

        #region Constructor / Destructor

        public BatchProcessingProcessImpl()
        {
            m_Logger = SchedulerLogger.GetInstance();
            m_ProcessId = Process.GetCurrentProcess().Id;
            // Auto-reset: each Set releases exactly one wait, so one StartProcessNextBatch leads
            // to one ProcessBatch call.
            m_StartBatchEvent = new AutoResetEvent(false);
            m_BatchFinshedEvent = new AutoResetEvent(false);
            // Manual-reset, so once the thread has ended every later wait returns at once.
            m_STAThreadTerminated = new ManualResetEvent(false);
            m_Logger.LogMailroomProcess(LogLevel.Debug, m_ProcessId, "MailroomProcess started");
        }

        /// <summary>
        /// Scheduler has to call Dispose() because there is no other way to force release
        /// of sockets (WCF windows service host only releases sockets when application domain
        /// is unloaded).
        /// </summary>
        void IDisposable.Dispose()
        {
            // Only the wait handles are released here. The STA thread and the login are ended by
            // QuitProcess.
            m_StartBatchEvent.Close();
            m_BatchFinshedEvent.Close();
            m_STAThreadTerminated.Close();
        }
        #endregion
		
		#region methods called by Galtarix Scheduler

        /// <summary>
        /// Initialize the process with batch mode from scheduler (which it got from the main process).
        /// </summary>
        public void InitializeProcess(BatchProcessingInfo Info)
        {
            try
            {
                m_Logger.LogMailroomProcess(LogLevel.Debug, m_ProcessId, "Start InitializeProcess");

                // store batch mode    
                m_BatchMode = Info.BatchMode;

                // store scheduler process
                int iSchedulerProcessID = Info.SchedulerProcessID;
                // Throws if no process with this id is running. The catch turns that into a
                // FaultException for the scheduler.
                m_SchedulerProcess = Process.GetProcessById(iSchedulerProcessID);
                // Without this, Exited is never raised.
                m_SchedulerProcess.EnableRaisingEvents = true;
                // The handler runs on a thread-pool thread when the scheduler process ends.
                m_SchedulerProcess.Exited += new EventHandler(SchedulerImpl_Exited);
                
                m_Logger.LogMailroomProcess(LogLevel.Debug, m_ProcessId, "End InitializeProcess");
            }
            catch (Exception e)
            {
                m_Logger.LogMailroomProcess(LogLevel.Error, m_ProcessId, e.Message);
                throw new FaultException(e.Message);
            }
        }

        /// <summary>
        /// Start processing the next batch.
        /// </summary>
        public void StartProcessNextBatch()
        {
            try
            {
                m_Logger.LogMailroomProcess(LogLevel.Debug, m_ProcessId, "StartProcessNextBatch");
                Console.WriteLine("StartProcessNextBatch");

                // The login retry loop and the batch loop both stop as soon as this is true.
                m_bExit = false;

                // start STA Thread at first run:
                StartSTAThread();

                // signal batch process:
                m_BatchFinshedEvent.Reset();
                // If the STA thread is still logging in, this auto-reset event stays set until the
                // loop first waits on it, so the request is not lost.
                m_StartBatchEvent.Set();
            }
            catch (Exception e)
            {
                m_Logger.LogMailroomProcess(LogLevel.Error, m_ProcessId, e.Message);
                throw new FaultException(e.Message);
            }
        }

        /// <summary>
        /// Start cancel batch process on active batch.
        /// <br></br>
        /// Cancel batching will return correctly when batch processing mode (implemented by clsMailroom)
        /// in the STA thread returns.
        /// </summary>
        public void CancelActiveBatch()
        {
            try
            {
                m_Logger.LogMailroomProcess(LogLevel.Debug, m_ProcessId, "CancelActiveBatch");
                Console.WriteLine("CancelActiveBatch");

                // invoke CancelBatch:
                clsMailroom.StopBatch();
            }
            catch (Exception e)
            {
                m_Logger.LogMailroomProcess(LogLevel.Error, m_ProcessId, e.Message);
                throw new FaultException(e.Message);
            }
        }

        /// <summary>
        /// Wait for terminate batch processing (process batch or cancel batch). Called at intervals
        /// WaitForBatchCompletionCheckInterval in configuration.
        /// </summary>
        public eBatchCompletionState WaitForBatchCompletion(TimeSpan WaitTimout)
        {
            // Overwritten on every path that returns normally.
            eBatchCompletionState nBatchStatus = eBatchCompletionState.NoMoreBatches;
            m_Logger.LogMailroomProcess(LogLevel.Debug, m_ProcessId, "Start WaitForBatchCompletion");
            Console.WriteLine("WaitForBatchCompletion");

            try
            {
                // Auto-reset: a successful wait consumes the signal, so a later call before the
                // next batch finishes returns bcsTimeout. m_bBatchProcessed is written before the
                // event is set, so it holds this batch's result here.
                bool bFinished = m_BatchFinshedEvent.WaitOne(WaitTimout);
                if (!bFinished)
                {
                    // A timeout does not stop the batch. The scheduler calls again at its next
                    // interval.
                    nBatchStatus = eBatchCompletionState.WaitTimedOut;
                }
                else
                {
                    if (m_bBatchProcessed)
                    {
                        nBatchStatus = eBatchCompletionState.BatchDone;
                    }
                    else
                    {
                        nBatchStatus = eBatchCompletionState.NoMoreBatches;
                    }
                }
            }
            catch (Exception e)
            {
                m_Logger.LogMailroomProcess(LogLevel.Error, m_ProcessId, e.Message);
                throw new FaultException(e.Message);
            }
            m_Logger.LogMailroomProcess(LogLevel.Debug, m_ProcessId, "End WaitForBatchCompletion");
            return nBatchStatus;
        }

        /// <summary>
        /// Called to quit this process. The main thread has to wait for ServiceQuitSignal to terminate.
        /// </summary>
        public void QuitProcess()
        {
            // Unsubscribed first, so that the scheduler exiting during shutdown does not run
            // QuitProcess a second time. Removing a new delegate works because delegates compare
            // equal by target and method.
            m_SchedulerProcess.Exited -= new EventHandler(SchedulerImpl_Exited);
            try
            {

                Console.WriteLine("QuitProcess before StopSTAThread...");
                // stop STA thread by running message loop...
                StopSTAThread();
                Console.WriteLine("QuitProcess after StopSTAThread...");
            }
            catch (Exception e)
            {
                m_Logger.LogMailroomProcess(LogLevel.Error, m_ProcessId, e.Message);
                throw new FaultException(e.Message);
            }

            m_Logger.LogMailroomProcess(LogLevel.Debug, m_ProcessId, "Terminating... ");

            // Signal the main thread to terminate
            Program.ServiceQuitSignal.Set();
        }
		#endregion

	    #region STA Thread Functions
        /// <summary>
        /// Start a STA thread which then will create, login and then loops proccessing batches
        /// </summary>
        private void StartSTAThread()
        {
            m_Logger.LogMailroomProcess(LogLevel.Debug, m_ProcessId, "StartSTAThread");
            Console.WriteLine("StartSTAThread");
            // Only the first call creates the thread. Later calls reuse it and only signal
            // m_StartBatchEvent.
            if (m_STAThread == null)
            {
                // create STA Thread
                m_STAThread = new Thread(BatchProcessingProcessImpl.STAThreadFunc);
                // SetApartmentState must be called before Start; it throws once the thread is
                // running.
                m_STAThread.SetApartmentState(ApartmentState.STA);
                m_STAThread.Name = "STAThread";
                // start the thread
                m_STAThread.Start(this);
            }
        }

        /// <summary>
        /// Stop the Mailroom STA thread
        /// </summary>
        private void StopSTAThread()
        {
            m_Logger.LogMailroomProcess(LogLevel.Debug, m_ProcessId, "Start StopSTAThread");
            Console.WriteLine("Start StopSTAThread");
            try
            {
                if (m_STAThread != null)
                {
                    // terminate STA thread by running the message loop
                    m_bExit = true;
                    clsMailroom.StopBatch();
                    m_StartBatchEvent.Set();
                    // Waits with no timeout until the STA thread has logged out.
                    m_STAThreadTerminated.WaitOne();
                }
            }
            catch (Exception e)
            {
                m_Logger.LogMailroomProcess(LogLevel.Error, m_ProcessId, e.Message);
                Console.WriteLine(e.Message);
            }
            m_Logger.LogMailroomProcess(LogLevel.Debug, m_ProcessId, "End StopSTAThread");
            Console.WriteLine("End StopSTAThread");
        }

        /// <summary>
        /// Thread Function which creates and processes batches.
        /// </summary>
        /// <param name="me">An object reference 
        /// to this instance.  This object is used to communicate between the two 
        /// STA Threads</param>
        private static void STAThreadFunc(Object me)
        {
            // The static entry point receives this instance as the thread start parameter.
            BatchProcessingProcessImpl This = (BatchProcessingProcessImpl) me;
            This.STAProcessBatchLoop();
        }

        /// <summary>
        /// This function loops forever processing batches until the quit signal is sent.
        /// </summary>
        private void STAProcessBatchLoop()
        {
            Exception errRet = null;
            String Username = "";
            String Password = "";

            // find and set username password to login with
            GetLoginDataFromRegistry(ref Username, ref Password);

            // Connect and login to the Galtarix Capture server;
            Console.WriteLine("Starting KC Login...");

            // The instance is kept after a successful login, so this block runs only while no
            // mailroom object exists.
            if (m_MailroomServer == null)
            {
                try
                {
                    // create mailroom instance:    
                    // compare with Program.cs from the Capture-S/DK-CSharpMailroom sample    

                    m_MailroomServer = new clsMailroom(new KcLicenseProvider(), (clsMailroom.eBatchMode)m_BatchMode, null, "");
                    
                    // retry login until it returns true
                    while (!m_MailroomServer.Login(ref errRet, false, Username, Password, Properties.Settings.Default.ReportingEnabled, false))
                    {
                        // then also wait a bit, but poll m_bExit to check if terminate is signaled by scheduler.
                        for (int i=0; i<60; i++)
                        {
                            Thread.Sleep(1000);
                            if (m_bExit)
                            {
                                m_STAThreadTerminated.Set();
                                return;
                            }
                        }
                    }
                }
                catch (Exception e)
                {
                    m_Logger.LogMailroomProcess(LogLevel.Error, m_ProcessId, e.Message);
                    // Without a mailroom the process cannot work: it ends, and the scheduler sees that
                    // and starts another, as for a process that died.
                    m_STAThreadTerminated.Set();
                    Program.ServiceQuitSignal.Set();
                    return;
                }
            }

            Console.WriteLine("KC Login finished.");

            m_Logger.LogMailroomProcess(LogLevel.Info, m_ProcessId, "Login to Galtarix Capture successful");

            // now do: loop forever, wait for signal to process...
            while (!m_bExit)
            {
                // wait for signal to start...
                Console.WriteLine("STAThread: m_StartBatchEvent.WaitOne.");
                m_StartBatchEvent.WaitOne();

                // Checked again after waking, because StopSTAThread sets the start event only to
                // wake this loop.
                if (m_bExit)
                {
                    break;
                }

                // start Galtarix Capture Server batch mode - batch restart enabled
                m_Logger.LogMailroomProcess(LogLevel.Info, m_ProcessId, "STAThread: Start ProcessBatch");
                Console.WriteLine("STAThread: Start ProcessBatch");

                // Must be written before m_BatchFinshedEvent is set, since WaitForBatchCompletion
                // reads it as soon as its wait succeeds.
                m_bBatchProcessed = m_MailroomServer.ProcessBatch(0, false, true, false);

                m_Logger.LogMailroomProcess(LogLevel.Info, m_ProcessId, "STAThread: Finished ProcessBatch");
                Console.WriteLine("STAThread: Finished ProcessBatch");

                // signal that batch has committed...
                m_BatchFinshedEvent.Set();

                // force a garbage collection after each batch:
                GC.Collect();
            }

            // logout from Galtarix Capture Server Manager
            if (m_MailroomServer != null)
            {
                // Logout runs on the same thread as the login. m_STAThreadTerminated is set only
                // afterwards, so StopSTAThread returns after logout.
                m_MailroomServer.Logout();
            }
            m_STAThreadTerminated.Set();
        }
	    #endregion

        #region Helper Functions

        /// <summary>
        /// Read the username and password from the registry for logging into Galtarix Capture Server
        /// Manager.
        /// </summary>
        /// <param name="Username">Out - Used to return the username that was read from the registry</param>
        /// <param name="Password">Out - Used to return the password(clear text) that was read from the
        /// registry</param>
        static private void GetLoginDataFromRegistry(ref String Username, ref String Password)
        {
            try
            {   
                RegistryKey key;
                string pass = "";
                key = Microsoft.Win32.Registry.LocalMachine;
                string registryPath = "SOFTWARE\\Galtarix\\Transformation\\4.0\\Server";
                key = key.OpenSubKey(registryPath);

                // A missing key leaves both strings as the caller passed them, empty here, so
                // login is attempted with empty credentials and retried.
                if (key != null)
                {
                    // GetValue returns the given default "" when the value is absent.
                    Username = key.GetValue("Username", "").ToString();
                    Password = key.GetValue("PasswordAC", "").ToString();
                    modEncryption.Decrypt(ref Password, SECKEY, ref pass);
                }
            }
            catch (Exception e)
            {
                // Errors are only logged, and the credentials stay as they were.
                SchedulerLogger.GetInstance().LogMailroomProcess(LogLevel.Error, Process.GetCurrentProcess().Id, e.Message);
            }
        }
		#endregion
		
		#region event handlers
        private void SchedulerImpl_Exited(object sender, EventArgs e)
        {
            // using QuitProcess() stops STA thread and signals ServiceQuitSignal.
            m_Logger.LogMailroomProcess(LogLevel.Debug, m_ProcessId, "Event Scheduler Exited");
            // Scheduler exit is handled the same way as an explicit quit request.
            QuitProcess();
        }
		#endregion
    }
}
