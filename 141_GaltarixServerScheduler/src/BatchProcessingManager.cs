using System;
using System.Collections.Generic;
using Galtarix.Server.Scheduler.Interface;
using System.Threading;

namespace Galtarix.Server.Scheduler
{
    /// <summary>
    /// Implements a wait object for the termination of a BPP.
    /// </summary>
    class BPPWaitArgs
    {
        /// <summary>
        /// BP ID, must be stopped
        /// </summary>
        public int m_ID;

        /// <summary>
        /// Current instance of the BPP manager.
        /// </summary>
        public BatchProcessingManager m_oBPM;

        /// <summary>
        /// Ctor
        /// </summary>
        /// <param name="ID">unqiue BPP id</param>
        /// <param name="oBPM">Reference ot the creating BPP manager instance</param>
        public BPPWaitArgs(int ID, BatchProcessingManager oBPM)
        {
            m_ID = ID;
            m_oBPM = oBPM;
        }
    }

    /// <summary>
    /// The BatchProcessingManager creates and manages the batch processing processes.
    /// </summary>
    public class BatchProcessingManager
    {
        /// <summary>
        /// Source of proxy IDs, only advanced through Interlocked.Increment in GetNextId, so the
        /// first ID handed out is 1.
        /// </summary>
        private int m_Id = 0;
        /// <summary>
        /// Lower and upper bounds for the target count, replaced from the registry in Start; they
        /// keep these values until then.
        /// </summary>
        private int m_MinBatches = 1;
        private int m_MaxBatches = Int32.MaxValue;
        /// <summary>
        /// Proxies that are running or starting, keyed by ID; its Count is what the target count is
        /// compared against.
        /// </summary>
        private Dictionary<int, BatchProcessingProxy> m_ActiveProxyPool;
        /// <summary>
        /// Proxies already removed from the active pool whose Stop is still running on a
        /// thread-pool thread.
        /// </summary>
        private Dictionary<int, BatchProcessingProxy> m_StoppedProxyPool;
        private string m_BatchProcessingProcessPath;
        private int m_TargetBatchCount;
        /// <summary>
        /// Guards both pools and the shutdown transition; it is taken by proxy worker threads,
        /// thread-pool threads and the caller of StopAll.
        /// </summary>
        private Mutex m_Mutex;
        private SchedulerLogger m_Logger = SchedulerLogger.GetInstance();

        /// <summary>
        /// Initializes a new instance of the BatchProcessingManager class.
        /// </summary>
        public BatchProcessingManager()
        {
            m_ActiveProxyPool = new Dictionary<int, BatchProcessingProxy>();
            m_StoppedProxyPool = new Dictionary<int, BatchProcessingProxy>();

            m_Logger.LogBatchProcessingManager(LogLevel.TRACE, "Create BatchProcessingManager");
            this.m_TargetBatchCount = 0;
            m_Mutex = new Mutex(false);
        }

        /// <summary>
        /// Sets the full path to the Batch APPRO executable
        /// </summary>
        public string BatchProcessingProcessPath
        {
            set
            { 
                m_Logger.LogBatchProcessingManager(LogLevel.TRACE, "Set BatchProcessingProcessPath to " + value);
                m_BatchProcessingProcessPath = value; 
            }
        }

        /// <summary>
        /// Sets the desired count of running BPPs
        /// </summary>
        /// <param name="NewValue">Target BPP count</param>
        public void SetTargetBatchCount(int NewValue)
        {
            // The requested value is stored first and then clamped to [m_MinBatches,
            // m_MaxBatches]; for example, 10 with Max=4 becomes 4.
            this.m_TargetBatchCount = NewValue;
            LimitTargetBatchCount();
            if (this.m_TargetBatchCount != NewValue)
                m_Logger.LogBatchProcessingManager(LogLevel.TRACE,
                    String.Format("TargetBPPCount out of limits: {0} -> {1}, Min={2}, Max={3}", 
                    NewValue, m_TargetBatchCount, m_MinBatches, m_MaxBatches));

            // A positive delta starts new processes right away. A negative delta only logs here;
            // the extra proxies drop out one at a time when MustStopProxy sees target < active
            // count after a batch.
            int iCountdelta = this.m_TargetBatchCount - this.m_ActiveProxyPool.Count;
            if (iCountdelta > 0)
            {
                m_Logger.LogBatchProcessingManager(LogLevel.TRACE,
                    String.Format("SetTargetBatchCount: Start {0} additional batch processing processes.", 
                    iCountdelta.ToString()));
                CreateBatchProcessingProxies(iCountdelta);
            }
            else
            {
                if (iCountdelta < 0)
                {
                    m_Logger.LogBatchProcessingManager(LogLevel.TRACE,
                        String.Format("SetTargetBatchCount: Stop {0} batch processing processes.", 
                        (-iCountdelta).ToString()));
                }
            }
        }

        /// <summary>
        /// Returns the desired number of running batch processing processes
        /// </summary>        
        /// <returns>See description</returns>
        public int GetTargetBatchCount()
        {
            return this.m_TargetBatchCount;
        }

        /// <summary>
        /// Returns the number of running batch processing processes        
        /// </summary>
        /// <returns>See description</returns>
        public int GetCurrentBatchCount()
        {
            // Read without taking m_Mutex, so the value can be stale while proxies are being added
            // or removed.
            return this.m_ActiveProxyPool.Count;
        }

        /// <summary>
        /// Starts the Batchprocessing manager
        /// </summary>
        public void Start()
        {
            m_Logger.LogBatchProcessingManager(LogLevel.TRACE, "Begin BatchProcessingManager.Start()");
            // Values of zero or below from the registry mean no limit: Min falls back to 1 and Max
            // to Int32.MaxValue. After that Min is lowered to Max, so Min <= Max always holds.
            m_MinBatches = SchedulerHelperClass.RegistryKeyMinBatches;
            m_MaxBatches = SchedulerHelperClass.RegistryKeyMaxBatches;
            if (m_MinBatches <= 0)
            {
                m_MinBatches = 1;
            }
            if (m_MaxBatches <= 0)
            {
                m_MaxBatches = Int32.MaxValue;
            }
            if (m_MinBatches > m_MaxBatches)
            {
                m_MinBatches = m_MaxBatches;
            }
            // ---------------------------------------------------------------
            // Start 2 BPP if the machine has at least 4 logical processors, otherwise 1.
            if (System.Environment.ProcessorCount >= 4)
            {
                //Environment.ProcessorCount gets the number of logical processors (not physical).
                m_TargetBatchCount = 2; 
            }
            else
            {
                m_TargetBatchCount = 1;
            }
            
            // The processor-based default is clamped to the registry limits; for example, 2 with
            // Max=1 becomes 1, and 1 with Min=3 becomes 3.
            int iBefore = m_TargetBatchCount;
            LimitTargetBatchCount();
            if (m_TargetBatchCount != iBefore)
                m_Logger.LogBatchProcessingManager(LogLevel.TRACE,
                    String.Format("TargetBPPCount out of limits: {0} -> {1}, Min={2}, Max={3}", 
                    iBefore, m_TargetBatchCount, m_MinBatches, m_MaxBatches));

            // --------------------------------------------------------------------
            CreateBatchProcessingProxies(m_TargetBatchCount);
            m_Logger.LogBatchProcessingManager(LogLevel.TRACE, "End BatchProcessingManager.Start()");
        }

        /// <summary>
        /// Stops all batch processing processes async
        /// </summary>
        public void StopAllBatchProcessingProxies()
        {
            m_Logger.LogBatchProcessingManager(LogLevel.TRACE, "Begin: StopAll");
            // With target, Min and Max all at zero, MustStopProxy releases every proxy, and
            // CreateBatchProcessingProxies can no longer add any because Math.Min(..., 0) ends its
            // loop at once.
            m_Mutex.WaitOne();
            this.m_TargetBatchCount = 0;
            m_MaxBatches = 0;   // Don't create new BPP processes
            m_MinBatches = 0;
            foreach (KeyValuePair<int, BatchProcessingProxy> pair in m_ActiveProxyPool)
            {
                BatchProcessingProxy BPP = pair.Value;
                // Request the BPP to close as soon as possible.
                BPP.RequestStoppingBatchProcessingProxy();
            }
            m_Mutex.ReleaseMutex();
            // Polls once a second until every worker thread has left the active pool through
            // MustStopProxy. A worker that never finishes its batch keeps this loop running.
            int cnt = 0;
            do
            {
                System.Threading.Thread.Sleep(1000);
                m_Mutex.WaitOne();
                cnt = m_ActiveProxyPool.Count;
                m_Mutex.ReleaseMutex();
            } while (cnt > 0);
            // Once the poll loop has ended the active pool is empty, so this loop only stops
            // proxies that were added after it.
            m_Mutex.WaitOne();
            foreach (KeyValuePair<int, BatchProcessingProxy> pair in m_ActiveProxyPool)
            {
                pair.Value.Stop();
            }
            m_Mutex.ReleaseMutex();
            m_Logger.LogBatchProcessingManager(LogLevel.TRACE, "End: StopAll");
        }

        private void CreateBatchProcessingProxies(int NumberOfNewProxies)
        {
            // The new total is capped at m_MaxBatches; for example, 3 active, 4 requested and
            // Max=5 gives iTmp=5, so only 2 are started.
            int iTmp = Math.Min((m_ActiveProxyPool.Count + NumberOfNewProxies), m_MaxBatches);
            for (int i = m_ActiveProxyPool.Count; i < iTmp; i++)
            {
                int iProxyId = GetNextId();

                // Choose a GUID to make the proxy instances unique. The GUID is a unid, which will be used
                // as named pipe name,
                string sPipeString = string.Format("net.pipe://localhost/BPP{0}-{1}", iProxyId, Guid.NewGuid());

                AddAndStartProxy(new BatchProcessingProxy(iProxyId, sPipeString, this.m_BatchProcessingProcessPath, this));
            }
        }

        private void AddAndStartProxy(BatchProcessingProxy Proxy)
        {
            // These lines must be in an exclusive region to avoid that a BPP is started during shutdown
            // --- begin ---
            m_Mutex.WaitOne();
            // Proxy.Start runs while the mutex is held. That blocks for the 2 s startup sleep plus
            // up to 20 s of connect retries, and StopAll and MustStopProxy must wait for it.
            m_ActiveProxyPool[Proxy.Id] = Proxy;
            Proxy.Start();
            m_Mutex.ReleaseMutex();
            // --- end ---
        }

        private int GetNextId()
        {
            // The value is read again after the increment rather than taken from the return value,
            // so two concurrent callers could both get the same ID.
            System.Threading.Interlocked.Increment(ref m_Id);
            return m_Id;
        }

        /// <summary>
        /// Called from the BPP to stop and terminate the BPP.
        /// </summary>
        /// <param name="ID">Unique ID of the BPP</param>
        /// <param name="bForceStop">true if the BPP was terminated unexpectedly.</param>
        /// <returns>true if the BPP must be stopped</returns>
        public bool MustStopProxy(int ID, bool bForceStop)
        {
            bool bMustStop = false;
            // Wait, if a shutdown of this BPP was already requested.
            m_Mutex.WaitOne();
            try
            {
                // If StopAll was called, the target batch count is set to zero.
                if (bForceStop || (m_TargetBatchCount < m_ActiveProxyPool.Count))
                {
                    bMustStop = true;
                    BatchProcessingProxy oProxy = this.m_ActiveProxyPool[ID];
                    
                    m_ActiveProxyPool.Remove(ID);
                
                    // The proxy is moved to the stopped pool rather than stopped here, because
                    // Stop joins the calling worker thread and must not run on that thread or
                    // while the mutex is held.
                    m_StoppedProxyPool.Add(ID, oProxy);
                    ThreadPool.QueueUserWorkItem(WaitForBPPTermination, new BPPWaitArgs(ID, this));
                }
                else
                {
                    bMustStop = false;
                }
            }
            catch (Exception ex)
            {
                m_Logger.LogBatchProcessingManager(LogLevel.ERROR, String.Format("MustStopProxy: {0}", ex.Message));
                throw;
            }
            finally
            {
                m_Mutex.ReleaseMutex();
            }

            return bMustStop;
        }

        private static void WaitForBPPTermination(object oArg)
        {
            BPPWaitArgs PP = (BPPWaitArgs)oArg;
            PP.m_oBPM.InternalWaitForBPPTermination(PP.m_ID);
        }

        private void InternalWaitForBPPTermination(int ID)
        {
            try
            {
                m_Logger.LogBatchProcessingManager(LogLevel.TRACE, String.Format("Start InternalWaitForBPPTermination: {0}", ID.ToString()));
                m_Mutex.WaitOne();
                // Stop runs outside the mutex because it joins the worker thread, and that thread
                // may need the mutex in MustStopProxy.
                BatchProcessingProxy oProxy = this.m_StoppedProxyPool[ID];
                m_Mutex.ReleaseMutex();
                oProxy.Stop();

                m_Mutex.WaitOne();
                m_StoppedProxyPool.Remove(ID);
                m_Mutex.ReleaseMutex();
                m_Logger.LogBatchProcessingManager(LogLevel.TRACE, String.Format("End InternalWaitForBPPTermination: {0}", ID.ToString()));
            }
            catch (Exception ex)
            {
                // Exceptions are only logged, because an unhandled exception on a thread-pool
                // thread would end the whole process.
                SchedulerLogger.GetInstance().LogBatchProcessingManager(LogLevel.ERROR, ex.Message);
            }
        }

        private void LimitTargetBatchCount()
        {
            // The maximum is applied first and the minimum last, so if Min > Max the minimum wins;
            // Start prevents that ordering.
            if (this.m_TargetBatchCount > this.m_MaxBatches)
            {
                this.m_TargetBatchCount = m_MaxBatches;
            }
            if (this.m_TargetBatchCount < this.m_MinBatches)
            {
                this.m_TargetBatchCount = m_MinBatches;
            }
        }
    }
}
