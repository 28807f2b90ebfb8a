/*
 * Keeps a pool of ExtractionProcessProxy objects keyed by integer id, with each id moving between
 * an available list and a used list as callers fetch and release processes. A thread-pool worker
 * (ControlPool) starts or stops processes to move the pool size toward
 * TargetExtractionProcessCount. It is queued by Start, by every fetch and release, and again after
 * each pass that changes the pool. Partitions subscribe to CPUResourceAvailable, which is raised
 * when idle processes remain. m_ResourceMutex guards the pool, the lists and the run flag, and
 * m_ConsumerMutex guards the partition list. Start must run before CanCreateCPUResourceConsumer,
 * because that path reads the load balancer set there.
 */
namespace Galtarix.Server.Scheduler
{
    using System;
    using System.Collections.Generic;
    using System.ServiceModel;
    using System.Threading;
    using Galtarix.Server.Scheduler.Interface;

    public enum eExtractionProcessState
    {
        WaitingForTask,
        ProcessingTask,
        ProcessInitialization,
        InternalManagement
    }

    public class ResourceManager
    {
        /// <summary>
        /// Raised from ControlPool when at least one id is in the available list; each partition
        /// passed to OnPartitionAdded subscribes to it.
        /// </summary>
        public event EventHandler CPUResourceAvailable;

        /// <summary>
        /// Setting this does not change the pool at once; the new target is applied the next time
        /// ControlPool runs, which is after Start, a fetch or a release.
        /// </summary>
        public int TargetExtractionProcessCount
        {
            get
            {
                return m_TargetExtractionProcessCount;
            }
            set
            {
                m_TargetExtractionProcessCount = value;
            }
        }

        /// <summary>
        /// Replaced at Start by the registry value; IsSpaceForNewConsumer turns zero, negative or
        /// oversized values into the load balancer's usable CPU count.
        /// </summary>
        private int m_MaxPartitions = 1;
        private Dictionary<int, ExtractionProcessProxy> m_ResourcePool =
            new Dictionary<int, ExtractionProcessProxy>();
        private List<Partition> m_Partitions = new List<Partition>();
        /// <summary>
        /// Idle ids in the order they became free; fetching and shrinking both take from the front,
        /// so the longest-idle process is handed out or stopped first.
        /// </summary>
        private List<int> m_AvailableList = new List<int>();
        private List<int> m_UsedList = new List<int>();
        private Mutex m_ResourceMutex = new Mutex(false);
        private Mutex m_ConsumerMutex = new Mutex(false);
        private LoadBalancer m_LoadBalancer;
        private IActivationCodesProvider m_ActivationCodesProvider;
        private string m_ExtractionProcessPath;
        /// <summary>
        /// Set in Start and cleared in StopAll; while false, fetches return nothing, releases stop
        /// the process, and ControlPool neither grows nor shrinks the pool.
        /// </summary>
        private bool m_bRun;
        private int m_TargetExtractionProcessCount = 1;
        DateTime m_LastPerformanceCounterReporting;
        private SchedulerLogger m_Logger;

        public ResourceManager()
        {
            m_Logger = SchedulerLogger.GetInstance();
            m_Logger.LogExtractionManager(LogLevel.Verbose, "Create ResourceManager");
            m_LastPerformanceCounterReporting = DateTime.Now;
        }

        public void Start(LoadBalancer LoadBalancer,
            IActivationCodesProvider ActivationCodesProvider, string ExtractionProcessPath)
        {
            m_LoadBalancer = LoadBalancer;
            m_ActivationCodesProvider = ActivationCodesProvider;
            m_ExtractionProcessPath = ExtractionProcessPath;
            m_MaxPartitions = SchedulerHelperClass.RegistryKeyMaxPartitions;
            m_Logger.LogScheduler(LogLevel.Info,
                string.Format("Start resource manager with MaxPartitions={0}", m_MaxPartitions));
            m_bRun = true;
            Provide();
        }

        /// <summary>
        /// Only idle processes are stopped here; fetched ones stay in the pool until
        /// ReleaseCPUResource stops them, because m_bRun is then false. The loop ends because each
        /// pass removes the front id.
        /// </summary>
        public void StopAll()
        {
            m_ResourceMutex.WaitOne();
            m_bRun = false;
            while (m_AvailableList.Count > 0)
            {
                StopAndRemoveResource(m_ResourcePool[m_AvailableList[0]]);
            }
            m_ResourceMutex.ReleaseMutex();
        }

        public bool CanCreateCPUResourceConsumer
        {
            get
            {
                return IsSpaceForNewConsumer();
            }
        }

        /// <summary>
        /// Returns up to CountNeeded proxies; e.g. asking for 3 with 2 idle returns 2, and zero, a
        /// stopped manager or no idle processes return an empty array. Fetching leaves the pool
        /// size unchanged, so the queued check mainly re-raises the event while idle ones remain.
        /// </summary>
        public ExtractionProcessProxy[] FetchCPUResources(int CountNeeded)
        {
            List<ExtractionProcessProxy> listProxies = new List<ExtractionProcessProxy>();

            m_ResourceMutex.WaitOne();
            if (m_bRun)
            {
                while ((listProxies.Count < CountNeeded) && (m_AvailableList.Count > 0))
                {
                    ExtractionProcessProxy proxy = m_ResourcePool[m_AvailableList[0]];
                    m_AvailableList.Remove(proxy.Id);
                    m_UsedList.Add(proxy.Id);
                    listProxies.Add(proxy);
                }
            }
            m_ResourceMutex.ReleaseMutex();
            Provide();
            return listProxies.ToArray();
        }

        /// <summary>
        /// The id goes back to the available list before any stop, because StopAndRemoveResource
        /// removes it only from that list; with bDispose false while running, the process is
        /// reused.
        /// </summary>
        public void ReleaseCPUResource(ExtractionProcessProxy CPUResource, bool bDispose)
        {
            m_ResourceMutex.WaitOne();

            m_UsedList.Remove(CPUResource.Id);
            m_AvailableList.Add(CPUResource.Id);

            if (bDispose || !m_bRun)
            {
                StopAndRemoveResource(CPUResource);
            }
            m_ResourceMutex.ReleaseMutex();
            Provide();
        }

        /// <summary>
        /// Example: MaxPartitions 0 or 8 with 4 usable CPUs gives a limit of 4, MaxPartitions 2
        /// gives 2, and with 2 partitions registered the result is then false.
        /// </summary>
        private bool IsSpaceForNewConsumer()
        {
            bool bSpace = true;

            m_ConsumerMutex.WaitOne();
            int maxPartitions = m_MaxPartitions;
            if ((maxPartitions <= 0) || (maxPartitions > m_LoadBalancer.UsableCPUResources))
                maxPartitions = m_LoadBalancer.UsableCPUResources;

            // new partition can only be constructed if 
            // at least one free CPU (EP) is available for this partition
            if (m_Partitions.Count >= maxPartitions)
                bSpace = false;

            m_ConsumerMutex.ReleaseMutex();
            return bSpace;
        }

        /// <summary>
        /// Queues ControlPool so callers do not wait for processes to start or stop; if queuing
        /// throws, the message is only logged and the pool waits for the next call.
        /// </summary>
        private void Provide()
        {
            try
            {
                ThreadPool.QueueUserWorkItem(new WaitCallback(ProvideMethod), this);
            }
            catch (Exception e)
            {
                m_Logger.LogResourceManager(LogLevel.Debug, e.Message);
                return;
            }
        }

        private static void ProvideMethod(object state)
        {
            ResourceManager manager = state as ResourceManager;
            manager.ControlPool();
        }

        /// <summary>
        /// count is target minus pool size. With target 4 and pool 1, 3 processes start. With
        /// target 1, pool 4 and 2 idle, the wanted 3 stops are cut to 2, since busy processes are
        /// never stopped here.
        /// </summary>
        private void ControlPool()
        {
            m_ResourceMutex.WaitOne();
            int count = 0;
            if (m_bRun)
            {
                // determine if we have enough extraction processes running
                count = m_TargetExtractionProcessCount - m_ResourcePool.Count;
                
                // either we have more or less than desired
                if (count != 0)
                {
                    if (count > 0)
                    {// we need to start new extraction processes
                        m_Logger.LogResourceManager(LogLevel.Info,
                            string.Format("Start {0} new extraction processes.", count));
                        for (int n = 0; n < count; n++)
                        {
                            // Format places the id at {1} and a new GUID at {0}, so each proxy
                            // gets its own pipe address.
                            int id = GetUniqueResourceID();
                            string sName = string.Format(
                                "net.pipe://localhost/EPP{1}-{0}",
                                Guid.NewGuid().ToString(), id);
                            AddAndStartResource(new ExtractionProcessProxy(id, this, sName, m_ActivationCodesProvider, m_ExtractionProcessPath));
                        }
                    }
                    else if (count < 0)
                    {// we need to stop some extraction processes
                        // count contains the number of EPs to stop
                        count = -count;
                        // check if we must reduce the count value
                        count = Math.Min(count, m_AvailableList.Count);
                        m_Logger.LogResourceManager(LogLevel.Info,
                            string.Format("Stop {0} extraction processes.", count.ToString()));

                        for (int n = 0; n < count; n++)
                        {
                            // get proxy from the front of the available list
                            StopAndRemoveResource(m_ResourcePool[m_AvailableList[0]]);
                        }
                    }
                }
            }
            m_ResourceMutex.ReleaseMutex();

            // if there is at least one free resource, notify that there might be work to do
            if (m_AvailableList.Count > 0)
            {
                // Handlers run on this thread-pool thread, after the resource mutex is released,
                // so they can call FetchCPUResources without blocking on it.
                NotifyCPUResourceAvailable();
            }

            // if there were changes then we need to call this method again
            // sleep a short time to let the modified EP to Start/Stop and read/write from
            // the performance counter.
            if (m_bRun && count != 0)
            {
                // The chain ends on a pass that changes nothing; e.g. after stopping 2 of 4 with
                // target 1, the next pass finds no idle process, so count is 0.
                Thread.Sleep(500);
                Provide();
            }
        }

        private int m_Id = 0;
        /// <summary>
        /// The first id is 1; the counter only grows, so ids are not repeated.
        /// </summary>
        private int GetUniqueResourceID()
        {
            Interlocked.Increment(ref m_Id);
            return m_Id;
        }

        private void AddAndStartResource(ExtractionProcessProxy Resource)
        {
            // register new resource in resource pool
            m_ResourcePool[Resource.Id] = Resource;
            // mark resource as available
            m_AvailableList.Add(Resource.Id);
        }

        /// <summary>
        /// Removes the id only from the available list and the pool, so callers pass an idle
        /// process or one that ReleaseCPUResource has just moved back.
        /// </summary>
        private void StopAndRemoveResource(ExtractionProcessProxy Resource)
        {
            Resource.Stop(false);
            // remove the resources from the lists
            m_AvailableList.Remove(Resource.Id);
            m_ResourcePool.Remove(Resource.Id);
        }

        /// <summary>
        /// Partitions registered here are what IsSpaceForNewConsumer counts against the limit.
        /// </summary>
        internal void OnPartitionAdded(Partition oNewPartition)
        {
            // register the new partition for CPUResourceAvailable event
            m_ConsumerMutex.WaitOne();
            CPUResourceAvailable += new EventHandler(oNewPartition.OnCPUResourceAvailable);
            m_Partitions.Add(oNewPartition);
            m_ConsumerMutex.ReleaseMutex();
        }

        internal void OnPartitionRemoved(Partition oRemovedPartition)
        {
            // unregister the partition from CPUResourceAvailable event
            m_ConsumerMutex.WaitOne();
            // A new delegate built from the same target and method compares equal to the
            // subscribed one, so this removes the earlier subscription.
            CPUResourceAvailable -= new EventHandler(oRemovedPartition.OnCPUResourceAvailable);
            m_Partitions.Remove(oRemovedPartition);
            m_ConsumerMutex.ReleaseMutex();
        }

        private void NotifyCPUResourceAvailable()
        {
            OnCPUResourceAvailable(EventArgs.Empty);
        }

        /// <summary>
        /// Iterates a copy of the invocation list, so a handler that throws is unsubscribed without
        /// disturbing the others in this round; its partition still stays in m_Partitions.
        /// </summary>
        private void OnCPUResourceAvailable(EventArgs e)
        {
            if (CPUResourceAvailable != null)
            {
                foreach (EventHandler handler in CPUResourceAvailable.GetInvocationList())
                {
                    try { handler(this, e); }
                    catch (Exception) { CPUResourceAvailable -= handler; } // removes faulty event handler 
                }
            }
        }

        /// <summary>
        /// Each ResetTimerAndValues call clears the proxy's counters, so every report covers only
        /// the time since the previous call.
        /// </summary>
        public void UpdatePerformanceCounter()
        {
            int totalPages = 0;
            int serverADocuments = 0;
            int serverBDocuments = 0;
            double totalUtilization = 0;
            int totalEngines = 0;
            int activeEngines = 0;
            int pages = 0;
            int serverAServerB = 0;
            int serverB = 0;
            int engines = 0;
            double utilization = 0.0;
            bool active = false;

            // read values of and reset each extraction process
            m_ResourceMutex.WaitOne();
            try
            {
                foreach (KeyValuePair<int, ExtractionProcessProxy> resourcePool in m_ResourcePool)
                {
                    resourcePool.Value.ResetTimerAndValues(out serverAServerB, out serverB, out pages, out utilization, out engines, out active);
                    // A process reporting 0 engines is weighted as 1, so its utilization still
                    // counts in the average.
                    if (engines == 0) engines = 1;
                    serverADocuments += serverAServerB;
                    serverBDocuments += serverB;
                    totalPages += pages;
                    // Utilization is weighted by engine count: 0.5 on 2 engines plus 1.0 on 1
                    // engine gives (1.0 + 1.0) / 3, about 0.667.
                    totalUtilization += utilization * engines;
                    totalEngines += engines;
                    if (active) activeEngines++;
                }
                if (totalEngines > 0)
                    totalUtilization /= totalEngines;
                m_LastPerformanceCounterReporting = DateTime.Now;
            }
            catch { }
            m_ResourceMutex.ReleaseMutex();

            // save (average) values int the performance counter
            try
            {
                // Totals are added to cumulative counters, then fed into floating averages that
                // are rounded to whole numbers per hour.
                SchedulerHelperClass.NumberOfPagesProcessed.IncrementBy(totalPages);

                SchedulerHelperClass.NumberOfDocumentsProcessed.IncrementBy(serverADocuments + serverBDocuments);
                SchedulerHelperClass.NumberOfDocumentsProcessedServer1.IncrementBy(serverADocuments);
                SchedulerHelperClass.NumberOfDocumentsProcessedServer2.IncrementBy(serverBDocuments);

                SchedulerHelperClass.FloatAvgNumberOfPages.InsertItem(totalPages);
                SchedulerHelperClass.FloatAvgNumberOfDocuments.InsertItem(serverADocuments + serverBDocuments);
                SchedulerHelperClass.FloatAvgNumberOfDocumentsServer1.InsertItem(serverADocuments);
                SchedulerHelperClass.FloatAvgNumberOfDocumentsServer2.InsertItem(serverBDocuments);

                double dValue;
                dValue = SchedulerHelperClass.FloatAvgNumberOfPages.GetFloatingAverageCounterPerHour();
                // Math.Round rounds halves to even by default, so 2.5 becomes 2 and 3.5 becomes 4.
                SchedulerHelperClass.AvgNumberOfPagesProcessed.RawValue = Convert.ToInt32(Math.Round(dValue));
                dValue = SchedulerHelperClass.FloatAvgNumberOfDocuments.GetFloatingAverageCounterPerHour();
                SchedulerHelperClass.AvgNumberOfDocumentsProcessed.RawValue = Convert.ToInt32(Math.Round(dValue));
                dValue = SchedulerHelperClass.FloatAvgNumberOfDocumentsServer1.GetFloatingAverageCounterPerHour();
                SchedulerHelperClass.AvgNumberOfDocumentsProcessedServer1.RawValue = Convert.ToInt32(Math.Round(dValue));
                dValue = SchedulerHelperClass.FloatAvgNumberOfDocumentsServer2.GetFloatingAverageCounterPerHour();
                SchedulerHelperClass.AvgNumberOfDocumentsProcessedServer2.RawValue = Convert.ToInt32(Math.Round(dValue));

                // Casting to int truncates, so 0.667 gives 66.7 and then 66 percent.
                SchedulerHelperClass.UtilizationOfExtractionProcessInPercent.RawValue = (long)(int)(totalUtilization * 100.0);
                SchedulerHelperClass.NumberOfActiveExtractionProcesses.RawValue = activeEngines;
            }
            catch { }
        }
    }
}
