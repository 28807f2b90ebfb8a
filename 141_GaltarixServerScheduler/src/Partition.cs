/*
 * Keeps one partition's sessions, document history and plugged-in extraction process proxies, and
 * moves the proxy count toward the target configuration the LoadBalancer sets.
 * SetTargetConfiguration, OnCPUResourceAvailable and MustTerminate run under m_PlugMutex.
 * FitToTarget fetches missing proxies from the ResourceManager and plugs them in, while
 * MustTerminate plugs out proxies beyond the target. Tasks go to the TaskManager and
 * BatchSessionManager, and feedback on processed pages is collected under a separate mutex for the
 * LoadBalancer's estimate.
 */
using System;
using System.Collections.Generic;
using System.Threading;
using Galtarix.Server.Scheduler.Interface;
using System.Diagnostics.SymbolStore;

namespace Galtarix.Server.Scheduler
{
    public class Partition
    {
        #region Private Members
        private SchedulerLogger m_Logger;
        private TaskManager m_TaskManager;
        private BatchSessionManager m_BatchSessionManager;
        private String m_PartitionName;
        private Int32 m_Id = -1;
        private bool m_bIsMixedPartition;
        /// <summary>
        /// Held by SetTargetConfiguration, OnCPUResourceAvailable and MustTerminate, so fitting to
        /// the target and a proxy leaving do not interleave.
        /// </summary>
        private Mutex m_PlugMutex = new Mutex();
        private Mutex m_HistoryMutex  = new Mutex();
        /// <summary>
        /// Auto-reset signal raised when the last proxy is plugged out; StopAll waits on it.
        /// </summary>
        private EventWaitHandle m_EmptyWait = new EventWaitHandle(false, EventResetMode.AutoReset);
        private CPUResourceConfiguration m_TargetConfiguration = CPUResourceConfiguration.Empty;
        /// <summary>
        /// Starts at DateTime.MinValue, so GetLastUsed is very large and the partition never counts
        /// as recently used until a session closes.
        /// </summary>
        private DateTime m_LastUsed;
        private List<ExtractionProcessProxy> m_ExtractionProcesses = new List<ExtractionProcessProxy>();
        private List<HistoricItem> m_vActiveHistoryItems = new List<HistoricItem>();
        private List<Int32> m_vSessions = new List<Int32>();
        private IActivationCodesProvider m_ActivationCodesProvider;
        /// <summary>
        /// Smoothing record of extraction process counts; it lives here, but the LoadBalancer fills
        /// and clears it through PartitionConfigurationInfos.
        /// </summary>
        private List<PartitionConfigurationInfo> m_vPartConfigInfos = new List<PartitionConfigurationInfo>();
        private ResourceManager m_ResourceManager;
        private DateTime m_LastPerformanceUtilisation = DateTime.Now;
        /// <summary>
        /// Cleared whenever a proxy is plugged in or out, so the page average restarts with each
        /// change of the process set.
        /// </summary>
        private ProcessedInfoCollector m_ProcessedInfoCollector = new ProcessedInfoCollector();
        private Mutex m_ProcessedInfoMutex = new Mutex(false);
        #endregion

        #region Public Members
        public Int32 Id
        {
            get { return m_Id; }
        }

        public string PartitionName
        {
            get { return m_PartitionName; }

            set { m_PartitionName = value; }
        }

        public bool IsMixedPartition
        {
            get { return m_bIsMixedPartition; }

            set { m_bIsMixedPartition = value; }
        }

        public Int32 ExtractionProcessCount
        {
            get
            {
                return m_ExtractionProcesses.Count;
            }
        }

        public List<PartitionConfigurationInfo> PartitionConfigurationInfos
        {
            get
            {
                return m_vPartConfigInfos;
            }
        }

        /// <summary>
        /// Milliseconds since the last ResetTimespan call, or since construction.
        /// </summary>
        public double Timespan
        {
            get { return (DateTime.Now - m_LastPerformanceUtilisation).TotalMilliseconds; }
        }

        public CPUResourceConfiguration GetTargetConfiguration()
        {
            return m_TargetConfiguration;
        }

        /// <summary>
        /// Recognition limits are set on the proxies already plugged in, then the proxy count is
        /// fitted to the new target, all under the plug mutex.
        /// </summary>
        public void SetTargetConfiguration(CPUResourceConfiguration NewValue)
        {
            m_PlugMutex.WaitOne();
            m_TargetConfiguration = NewValue;
            SetMaxRecognitionProcesses();
            FitToTarget();
            m_PlugMutex.ReleaseMutex();
        }

        /// <summary>
        /// Returns the stored list itself, so callers see and can change the partition's own items.
        /// </summary>
        public List<HistoricItem> GetActiveHistoryItems()
        {
            return m_vActiveHistoryItems;
        }
        #endregion

        #region Public Methods
        public Partition(Int32 Id, String PartitionName, ResourceManager ResourceManager, BatchSessionManager BatchSessionManager)
        {
            m_Logger = SchedulerLogger.GetInstance();
            m_Id = Id;
            m_PartitionName = PartitionName;
            m_ResourceManager = ResourceManager;
            m_BatchSessionManager = BatchSessionManager;
            m_TaskManager = new TaskManager() ;
            m_LastUsed = DateTime.MinValue;
        }

        public void Initialize(IActivationCodesProvider ActivationCodesProvider)
        {
            m_ActivationCodesProvider = ActivationCodesProvider;
        }

        /// <summary>
        /// Repeats until no proxies remain: each pass applies the empty configuration and waits up
        /// to 100 ms for the empty signal. A pass counts as done only if the signal arrived and the
        /// list is empty.
        /// </summary>
        public void StopAll()
        {
            bool isTimeout;

            m_Logger.LogPartition(LogLevel.LOGLEVEL_TRACE, m_Id, String.Format("StopAll", new Object[] {}));

            do
            {
                isTimeout = false;
                SetTargetConfiguration(CPUResourceConfiguration.Empty);
                if (m_ExtractionProcesses.Count > 0)
                {
                    bool isSemaphoreSignalled = m_EmptyWait.WaitOne(100);
                    if (!isSemaphoreSignalled || m_ExtractionProcesses.Count > 0)
                    {
                        isTimeout = true;
                    }
                }
            } while (isTimeout);
        }

        /// <summary>
        /// Records the page count of each document in the batch under the session ID; the item
        /// stays until CloseSession removes it.
        /// </summary>
        public void SetBatchInfo(BatchStructureInfo batchStructInfo, Int32 SessionID)
        {
            HistoricItem newHistoryItem = new HistoricItem(batchStructInfo.ListOfPageCountForEachDocument, SessionID);
            m_vActiveHistoryItems.Add(newHistoryItem);
        }

        public void CreateSession(Int32 SessionID)
        {
            m_Logger.LogPartition(LogLevel.LOGLEVEL_TRACE, m_Id, String.Format("CreateSession: {0}", SessionID));

            m_Logger.LogPartition(LogLevel.LOGLEVEL_INFO, m_Id, String.Format("CreateSession: Add session {0} to partition", SessionID));
            m_vSessions.Add(SessionID);
        }

        /// <summary>
        /// Stamps the last-used time that AnalyzeBatchInfo compares with its idle limit, and
        /// removes only the first history item with this session ID.
        /// </summary>
        public void CloseSession(Int32 SessionID)
        {
            m_Logger.LogPartition(LogLevel.LOGLEVEL_TRACE, m_Id, String.Format("CloseSession: {0}", SessionID));

            m_Logger.LogPartition(LogLevel.LOGLEVEL_INFO, m_Id, String.Format("CloseSession: Remove session {0} from partition", SessionID));
            m_vSessions.Remove(SessionID);
            m_LastUsed = DateTime.Now;
            HistoricItem oHistorytemp = null;
            oHistorytemp = m_vActiveHistoryItems.Find
                (
                    delegate(HistoricItem item)
                      { return (item.SessionID == SessionID); }
                );
            if (oHistorytemp != null)
            {
                m_vActiveHistoryItems.Remove(oHistorytemp);
            }
        }

        /// <summary>
        /// Acts only on a session ID the BatchSessionManager accepts; unlike CloseSession it leaves
        /// m_LastUsed and the history items unchanged.
        /// </summary>
        public void CancelSession(Int32 SessionID)
        {
            m_Logger.LogPartition(LogLevel.LOGLEVEL_TRACE, m_Id, String.Format("CancelSession: {0}", SessionID));

            if (m_BatchSessionManager.IsValidSessionID(SessionID))
            {
                List<InternalSchedulerTask> canceldTasks = m_TaskManager.CancelSession(SessionID);
                m_BatchSessionManager.CancelSession(SessionID, canceldTasks);

                m_Logger.LogPartition(LogLevel.LOGLEVEL_INFO, m_Id, String.Format("CancelSession: Remove session {0} from partition", SessionID));
                m_vSessions.Remove(SessionID);
            }
        }

        /// <summary>
        /// The task is validated before it is registered, and reaches the BatchSessionManager
        /// before the TaskManager that plugged-in proxies are run with.
        /// </summary>
        public void ProcessTask(SchedulerTask oSchedulerTask, Int32 SessionID, bool bEmptyActivationCodes, bool bHighPriority)
        {
            Int32 ID = m_TaskManager.GetNextTaskID();

            InternalSchedulerTask internalTask = new InternalSchedulerTask(oSchedulerTask, ID, SessionID, bEmptyActivationCodes, bHighPriority);

            TaskManager.ValidateTask(internalTask);

            m_BatchSessionManager.AddTask(internalTask);

            m_TaskManager.Add(internalTask);
        }

        public TimeSpan GetLastUsed()
        {
            TimeSpan timespan = (DateTime.Now - m_LastUsed);

            return timespan;
        }

        public Int32 GetSessionCount()
        {
            return m_vSessions.Count;
        }

        public void ResetTimespan()
        {
            m_LastPerformanceUtilisation = DateTime.Now;
        }

        /// <summary>
        /// The back-reference and recognition limit are set before Run starts the proxy with this
        /// partition's TaskManager.
        /// </summary>
        public void PlugIn(ExtractionProcessProxy CPUResource)
        {
            m_Logger.LogPartition(LogLevel.LOGLEVEL_TRACE, m_Id, String.Format("PlugIn: {0}", CPUResource.Id));

            m_ExtractionProcesses.Add(CPUResource);
            m_ProcessedInfoMutex.WaitOne();
            m_ProcessedInfoCollector.Clear();
            m_ProcessedInfoMutex.ReleaseMutex();
            CPUResource.Partition = this;
            SetMaxRecognitionProcesses();
            CPUResource.Run(m_TaskManager, m_BatchSessionManager);
        }

        /// <summary>
        /// Undoes PlugIn, hands the proxy back to the ResourceManager along with the error flag,
        /// and raises the empty signal once no proxies remain.
        /// </summary>
        public void PlugOut(ExtractionProcessProxy CPUResource, bool bWithError)
        {
            m_Logger.LogPartition(LogLevel.LOGLEVEL_TRACE, m_Id, String.Format("PlugOut: {0}, WithError={1}", CPUResource.Id, bWithError));
            CPUResource.Partition = null;
            m_ProcessedInfoMutex.WaitOne();
            m_ProcessedInfoCollector.Clear();
            m_ProcessedInfoMutex.ReleaseMutex();
            m_ExtractionProcesses.Remove(CPUResource);
            m_ResourceManager.ReleaseCPUResource(CPUResource, bWithError);


            if (m_ExtractionProcesses.Count <= 0)
            {
                m_EmptyWait.Set();
            }
        }

        /// <summary>
        /// Event handler that retries fitting to the target when a CPU resource becomes available.
        /// </summary>
        public void OnCPUResourceAvailable(object sender, EventArgs e)
        {
            m_PlugMutex.WaitOne();
            FitToTarget();
            m_PlugMutex.ReleaseMutex();
        }

        /// <summary>
        /// Average from the collected feedback, read under its mutex; the LoadBalancer multiplies a
        /// partition's average page count per document by it.
        /// </summary>
        public double ProcessedPageAverageInPercent
        {
            get
            {
                double avg = 1.0;

                m_ProcessedInfoMutex.WaitOne();
                avg = m_ProcessedInfoCollector.ProcessedPageAverage;
                m_ProcessedInfoMutex.ReleaseMutex();

                return avg;
            }
        }

        public void ProcessedInfoFeedback(ProcessedInfo feedback)
        {
            m_ProcessedInfoMutex.WaitOne();
            m_ProcessedInfoCollector.AddProcessedInfo(feedback);
            m_ProcessedInfoMutex.ReleaseMutex();
        }
        #endregion

        #region Overrides
        public override string ToString()
        {
            return String.Format("Partition {0} ({1})", m_Id, m_PartitionName);
        }

        #endregion

        #region Private Methods
        /// <summary>
        /// Proxies in error state are plugged out first, so they are not counted. Missing proxies
        /// are fetched; a surplus is not removed here but left to MustTerminate, and the
        /// TaskManager's tasks are all woken.
        /// </summary>
        private void FitToTarget()
        {
            HandleCPUResourcesInErrorState();

            Int32 Difference = m_TargetConfiguration.ExtractionProcessCount - m_ExtractionProcesses.Count;
            if (Difference != 0)
            {
                if (Difference > 0)
                {
                    m_Logger.LogPartition(LogLevel.LOGLEVEL_INFO, m_Id, String.Format("FitToTarget: Fetch {0} CPUResources",Difference));
                    FetchCPUResources(Difference);
                }
                else
                {
                    m_Logger.LogPartition(LogLevel.LOGLEVEL_INFO, m_Id, String.Format("FitToTarget: Release {0} CPUResources",Difference));
                    m_TaskManager.WakeUpAll();
                }
            }
        }

        private void HandleCPUResourcesInErrorState()
        {
            // Iterates over a copy because PlugOut removes entries from m_ExtractionProcesses.
            ExtractionProcessProxy[] returnCPUResources = m_ExtractionProcesses.ToArray();
            foreach (ExtractionProcessProxy CPUResource in returnCPUResources)
            {
                if (CPUResource.IsInErrorState)
                {
                    PlugOut(CPUResource, true);
                }
            }
        }

        private void FetchCPUResources(Int32 CountNeeded)
        {
            // Only the proxies actually returned are plugged in, which may be fewer than
            // CountNeeded; the log shows the returned count.
            ExtractionProcessProxy[] fetchedCPUResources = m_ResourceManager.FetchCPUResources(CountNeeded);
            m_Logger.LogPartition(LogLevel.LOGLEVEL_INFO, m_Id, String.Format("FetchCPUResources: {0} CPUResources fetched",fetchedCPUResources.Length));

            foreach (ExtractionProcessProxy CPUResource in fetchedCPUResources)
            {
                PlugIn(CPUResource);
            }
        }

        /// <summary>
        /// A proxy must stop when termination is forced or the partition holds more proxies than
        /// the target. It is plugged out under the plug mutex before the answer is returned, and
        /// the force flag is passed on as the error flag.
        /// </summary>
        public bool MustTerminate(ExtractionProcessProxy CPUResource, bool bForceTermination)
        {
            bool bMustTerminate = bForceTermination;

            m_PlugMutex.WaitOne();
            if (!bMustTerminate)
            {
                if (m_TargetConfiguration.ExtractionProcessCount < m_ExtractionProcesses.Count)
                {
                    bMustTerminate = true;
                }
            }

            if (bMustTerminate)
            {
                PlugOut(CPUResource, bForceTermination);
            }
            m_PlugMutex.ReleaseMutex();

            return bMustTerminate;
        }

        /// <summary>
        /// Gives the i-th entry of RecognitionProcessCounters to the i-th plugged proxy, for as
        /// many proxies as both the plugged list and the target count allow; the counters list must
        /// have at least that many entries.
        /// </summary>
        private void SetMaxRecognitionProcesses()
        {
            int iCounter = 0;
            int i = Math.Min(m_ExtractionProcesses.Count , m_TargetConfiguration.ExtractionProcessCount);
            for (iCounter=0; iCounter < i; iCounter++)
            {
                m_ExtractionProcesses[iCounter].MaximumRecognitionProcesses = m_TargetConfiguration.RecognitionProcessCounters[iCounter];
            }
        }
        #endregion

    }
}
