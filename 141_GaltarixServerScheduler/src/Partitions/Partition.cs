/*
 * Holds the extraction processes and queued tasks of one named partition, and moves the number of
 * plugged-in processes toward a target CPU configuration. Setting TargetConfiguration, or a
 * CPU-available notification, runs FitToTarget under _plugMutex. FitToTarget first drops proxies
 * in an error state, then either fetches missing proxies from the resource manager through PlugIn
 * or wakes the task queue when there are too many. A plugged proxy runs against the shared task
 * queue and batch session manager and leaves through MustTerminate, which plugs it out and signals
 * _emptyWait once the list is empty. Processing feedback is averaged under a separate mutex.
 */
using System;
using System.Collections.Generic;
using System.Threading;

using Galtarix.Server.Scheduler.Interface;
using Galtarix.Server.Scheduler.ResourceHandling;
using Galtarix.Server.Scheduler.LoadBalancer;
using Galtarix.Server.Scheduler.BatchProcessing;

namespace Galtarix.Server.Scheduler.Partitions
{
    public sealed class Partition : IDisposable
    {
        private readonly SchedulerLogger _logger;

        /// <summary>
        /// Assigned once in the constructor; the -1 initializer never survives construction.
        /// </summary>
        private readonly int _id = -1;
        /// <summary>
        /// Serializes configuration-driven changes to the proxy list: the TargetConfiguration
        /// setter, OnCpuResourceAvailable and MustTerminate take it. PlugIn and PlugOut do not take
        /// it themselves; inside this class they are reached only from those locked paths.
        /// </summary>
        private readonly Mutex _plugMutex = new Mutex(false);
        /// <summary>
        /// Auto-reset, so one successful WaitOne in StopAll consumes the signal that PlugOut raises
        /// when the last proxy leaves.
        /// </summary>
        private readonly EventWaitHandle _emptyWait = new EventWaitHandle(false, EventResetMode.AutoReset);
        /// <summary>
        /// Starts empty, so a new partition asks for no processes until the load balancer assigns a
        /// target.
        /// </summary>
        private CpuResourceConfiguration _targetConfiguration = CpuResourceConfiguration.Empty;

        private readonly List<ExtractionProcessProxy> _extractionProcessProxies = new List<ExtractionProcessProxy>();
        private readonly List<HistoricItem> _activeHistoryItems = new List<HistoricItem>();

        /// <summary>
        /// CreateSession does not check for duplicates, and List.Remove removes only the first
        /// matching id.
        /// </summary>
        private readonly List<int> _sessions = new List<int>();
        private readonly List<PartitionConfigurationInfo> _partitionConfigurationInfosInfos = new List<PartitionConfigurationInfo>();
        private readonly TaskQueue _taskQueue;
        private readonly BatchSessionManager _batchSessionManager;

        /// <summary>
        /// DateTime.MinValue makes GetLastUsed report a very large span until the first
        /// CloseSession stamps a real time.
        /// </summary>
        private DateTime _lastUsed;

        private readonly ResourceManager _resourceManager;

        /// <summary>
        /// Cleared on every PlugIn and PlugOut, so the average only covers feedback received since
        /// the set of processes last changed.
        /// </summary>
        private readonly ProcessedInfoCollector _processedInfoCollector = new ProcessedInfoCollector();
        private readonly Mutex _processedInfoMutex = new Mutex(false);
        private bool _disposed = false;

        public Partition(int id, string partitionName, ResourceManager resourceManager, BatchSessionManager batchSessionManager)
        {
            _logger = SchedulerLogger.GetInstance();
            _id = id;
            PartitionName = partitionName;
            _resourceManager = resourceManager;
            _batchSessionManager = batchSessionManager;
            _taskQueue = new TaskQueue();
            _lastUsed = DateTime.MinValue;
        }

        public int Id
        {
            get { return _id; }
        }

        public string PartitionName { get; set; }

        public bool IsMixedPartition { get; set; }

        public int ExtractionProcessCount
        {
            get { return _extractionProcessProxies.Count; }
        }

        public List<PartitionConfigurationInfo> PartitionConfigurationInfos
        {
            get { return _partitionConfigurationInfosInfos; }
        }

        public CpuResourceConfiguration TargetConfiguration
        {
            get { return _targetConfiguration; }
            set
            {
                // strong locking for all configuration changes
                _plugMutex.WaitOne();

                _targetConfiguration = value;
                // Pushes recognition limits to the proxies already plugged in before FitToTarget
                // changes the count; proxies that FitToTarget plugs in get their limits through
                // PlugIn.
                SetMaxRecognitionProcesses();
                FitToTarget();

                _plugMutex.ReleaseMutex();
            }
        }

        public void StopAll()
        {
            _logger.LogPartition(LogLevel.Debug, _id, "StopAll");

            bool bAgainWait;
            do
            {
                bAgainWait = false;

                // Reasserting the empty target on every pass reruns FitToTarget, which also plugs
                // out proxies that entered an error state; while its process count is below the
                // plugged count, MustTerminate tells each asking proxy to stop.
                TargetConfiguration = CpuResourceConfiguration.Empty;

                if (_extractionProcessProxies.Count > 0)
                {
                    // Polls in 100 ms slices because processes leave on their own threads through
                    // MustTerminate. The loop ends once the list is empty; an empty signal left
                    // over from earlier does not end it while processes remain.
                    bool signaled = _emptyWait.WaitOne(100);
                    if (signaled == false || _extractionProcessProxies.Count > 0)
                    {
                        bAgainWait = true;
                    }
                }
            } while (bAgainWait);
        }

        public void SetBatchInfo(BatchStructureInfo batchStructInfo, int sessionId)
        {
            // Each call adds its own item, so two calls for one session leave two items, and
            // CloseSession removes only the first of them.
            HistoricItem item = new HistoricItem(batchStructInfo.ListOfPageCountForEachDocument, sessionId);
            _activeHistoryItems.Add(item);
        }

        public List<HistoricItem> GetActiveHistoryItems()
        {
            // Returns the live list rather than a copy, so callers see later additions and
            // removals.
            return _activeHistoryItems;
        }

        public void CreateSession(int sessionId)
        {
            _logger.LogPartition(LogLevel.Info, _id, string.Format("CreateSession: Add session {0} to partition", sessionId));
            _sessions.Add(sessionId);
        }

        public void CloseSession(int sessionId)
        {
            _logger.LogPartition(LogLevel.Info, _id, string.Format("CloseSession: Remove session {0} from partition", sessionId));

            // remove in any case
            _sessions.Remove(sessionId);

            // The manager's GetPartitionResourceConfiguration compares GetLastUsed against a
            // pending period, so this stamp keeps a recently emptied partition counted as pending
            // for a while.
            _lastUsed = DateTime.Now;

            HistoricItem itemToDel = _activeHistoryItems.Find(
                delegate(HistoricItem item)
                {
                    return item.SessionId == sessionId;
                }
            );

            if (itemToDel != null)
            {
                _activeHistoryItems.Remove(itemToDel);
            }
        }

        public void CancelSession(int sessionId)
        {
            _logger.LogPartition(LogLevel.Debug, _id, String.Format("CancelSession: {0}", sessionId));

            // Unknown session ids are ignored. For a valid id, the session's queued tasks are
            // taken out of the queue and passed to the session manager's CancelSession.
            if (_batchSessionManager.IsValidSessionId(sessionId))
            {
                List<InternalSchedulerTask> cancelTasks = _taskQueue.CancelSession(sessionId);
                _batchSessionManager.CancelSession(sessionId, cancelTasks);

                _logger.LogPartition(LogLevel.Info, _id, string.Format("CancelSession: Remove session {0} from partition", sessionId));
                _sessions.Remove(sessionId);
            }
        }

        public void ProcessTask(SchedulerTask schedulerTask, int sessionId, bool bEmptyActivationCodes, bool bHighPriority)
        {
            int taskId = _taskQueue.GetNextTaskID();
            InternalSchedulerTask task = new InternalSchedulerTask(schedulerTask, taskId, sessionId, bEmptyActivationCodes, bHighPriority);

            // Validation runs before the task is registered anywhere, so a task it rejects by
            // throwing ends up in neither the session manager nor the queue.
            TaskQueue.ValidateTask(task);
            _batchSessionManager.AddTask(task);
            _taskQueue.Add(task);
        }

        public TimeSpan GetLastUsed()
        {
            // Example: a session closed 30 s ago gives 30 s; if no session was ever closed, the
            // result is Now minus DateTime.MinValue.
            TimeSpan dur = DateTime.Now - _lastUsed;
            return dur;
        }

        public int GetSessionCount()
        {
            return _sessions.Count;
        }

        public void PlugIn(ExtractionProcessProxy extractionProcessProxy)
        {
            _logger.LogPartition(LogLevel.Debug, _id, String.Format("PlugIn: {0}", extractionProcessProxy.Id));
            // Added before the limits are set, so SetMaxRecognitionProcesses covers the new proxy
            // when its index is below the target count; with counters [2,1,1] and a target of 3, a
            // third proxy at index 2 gets a limit of 1.
            _extractionProcessProxies.Add(extractionProcessProxy);

            _processedInfoMutex.WaitOne();
            _processedInfoCollector.Clear();
            _processedInfoMutex.ReleaseMutex();
            extractionProcessProxy.Partition = this;
            SetMaxRecognitionProcesses();
            // Run comes last, so the back reference and recognition limit are in place before the
            // proxy starts taking tasks.
            extractionProcessProxy.Run(_taskQueue, _batchSessionManager);
        }

        public void PlugOut(ExtractionProcessProxy extractionProcessProxy, bool bWithError)
        {
            _logger.LogPartition(LogLevel.Debug, _id, String.Format("PlugOut: {0}, WithError={1}", extractionProcessProxy.Id, bWithError));
            // Detaches the back reference before the proxy leaves the list.
            extractionProcessProxy.Partition = null;
            _processedInfoMutex.WaitOne();
            _processedInfoCollector.Clear();
            _processedInfoMutex.ReleaseMutex();
            _extractionProcessProxies.Remove(extractionProcessProxy);

            // The error flag goes to the resource manager together with the released proxy.
            _resourceManager.ReleaseCPUResource(extractionProcessProxy, bWithError);

            // Fires only when the list is empty, which is the condition StopAll waits for.
            if (_extractionProcessProxies.Count <= 0) _emptyWait.Set();
        }

        public void OnCpuResourceAvailable(object sender, EventArgs e)
        {
            // strong locking for all configuration changes
            _plugMutex.WaitOne();

            // Event-handler signature; reruns FitToTarget under the plug lock, so a partition
            // still below its target can fetch the resources that became free.
            FitToTarget();

            _plugMutex.ReleaseMutex();
        }


        public double ProcessedPageAverageInPercent
        {
            get
            {
                _processedInfoMutex.WaitOne();
                // Read under the same mutex that guards Clear and AddProcessedInfo.
                double avg = _processedInfoCollector.ProcessedPageAverage;
                _processedInfoMutex.ReleaseMutex();

                return avg;
            }
        }

        public void ProcessedInfoFeedback(ProcessedInfo feedback)
        {
            _processedInfoMutex.WaitOne();
            _processedInfoCollector.AddProcessedInfo(feedback);
            _processedInfoMutex.ReleaseMutex();
        }

        public override string ToString()
        {
            return string.Format("Partition {0} ({1})", _id, PartitionName);
        }

        private void FitToTarget()
        {
            // Runs first, so proxies dropped for errors lower the plugged count and are included
            // in the difference computed below.
            HandleCpuResourcesInErrorState();

            // Example: target 4 with 2 plugged gives +2, so two resources are fetched. Target 1
            // with 3 plugged gives -2, and the log shows -2. No proxy is removed here: waking the
            // queue lets proxies reach MustTerminate, which drops them while the target is below
            // the plugged count.
            int diffCurrentCpuCountToTargetCpuCount = _targetConfiguration.ExtractionProcessCount - _extractionProcessProxies.Count;

            if (diffCurrentCpuCountToTargetCpuCount != 0)
            {
                if (diffCurrentCpuCountToTargetCpuCount > 0)
                {
                    // CPU resources needed
                    _logger.LogPartition(LogLevel.Info, _id, string.Format("FitToTarget: Fetch {0} CPUResources", diffCurrentCpuCountToTargetCpuCount));
                    FetchCpuResources(diffCurrentCpuCountToTargetCpuCount);
                }
                else
                {
                    // too many CPU resources
                    _logger.LogPartition(LogLevel.Info, _id, string.Format("FitToTarget: Release {0} CPUResources", diffCurrentCpuCountToTargetCpuCount));
                    _taskQueue.WakeUpAll();
                }
            }
        }

        private void HandleCpuResourcesInErrorState()
        {
            // Iterates over a copy, because PlugOut removes entries and would break enumeration of
            // the list itself.
            foreach (ExtractionProcessProxy extractionProcessProxy in _extractionProcessProxies.ToArray())
            {
                if (extractionProcessProxy.IsInErrorState)
                {
                    PlugOut(extractionProcessProxy, true);
                }
            }
            // will be fetched again from FitToTarget
        }

        private void FetchCpuResources(int countNeeded)
        {
            // May return fewer proxies than requested; the log records how many actually arrived,
            // and each one is plugged in.
            ExtractionProcessProxy[] cpuResources = _resourceManager.FetchCPUResources(countNeeded);
            _logger.LogPartition(LogLevel.Info, _id, string.Format("FetchCPUResources: {0} CPUResources fetched", cpuResources.Length));
            foreach (ExtractionProcessProxy resource in cpuResources)
            {
                PlugIn(resource);
            }
        }

        public bool MustTerminate(ExtractionProcessProxy extractionProcessProxy, bool bForceTermination)
        {
            // Forced termination always stops the proxy. Otherwise a proxy stops only while the
            // target count is below the plugged count. Example: target 2 with 3 plugged lets the
            // first proxy that asks leave; the next one sees 2 against 2 and stays.
            bool bStopAction = bForceTermination;

            // strong locking for all _plug actions
            _plugMutex.WaitOne();
            if (bStopAction == false && _targetConfiguration.ExtractionProcessCount < _extractionProcessProxies.Count)
            {
                bStopAction = true;
            }

            if (bStopAction)
            {
                // The force flag doubles as the error flag passed to PlugOut and on to the
                // resource manager.
                PlugOut(extractionProcessProxy, bForceTermination);
            }
            _plugMutex.ReleaseMutex();

            return bStopAction;
        }

        private void SetMaxRecognitionProcesses()
        {
            // Min keeps the index valid for both the proxy list and the counters. Example: with 3
            // plugged and a target of 2, proxies 0 and 1 get counters[0] and counters[1], and
            // proxy 2 keeps its previous limit.
            int n = Math.Min(_extractionProcessProxies.Count, _targetConfiguration.ExtractionProcessCount);

            for (int i = 0; i < n; i++)
            {
                _extractionProcessProxies[i].MaximumRecognitionProcesses = _targetConfiguration.RecognitionProcessCounters[i];
            }
        }

        /// <summary>
        /// Releases the unmanaged resources used by the Partition and optionally releases the managed resources
        /// </summary>
        /// <param name="disposing">true to release both managed and unmanaged resources; false to release only unmanaged resources.</param>
        void Dispose(bool disposing)
        {
            // A second call does nothing.
            if (!this._disposed)
            {
                if (disposing)
                {
                    // Release all the managed resources you may be holding.
                    _plugMutex.Dispose();
                    _emptyWait.Dispose();
                    _processedInfoMutex.Dispose();
                    _taskQueue.Dispose();
                }

                this._disposed = true;
            }
        }

        /// <summary>
        /// Performs application-defined tasks associated with freeing, releasing, or resetting unmanaged resources.
        /// </summary>
        public void Dispose()
        {
            // Do not change this code. Put cleanup code in the dispose(bool disposing) method.
            Dispose(true);
            GC.SuppressFinalize(this);
        }
    }
}
