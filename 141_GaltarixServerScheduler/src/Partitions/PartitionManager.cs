/*
 * Maps projects and sessions to partitions and runs the load balancer on its own thread.
 * CreateSession finds or creates a partition by project name under _partitionMutex. When the
 * resource manager allows no more CPU consumers, it recycles an empty partition or falls back to
 * the shared mixed partition "*". Each session id is recorded in _sessionPartitionMapping, which
 * later session calls use to route work to the right partition. Start creates the mixed partition,
 * the wake-up event and the load-balancer thread; that thread recalculates target configurations
 * under the same mutex whenever it is woken or its period elapses. A one-second timer feeds
 * averaged session, batch and partition counts into performance counters.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Threading;
using System.Timers;

using Galtarix.Server.Scheduler.BatchProcessing;
using Galtarix.Server.Scheduler.Interface;
using Galtarix.Server.Scheduler.LoadBalancer;
using Galtarix.Server.Scheduler.ResourceHandling;

using Timer = System.Timers.Timer;

namespace Galtarix.Server.Scheduler.Partitions
{
    public class PartitionManager
    {
        private readonly List<Partition> _partitions;
        /// <summary>
        /// Guards _partitions and _sessionPartitionMapping, and is held by the load-balancer thread
        /// for each calculation pass. Mutex is reentrant for its owning thread, so CreateSession
        /// can call GetOrCreatePartition, which locks again.
        /// </summary>
        private readonly Mutex _partitionMutex = new Mutex(false);
        private readonly BatchSessionManager _batchSessionManager;
        private readonly ResourceManager _resourceManager;
        private readonly LoadBalancer.LoadBalancer _loadbalancer;
        /// <summary>
        /// Several sessions can map to the same partition. Entries are added in CreateSession and
        /// removed in CloseSession.
        /// </summary>
        private readonly Dictionary<int, Partition> _sessionPartitionMapping;
        private Thread _loadBalancerThread;
        /// <summary>
        /// Set by StopAll and checked by the loop both before and after each wait.
        /// </summary>
        private bool _stopLoadBalancing;
        /// <summary>
        /// Manual reset, so a Set stays visible until the loop resets it at the start of a pass.
        /// </summary>
        private ManualResetEvent _mreLoadBalancer;
        private readonly SchedulerLogger _logger;
        /// <summary>
        /// Last partition id handed out; it is incremented before use, so the first id is 1.
        /// </summary>
        private int _id;
        private const string MIXED_PARTITION_NAME = "*";
        private const int ELAPSED_TIME = 1000; // msec
        /// <summary>
        /// Longest wait between load-balancer passes when nothing sets the event.
        /// </summary>
        private readonly TimeSpan _loadBalancerWakeUpTimeSpan;
        /// <summary>
        /// Static, so all instances share one timer, and InitTimer stops and replaces whichever
        /// timer is current.
        /// </summary>
        private static Timer _timerPc;


        public PartitionManager(BatchProcessingManager batchProcessingManager, 
                                bool autoStartBatchProcessingProcesses, TimeSpan loadBalancerWakeUpTimeSpan)
        {
            _logger = SchedulerLogger.GetInstance();
            _batchSessionManager = new BatchSessionManager();
            _resourceManager = new ResourceManager();
            _loadbalancer = new LoadBalancer.LoadBalancer();
            _loadbalancer.Initialize(this, _resourceManager, batchProcessingManager, autoStartBatchProcessingProcesses);
            _loadBalancerWakeUpTimeSpan = loadBalancerWakeUpTimeSpan;
            _partitions = new List<Partition>();
            _sessionPartitionMapping = new Dictionary<int, Partition>();
        }

        public int MaxCpuCores
        {
            set
            {
                // The load balancer may keep a different value than the one requested, which is
                // why the log shows both. The wake-up test therefore compares stored values:
                // requesting 16 when 8 is kept and 8 was already stored triggers no pass. Before
                // Start the event is null and the value is only stored.
                int oldMaxCpuResource = _loadbalancer.MaxCpuResources;

                _loadbalancer.MaxCpuResources = value;
                _logger.LogPartitionManager(LogLevel.Info, string.Format("MaxCpuCores - client requested: {0}; final value: {1}", value, _loadbalancer.MaxCpuResources));

                if (oldMaxCpuResource != _loadbalancer.MaxCpuResources && _mreLoadBalancer != null)
                {
                    // Wake up load balancer to process updated configuration
                    _mreLoadBalancer.Set();
                }
            }
            get
            {
                return _loadbalancer.MaxCpuResources;
            }
        }

        public void Start()
        {
            _resourceManager.Start(_loadbalancer);
            InitTimer();
            // The mixed partition is the last fallback in GetOrCreatePartition. IsMixedPartition
            // makes RecycleEmptyPartition and TryClosePartition skip it.
            Partition mixedPartition = GetOrCreatePartition(MIXED_PARTITION_NAME);
            mixedPartition.IsMixedPartition = true;

            // Created before the thread starts, because the loop waits on it immediately.
            _mreLoadBalancer = new ManualResetEvent(false);
            _stopLoadBalancing = false;

            _loadBalancerThread = new Thread(LoadBalancingThread) { Name = "LoadBalancer" };
            _loadBalancerThread.Start(this);            
        }

        public void StopAll()
        {
            _logger.LogPartitionManager(LogLevel.Debug, "StopAll");

            _resourceManager.StopAll();
            StopTimer();

            // The loop checks the flag right after its wait returns and exits without taking the
            // mutex. A pass already running completes first, since the removal below waits for the
            // same mutex.
            _stopLoadBalancing = true;
            if (_mreLoadBalancer != null)
                _mreLoadBalancer.Set();
           
            _partitionMutex.WaitOne();
            // Always removes index 0 because RemovePartition shrinks the list. Each partition's
            // StopAll blocks until its proxies have left.
            while (_partitions.Count > 0)
            {
                RemovePartition(_partitions[0]);
            }
            _partitionMutex.ReleaseMutex();
        }

        private static void LoadBalancingThread(object parameter)
        {
            PartitionManager partition = parameter as PartitionManager;
            partition.LoadBalancerLoop();
        }

        private void LoadBalancerLoop()
        {
            TimeSpan oWaitTimeSpan = _loadBalancerWakeUpTimeSpan;

            while (_stopLoadBalancing == false)
            {
                // The return value is ignored: a timeout and a signal both lead to a pass.
                _mreLoadBalancer.WaitOne(oWaitTimeSpan);

                if (_stopLoadBalancing)
                    return;

                // Reset before the calculation, so a Set that arrives during the calculation
                // triggers another pass right away.
                _mreLoadBalancer.Reset();

                try
                {
                    _partitionMutex.WaitOne();
                    // An exception from a pass is logged, the mutex is released in finally, and
                    // the loop continues with the next wait.
                    _loadbalancer.CalculateTargetConfiguration();
                }
                catch (Exception e)
                {
                    _logger.LogPartitionManager(LogLevel.Error, "LoadBalancerLoop: " + e.Message + e.StackTrace);
                }
                finally
                {
                    _partitionMutex.ReleaseMutex();
                }
            }
        }
   
        private void AssignCpuResources()
        {
            // Wakes the load-balancer thread for an immediate pass instead of calculating on the
            // caller's thread.
            _mreLoadBalancer.Set();
        }

        private Partition GetOrCreatePartition(string partitionName)
        {
            Partition partition = GetPartitionByName(partitionName);

            if (partition != null)
                return partition;

            // Order of choice: an existing partition with that name, then a new partition if the
            // resource manager allows another CPU consumer, then a recycled empty partition, then
            // the mixed partition.
            if (_resourceManager.CanCreateCPUResourceConsumer)
            {
                // create own partition
                int id = GetUniquePartitionId();
                _logger.LogPartitionManager(LogLevel.Info, string.Format("GetOrCreatePartition: Create partition, Id={0}, Name={1}", id, partitionName));
                Partition newPartition = new Partition(id, partitionName, _resourceManager, _batchSessionManager);
                AddPartition(newPartition);
                return newPartition;
            }

            // reuse empty partition to prevent exceeding the CPU license limit
            partition = RecycleEmptyPartition(partitionName);
            if (partition != null)
                return partition;

            // no empty partition available - use mixed mode for this project
            return GetPartitionByName(MIXED_PARTITION_NAME);
        }

        private Partition RecycleEmptyPartition(string partitionName)
        {
            // Any partition with no session left can be reused (except partitions with multiple projects)
            foreach (Partition partition in _partitions)
            {
                // Takes the first qualifying partition in list order.
                if (partition.GetSessionCount() == 0 && !partition.IsMixedPartition)
                {
                    _logger.LogPartitionManager(LogLevel.Info, string.Format("RecycleEmptyPartition: {0}, {1} --> {2}", partition.Id, partition.PartitionName, partitionName));
                    partition.PartitionName = partitionName;
                    return partition;
                }
            }
            return null;
        }

        private void AddPartition(Partition partition)
        {
            _logger.LogPartitionManager(LogLevel.Debug, string.Format("AddPartition: {0}", partition.Id));
            _partitions.Add(partition);
            _resourceManager.OnPartitionAdded(partition);

            try
            {
                // Counter failures are swallowed, so the partition stays registered whether or not
                // the counters accept the update.
                SchedulerHelperClass.NumberOfPartitions.Increment();
                SchedulerHelperClass.FloatAvgNumberOfConcurrentPartitions.InsertItem(_partitions.Count);
            }
            catch
            {
            }
        }

        private void RemovePartition(Partition partition)
        {
            _logger.LogPartitionManager(LogLevel.Debug, string.Format("RemovePartition: {0}", partition.Id));
            // Blocks until the partition's proxies have left; only then is it unlisted, reported
            // to the resource manager and disposed.
            partition.StopAll();
            _partitions.Remove(partition);
            _resourceManager.OnPartitionRemoved(partition);
            partition.Dispose();

            try
            {
                SchedulerHelperClass.NumberOfPartitions.Decrement();
                SchedulerHelperClass.FloatAvgNumberOfConcurrentPartitions.InsertItem(_partitions.Count);
            }
            catch
            {
            }
        }

        private Partition GetPartitionBySessionId(int sessionId, bool bKeepMutex)
        {
            _partitionMutex.WaitOne();
            if (_sessionPartitionMapping.ContainsKey(sessionId) == false)
            {
                // Releases before throwing, so a caller passing bKeepMutex=true does not keep the
                // lock for an unknown id.
                _partitionMutex.ReleaseMutex();
                throw new Exception("Invalid session ID passed: " + sessionId.ToString(CultureInfo.InvariantCulture));
            }
            Partition partition = _sessionPartitionMapping[sessionId];

            // With bKeepMutex=true the caller owns the lock and must release it, as CloseSession
            // does in its finally block.
            if (!bKeepMutex)
            {
                _partitionMutex.ReleaseMutex();
            }
            
            return partition;
        }

        private int GetUniquePartitionId()
        {
            return Interlocked.Increment(ref _id);
        }

        public int CreateSession(string projectName, int processId)
        {
            int sessionId;

            try
            {
                _partitionMutex.WaitOne();

                Partition partition = GetOrCreatePartition(projectName);
                // The batch session manager issues the id, and the partition records it.
                sessionId = _batchSessionManager.CreateSession(processId);
                partition.CreateSession(sessionId);
                BatchSession session = _batchSessionManager.GetSessionById(sessionId);
                // Subscribing here means a session proxy that exits triggers cancel-and-close
                // cleanup through OnBatchSessionProxyExited.
                session.BatchSessionProxyExited += OnBatchSessionProxyExited;
                _sessionPartitionMapping[sessionId] = partition;
                _logger.LogPartitionManager(LogLevel.Info, string.Format("CreateSession: {0}, ProjectName={1}, ProcessID={2}", sessionId, projectName, processId));
                // Set inside the mutex, so it stays ordered with the update in CloseSession.
                _loadbalancer.HasPendingBatches = true;
            }
            finally
            {
                _partitionMutex.ReleaseMutex();
            }

            return sessionId;
        }

        public void SetBatchInfo(BatchStructureInfo batchStructInfo, int sessionId)
        {
            Partition partition = GetPartitionBySessionId(sessionId, false);
            partition.SetBatchInfo(batchStructInfo, sessionId);

            // First session in partition request CPU resources to meet Response Time objective
            if (partition.GetSessionCount() == 1)
            {
                AssignCpuResources();                
            }
        }

        public PartitionInfo[] GetPartitionInfos()
        {
            _partitionMutex.WaitOne();

            List<PartitionInfo> partitionInfos = new List<PartitionInfo>();
            foreach (Partition partition in _partitions)
            {
                // Reports the target process count, not how many proxies are currently plugged in.
                PartitionInfo partitionInfo = new PartitionInfo
                                                  {
                                                      Name = partition.PartitionName,
                                                      ExtractionProcessCount = partition.TargetConfiguration.ExtractionProcessCount
                                                  };
                partitionInfos.Add(partitionInfo);
            }

            _partitionMutex.ReleaseMutex();

            return partitionInfos.ToArray();
        }
       
        public void CancelSession(int sessionId)
        {
            _logger.LogPartitionManager(LogLevel.Debug, string.Format("CancelSession: {0}", sessionId));

            // Throws for an unknown id before any partition is touched.
            Partition part = GetPartitionBySessionId(sessionId, false);

            part.CancelSession(sessionId);
        }

        public void CloseSession(int sessionId)
        {
            _logger.LogPartitionManager(LogLevel.Debug, string.Format("CloseSession: {0}", sessionId.ToString(CultureInfo.InvariantCulture)));

            // Keeps the mutex, so the partition update, session removal and mapping removal all
            // happen before another thread can route to this session.
            Partition part = GetPartitionBySessionId(sessionId, true);

            try
            {
                BatchSession session = _batchSessionManager.GetSessionById(sessionId);
                // Detached before closing, so a proxy exit after this point does not start a
                // second cleanup.
                session.BatchSessionProxyExited -= OnBatchSessionProxyExited;

                part.CloseSession(sessionId);
                _batchSessionManager.CloseSession(sessionId);
                _sessionPartitionMapping.Remove(sessionId);
            }
            finally
            {
                // In finally, so the flag reflects the remaining sessions even if a close step
                // throws.
                _loadbalancer.HasPendingBatches = _batchSessionManager.HasSessions;
                _partitionMutex.ReleaseMutex();
            }
        }


        public void ProcessTask(SchedulerTask oSchedulerTask, int sessionId, bool bEmptyActivationCodes, bool bHighPriority)
        {
            Partition partition = GetPartitionBySessionId(sessionId, false);

            // Metrics are optional; the used partition name is recorded only when they are
            // present.
            if (oSchedulerTask.Metrics != null)
            {
                oSchedulerTask.Metrics.SetUsedPartition(partition.PartitionName);
            }

            partition.ProcessTask(oSchedulerTask, sessionId, bEmptyActivationCodes, bHighPriority);
        }

        public SchedulerTask WaitForTaskCompletion(int sessionId)
        {
            SchedulerTask responseTask = null;

            // Returns null for an invalid id or when no completed task is delivered; otherwise the
            // internal task is wrapped in a new SchedulerTask.
            if (_batchSessionManager.IsValidSessionId(sessionId))
            {
                InternalSchedulerTask task = _batchSessionManager.WaitForTaskCompleted(sessionId);
                if (task != null)
                {
                    responseTask = new SchedulerTask(task);
                }
            }
            return responseTask;
        }
       
        public List<CpuResourceConfiguration> GetPartitionResourceConfiguration(TimeSpan sessionPendingPeriod)
        {
            List<CpuResourceConfiguration> configs = new List<CpuResourceConfiguration>();

            // One configuration per partition, in list order.
            foreach (Partition partition in _partitions)
            {
                bool extractionProcessCountActive = partition.TargetConfiguration.ExtractionProcessCount > 0;
                CpuResourceConfiguration configuration = new CpuResourceConfiguration(partition.GetSessionCount(),partition.PartitionName, extractionProcessCountActive);
                // Example: with a 5-minute period, a partition whose last session closed 2 minutes
                // ago reports one pending session. A partition that never closed a session
                // measures from DateTime.MinValue and is never pending.
                if (partition.GetLastUsed() < sessionPendingPeriod)
                {
                    configuration.PendingSessionCount = 1;
                }
                // Current CPU count is taken from the target configuration, not from the proxies
                // plugged in.
                configuration.CurrentCpuCount = partition.TargetConfiguration.TargetCpuCount;
                configs.Add(configuration);
            }

            return configs;
        }

        public int GetPartitionsRecognitionCount()
        {
            int n = 0;
            _partitionMutex.WaitOne();
            foreach (Partition partition in _partitions)
            {
                CpuResourceConfiguration cfg = partition.TargetConfiguration;
                // Adds every counter of every target. Example: counters [2,1] and [3] give 6.
                n += cfg.RecognitionProcessCounters.Sum();
            }
            _partitionMutex.ReleaseMutex();

            return n;
        }

        public Partition GetPartitionByName(string partitionName)
        {
            _partitionMutex.WaitOne();
            // Case-sensitive exact match; returns the first such partition or null.
            Partition partition = _partitions.Find(delegate(Partition item) { return item.PartitionName == partitionName; });
            _partitionMutex.ReleaseMutex();

            return partition;
        }

        internal void TryClosePartition(string partitionName)
        {
            // Removal needs a non-mixed partition with no proxies left; otherwise nothing happens.
            Partition partition = GetPartitionByName(partitionName);

            // If project closes, partition can be deleted if there are no Extraction processes left
            if (!partition.IsMixedPartition && partition.ExtractionProcessCount == 0)
                RemovePartition(partition);
        }

        private void OnBatchSessionProxyExited(object sender, int id)
        {
            // Negative ids are ignored.
            if (id >= 0)
            {
                CancelSession(id);

                // Keeps collecting completed tasks until WaitForTaskCompletion returns null, and
                // only then closes the session.
                do
                { } while (WaitForTaskCompletion(id) != null);

                CloseSession(id);
            }
        }

        private void StopTimer()
        {
            // Null before the first InitTimer.
            if (_timerPc != null)
            {
                _timerPc.Elapsed -= OnTimedEvent;
                _timerPc.Dispose();
            }
        }

        private void InitTimer()
        {
            // Any earlier timer is unhooked and disposed before a new one is created.
            StopTimer();
            _timerPc = new Timer(ELAPSED_TIME);
            _timerPc.Elapsed += OnTimedEvent;
            _timerPc.Enabled = true;
        }

        private void OnTimedEvent(Object source, ElapsedEventArgs e)
        {
            // Disabled while the handler runs, so the next tick does not start while this one is
            // still working.
            _timerPc.Enabled = false;

            int numberOfBatchProcessedSoFar = 0;

            _partitionMutex.WaitOne();

            try
            {
                // Sums open sessions over all partitions.
                numberOfBatchProcessedSoFar += _partitions.Sum(partition => partition.GetSessionCount());
            }
            catch
            {
            }

            _partitionMutex.ReleaseMutex();

            try
            {
                SchedulerHelperClass.FloatAvgNumberOfConcurrentSessions.InsertItem(numberOfBatchProcessedSoFar);
                double avgSessions = SchedulerHelperClass.FloatAvgNumberOfConcurrentSessions.GetFloatingAverageCounter();
                // Math.Round uses banker's rounding by default: 2.5 becomes 2 and 3.5 becomes 4.
                SchedulerHelperClass.AvgNumberOfConcurrentSessions.RawValue = Convert.ToInt32(Math.Round(avgSessions));

                double avgBatchesProcessed = SchedulerHelperClass.FloatAvgNumberOfBatches.GetFloatingAverageCounterPerHour();
                SchedulerHelperClass.AvgNumberOfBatchesProcessed.RawValue = Convert.ToInt32(Math.Round(avgBatchesProcessed));

                double avgPartitions = SchedulerHelperClass.FloatAvgNumberOfConcurrentPartitions.GetFloatingAverageCounter();
                SchedulerHelperClass.AvgNumberOfConcurrentPartitions.RawValue = Convert.ToInt32(Math.Round(avgPartitions));

                // Truncates to whole hours: 25.9 hours is stored as 25.
                SchedulerHelperClass.ServerRuntime.RawValue = (int)(DateTime.Now - SchedulerImpl.ServerStartTime).TotalHours;

                _resourceManager.UpdatePerformanceCounter();
            }
            catch
            {
            }

            // Re-enabled even when a counter update threw, because those errors are swallowed
            // above.
            _timerPc.Enabled = true;
        }

    }
}
