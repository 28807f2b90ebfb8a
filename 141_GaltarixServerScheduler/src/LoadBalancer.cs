/*
 * Decides how CPU cores, extraction processes and batch processing processes are shared among
 * partitions. CalculateTargetConfiguration is the entry point: under a mutex it reads each
 * partition's resource configuration and trims the usable cores when scheduler processes exceed a
 * memory limit. It splits the cores by session count in AnalyzeSessionData, then turns each
 * partition's document history into a per-process core list through GetTargetEPCount,
 * GetFinalEPCount and CalculateCPUListFromFinalEPCount. It applies the result to the
 * ResourceManager and the partitions, may change the target batch count, and closes empty
 * partitions. Initialize must run first, because it stores the managers used there.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Timers;
using System.Threading;
using System.ServiceModel;
using Galtarix.Server.Scheduler.Interface;

namespace Galtarix.Server.Scheduler
{
    /// <summary>
    /// Holds the core and memory limits read in Initialize and the pending-batch flag, all of which
    /// the next CalculateTargetConfiguration call reads.
    /// </summary>
    public class LoadBalancer
    {
        #region Member
        /// <summary>
        /// Names of the processes whose working sets MemoryInUse adds up; they are compared exactly
        /// against Process.ProcessName, which carries no file extension.
        /// </summary>
        private const string ServerSchedulerServiceProcessName = "ServerSchedulerService";
        private const string ExtractionProcessName = "ExtractionProcess";
        private const string RecognitionProcessName = "RecognitionProcess";
        private const string MailroomProcessName = "MailroomProcess";

        private static bool m_StopLoadBalancer;
        private TimeSpan m_IdleTimeBeforeClose;
        /// <summary>
        /// Memory limit in megabytes; 0 means no limit, because CalculateTargetConfiguration scales
        /// cores only when this is above 0.
        /// </summary>
        private Int32 m_MaxMemoryUsageInMB = 0;

        private PartitionManager m_PartitionManager;
        private ResourceManager m_ResourceManager;
        private BatchProcessingManager m_BatchProcessingManager;
        /// <summary>
        /// Upper bound on cores handed out, taken from the registry value or the processor count in
        /// Initialize and capped again by the MaxCpuResources setter.
        /// </summary>
        private Int32 m_MaxCPUResources = 1;
        /// <summary>
        /// Cores actually shared out in one run; reset to MaxCpuResources at the start of each
        /// calculation and lowered under memory pressure.
        /// </summary>
        private Int32 m_UsableCPUResources = 1;
        /// <summary>
        /// Minutes a partition with no target cores may keep its processes while the system is
        /// idle; compared with GetLastUsed in AnalyzeBatchInfo.
        /// </summary>
        private Int32 m_TimeBeforeTerminatingEPs = 1;
        /// <summary>
        /// Serializes CalculateTargetConfiguration, so two runs do not modify partition
        /// configurations at the same time.
        /// </summary>
        private Mutex m_CalculateMutex;

        private bool m_bInitialized;
        private bool m_bAutoStartBatchProcessingProcesses;
        /// <summary>
        /// Set from outside through HasPendingBatches and read only by AnalyzePartitionUtilization,
        /// where it decides whether the batch count may grow or falls back to 1.
        /// </summary>
        private bool _hasPendingBatches;

        private SchedulerLogger m_Logger;

        #endregion

        #region Public Methods
        public LoadBalancer()
        {
            m_Logger = SchedulerLogger.GetInstance();
            m_StopLoadBalancer = false;
            m_IdleTimeBeforeClose = new TimeSpan(0, 0, 50);
            m_CalculateMutex = new Mutex(false);
            m_bInitialized = false;
        }

        /// <summary>
        /// Takes effect only on the first call; later calls change nothing. A registry core count
        /// of 0 or less falls back to the processor count, and a negative memory limit becomes 0,
        /// which turns the memory check off.
        /// </summary>
        public void Initialize(PartitionManager partitionManager, ResourceManager ResManager, BatchProcessingManager oBatchProcessingManager, bool bAutoStartBatchProcessingProcesses)
        {
            if (!m_bInitialized)
            {
                m_PartitionManager = partitionManager;
                m_ResourceManager = ResManager;
                m_BatchProcessingManager = oBatchProcessingManager;
                m_bAutoStartBatchProcessingProcesses = bAutoStartBatchProcessingProcesses;
                m_MaxCPUResources = SchedulerHelperClass.RegistryKeyMaxUsedCores;
                if (m_MaxCPUResources <= 0)
                {
                    m_MaxCPUResources = System.Environment.ProcessorCount;
                }
                m_UsableCPUResources = m_MaxCPUResources;

                m_MaxMemoryUsageInMB = SchedulerHelperClass.RegistryKeyMaxMemoryUsageInMB;
                if (m_MaxMemoryUsageInMB < 0)
                {
                    m_MaxMemoryUsageInMB = 0;
                }

                m_bInitialized = true;
            }
        }

        public int MaxCpuResources
        {
            get
            {
                return m_MaxCPUResources;
            }
            set
            {
                // Values of 0 or less mean all processors; a positive registry core count then
                // caps the result, so value 16 with a registry value of 8 stores 8.
                if (value <= 0)
                {
                    value = System.Environment.ProcessorCount;
                }

                Int32 RegistryUsedCores = SchedulerHelperClass.RegistryKeyMaxUsedCores;
                if ((RegistryUsedCores > 0) && (value > RegistryUsedCores))
                {
                    value = RegistryUsedCores;
                }

                m_MaxCPUResources = value;
            }
        }

        public int UsableCPUResources
        {
            get
            {
                return m_UsableCPUResources;
            }
            set
            {
                m_UsableCPUResources = value;
            }
        }

        /// <summary>
        /// Write-only; the stored value is used by every later calculation until the caller sets it
        /// again.
        /// </summary>
        public bool HasPendingBatches
        {
            set { _hasPendingBatches = value; }
        }
        #endregion

        #region Private Methods
        /// <summary>
        /// Walks every process on the machine and adds the working sets, in bytes, of those
        /// carrying one of the four scheduler process names, so several instances of one name all
        /// count.
        /// </summary>
        private long MemoryInUse
        {
            get
            {
                long lMemoryInUse = 0;

                Process[] processlist = Process.GetProcesses();
                foreach (Process p in processlist)
                {
                    if ((p.ProcessName == ServerSchedulerServiceProcessName)
                     || (p.ProcessName == ExtractionProcessName)
                     || (p.ProcessName == RecognitionProcessName)
                     || (p.ProcessName == MailroomProcessName))
                    {
                        lMemoryInUse += p.WorkingSet64;
                    }
                }

                return lMemoryInUse;
            }
        }

        public void CalculateTargetConfiguration()
        {
            // One-minute window passed to GetPartitionResourceConfiguration; CloseIdlePartitions
            // passes TimeSpan.MinValue instead.
            TimeSpan tsMinimumTimespan = new TimeSpan(0, 1, 0);

            m_CalculateMutex.WaitOne();
            try
            {
            if (!m_StopLoadBalancer)
            {
                Int32 NewBPPCount;
                Int32 i;
                Int32 iSessionCount = 0;
                Int32 CurrentBPPCount;
                Int32 TargetBPPCount;
                bool bHavePendingSessions = false;
                long lMaxMemoryUsageInByte;
                long lMemoryInUse;
                double dMemoryFraction;

                List<CPUResourceConfiguration> vCPUResourceConfig = m_PartitionManager.GetPartitionResourceConfiguration(tsMinimumTimespan);

                CurrentBPPCount = m_BatchProcessingManager.GetCurrentBatchCount();
                TargetBPPCount = m_BatchProcessingManager.GetTargetBatchCount();

                // Total sessions before pending ones are added; fewer sessions than target batch
                // processes means pending sessions take part in the core split below.
                for (i = 0; i < vCPUResourceConfig.Count; i++)
                {
                    iSessionCount += vCPUResourceConfig[i].SessionCount;
                }

                if (iSessionCount < TargetBPPCount)
                {
                    bHavePendingSessions = true;
                }

                m_UsableCPUResources = MaxCpuResources;

                // Cores shrink in proportion to the memory overrun: 8 cores, a 1024 MB limit and
                // 2048 MB in use give a fraction of 0.5 and 4 usable cores, never fewer than 1.
                if (m_MaxMemoryUsageInMB > 0)
                {
                    lMaxMemoryUsageInByte = (long)m_MaxMemoryUsageInMB * 1024 * 1024;
                    lMemoryInUse = MemoryInUse;
                    if (lMemoryInUse > lMaxMemoryUsageInByte)
                    {
                        dMemoryFraction = (double)lMaxMemoryUsageInByte / (double)lMemoryInUse;
                        m_UsableCPUResources = (int)(MaxCpuResources * dMemoryFraction);
                        m_UsableCPUResources = Math.Max(1, m_UsableCPUResources);
                    }
                }

                m_Logger.LogLoadBalancer(LogLevel.LOGLEVEL_TRACE, "Start CalculateTargetConfiguration");

                // AnalyzeCPUResources fills TargetCPUCount, RecognitionProcessCounters and
                // KeepTargetConfiguration in each entry, and SetTargetConfiguration reads them, so
                // these two calls must stay in this order.
                AnalyzeCPUResources(vCPUResourceConfig, bHavePendingSessions);

                SetTargetConfiguration(vCPUResourceConfig);

                // The batch count changes only when auto-start is on; the new value is written
                // even when it equals the old target.
                if (m_bAutoStartBatchProcessingProcesses)
                {
                    NewBPPCount = AnalyzePartitionUtilization(vCPUResourceConfig, CurrentBPPCount, TargetBPPCount, iSessionCount);
                    if (NewBPPCount != TargetBPPCount)
                    {
                        m_Logger.LogLoadBalancer(LogLevel.LOGLEVEL_INFO, String.Format("TargetBPPCount changed from {0} -> {1}", TargetBPPCount.ToString(), (NewBPPCount).ToString()));
                    }
                    m_BatchProcessingManager.SetTargetBatchCount(NewBPPCount);
                }
                // Fetches a fresh configuration list instead of reusing vCPUResourceConfig, whose
                // entries were modified above.
                CloseIdlePartitions();

                int iRecognitionCount = m_PartitionManager.GetPartitionsRecognitionCount();
                // Publishes the recognition process count to a performance counter; any exception
                // from the counter is swallowed, so it cannot stop the calculation.
                try
                {
                    SchedulerHelperClass.NumberOfRecognitionProcesses.RawValue = iRecognitionCount;
                }
                catch
                {
                }

                m_Logger.LogLoadBalancer(LogLevel.LOGLEVEL_TRACE, "Stop CalculateTargetConfiguration");
            }

            }
            finally
            {
                // The release runs in a finally block, so an exception above still frees the mutex.
                m_CalculateMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Judges only partitions that have target cores: utilization below 0.8 counts as idle,
        /// above 10.0 with more than two sessions as overload, and one idle partition outweighs any
        /// overload. Single steps happen only when current and target batch counts agree. The
        /// result starts at CurrentBPPCount, so when no rule fires the target follows the current
        /// count.
        /// </summary>
        private Int32 AnalyzePartitionUtilization(List<CPUResourceConfiguration> vCPUResourceConfig, Int32 CurrentBPPCount, Int32 TargetBPPCount, Int32 CurrentSessionCount)
        {
            bool bIdleSituationFound = false;
            bool bOverloadSitiationFound = false;
            Int32 NewBPPCount = CurrentBPPCount;

            foreach (CPUResourceConfiguration pInfo in vCPUResourceConfig)
            {
                if (pInfo.TargetCPUCount > 0)
                {
                    if (pInfo.PartitionUtilization < 0.8)
                    {
                        m_Logger.LogLoadBalancer(LogLevel.LOGLEVEL_TRACE, String.Format("Found idle situation: Partition {0}, PartitionUtilization {1}, TargetCPUCount {2}", pInfo.PartitionName, pInfo.PartitionUtilization.ToString(), pInfo.TargetCPUCount.ToString()));
                        bIdleSituationFound = true;
                    }
                    else if (pInfo.PartitionUtilization > 10.0 && pInfo.SessionCount > 2)
                    {
                        m_Logger.LogLoadBalancer(LogLevel.LOGLEVEL_TRACE, String.Format("Found overload situation: Partition {0}, PartitionUtilization {1}, TargetCPUCount {2}", pInfo.PartitionName, pInfo.PartitionUtilization.ToString(), pInfo.TargetCPUCount.ToString()));
                        bOverloadSitiationFound = true;
                    }
                }
            }

            if (bIdleSituationFound)
            {
                // Grows by one only with pending batches and while fewer batch processes run than
                // usable cores, e.g. target 3, current 3 and 4 usable cores give 4.
                if (CurrentBPPCount == TargetBPPCount && _hasPendingBatches && CurrentBPPCount < m_UsableCPUResources)
                {
                    NewBPPCount = TargetBPPCount + 1;
                }
                m_Logger.LogLoadBalancer(LogLevel.LOGLEVEL_TRACE, string.Format("AnalyzePartitionUtilization: NewBPPCount={0} TargetBPPCount={1} CurrentBPPCount={2} CurrentSessionCount={3} HasPendingBatches={4}", NewBPPCount, TargetBPPCount, CurrentBPPCount, CurrentSessionCount, _hasPendingBatches));
            }
            else if (bOverloadSitiationFound && CurrentBPPCount == TargetBPPCount)
            {
                NewBPPCount = TargetBPPCount - 1;
                NewBPPCount = Math.Max(1, NewBPPCount);
            }

            // With no pending batches and no sessions the count falls back to 1, overriding both
            // adjustments above.
            if (!_hasPendingBatches && CurrentSessionCount == 0)
            {
                NewBPPCount = 1;
            }

            return NewBPPCount;
        }

        /// <summary>
        /// Asks the PartitionManager to close each partition that has no sessions and no CPU
        /// resources.
        /// </summary>
        private void CloseIdlePartitions()
        {
            List<CPUResourceConfiguration> vPartitionInfo = m_PartitionManager.GetPartitionResourceConfiguration(TimeSpan.MinValue);
            foreach (CPUResourceConfiguration pInfo in vPartitionInfo)
            {
                if ((pInfo.SessionCount == 0) && (!pInfo.HasCPUResources))
                {
                    m_PartitionManager.TryClosePartition(pInfo.PartitionName);
                }
            }
        }

        /// <summary>
        /// Session data goes first because it sets TargetCPUCount and the idle flag that
        /// AnalyzeHistoricData and AnalyzeBatchInfo depend on.
        /// </summary>
        private void AnalyzeCPUResources(List<CPUResourceConfiguration> vCPUResources, bool bHavePendingSessions)
        {
            bool bSystemIsIdle;

            AnalyzeSessionData(vCPUResources, bHavePendingSessions, m_UsableCPUResources, out bSystemIsIdle);

            AnalyzeHistoricData(vCPUResources, bSystemIsIdle);
        }

        /// <summary>
        /// Merges all active history items of a partition into one HistoricItem, so the process
        /// estimate covers the documents of every open session together.
        /// </summary>
        private void AnalyzeHistoricData(List<CPUResourceConfiguration> vPartitionInfo, bool bSystemIsIdle)
        {
            foreach (CPUResourceConfiguration pInfo in vPartitionInfo)
            {
                Partition tempPartition = m_PartitionManager.GetPartitionByName(pInfo.PartitionName);
                List<HistoricItem> vHistItemList = tempPartition.GetActiveHistoryItems();
                HistoricItem histItem = new HistoricItem();
                for (int i = 0; i < vHistItemList.Count; i++)
                {
                    histItem.Append(vHistItemList[i]);
                }
                AnalyzeBatchInfo(histItem, pInfo, tempPartition, bSystemIsIdle);
            }
        }

        private void AnalyzeBatchInfo(HistoricItem oHistItem, CPUResourceConfiguration info, Partition oPartition, bool bSystemIsIdle)
        {
            // Cleared first, so every branch leaves either a new list or null; null remains only
            // when the configuration is kept.
            info.RecognitionProcessCounters = null;

            // A partition with no target cores gives up its processes through an empty list,
            // unless it still has cores, the system is idle and it was used within
            // m_TimeBeforeTerminatingEPs minutes; then its configuration stays.
            if (info.TargetCPUCount == 0)
            {
                if (info.CurrentCPUCount > 0)
                {
                    if (bSystemIsIdle)
                    {
                        // TotalMinutes covers the whole idle time, so a partition unused for an
                        // hour or more is not seen as recently used.
                        if (oPartition.GetLastUsed().TotalMinutes < m_TimeBeforeTerminatingEPs)
                        {
                            info.KeepTargetConfiguration = true;
                            return;
                        }
                        else
                        {
                            info.RecognitionProcessCounters = new List<Int32>();
                            info.KeepTargetConfiguration = false;
                            return;
                        }
                    }
                }
                info.RecognitionProcessCounters = new List<Int32>();
                info.KeepTargetConfiguration = false;
                return;
            }

            Int32 EPCount;
            // Also writes the utilization that AnalyzePartitionUtilization checks later; the
            // result is 0 for no cores, negative when there is no document history, otherwise the
            // process count.
            EPCount = GetTargetEPCount(oHistItem, oPartition, info.TargetCPUCount, out info.PartitionUtilization);
            m_Logger.LogLoadBalancer(LogLevel.LOGLEVEL_TRACE, String.Format("GetTargetEPCount(DocCount={0}, CPUCount={1}, oPartition={2}) returned " + EPCount.ToString(), oHistItem.DocumentCount, info.TargetCPUCount, oPartition.Id));

            if (EPCount == 0)
            {
                info.KeepTargetConfiguration = false;
                info.RecognitionProcessCounters = new List<Int32>();
                m_Logger.LogLoadBalancer(LogLevel.LOGLEVEL_WARN, String.Format("AnalyzeBatchInfo: TargetCPUCount={0} Partition={1} TargetEPCount={2}", info.TargetCPUCount, oPartition.Id, EPCount));
                return;
            }

            // Without any history there is no basis for a new estimate, so the current
            // configuration is kept.
            if (EPCount < 0)
            {
                info.KeepTargetConfiguration = true;
                m_Logger.LogLoadBalancer(LogLevel.LOGLEVEL_TRACE, String.Format("Partition {0} with pending sessions, keep configuration", oPartition.Id.ToString()));
                return;
            }


            if (EPCount > 0)
            {
                Int32 FinalEPCount;
                bool bImmediateSwitchRequired = false;

                // A changed core count is applied at once instead of waiting out the smoothing in
                // GetFinalEPCount.
                if (info.CurrentCPUCount != info.TargetCPUCount)
                {
                    bImmediateSwitchRequired = true;
                }

                FinalEPCount = GetFinalEPCount(EPCount, oPartition, bImmediateSwitchRequired);
                m_Logger.LogLoadBalancer(LogLevel.LOGLEVEL_TRACE, String.Format("GetFinalEPCount(TargetEPCount={0}, oPartition={1}) returned {2}", EPCount, oPartition.Id, FinalEPCount));

                info.RecognitionProcessCounters = CalculateCPUListFromFinalEPCount(FinalEPCount, info.TargetCPUCount);
                info.KeepTargetConfiguration = false;
            }
        }

        /// <summary>
        /// Smooths changes in the extraction process count. Each call appends the new target, the
        /// partition's present count and a timestamp to the partition's PartitionConfigurationInfos
        /// list; the switch happens only once the accumulated mismatch in process-seconds passes
        /// the threshold in CalculateFinalEPCount. A switch clears the list, so the next change
        /// starts from nothing.
        /// </summary>
        private Int32 GetFinalEPCount(Int32 TargetEPCount, Partition oPartition, bool bImmediateSwitchRequired)
        {
            List<PartitionConfigurationInfo> oConfigInfos;

            oConfigInfos = oPartition.PartitionConfigurationInfos;

            Int32 CurrentEPCount = oPartition.GetTargetConfiguration().ExtractionProcessCount;

            PartitionConfigurationInfo info = new PartitionConfigurationInfo();
            info.TargetEPCount = TargetEPCount;
            info.CurrentEPCount = CurrentEPCount;
            info.Time = DateTime.Now;

            oConfigInfos.Add(info);

            // A target different from the previous one restarts the record with only the newest
            // entry, so mismatch time from an older target never counts toward a new one.
            if ((oConfigInfos.Count > 1) && (oConfigInfos[oConfigInfos.Count - 2].TargetEPCount != TargetEPCount))
            {
                oConfigInfos.RemoveRange(0, oConfigInfos.Count - 1);
            }

            Int32 FinalEPCount;
            double DiffArea = 0.0;

            // Start advances with each entry, so every interval is weighted by the mismatch at
            // its start. Example: with a mismatch of 2, entries at 0, 2 and 5 seconds give
            // 2*2 + 2*3 = 10.
            PartitionConfigurationInfo start = oConfigInfos[0];
            for (Int32 i = 1; i < oConfigInfos.Count; i++)
            {
                PartitionConfigurationInfo end = oConfigInfos[i];
                double DiffTime = (end.Time - start.Time).TotalSeconds;
                DiffArea += Math.Abs(start.CurrentEPCount - start.TargetEPCount) * DiffTime;
                start = end;
            }

            if (bImmediateSwitchRequired)
            {
                FinalEPCount = TargetEPCount;
            }
            else
            {
                FinalEPCount = CalculateFinalEPCount(DiffArea, CurrentEPCount, TargetEPCount, oPartition);
            }

            // After a switch the record is empty; when the count stays, the latest entry keeps the
            // present count, so the mismatch keeps accumulating on the next call.
            if (FinalEPCount == TargetEPCount)
            {
                oConfigInfos.Clear();
            }
            else if (FinalEPCount == CurrentEPCount)
            {
                oConfigInfos[oConfigInfos.Count - 1].CurrentEPCount = FinalEPCount;
            }
            else
            {
                if (oConfigInfos.Count > 1)
                {
                    if (oConfigInfos[oConfigInfos.Count - 2].TargetEPCount != TargetEPCount)
                    {
                        oConfigInfos.RemoveRange(0, oConfigInfos.Count - 1);
                    }
                }
                foreach (PartitionConfigurationInfo curInfo in oConfigInfos)
                {
                    curInfo.CurrentEPCount = CurrentEPCount;
                }
            }

            return FinalEPCount;
        }

        /// <summary>
        /// A partition without processes gets the target at once. Otherwise the target wins only
        /// when DiffArea exceeds 5: a first call with one entry gives 0 and keeps the count, and a
        /// second call 3 seconds later with a mismatch of 2 gives 6 and switches.
        /// </summary>
        public Int32 CalculateFinalEPCount(double DiffArea, Int32 CurrentEPCount, Int32 TargetEPCount, Partition oPartition)
        {
            if (CurrentEPCount == 0)
            {
                return TargetEPCount;
            }

            if (DiffArea > 5.0)
            {
                return TargetEPCount;
            }
            else
            {
                return CurrentEPCount;
            }
        }

        /// <summary>
        /// Estimates how many extraction processes keep CPUCount cores busy with the documents in
        /// the history. The average page count uses integer division, is scaled by the partition's
        /// ProcessedPageAverageInPercent and rounded up. PartitionUtilization is pages per core, so
        /// 10 documents averaging 3 pages on 4 cores give 7.5.
        /// </summary>
        public static Int32 GetTargetEPCount(HistoricItem oHistItem, Partition Partition, Int32 CPUCount, out double PartitionUtilization)
        {
            Int32 MinPageCountBatchDocument = Int32.MaxValue;
            Int32 MaxPageCountBatchDocument = Int32.MinValue;
            Int32 AvgPageCountBatchDocument = 0;
            Int32 cntBatchDocuments;

            Int32 SumPages = 0;
            Int32 PageListSize = oHistItem.DocumentStructure.Count;
            Int32 i;
            Int32 iPagesInDocument;
            Int32 EPCount = 0;

            PartitionUtilization = 0.0;

            if (CPUCount == 0)
            {
                return 0;
            }

            if (PageListSize == 0)
            {
                return -1;
            }

            for (i = 0; i < PageListSize; i++)
            {
                iPagesInDocument = oHistItem.DocumentStructure[i];
                MinPageCountBatchDocument = Math.Min(MinPageCountBatchDocument, iPagesInDocument);
                MaxPageCountBatchDocument = Math.Max(MaxPageCountBatchDocument, iPagesInDocument);
                SumPages += iPagesInDocument;
            }

            AvgPageCountBatchDocument = SumPages / PageListSize;

            AvgPageCountBatchDocument = Convert.ToInt32(Math.Ceiling((AvgPageCountBatchDocument * Partition.ProcessedPageAverageInPercent)));

            PartitionUtilization = (double)(AvgPageCountBatchDocument * PageListSize) / (double)CPUCount;

            // A single core always gets one process; the utilization computed above is still
            // reported.
            if (CPUCount == 1)
            {
                return 1;
            }

            // Many short documents (more than four per core, at most two pages each) or
            // single-page documents get one process per core.
            if (((PageListSize > 4 * CPUCount) && (AvgPageCountBatchDocument <= 2)) || (AvgPageCountBatchDocument == 1))
            {
                return CPUCount;
            }

            // A lone multi-page document is handled by one process.
            if ((PageListSize == 1) && (AvgPageCountBatchDocument > 1))
            {
                return 1;
            }

            // Otherwise the counters grow in a fixed rhythm of four document steps and then one
            // page step, until documents times pages reach CPUCount or both run out; the document
            // count is the result. With 4 cores and 10 three-page documents, documents reach 4 and
            // the result is 4. With 8 cores and 3 five-page documents, documents stop at 3 and
            // pages reach 3, giving a product of 9 and a result of 3.
            cntBatchDocuments = 0;
            Int32 cntActualPagesInDocument = 1;

            Int32 VirtualProcessingTime = cntBatchDocuments * cntActualPagesInDocument;
            int iStepCounter = 1;
            while ((VirtualProcessingTime < CPUCount) && ((cntBatchDocuments < PageListSize) || (cntActualPagesInDocument < AvgPageCountBatchDocument)))
            {
                if (iStepCounter <= 4)
                {
                    if (cntBatchDocuments < PageListSize)
                    {
                        cntBatchDocuments++;
                    }
                }
                else
                {
                    if (cntActualPagesInDocument < AvgPageCountBatchDocument)
                    {
                        cntActualPagesInDocument++;
                    }
                    iStepCounter = 0;
                }
                iStepCounter++;
                VirtualProcessingTime = cntBatchDocuments * cntActualPagesInDocument;
            }

            EPCount = cntBatchDocuments;

            return EPCount;
        }

        /// <summary>
        /// Splits CPUCount cores as evenly as possible over FinalEPCount processes, giving one
        /// extra core each to the first entries: 7 cores over 3 processes give [3, 2, 2]. Entries
        /// of exactly one core are then written as 0, so 4 cores over 4 processes give [0, 0, 0,
        /// 0]. The list length is the process count.
        /// </summary>
        public static List<Int32> CalculateCPUListFromFinalEPCount(Int32 FinalEPCount, Int32 CPUCount)
        {
            Int32 CountGreater = 0;
            List<Int32> vMapping = new List<Int32>();

            if (FinalEPCount > 0)
            {
                CountGreater = CPUCount / FinalEPCount;
            }
            int i;
            for (i = 0; i < FinalEPCount; i++)
            {
                vMapping.Add(CountGreater);
            }
            int Remainder = CPUCount - (FinalEPCount * CountGreater);
            for (i = 0; i < Remainder; i++)
            {
                vMapping[i] = vMapping[i] + 1;
            }
            for (i = 0; i < FinalEPCount; i++)
            {
                if (vMapping[i] == 1)
                {
                    vMapping[i] = 0;
                }
            }

            return vMapping;
        }

        /// <summary>
        /// Shares UsableCPUResources among partitions in proportion to their session counts,
        /// rounding by largest remainder with at least one core for each partition that has
        /// sessions. When pending sessions are flagged they are added to each entry's SessionCount,
        /// so the caller's entries change. With no sessions at all the system counts as idle and
        /// the TargetCPUCount values stay as they came in.
        /// </summary>
        public static void AnalyzeSessionData(List<CPUResourceConfiguration> vPartitionInfo, bool bHavePendingSessions, Int32 UsableCPUResources, out bool bSystemIsIdle)
        {
            Int32 SumSessionCount = 0;
            double TargetCPUCount = 0;
            double Session_i_Fraction = 0.0;
            Int32 CountSmaller = 0;
            double Remainder = 0.0;

            foreach (CPUResourceConfiguration pInfo in vPartitionInfo)
            {
                if (bHavePendingSessions)
                {
                    pInfo.SessionCount += pInfo.PendingSessionCount;
                }
                SumSessionCount += pInfo.SessionCount;
            }

            if (SumSessionCount > 0)
            {
                bSystemIsIdle = false;
            }
            else
            {
                bSystemIsIdle = true;
            }

            Int32 SumCPUCount = 0;
            if (SumSessionCount > 0)
            {
                foreach (CPUResourceConfiguration pInfo in vPartitionInfo)
                {
                    // E.g. 8 usable cores and sessions 3, 1, 1 give shares 4.8, 1.6, 1.6, floors
                    // 4, 1, 1 and remainders 0.8, 0.6, 0.6.
                    Session_i_Fraction = ((Int32)pInfo.SessionCount) / (double)SumSessionCount;
                    TargetCPUCount = UsableCPUResources * Session_i_Fraction;
                    CountSmaller = (Int32)Math.Floor(TargetCPUCount);
                    if (CountSmaller > 0)
                    {
                        Remainder = TargetCPUCount - CountSmaller;
                    }
                    else
                    {
                        // A partition with sessions but a share below one core still gets one core
                        // and no remainder, which can push the sum above the usable cores.
                        if (pInfo.SessionCount > 0)
                        {
                            CountSmaller = 1;
                            Remainder = 0.0;
                        }
                        else
                        {
                            CountSmaller = 0;
                            Remainder = 0.0;
                        }
                    }

                    SumCPUCount += CountSmaller;

                    pInfo.TargetCPUCount = CountSmaller;
                    pInfo.Remainder = Remainder;
                }

                // Leftover cores go one each to the entries with the largest remainders: in the
                // example 2 are left, giving 5, 2, 1, and which of the two 0.6 entries gets a core
                // is not fixed because List.Sort is not stable. Sorting reorders the caller's
                // list.
                if (UsableCPUResources > SumCPUCount)
                {
                    vPartitionInfo.Sort(SortByRemainder);

                    int i = UsableCPUResources - SumCPUCount;
                    int ipos = 0;
                    do
                    {
                        vPartitionInfo[ipos].TargetCPUCount++;
                        ipos++;
                        i--;
                    } while (i > 0);
                }
                else if (SumCPUCount > UsableCPUResources)
                {
                    // Surplus cores are taken one at a time from entries above one core, largest
                    // first, in repeated passes: 3 usable cores with sessions 8, 1, 1 give 2, 1, 1
                    // and then 1, 1, 1. Once every entry is down to one core the loop stops, so
                    // the total can stay above the usable count.
                    int i = SumCPUCount - UsableCPUResources;
                    bool bWasInSegment = false;
                    vPartitionInfo.Sort(SortByCPUCount);

                    do
                    {
                        bWasInSegment = false;

                        for (int iCounter = 0; iCounter < vPartitionInfo.Count; iCounter++)
                        {
                            if (vPartitionInfo[iCounter].TargetCPUCount > 1)
                            {
                                vPartitionInfo[iCounter].TargetCPUCount--;
                                i--;
                                bWasInSegment = true;
                                if (i == 0)
                                {
                                    break;
                                }
                            }
                        }

                    } while ((i > 0) && (bWasInSegment == true));
                }


            }
        }

        /// <summary>
        /// Adds up the extraction processes all partitions will need, using a partition's existing
        /// target for entries marked KeepTargetConfiguration. The total is stored in the
        /// ResourceManager before any partition applies its new configuration. Kept partitions are
        /// not reapplied, and names the PartitionManager cannot resolve are skipped.
        /// </summary>
        private void SetTargetConfiguration(List<CPUResourceConfiguration> vPartitionInfo)
        {
            Int32 NewExtractionProcessCount = 0;
            foreach (CPUResourceConfiguration pInfo in vPartitionInfo)
            {
                if (!pInfo.KeepTargetConfiguration)
                {
                    NewExtractionProcessCount += pInfo.ExtractionProcessCount;
                }
                else
                {
                    Partition oTempPartition = m_PartitionManager.GetPartitionByName(pInfo.PartitionName);
                    if (oTempPartition != null)
                    {
                        CPUResourceConfiguration oTempConfig = oTempPartition.GetTargetConfiguration();
                        NewExtractionProcessCount += oTempConfig.ExtractionProcessCount;
                    }
                }
            }
            if (NewExtractionProcessCount != m_ResourceManager.TargetExtractionProcessCount)
            {
                m_Logger.LogLoadBalancer(LogLevel.LOGLEVEL_INFO, String.Format("TargetExtractionProcessCount changed {0} -> {1}", m_ResourceManager.TargetExtractionProcessCount.ToString(), NewExtractionProcessCount.ToString()));
            }
            m_ResourceManager.TargetExtractionProcessCount = NewExtractionProcessCount;

            foreach (CPUResourceConfiguration pInfo in vPartitionInfo)
            {
                if (!pInfo.KeepTargetConfiguration)
                {
                    Partition oPartition = m_PartitionManager.GetPartitionByName(pInfo.PartitionName);
                    if (oPartition != null)
                    {
                        oPartition.SetTargetConfiguration(pInfo);
                    }
                }
            }
        }

        /// <summary>
        /// Comparer that gives descending remainder order, so leftover cores go to the largest
        /// remainders first.
        /// </summary>
        private static Int32 SortByRemainder(CPUResourceConfiguration x, CPUResourceConfiguration y)
        {
            if (x.Remainder == y.Remainder)
            {
                return 0;
            }
            else if (x.Remainder > y.Remainder)
            {
                return -1;
            }
            else
            {
                return 1;
            }
        }

        /// <summary>
        /// Comparer that gives descending TargetCPUCount order, so surplus cores are taken from the
        /// largest shares first.
        /// </summary>
        private static Int32 SortByCPUCount(CPUResourceConfiguration x, CPUResourceConfiguration y)
        {
            if (x.TargetCPUCount == y.TargetCPUCount)
            {
                return 0;
            }
            else if (x.TargetCPUCount > y.TargetCPUCount)
            {
                return -1;
            }
            else
            {
                return 1;
            }
        }
        #endregion
    }
}
