/*
 * Groups batch sessions into named partitions, one per project name, plus a catch-all mixed
 * partition named "*", and runs a background load-balancing thread that recomputes CPU targets.
 * Session calls find or create the partition under m_PartitionMutex, register the session with the
 * BatchSessionManager and record it in a session-to-partition map. Later calls use that map to
 * route batch info, tasks, cancel and close. The balancer thread is woken by a timeout or by a
 * manual-reset event and computes under the same mutex, while a one-second timer feeds performance
 * counters from the partitions. Start must run before session calls, and StopAll ends the thread,
 * the timer and all partitions.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using System.Timers;
using Galtarix.Server.Scheduler.Interface;
using Timer = System.Timers.Timer;

namespace Galtarix.Server.Scheduler
{
    public class PartitionManager
    {


        /// <summary>
        /// Live partitions, read and changed under m_PartitionMutex by the session, balancer and
        /// timer paths.
        /// </summary>
        List<Partition> m_vPartitions;
        /// <summary>
        /// System.Threading.Mutex is reentrant for its owning thread. CreateSession and StopAll
        /// rely on this: they hold it while calling helpers such as GetPartitionByName that acquire
        /// it again.
        /// </summary>
        private Mutex m_PartitionMutex = new Mutex(false);

        private BatchSessionManager m_BatchSessionManager;
        private ResourceManager m_ResourceManager;

        private LoadBalancer m_Loadbalancer;
        
        private IActivationCodesProvider m_ActivationCodesProvider;

        /// <summary>
        /// Maps each open session id to the partition it was placed in. CreateSession fills it and
        /// CloseSession removes it; an id not present makes GetPartitionBySessionID throw.
        /// </summary>
        Dictionary<int, Partition> m_dSessionPartitionMapping;

        private Thread m_LoadBalancerThread;
        /// <summary>
        /// Set by StopAll and checked by the balancer loop after every wake, so StopAll also
        /// signals the event to end the wait early.
        /// </summary>
        private bool m_bStopLoadBalancing;
        /// <summary>
        /// Manual-reset event that wakes the balancer before its timeout. It stays null until
        /// Start, which is why MaxCpuCores and StopAll check it first.
        /// </summary>
        private ManualResetEvent m_MRELoadBalancer;
        private SchedulerLogger m_Logger;

        public PartitionManager(BatchProcessingManager oBatchProcessingManager, bool bAutoStartBatchProcessingProcesses,
                                TimeSpan LoadBalancerWakeUpTimeSpan)
        {

            m_Logger = SchedulerLogger.GetInstance();

            m_BatchSessionManager = new BatchSessionManager();

            m_ResourceManager = new ResourceManager();

            m_Loadbalancer = new LoadBalancer();
            // The balancer receives this manager and the resource manager so it can read and
            // adjust partitions while computing targets.
            m_Loadbalancer.Initialize(this, m_ResourceManager, oBatchProcessingManager, bAutoStartBatchProcessingProcesses);
            m_LoadBalancerWakeUpTimeSpan = LoadBalancerWakeUpTimeSpan;

            m_vPartitions = new List<Partition>();
            m_dSessionPartitionMapping = new Dictionary<int, Partition>();
        }

        public int MaxCpuCores
        {
            get
            {
                return m_Loadbalancer.MaxCpuResources;
            }
            set
            {
                // The balancer may store a different value than requested, so the old and new
                // stored values are compared. Example: if the stored value is still 16 after a
                // request of 64, the balancer is not woken.
                int oldMax = m_Loadbalancer.MaxCpuResources;
                m_Loadbalancer.MaxCpuResources = value;
                m_Logger.LogPartitionManager(LogLevel.LOG_INFO,
                                             String.Format("MaxCpuCores - client requested: {0}; final value: {1}",
                                                           value, m_Loadbalancer.MaxCpuResources));
                if (oldMax != m_Loadbalancer.MaxCpuResources)
                {
                    if (m_MRELoadBalancer != null)
                    {
                        m_MRELoadBalancer.Set();
                    }
                }
            }
        }

        /// <summary>
        /// Order matters here. The provider is stored before the mixed partition is created,
        /// because AddPartition initializes each partition with it. The event is created before the
        /// thread starts, because the loop waits on it immediately.
        /// </summary>
        public void Start(IActivationCodesProvider ActivationCodesProvider, String ExtractionProcessPath)
        {
            m_ActivationCodesProvider = ActivationCodesProvider;
            m_ResourceManager.Start(m_Loadbalancer, ActivationCodesProvider, ExtractionProcessPath);
            InitTimer();

            // The catch-all partition is flagged mixed, so recycling and closing skip it and
            // GetOrCreatePartition can fall back to it.
            Partition oPartition = GetOrCreatePartition(MIXEDPARTITIONNAME);
            oPartition.IsMixedPartition = true;
            m_MRELoadBalancer = new ManualResetEvent(false);

            m_bStopLoadBalancing = false;
            m_LoadBalancerThread = new Thread(LoadBalancingThread);
            m_LoadBalancerThread.Name = "LoadBalancer";
            m_LoadBalancerThread.Start(this);
        }

        /// <summary>
        /// Resources and the timer are stopped first. Then the stop flag is set and the event
        /// signalled, so the balancer thread leaves its wait and returns. Only then are the
        /// partitions removed under the mutex.
        /// </summary>
        public void StopAll()
        {
            m_Logger.LogPartitionManager(LogLevel.LOG_DEBUG, "StopAll");

            m_ResourceManager.StopAll();

            if (TimerPC != null)
            {
                TimerPC.Dispose();
            }

            m_bStopLoadBalancing = true;
            if (m_MRELoadBalancer != null)
            {
                m_MRELoadBalancer.Set();
            }

            // Stop the partitions...
            m_PartitionMutex.WaitOne();

            // RemovePartition shrinks the list, so removing index 0 until it is empty visits every
            // partition without index bookkeeping.
            while (m_vPartitions.Count > 0)
            {
                RemovePartition(m_vPartitions[0]);
            }

            m_PartitionMutex.ReleaseMutex();

        }

        /// <summary>
        /// RemovePartition takes no lock itself, so this wrapper holds the mutex around it.
        /// </summary>
        public void StopPartition(Partition partition)
        {
            m_Logger.LogPartitionManager(LogLevel.LOG_DEBUG, string.Format("StopPartition: {0}", partition.Id));
            m_PartitionMutex.WaitOne();
            RemovePartition(partition);
            m_PartitionMutex.ReleaseMutex();
        }

        /// <summary>
        /// Thread entry point; the manager instance arrives as the start parameter.
        /// </summary>
        private static void LoadBalancingThread(object parameter)
        {
            PartitionManager pm = parameter as PartitionManager;
            pm.LoadBalancerLoop();
        }

        /// <summary>
        /// Each pass waits up to the configured wake-up span, for example 30 seconds. It wakes
        /// sooner when AssignCPUResources, MaxCpuCores or StopAll signal the event. It then
        /// recomputes the target configuration while holding the partition mutex, so partitions
        /// cannot change mid-calculation. Exceptions are logged and the loop goes on.
        /// </summary>
        private void LoadBalancerLoop()
        {
            TimeSpan oTime = m_LoadBalancerWakeUpTimeSpan;

            while (!m_bStopLoadBalancing)
            {
                // we will sleep until the timer expires or the mre is triggered
                m_MRELoadBalancer.WaitOne(oTime);

                if (m_bStopLoadBalancing)
                {
                    return;
                }

                // The event is manual-reset, so without Reset every later WaitOne would return
                // immediately; it is reset before the pass, so a signal during the pass is kept.
                m_MRELoadBalancer.Reset();
                try 
                {
                    m_PartitionMutex.WaitOne();
                    m_Loadbalancer.CalculateTargetConfiguration();
                }
                catch (Exception oEx) 
                {
                    m_Logger.LogPartitionManager(LogLevel.LOG_ERROR, "LoadBalancerLoop: " + oEx.Message + oEx.StackTrace);
                }
                finally 
                {
                    m_PartitionMutex.ReleaseMutex();
                }
            }
        }

        /// <summary>
        /// Only signals the balancer thread; the CPU assignment itself happens on that thread's
        /// next pass.
        /// </summary>
        private void AssignCPUResources()
        {
            // Trigger the loadbalancer...
            m_MRELoadBalancer.Set();
        }

        /// <summary>
        /// Resolution order: an existing partition with the name, then a new one if the resource
        /// manager allows another CPU consumer, then a recycled empty partition, and finally the
        /// mixed "*" partition. Example: with no capacity left and no empty partition, project "A"
        /// shares "*".
        /// </summary>
        private Partition GetOrCreatePartition(string PartitionName)
        {
            Partition oPartition = GetPartitionByName(PartitionName);
            if (oPartition != null)
            {
                return oPartition;
            }

            if (m_ResourceManager.CanCreateCPUResourceConsumer)
            {
                int iId = GetUniquePartitionId();
                m_Logger.LogPartitionManager(LogLevel.LOG_INFO,
                                             String.Format("GetOrCreatePartition: Create partition, Id={0}, Name={1}",
                                                           iId, PartitionName));
                oPartition = new Partition(iId, PartitionName, m_ResourceManager, m_BatchSessionManager);
                AddPartition(oPartition);
                
                return oPartition;
            }
            else
            {
                // No capacity for another partition: an empty one is reused under the new name,
                // otherwise control falls through to the mixed partition.
                oPartition = RecycleEmptyPartition(PartitionName);
                if (oPartition != null)
                {
                    return oPartition;
                }
            }

            return GetPartitionByName(MIXEDPARTITIONNAME);
        }

        /// <summary>
        /// Takes the first non-mixed partition with no sessions and renames it in place. Example:
        /// partition 3, named "B" and holding zero sessions, becomes "A". Returns null when every
        /// partition has sessions or is mixed.
        /// </summary>
        private Partition RecycleEmptyPartition(string PartitionName)
        {
            Partition oFoundPartition = null;
            foreach (Partition oTestPartition in m_vPartitions)
            {
                if (oTestPartition.GetSessionCount() == 0 && !oTestPartition.IsMixedPartition)
                {
                    m_Logger.LogPartitionManager(LogLevel.LOG_INFO,
                                                 String.Format("RecycleEmptyPartition: {0}, {1} --> {2}", oTestPartition.Id,
                                                               oTestPartition.PartitionName, PartitionName));
                    oTestPartition.PartitionName = PartitionName;
                    oFoundPartition = oTestPartition;
                    break;
                }
            }
            return oFoundPartition;
        }

        /// <summary>
        /// The partition is initialized with the activation code provider before it enters the
        /// list, then the resource manager is told. Counter exceptions are swallowed, so statistics
        /// never abort the add.
        /// </summary>
        private void AddPartition(Partition oPartition)
        {
            m_Logger.LogPartitionManager(LogLevel.LOG_DEBUG, String.Format("AddPartition: {0}", oPartition.Id));
            oPartition.Initialize(m_ActivationCodesProvider);
            m_vPartitions.Add(oPartition);

            m_ResourceManager.OnPartitionAdded(oPartition);

            try
            {
                SchedulerHelperClass.NumberOfPartitions.Increment();
                SchedulerHelperClass.FloatAvgNumberOfConcurrentPartitions.InsertItem(m_vPartitions.Count);
            }
            catch
            {
            }
        }

        /// <summary>
        /// Stops the partition's work before dropping it from the list and notifying the resource
        /// manager. StopAll and StopPartition call it with m_PartitionMutex held.
        /// </summary>
        private void RemovePartition(Partition oPartition)
        {
            m_Logger.LogPartitionManager(LogLevel.LOG_DEBUG, String.Format("RemovePartition: {0}", oPartition.Id));
            oPartition.StopAll();
            m_vPartitions.Remove(oPartition);

            // Handle limited resources like activation code
            m_ResourceManager.OnPartitionRemoved(oPartition);

            try
            {
                SchedulerHelperClass.NumberOfPartitions.Decrement();
                SchedulerHelperClass.FloatAvgNumberOfConcurrentPartitions.InsertItem(m_vPartitions.Count);
            }
            catch
            {
            }
        }

        /// <summary>
        /// For an unknown id, the mutex is released before the exception is thrown. With bKeepMutex
        /// true, the mutex stays held on success and the caller must release it, as CloseSession
        /// does in its finally block.
        /// </summary>
        private Partition GetPartitionBySessionID(int SessionID, bool bKeepMutex)
        {
            Partition oPartition = null;
            m_PartitionMutex.WaitOne();
            if (!m_dSessionPartitionMapping.ContainsKey(SessionID))
            {
                m_PartitionMutex.ReleaseMutex();
                throw new Exception("Invalid session ID passed: " + SessionID);
            }
            oPartition = m_dSessionPartitionMapping[SessionID];
            if (!bKeepMutex)
            {
                m_PartitionMutex.ReleaseMutex();
            }

            return oPartition;
        }

        /// <summary>
        /// Ids count up from 1; the mixed partition created by Start takes the first one issued.
        /// </summary>
        private int GetUniquePartitionId()
        {
            Interlocked.Increment(ref m_Id);
            return m_Id;
        }

        #region ---------------------------- Partition Manager session functions -----------------------

        /// <summary>
        /// All registration happens under the mutex: partition lookup, session id creation, the
        /// partition's own record, the exit-event subscription and the map entry. The mutex is
        /// released in finally even if a step throws.
        /// </summary>
        public int CreateSession(string ProjectName, int ProcessID)
        {
            int iNewSessionID = -1;
            try
            {
                m_PartitionMutex.WaitOne();
                Partition oPartition = GetOrCreatePartition(ProjectName);
                // The BatchSessionManager issues the id, so it must exist before the partition and
                // the map can record the session.
                iNewSessionID = m_BatchSessionManager.CreateSession(ProcessID);
                oPartition.CreateSession(iNewSessionID);

                BatchSessionProxy session = m_BatchSessionManager.GetSessionProxyById(iNewSessionID);
                // This subscription lets a session whose proxy exits be cancelled and closed
                // through OnBatchSessionProxyExited.
                session.BatchSessionProxyExited += OnBatchSessionProxyExited;

                m_dSessionPartitionMapping[iNewSessionID] = oPartition;
                m_Logger.LogPartitionManager(LogLevel.LOG_INFO,
                                             String.Format("CreateSession: {0}, ProjectName={1}, ProcessID={2}",
                                                           iNewSessionID, ProjectName, ProcessID));
            }
            catch (Exception oEx)
            {
                throw;
            }
            finally
            {
                m_PartitionMutex.ReleaseMutex();
            }

            // Set after the lock is released, to tell the balancer there is work.
            m_Loadbalancer.HasPendingBatches = true;

            return iNewSessionID;
        }

        /// <summary>
        /// When this session is the only one in its partition, the balancer is woken so the newly
        /// active partition gets CPU on the next pass.
        /// </summary>
        public void SetBatchInfo(BatchStructureInfo batchStructInfo, int SessionID)
        {
            Partition oPartition = GetPartitionBySessionID(SessionID, false);

            oPartition.SetBatchInfo(batchStructInfo, SessionID);

            // Check if it is the first session...
            if (oPartition.GetSessionCount() == 1)
            {
                // If so assign CPU resources...
                AssignCPUResources();
            }
        }

        /// <summary>
        /// Builds a snapshot under the mutex: each partition's name and its target extraction
        /// process count.
        /// </summary>
        public PartitionInfo[] GetPartitionInfos()
        {
            m_PartitionMutex.WaitOne();
            List<PartitionInfo> lResult = new List<PartitionInfo>();
            foreach (Partition oPartition in m_vPartitions)
            {
                PartitionInfo pi = new PartitionInfo();
                pi.Name = oPartition.PartitionName;
                pi.ExtractionProcessCount = oPartition.GetTargetConfiguration().ExtractionProcessCount;
                lResult.Add(pi);
            }
            m_PartitionMutex.ReleaseMutex();
            return lResult.ToArray();
        }

        /// <summary>
        /// Delegates to the partition; the session stays in the map until CloseSession.
        /// </summary>
        public void CancelSession(int SessionID)
        {
            m_Logger.LogPartitionManager(LogLevel.LOG_DEBUG, String.Format("CancelSession: {0}", SessionID));

            Partition oPartition = GetPartitionBySessionID(SessionID, false);
            oPartition.CancelSession(SessionID);
        }

        /// <summary>
        /// The mutex is kept from the lookup through the whole close, so the map and session
        /// manager change together.
        /// </summary>
        public void CloseSession(int SessionID)
        {
            m_Logger.LogPartitionManager(LogLevel.LOG_DEBUG, String.Format("CloseSession: {0}", SessionID));

            Partition oPartition = GetPartitionBySessionID(SessionID, true);
            try
            {
                // Remove exit event handler...
                BatchSessionProxy session = m_BatchSessionManager.GetSessionProxyById(SessionID);
                // Unsubscribing first keeps a later proxy exit from running cancel and close again
                // for a session already closed.
                session.BatchSessionProxyExited -= OnBatchSessionProxyExited;

                oPartition.CloseSession(SessionID);
                m_BatchSessionManager.CloseSession(SessionID);

                m_dSessionPartitionMapping.Remove(SessionID);
            }
            catch (Exception oEx)
            {
                throw;
            }
            finally
            {
                // Recomputed even when closing fails, so the balancer sees pending work only while
                // sessions remain.
                m_Loadbalancer.HasPendingBatches = m_BatchSessionManager.HasSesssions;

                m_PartitionMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Records the chosen partition's name in the task metrics when present, then hands the
        /// task to that partition.
        /// </summary>
        public void ProcessTask(SchedulerTask oSchedulerTask, int SessionID, bool bEmptyActivationCodes, bool bHighPriority)
        {
            Partition oPartition = GetPartitionBySessionID(SessionID, false);

            if (oSchedulerTask.Metrics != null)
            {
                oSchedulerTask.Metrics.SetUsedPartition(oPartition.PartitionName);
            }
                
             
            oPartition.ProcessTask(oSchedulerTask, SessionID, bEmptyActivationCodes, bHighPriority);
        }

        /// <summary>
        /// Returns null for an unknown session id or when the session manager yields no task.
        /// Otherwise the internal task is wrapped in a new public SchedulerTask.
        /// </summary>
        public SchedulerTask WaitForTaskCompletion(int SessionID)
        {
            SchedulerTask oTask = null;
            InternalSchedulerTask oInternalSchedulerTask = null;
            if (m_BatchSessionManager.IsValidSessionID(SessionID))
            {
                oInternalSchedulerTask = m_BatchSessionManager.WaitForTaskCompleted(SessionID);
                if (oInternalSchedulerTask != null)
                {
                    oTask = new SchedulerTask(oInternalSchedulerTask);
                }
            }
            return oTask;
        }

        #endregion

        #region --------------------------- Scheduler API functions ---------------------------

        public int PartitionCount
        {
            get
            {
                return m_vPartitions.Count;
            }
        }

        public bool PartitionExists(String PartitionName)
        {
            return GetPartitionByName(PartitionName) != null;
        }

        /// <summary>
        /// One entry per partition carrying its session count, name and current target CPU count.
        /// The additional flag is true when the target extraction process count is above zero.
        /// </summary>
        public List<CPUResourceConfiguration> GetPartitionResourceConfiguration(TimeSpan SessionPendingPeriod)
        {
            List<CPUResourceConfiguration> CPURessourceConfigurations = new List<CPUResourceConfiguration>();
            foreach (Partition oPartition in m_vPartitions)
            {
                bool additionalPT = false;
                if (oPartition.GetTargetConfiguration().ExtractionProcessCount > 0)
                {
                    additionalPT = true;
                }
                CPUResourceConfiguration rConf = new CPUResourceConfiguration(oPartition.GetSessionCount(), oPartition.PartitionName, additionalPT);
                // A partition counts as pending when its last use is more recent than the period.
                // Example: last used 5 s ago with a 30 s period gives PendingSessionCount 1.
                if(oPartition.GetLastUsed() < SessionPendingPeriod)
                {
                    rConf.PendingSessionCount = 1;
                }
                
                rConf.CurrentCPUCount = oPartition.GetTargetConfiguration().TargetCPUCount;
                CPURessourceConfigurations.Add(rConf);
            }
            return CPURessourceConfigurations;
        }

        /// <summary>
        /// Sums every recognition process counter over all partitions' targets. Example: counters
        /// {2, 1} and {3} give 6.
        /// </summary>
        public int GetPartitionsRecognitionCount()
        {
            int iCount = 0;
            CPUResourceConfiguration rConf = null;
            m_PartitionMutex.WaitOne();
            foreach (Partition oPartition in m_vPartitions)
            {
                rConf = oPartition.GetTargetConfiguration();
                foreach (int i in rConf.RecognitionProcessCounters)
                {
                    iCount += i;
                }
            }
            m_PartitionMutex.ReleaseMutex();
            return iCount;
        }
        
        #endregion

        /// <summary>
        /// Matches by exact name. Because the mutex is reentrant, callers that already hold it can
        /// use this.
        /// </summary>
        public Partition GetPartitionByName(string PartitionName)
        {
            Partition oPartition = null;
            m_PartitionMutex.WaitOne();
            oPartition = m_vPartitions.Find(item => item.PartitionName == PartitionName);
            m_PartitionMutex.ReleaseMutex();
            return oPartition;
        }

        /// <summary>
        /// The mixed partition is never removed here.
        /// </summary>
        internal void ClosePartition(string PartitionName)
        {
            Partition partition = GetPartitionByName(PartitionName);
            if (!partition.IsMixedPartition)
            {
                RemovePartition(partition);
            }
        }

        /// <summary>
        /// Removes only a non-mixed partition whose ExtractionProcessCount is 0; otherwise the
        /// partition is left alone.
        /// </summary>
        internal void TryClosePartition(string PartitionName)
        {
            Partition partition = GetPartitionByName(PartitionName);
            if (!partition.IsMixedPartition && partition.ExtractionProcessCount == 0)
            {
                RemovePartition(partition);
            }
        }

        /// <summary>
        /// Negative ids are ignored. Otherwise the session is cancelled, its completed tasks are
        /// drained, and then it is closed, which also unsubscribes this handler.
        /// </summary>
        public void OnBatchSessionProxyExited(object sender, int id)
        {
            if (id >= 0)
            {
                CancelSession(id);

                //remove the remaining tasks from the task queue
                SchedulerTask rem = WaitForTaskCompletion(id);
                // Keeps taking completed tasks until WaitForTaskCompletion returns null.
                while (rem != null)
                {
                    rem = WaitForTaskCompletion(id);
                }

                CloseSession(id);
            }
        }

        #region -------------------------------- Timer, Scheduler Performance ----------------------------

        /// <summary>
        /// Static, so one timer is shared by all managers; InitTimer disposes any previous one.
        /// </summary>
        private static Timer TimerPC;

        private int m_Id;

        /// <summary>
        /// Tick period of the performance timer in milliseconds.
        /// </summary>
        private int m_ElapsedTime = 1000; //ms
        private DateTime startTime = DateTime.Now;
        private TimeSpan m_LoadBalancerWakeUpTimeSpan;

        private void InitTimer()
        {
            if (TimerPC != null)
            {
                TimerPC.Dispose();
            }
            TimerPC = new Timer(m_ElapsedTime);
            // Hook up the Elapsed event for the timer. 
            TimerPC.Elapsed += OnTimedEvent;
            TimerPC.Enabled = true;
        }

        /// <summary>
        /// Collects per-partition statistics under the mutex, then updates the floating averages
        /// and performance counters outside it. Failures in either stage are swallowed, so a tick
        /// never throws.
        /// </summary>
        private void OnTimedEvent(System.Object source, ElapsedEventArgs e)
        {
            // The timer is disabled while the handler runs and re-enabled at the end, so a slow
            // tick cannot overlap the next.
            TimerPC.Enabled = false;

            Int32 sessionNumber = 0;
            Int32 timespan = 0;
            Double average = 0;
            
            m_PartitionMutex.WaitOne();
            try
            {
                foreach(Partition partition in m_vPartitions)
                {
                    sessionNumber += partition.GetSessionCount();
                    // Each partition's Timespan is summed and then reset, so every tick reports
                    // only the time gathered since the previous tick.
                    timespan += System.Convert.ToInt32(partition.Timespan);
                    partition.ResetTimespan();
                }
            }
            catch
            {}
            m_PartitionMutex.ReleaseMutex();

            //adjustment PerformanceCounter...

            //different interval time!
            //Average Number of Concurrent Sessions
            //Average Number of Batches Processed
            try
            {
                SchedulerHelperClass.FloatAvgNumberOfConcurrentSessions.InsertItem(sessionNumber);
                average = SchedulerHelperClass.FloatAvgNumberOfConcurrentSessions.GetFloatingAverageCounter();
                // Averages are rounded to whole numbers for the counters. Math.Round rounds halves
                // to even by default, so 2.5 becomes 2 and 3.5 becomes 4.
                SchedulerHelperClass.AvgNumberOfConcurrentSessions.RawValue = (long)System.Convert.ToInt32(System.Math.Round(average));
                //nur batches pro Stunde berechnen
                average = SchedulerHelperClass.FloatAvgNumberOfBatches.GetFloatingAverageCounterPerHour();
                SchedulerHelperClass.AvgNumberOfBatchesProcessed.RawValue = (long)System.Convert.ToInt32(System.Math.Round(average));
                average = SchedulerHelperClass.FloatAvgNumberOfConcurrentPartitions.GetFloatingAverageCounter();
                SchedulerHelperClass.AvgNumberOfConcurrentPartitions.RawValue = (long)System.Convert.ToInt32(System.Math.Round(average));
                //current uptime in h since the server start
                SchedulerHelperClass.ServerRuntime.RawValue = (long)(int)((DateTime.Now - SchedulerImpl.ServerStartTime).TotalHours);
                m_ResourceManager.UpdatePerformanceCounter();
            }
            catch
            { }

            TimerPC.Enabled = true;

        }

        #endregion


        /// <summary>
        /// Name of the catch-all partition; a project with this exact name would share it.
        /// </summary>
        private static String MIXEDPARTITIONNAME = "*";

    }
}
