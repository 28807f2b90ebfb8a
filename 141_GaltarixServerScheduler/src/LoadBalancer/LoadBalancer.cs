using System;
using System.Collections.Generic;
using System.Globalization;
using Galtarix.Server.Scheduler.Interface;
using Galtarix.Server.Scheduler.Partitions;
using Galtarix.Server.Scheduler.ResourceHandling;
using Galtarix.Server.Scheduler.BatchProcessing;
using Galtarix.Mailroom.Application;
using Process = System.Diagnostics.Process;
using System.Linq;
using System.Threading;

namespace Galtarix.Server.Scheduler.LoadBalancer
{
	/// <summary>
	/// The LoadBalancer is calculating the target configuration
	/// </summary>
    public class LoadBalancer
    {
		private const string SERVER_SCHEDULER_SERVICE_PROCESS_NAME = "ServerSchedulerService";
		private const string EXTRACTION_PROCESS_NAME = "ExtractionProcess";
		private const string RECOGNITION_PROCESS_NAME = "RecognitionProcess";
		private const string MAILROOM_PROCESS_NAME = "MailroomProcess";

		private const int TIME_BEFORE_TERMINATING_E_PS = 1;

		private static bool _stopLoadBalancer;

		private int _maxCpuResources = 1;
		private int _usableCpuResources = 1;

		private int _maxMemoryUsageInMb;

		private PartitionManager _partitionManager;
		private ResourceManager _resourceManager;
		private BatchProcessingManager _batchProcessingManager;

		/// <summary>
		/// Mutex is needed to synchronize calculations against external partition-remove-commands
		/// </summary>
		private readonly Mutex _calculateMutex;

		/// <summary>
		/// If LoadBalancer was initialized
		/// </summary>
		private bool _initialized;

		/// <summary>
		/// TRUE = AutoStart BPP configuration
		/// </summary>
		private bool _autoStartBatchProcessingProcesses;

		/// <summary>
		/// TRUE = there are pending batches
		/// </summary>
		private bool _hasPendingBatches;

		private readonly SchedulerLogger _logger;

		/// <summary>
		/// Constructor for LoadBalancer
		/// </summary>
		public LoadBalancer()
		{
			_logger = SchedulerLogger.GetInstance();
			_stopLoadBalancer = false;

			_calculateMutex = new Mutex(false);
			_initialized = false;
		}

		/// <summary>
		/// Initialize the LoadBalancer
		/// </summary>
		/// <param name="partitionManager">The partitionmanager</param>
		/// <param name="resManager">The resourcemanager</param>
		/// <param name="batchProcessingManager">The batchProcessingManager</param>
		/// <param name="autoStartBatchProcessingProcesses">If TRUE BPP configuration is auto started</param>
		public void Initialize(PartitionManager partitionManager, ResourceManager resManager, BatchProcessingManager batchProcessingManager, bool autoStartBatchProcessingProcesses)
		{
			if (!_initialized)
			{
				_partitionManager = partitionManager;
				_resourceManager = resManager;
				_batchProcessingManager = batchProcessingManager;
                _autoStartBatchProcessingProcesses = autoStartBatchProcessingProcesses;

                _maxCpuResources = Configuration.Instance.RegistryKeyMaxUsedCores;
                if (_maxCpuResources <= 0)
                {
                    _maxCpuResources = Environment.ProcessorCount;
                }
                _usableCpuResources = _maxCpuResources;

                _maxMemoryUsageInMb = Configuration.Instance.RegistryKeyMaxMemoryUsageInMb;
                if (_maxMemoryUsageInMb < 0)
                {
                    _maxMemoryUsageInMb = 0; //Max memory = 0 -> no memory limit check
                }

			    _initialized = true;
			}
		}

        public int MaxCpuResources
        {
            get { return _maxCpuResources; }
            set
            {
                if (value <= 0)
                {
                    value = Environment.ProcessorCount;
                }
                //> 0 check for regkey avoids exception for nullable value
                var maxUsedCpus = Configuration.Instance.RegistryKeyMaxUsedCores;
                if (maxUsedCpus > 0 && value > maxUsedCpus)
                {
                    value = maxUsedCpus;
                }
                _maxCpuResources = value;
            }
        }

        public int UsableCpuResources
        {
            get { return _usableCpuResources; }
            set { _usableCpuResources = value; }
        }

        public bool HasPendingBatches
        {
            set { _hasPendingBatches = value; }
        }

		/// <summary>
		/// Calculate and set the new target configuration (ep count, number of rec. processes)
		/// </summary>
		public void CalculateTargetConfiguration()
		{
			var offsetTimeSpan = new TimeSpan(0, TIME_BEFORE_TERMINATING_E_PS, 0);

			// The mutex serializes this whole round against external partition-remove commands;
			// the release is in a finally block, so an exception still frees it.
			_calculateMutex.WaitOne();
			try
			{
			if (!_stopLoadBalancer)
			{
				// Pending sessions count toward the core split only when fewer sessions run than
				// there are target batch workers.
				bool patchPendingSession = false;
				List<CpuResourceConfiguration> partitionInfo = _partitionManager.GetPartitionResourceConfiguration(offsetTimeSpan);

				//Get overall BPP TASK counts...
				var currentBPPCount = _batchProcessingManager.GetCurrentBatchCount();
				var targetBPPCount = _batchProcessingManager.GetTargetBatchCount();

				var currentSessionCount = partitionInfo.Sum(t => t.SessionCount);

				if (currentSessionCount < targetBPPCount)
				{
					patchPendingSession = true;			
				}

				// Usable cores are reset on every round, so a memory squeeze lowers them only
				// while the squeeze lasts. For example, a 4096 MB limit with 8 GB in use gives
				// 0.5, so 8 cores become 4, and never fewer than 1.
				_usableCpuResources = MaxCpuResources; //Reset value to default
				if (_maxMemoryUsageInMb > 0)
                {
                    //Convert mb into byte
                    var maxMemoryUsaageInByte = _maxMemoryUsageInMb*1024L*1024L; 
                    var currentMemoryInUse = MemoryInUse;

                    if (currentMemoryInUse > maxMemoryUsaageInByte)
                    {
                        var maxMemoryUsagePerCent = (double) maxMemoryUsaageInByte/(double) currentMemoryInUse;
                        _usableCpuResources = (int) (MaxCpuResources*maxMemoryUsagePerCent);
                        _usableCpuResources = Math.Max(1, _usableCpuResources);

                    }
                    
                }

				_logger.LogLoadBalancer(LogLevel.Debug, "Start CalculateTargetConfiguration");
				// AnalyzeCpuResources must run before SetTargetConfiguration because it fills
				// TargetCpuCount, RecognitionProcessCounters and KeepTargetConfiguration, which
				// SetTargetConfiguration reads.
				AnalyzeCpuResources(partitionInfo, patchPendingSession);
				SetTargetConfiguration(partitionInfo);

                //Calculate BPP (BPP=Batch Processing Process = OpenBatch process) count depending on partition utilization
                if (_autoStartBatchProcessingProcesses)
                {
                    int newTargetBPPCount = AnalyzePartitionUtilization(partitionInfo, currentBPPCount, targetBPPCount, currentSessionCount);
					if (newTargetBPPCount != targetBPPCount)
					{
						_logger.LogLoadBalancer(LogLevel.Info, string.Format("TargetBPPCount changed from {0} -> {1}", targetBPPCount.ToString(CultureInfo.InvariantCulture), newTargetBPPCount.ToString(CultureInfo.InvariantCulture)));
					}

					_batchProcessingManager.SetTargetBatchCount(newTargetBPPCount);
				}

				// Close unused partitions
				CloseIdlePartitions();

				// Update number of recognition processes running for OEM-Library
				var recCount = _partitionManager.GetPartitionsRecognitionCount();
				// Failures while updating the counter are swallowed so that a counter problem
				// cannot end the round before the mutex is released.
				try
				{
					SchedulerHelperClass.NumberOfRecognitionProcesses.RawValue = recCount;
				}
				catch{}
					
				_logger.LogLoadBalancer(LogLevel.Debug, "Stop CalculateTargetConfiguration");
			}
			}
			finally
			{
			_calculateMutex.ReleaseMutex();
			}
		}

		/// <summary>
		/// Checks if a partition utilization is less than 80% (Idle) or overloaded
		/// </summary>
		/// <returns>New BPPCount</returns>
		private int AnalyzePartitionUtilization(IEnumerable<CpuResourceConfiguration> vCpuResourceConfig, int currentBppCount, int targetBppCount, int currentSessionCount)
		{
			// Check for idle situation
			bool foundIdlePartition = false;
			bool utilizationMax = false;

			int newBppCount = currentBppCount;
            foreach (CpuResourceConfiguration conf in vCpuResourceConfig)
			{
				if (conf.TargetCpuCount > 0)
				{
					// The idle check (below 0.8) takes precedence over the overload check (above
					// 10 with more than 2 sessions). Partitions with no target cores are ignored.
					if (conf.PartitionUtilization < 0.8) //various stuff is running but idle...
					{
                        _logger.LogLoadBalancer(LogLevel.Debug, string.Format("Found idle situation: Partition {0}, PartitionUtilization {1}, TargetCPUCount {2}", conf.PartitionName, conf.PartitionUtilization.ToString(CultureInfo.InvariantCulture), conf.TargetCpuCount.ToString(CultureInfo.InvariantCulture)));
						foundIdlePartition = true;
					}
					else if (conf.PartitionUtilization > 10 && conf.SessionCount > 2) //Partition is at its limit
					{
                        _logger.LogLoadBalancer(LogLevel.Debug, string.Format("Found overload situation: Partition {0}, PartitionUtilization {1}, TargetCPUCount {2}", conf.PartitionName, conf.PartitionUtilization.ToString(CultureInfo.InvariantCulture), conf.TargetCpuCount.ToString(CultureInfo.InvariantCulture)));
						utilizationMax = true;
					}
				}
			}

			// If we're in idle situation and current BppCount == Target then increase BPPCount by 1
			if (foundIdlePartition)
			{
				// A worker is added only when the previous target has been reached, batches are
				// waiting, and the worker count is still below the usable cores. This grows the
				// count by at most one per round.
				if (currentBppCount == targetBppCount && _hasPendingBatches && currentBppCount < _usableCpuResources)
				{
					newBppCount = targetBppCount + 1;
				}

                _logger.LogLoadBalancer(LogLevel.Debug,
                    string.Format("AnalyzePartitionUtilization: NewBPPCount={0} TargetBPPCount={1} CurrentBPPCount={2} CurrentSessionCount={3} HasPendingBatches={4}",
                    newBppCount, targetBppCount, currentBppCount, currentSessionCount, _hasPendingBatches));
			}
			else if(utilizationMax && currentBppCount == targetBppCount)
			{
				newBppCount = targetBppCount - 1;
				newBppCount = Math.Max(1, newBppCount); //newBppCount must not be less than 1
			}

			// This runs last and overrides both adjustments: with no sessions and no pending
			// batches, the count drops straight to 1.
			if (!_hasPendingBatches && currentSessionCount == 0) //Fallback for fast cleanup on long-partition-life-time...
			{
				newBppCount = 1;
			}

			return newBppCount;
		} 

		/// <summary>
		/// Close idle partitions. Partitions with no sessions shouldn't be there anymore
		/// <remarks>This should be done only when we know it is safe to do so. Currently LB will do it only after an (idle) calculation round.</remarks>
		/// </summary>
		private void CloseIdlePartitions()
		{
			// TimeSpan.MinValue is passed as the offset here, unlike the one-minute offset used
			// for the calculation itself.
			List<CpuResourceConfiguration> partitionInfo = _partitionManager.GetPartitionResourceConfiguration(TimeSpan.MinValue);
			foreach (CpuResourceConfiguration conf in partitionInfo)
			{
				if (conf.SessionCount == 0 && !conf.HasCpuResources)
				{
					_partitionManager.TryClosePartition(conf.PartitionName);
				}
			}
		}

		/// <summary>
		/// Go through al sessions in a "virtual queue" and calculate the
		/// number of sessions per partition.
		/// </summary>
		/// <param name="cpuResources">The list with resources</param>
		/// <param name="havePendingSessions">If TRUE, pending sessions should be taken into account</param>
		private void AnalyzeCpuResources(List<CpuResourceConfiguration> cpuResources, bool havePendingSessions)
		{
			bool systemIsIdle = AnalyzeSessionData(cpuResources, havePendingSessions, _usableCpuResources);
			AnalyzeHistoricData(cpuResources, systemIsIdle);
		}

		private void AnalyzeHistoricData(IEnumerable<CpuResourceConfiguration> partitionInfo, bool systemIsIdle)
		{
			foreach (CpuResourceConfiguration info in partitionInfo)
			{
				Partition partition = _partitionManager.GetPartitionByName(info.PartitionName);
				List<HistoricItem> histItems = partition.GetActiveHistoryItems();
				var wholeHist = new HistoricItem();
				foreach (HistoricItem hist in histItems)
					wholeHist.Append(hist);

				AnalyzeBatchInfo(wholeHist, info, partition, systemIsIdle);
			}
		}

		private void AnalyzeBatchInfo(HistoricItem histItem, CpuResourceConfiguration info, Partition partition, bool systemIsIdle)
		{
			info.RecognitionProcessCounters = null;
			// A partition with no target cores gets an empty process list. During an idle round,
			// if it was used in the last minute, its previous target is kept instead.
			if (info.TargetCpuCount == 0)
			{
				if (info.CurrentCpuCount > 0)
				{
					if (systemIsIdle)
					{
						if (partition.GetLastUsed().TotalMinutes < TIME_BEFORE_TERMINATING_E_PS)							
						{
							// give partition time and don't touch it
							info.KeepTargetConfiguration = true;
							return;
						}
                        info.RecognitionProcessCounters = new List<int>();
						info.KeepTargetConfiguration = false;
						return;
					}
				}
                info.RecognitionProcessCounters = new List<int>();
				info.KeepTargetConfiguration = false;
				return;
			}

			// The result sign has meaning: 0 means no cores, a negative value means no history yet
			// (pending sessions) and the configuration is kept, and a positive value is the
			// extraction process count.
			int targetEpCount = GetTargetExtractionProcessCount(histItem, partition, info.TargetCpuCount, out info.PartitionUtilization);
            _logger.LogLoadBalancer(LogLevel.Debug, string.Format("GetTargetExtractionProcessCount(DocCount={0}, CPUCount={1}, oPartition={2}) returned " + targetEpCount, histItem.DocumentCount, info.TargetCpuCount, partition.Id));
			if (targetEpCount == 0)
			{
				info.KeepTargetConfiguration = false;
                info.RecognitionProcessCounters = new List<int>();
				_logger.LogLoadBalancer(LogLevel.Debug, string.Format("AnalyzeBatchInfo: TargetCPUCount={0} Partition={1} TargetEPCount={2}",info.TargetCpuCount, partition.Id, targetEpCount));
				return;
			}

			if (targetEpCount < 0) //There is a Pending Session and this one has a target configuration which is 1 ep and n rp
			{
				// the pending batches are still waiting
				info.KeepTargetConfiguration = true;
				_logger.LogLoadBalancer(LogLevel.Debug, string.Format("Partition {0} with pending sessions, keep configuration" ,partition.Id));
				return;
			}

			if (targetEpCount > 0)
			{
				// A change in the partition's core count applies the new extraction count at once.
				// Otherwise the accumulated history decides whether to switch.
				bool immediateSwitchRequired = info.CurrentCpuCount != info.TargetCpuCount;
				int finalEpCount = GetFinalEpCount(targetEpCount, partition, immediateSwitchRequired);
                _logger.LogLoadBalancer(LogLevel.Debug, string.Format("GetFinalEPCount(TargetEPCount={0}, oPartition={1}) returned " + finalEpCount, targetEpCount, partition.Id));
				info.RecognitionProcessCounters = CalculateCpuListFromFinalExtractionProcessCount(finalEpCount, info.TargetCpuCount);
				info.KeepTargetConfiguration = false;
			}
		}

		private int GetFinalEpCount(int targetEpCount, Partition partition, bool immediateSwitchRequired)
		{
			//TargetEPCount is the new one
			var partitionConfigurationInfo = new PartitionConfigurationInfo();
			// Each round appends one entry to the partition's history. The list is cleared once
			// the target is reached and trimmed when a new target appears, so it grows only while
			// a change is being deferred.
			List<PartitionConfigurationInfo> infos = partition.PartitionConfigurationInfos;            
			int epCount = partition.TargetConfiguration.ExtractionProcessCount; //This is the old one..
            partitionConfigurationInfo.TargetEpCount = targetEpCount;
            partitionConfigurationInfo.CurrentEpCount = epCount;
            partitionConfigurationInfo.Time = DateTime.Now;
            infos.Add(partitionConfigurationInfo);
			// A new target starts a new history with only the latest entry.
			if (infos.Count > 1 && infos[infos.Count - 2].TargetEpCount != targetEpCount)
			{
				infos.RemoveRange(0, infos.Count - 1);
			}

			double areaOfDifference = 0;
			PartitionConfigurationInfo last = infos[0];
			for (int i = 1; i < infos.Count; i++)
			{
				PartitionConfigurationInfo info = infos[i];
				double timeDiff = (info.Time - last.Time).TotalSeconds;

			    areaOfDifference += Math.Abs(last.CurrentEpCount - last.TargetEpCount) * timeDiff;
			    last = info;
			}

            // The new count is applied either immediately or once the area of difference exceeds
            // the threshold in CalculateFinalEpCount.
            int finalEpCount = immediateSwitchRequired ? targetEpCount :
                CalculateFinalEpCount(areaOfDifference, epCount, targetEpCount);

			if (finalEpCount == targetEpCount)
			{
				// all stuff is done, clear history data
				infos.Clear();
			}
			else if (finalEpCount == epCount)
			{
				// change last entry, go on with new calculation
				infos[infos.Count - 1].CurrentEpCount = finalEpCount;
			}
			else
			{
				// EP count must be changed
				if (infos.Count > 1 && infos[infos.Count - 2].TargetEpCount != targetEpCount)
				{
					// new TargetEpCount recognized, purge history
					infos.RemoveRange(0, infos.Count - 1);
				}
				foreach (PartitionConfigurationInfo info in infos)
				{
					info.CurrentEpCount = epCount;
				}
			}

			return finalEpCount;
		}

        /// <summary>
        /// Returns the final ep count dependent of the passed area of difference. 
        /// </summary>
        public static int CalculateFinalEpCount(double diffArea, int currentEpCount, int targetEpCount)
        {
            // When no extraction process is running there is nothing to keep, so the target
            // applies at once. Otherwise an area of 5 or less keeps the current count; a NaN area
            // also keeps it.
            if (currentEpCount == 0)
            {
                return targetEpCount;
            }
            return !(diffArea > 5) ? currentEpCount : targetEpCount;
        }

		/// <summary>
		/// Get the best value for a number of extraction processes concerning the number of CPUs and the documents
		/// </summary>
		/// <param name="histItem">The historic info for a documents structure, understand, in the past successful processed</param>
		/// <param name="partition">The partition for reference</param>
		/// <param name="cpuCount">The number of CPU</param>
        /// <param name="partitionUtilization">The utilization of the current partition</param>
		/// <returns>Number of extraction processes</returns>
        public static int GetTargetExtractionProcessCount(HistoricItem histItem, Partition partition, int cpuCount, out double partitionUtilization)
		{
			int minEpForSameMemUsage = int.MaxValue; //So that the first value initializes min/max
			int maxEpForSameMemUsage = int.MinValue;

			// Each DocumentStructure entry is one document's process/task count from history.
			int docCap = histItem.DocumentStructure.Count;
			int totalProcess = 0;
            partitionUtilization = 0;

			if (cpuCount == 0)
			{
				return 0;
			}
			if (docCap == 0) //No referencing values
			{
				return -1;
			}

			for (int index = 0; index < docCap; ++index)
			{
				int procTaskCount = histItem.DocumentStructure[index];
				minEpForSameMemUsage = Math.Min(minEpForSameMemUsage, procTaskCount);
				maxEpForSameMemUsage = Math.Max(maxEpForSameMemUsage, procTaskCount);
				totalProcess += procTaskCount;
			}

			// The average is integer division, then scaled by the processed-page share and rounded
			// up. For example, totals 25 over 10 docs give 2, and 2 × 0.6 = 1.2 becomes 2.
			int averageEp = totalProcess/docCap;

			averageEp = Convert.ToInt32(Math.Ceiling(averageEp*partition.ProcessedPageAverageInPercent));

            // The multiplication is done in int before dividing. For example, 3 × 10 docs / 8
            // cores = 3.75; this is the value compared with 0.8 and 10 when sizing workers.
            partitionUtilization = averageEp * docCap / (double)cpuCount;

			if (cpuCount == 1)
			{
				return 1;
			}

			// With many documents per core and few processes each, or single-process documents,
			// each core gets its own extraction process.
			if ((docCap > 4*cpuCount && averageEp <= 2) ||
			    averageEp == 1)
			{
				return cpuCount; // load is high - assume max EP count
			}

			if (docCap == 1 && averageEp > 1) // single doc with high EP count - assume 1
			{
				return 1;
			}

			// x grows four steps for each one step of y until x × y reaches the core count. For
			// example, with 8 cores, 10 docs and an average of 3: x = 4, then y = 2 gives 8, so 4
			// is returned.
			int x = 0;
			int y = 1;
			int curCpu = 0;
			int mulCount = 1;
			while (curCpu < cpuCount && (x < docCap || y < averageEp))
			{
				if (mulCount <= 4)
				{
					if (x < docCap)
					{
						x++;
					}
				}
				else
				{
					if (y < averageEp)
					{
						y++;
					}
					mulCount = 0;
				}
				mulCount++;
				curCpu = x*y;
			}
			return x;
		}

        /// <summary>
        /// Cores are split evenly across extraction processes, the remainder goes to the first
        /// entries, and any entry left with exactly 1 becomes 0. For example, 3 processes on 8
        /// cores give [3,3,2], and 4 processes on 5 cores give [2,0,0,0]. A count of 0 yields an
        /// empty list.
        /// </summary>
        public static List<int> CalculateCpuListFromFinalExtractionProcessCount(int finalEpCount, int cpuCount)
		{
			int instances = 0;
		    var cpuList = new List<int>();
            if (finalEpCount > 0)
			{
				instances = cpuCount/finalEpCount;
			}
			for (int i = 0; i < finalEpCount; i++)
			{
				cpuList.Add(instances);
			}
			var overBooking = cpuCount - (finalEpCount * instances);
			for (int i = 0; i < overBooking; i++)
			{
				cpuList[i] = cpuList[i] + 1;
			}
			for (int i = 0; i < finalEpCount; i++)
			{
				if (cpuList[i] == 1)
				{
					cpuList[i] = 0;
				}
			}
		    return cpuList;
		}

        public static bool AnalyzeSessionData(List<CpuResourceConfiguration> partitionInfo, bool havePendingSessions, int usableCpuResources)
        {
            int sessionCount = 0;
            foreach (CpuResourceConfiguration info in partitionInfo)
            {
                if (havePendingSessions)
                {
                    // This mutates the shared configuration objects, so the added pending sessions
                    // are also seen by later steps of the round.
                    info.SessionCount += info.PendingSessionCount;
                }
                sessionCount += info.SessionCount;
            }

            bool systemIsIdle = sessionCount <= 0;
            if (sessionCount > 0)
            {
                int processCount = 0;

                // calculate session / cpu for each partition
                foreach (CpuResourceConfiguration info in partitionInfo)
                {
                    // Cores are shared by session proportion and floored. For example, with 5
                    // usable cores and sessions 2 and 1, the exact shares 3.33 and 1.67 become 3
                    // and 1.
                    var sessionToCpuRatio = (double) info.SessionCount/sessionCount;
                    var cpuExact = usableCpuResources*sessionToCpuRatio;
                    var cpuCount = (int) Math.Floor(cpuExact);
                    double remainder = 0;
                    if (cpuCount > 0)
                    {
                        remainder = cpuExact - cpuCount;
                    }
                    else
                    {
                        // prozess-starvation: set at least one process
                        cpuCount = (info.SessionCount > 0) ? 1 : 0;
                    }

                    processCount += cpuCount;
                    info.TargetCpuCount = cpuCount;
                    info.Remainder = remainder;
                }

                if (usableCpuResources > processCount)
                {
                    // resources remain
                    partitionInfo.Sort(SortByRemainder); // biggest remainder first

                    var remainder = usableCpuResources - processCount;
                    int i = 0;
                    do
                    {
                        partitionInfo[i].TargetCpuCount++;
                        i++;
                        remainder--;
                    } while (remainder > 0);
                }
                else if (processCount > usableCpuResources)
                {
                    // special case for additional partitions due to high usage
                    int remainder = processCount - usableCpuResources;
                    // The excess is taken one core at a time from the largest partitions, never
                    // below 1. If every partition is at 1, the loop stops and the total stays
                    // above the usable cores.
                    partitionInfo.Sort(SortByCpuCount); // biggest CPU-Count first

                    bool processDecreased;
                    do
                    {
                        processDecreased = false;
                        foreach (CpuResourceConfiguration info in partitionInfo)
                        {
                            if (info.TargetCpuCount > 1)
                            {
                                info.TargetCpuCount--;
                                remainder--;
                                processDecreased = true;
                                if (remainder == 0)
                                {
                                    break;
                                }
                            }
                        }
                    } while (remainder > 0 && processDecreased != false);
                }
            }
            return systemIsIdle;
        }

		private void SetTargetConfiguration(List<CpuResourceConfiguration> partitionInfo)
		{
			int totalEpCount = 0;
			foreach (CpuResourceConfiguration info in partitionInfo)
			{
				// A kept partition contributes the extraction count of its existing target, and
				// its target object is not replaced in the second loop.
				if (!info.KeepTargetConfiguration)
				{
					totalEpCount += info.ExtractionProcessCount;
				}
				else
				{
					Partition partition = _partitionManager.GetPartitionByName(info.PartitionName);
					if (partition != null)
					{
						CpuResourceConfiguration tmp = partition.TargetConfiguration;
						totalEpCount += tmp.ExtractionProcessCount;
					}
				}
			}

			if (totalEpCount != _resourceManager.TargetExtractionProcessCount)
			{
                _logger.LogLoadBalancer(LogLevel.Info, string.Format("TargetExtractionProcessCount changed {0} -> {1}", _resourceManager.TargetExtractionProcessCount.ToString(CultureInfo.InvariantCulture), totalEpCount.ToString(CultureInfo.InvariantCulture)));
			}

			_resourceManager.TargetExtractionProcessCount = totalEpCount;

			foreach (CpuResourceConfiguration info in partitionInfo)
			{
				if (!info.KeepTargetConfiguration)
				{
					Partition partition = _partitionManager.GetPartitionByName(info.PartitionName);
					if (partition != null)
					{
						partition.TargetConfiguration = info;
					}
				}
			}
		}

	    /// <summary>
	    /// This is the summed working set of the scheduler, extraction, recognition and mailroom
	    /// processes found by name on this machine.
	    /// </summary>
	    private long MemoryInUse
	    {
	        get
	        {
	            long memory = 0;

                //Get all processed within this machine
		        foreach (Process process in Process.GetProcesses())
		        {
                    //Check if the process is a Galtarix Process
		            if (process.ProcessName == SERVER_SCHEDULER_SERVICE_PROCESS_NAME
                        || process.ProcessName == EXTRACTION_PROCESS_NAME
                        || process.ProcessName == RECOGNITION_PROCESS_NAME
                        || process.ProcessName == MAILROOM_PROCESS_NAME)
		            {
                        //Sum up memory of all Galtarix Processes
                        memory += process.WorkingSet64;
		            }
		        }

	            return memory;
	        }
	    }

        // big remainder first
        private static int SortByRemainder(CpuResourceConfiguration x, CpuResourceConfiguration y)
        {
            // The sort is descending, so the biggest remainder comes first.
            if (x.Remainder.Equals(y.Remainder))
            {
                return 0;
            }
            if (x.Remainder > y.Remainder)
            {
                return -1;
            }
            return 1;
        }

        // big cpu count first
        private static int SortByCpuCount(CpuResourceConfiguration x, CpuResourceConfiguration y)
        {
            if (x.TargetCpuCount == y.TargetCpuCount)
            {
                return 0;
            }
            if (x.TargetCpuCount > y.TargetCpuCount)
            {
                return -1;
            }
            return 1;
        }
    }
}
