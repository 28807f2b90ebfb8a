/*
 * Collects database operation reports and periodic process resource samples, and turns them into
 * timed StatisticsReport objects for the reporter callback. Callers push reports through
 * AggregateStatisticReport, which filters them and appends them to a list under one mutex. A
 * resources thread appends process samples to a second list under another mutex. A statistics
 * thread wakes once per reporting period, swaps both lists for empty ones, and passes them to
 * CreateStatisticsReport. That method groups the database reports per database and operation and
 * averages the resource samples. Each thread loops until the matching Stop method sets its stop
 * flag.
 */
using System.Security.Cryptography;
using Galtarix.QUANODOR.Global;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Diagnostics;
using System.Reflection;
using System.Threading;

namespace Galtarix.QUANODOR.Shared.Statistics
{
    // Instantiation of this object must be atomic. That should be done for all threads.
    public class StatisticsManager
    {
        /// <summary>
        /// Called from the statistics thread with each finished report, so it runs on that thread
        /// and not on the caller's.
        /// </summary>
        private readonly Action<StatisticsReport> _statisticsReporter;

        private readonly StatisticsManagerSettings _settings;

        /// <summary>
        /// One lock per list: the first guards _databasesOperationReports and the second guards
        /// _resourcesReports, so producers of each kind block only each other and the swap in the
        /// reporting loop.
        /// </summary>
        private readonly Mutex _databasesStatisticsMutex;
        private readonly Mutex _resourcesStatisticsMutex;
        private Thread _resourcesStatisticsBackgroundThread;
        private Thread _statisticsBackgroundThread;
        /// <summary>
        /// Read by the worker loop before each iteration; Stop sets it to true, waits, then puts it
        /// back to false so a later Start gets a loop that runs.
        /// </summary>
        private bool _forceToStopResourcesStatisticsBackgroundThread;

        private bool _forceToStopStatisticsBackgroundThread;
       
        /// <summary>
        /// Both lists are replaced wholesale by the reporting loop rather than cleared, so code
        /// must take the mutex and read the field afresh each time instead of caching the list.
        /// </summary>
        private List<ProcessStatisticsData> _resourcesReports;
        private List<DatabaseOperationReport> _databasesOperationReports;
        private readonly ProcessStatistics _processStatistics;

        public StatisticsManager(Action<StatisticsReport> statisticReporter, StatisticsManagerSettings settings)
        {
            _statisticsReporter = statisticReporter;
            _settings = settings;

            _databasesStatisticsMutex = new Mutex(false, "DatabasesStatisticsMutex");

            _resourcesStatisticsMutex = new Mutex(false, "ResourcesStatisticsMutex");

            _resourcesReports = new List<ProcessStatisticsData>();

            _databasesOperationReports = new List<DatabaseOperationReport>();

            _processStatistics = new ProcessStatistics(null, false);

            // With statistics disabled no thread runs; StartpBackgroundThreads can still be called
            // later, but both workers skip their work while Enabled stays false.
            if (settings.Enabled)
            {
                StartpBackgroundThreads();
            }
        }

        /// <summary>
        /// Stops both workers when the object is finalized.
        /// </summary>
        ~StatisticsManager()
        {
            StopBackgroundThreads();
        }

        /// <summary>
        /// The resources thread starts first so that samples begin to build up before the first
        /// report is taken.
        /// </summary>
        public void StartpBackgroundThreads()
        {
            StartResourcesStatisticsBackgroundThread();
            StartStatisticsBackgroundThread();
        }

        public void StopBackgroundThreads()
        {
            StopStatisticsBackgroundThread();
            StopResourcesStatisticsBackgroundThread();
        }

        /// <summary>
        /// Idempotent while the thread is alive; a thread object that has already finished is
        /// cleared through Stop and replaced with a new one.
        /// </summary>
        public void StartStatisticsBackgroundThread()
        {
            if (_statisticsBackgroundThread != null)
            {
                if (_statisticsBackgroundThread.IsAlive)
                {
                    return;
                }

                StopStatisticsBackgroundThread();
            }

            var workerThreadDelegate = new ParameterizedThreadStart(StatisticsBackgroundWorker);
            // IsBackground means this thread does not keep the process alive when foreground
            // threads end.
            _statisticsBackgroundThread = new Thread(workerThreadDelegate)
                                                            {
                                                                Name = "Statistics manager - background thread",
                                                                IsBackground = true
                                                            };

            // Start the thread passing the relevant data from our configuration.
            var threadparameter = new DatabasesStatisticsThreadParameter
                                        {
                                            ReportingFrequency = _settings.ReportingFrequency
                                        };
            // The parameter is checked by type in StatisticsBackgroundWorker, so it must be a
            // DatabasesStatisticsThreadParameter.
            _statisticsBackgroundThread.Start(threadparameter);
        }

        /// <summary>
        /// The worker sees the flag only after its current sleep ends, so the join waits up to five
        /// seconds and the thread is aborted if it has not exited by then.
        /// </summary>
        public void StopStatisticsBackgroundThread()
        {
            if (_statisticsBackgroundThread == null)
            {
                return;
            }

            if (_statisticsBackgroundThread.IsAlive)
            {
                _forceToStopStatisticsBackgroundThread = true;
                var exitedGracefully = _statisticsBackgroundThread.Join(new TimeSpan(0, 0, 5));
                if (!exitedGracefully)
                {
                    _statisticsBackgroundThread.Abort();
                }

                // Reset so that a thread started later does not exit at once.
                _forceToStopStatisticsBackgroundThread = false;

            }

            _statisticsBackgroundThread = null;
        }

        /// <summary>
        /// Same pattern as StartStatisticsBackgroundThread, but the sampling interval comes from
        /// ProcessResourcesTrackingTime.
        /// </summary>
        public void StartResourcesStatisticsBackgroundThread()
        {
            if (_resourcesStatisticsBackgroundThread != null)
            {
                if (_resourcesStatisticsBackgroundThread.IsAlive)
                {
                    return;
                }

                StopResourcesStatisticsBackgroundThread();
            }

            var workerThreadDelegate = new ParameterizedThreadStart(ResourcesStatisticsBackgroundWorker);
            _resourcesStatisticsBackgroundThread = new Thread(workerThreadDelegate)
            {
                Name = "Process Statistics - background thread",
                IsBackground = true
            };

            // Start the thread passing the relevant data from our configuration.
            var threadparameter = new ResourcesStatisticsThreadParameter
            {
                DataCollectionFrequency = _settings.ProcessResourcesTrackingTime
            };
            _resourcesStatisticsBackgroundThread.Start(threadparameter);
        }

        public void StopResourcesStatisticsBackgroundThread()
        {
            if (_resourcesStatisticsBackgroundThread == null)
            {
                return;
            }

            if (_resourcesStatisticsBackgroundThread.IsAlive)
            {
                _forceToStopResourcesStatisticsBackgroundThread = true;
                var exitedGracefully = _resourcesStatisticsBackgroundThread.Join(new TimeSpan(0, 0, 5));
                if (!exitedGracefully)
                {
                    _resourcesStatisticsBackgroundThread.Abort();
                }

                _forceToStopResourcesStatisticsBackgroundThread = false;

            }

            _resourcesStatisticsBackgroundThread = null;
        }

        /// <summary>
        /// Drops the report when statistics are off, all database statistics are filtered, the
        /// database name or operation is in an exclusion list, or the current time falls outside
        /// the logging window. Otherwise the report is queued for the next reporting cycle.
        /// </summary>
        public void AggregateStatisticReport(DatabaseOperationReport report)
        {
            if (!_settings.Enabled || _settings.FilterAllDatabasesStatistics)
            {
                return;
            }

            // DatabaseNamesFilter and OperationsFiltered are exclusion lists: a match drops the
            // report, and a null list filters nothing.
            if (_settings.DatabaseNamesFilter != null && _settings.DatabaseNamesFilter.Contains(report.DatabaseName))
            {
                return;
            }

            if (_settings.OperationsFiltered != null && _settings.OperationsFiltered.Contains(report.Operation))
            {
                return;
            }

            // Kept only when start <= now <= end. For example, with a start at 09:00 and an end at
            // 17:00, a report at 17:00 exactly is still kept here.
            if (_settings.LimitReportingPeriod)
            {
                if (_settings.LoggingStartTime > DateTime.Now || _settings.LoggingEndTime < DateTime.Now)
                {
                    return;
                }
            }

            // Appends under the same mutex the reporting loop uses for its swap, so a report lands
            // either in the batch being taken or in the next one.
            _databasesStatisticsMutex.WaitOne();
            _databasesOperationReports.Add(report);
            _databasesStatisticsMutex.ReleaseMutex();
        }

        public void StatisticsBackgroundWorker(object threadparameter)
        {
            // Any non-matching argument, null included, raises ArgumentNullException with the
            // method name as the message, which ends this thread.
            if (threadparameter == null || !(threadparameter is DatabasesStatisticsThreadParameter))
            {
                throw new ArgumentNullException("threadparameter", MethodBase.GetCurrentMethod().Name);
            }

            // De-box the thread parm data.
            var parms = (DatabasesStatisticsThreadParameter)threadparameter;

            var waitingPeriodBeforeReporting = parms.ReportingFrequency;

            // One pass per reporting period: gather, build, report, then sleep; the stop flag is
            // checked only between passes.
            while (!_forceToStopStatisticsBackgroundThread)
            {
                if (_settings.Enabled)
                {
                    // Here the window is start <= now < end, so nothing is reported once now
                    // reaches the end.
                    if (!_settings.LimitReportingPeriod
                        || (_settings.LoggingStartTime <= DateTime.Now && _settings.LoggingEndTime > DateTime.Now))
                    {

                        // Swapping in a new list keeps the lock short: report building runs on the
                        // old list without the lock, while producers append to the new one.
                        _databasesStatisticsMutex.WaitOne();
                        var databasesReportData = _databasesOperationReports;
                        _databasesOperationReports = new List<DatabaseOperationReport>();
                        _databasesStatisticsMutex.ReleaseMutex();

                        // The resources batch is swapped the same way, so each report holds the
                        // samples taken since the previous report.
                        _resourcesStatisticsMutex.WaitOne();
                        var resourcesReport = _resourcesReports;
                        _resourcesReports = new List<ProcessStatisticsData>();
                        _resourcesStatisticsMutex.ReleaseMutex();

                        // Either argument may be an empty list; that part of the report then comes
                        // back null.
                        var report = CreateStatisticsReport(databasesReportData, resourcesReport);

                        _statisticsReporter(report);

                    }
                }
                // The first report is built right after start, and each later one follows a full
                // period of sleep.
                Thread.Sleep(waitingPeriodBeforeReporting);
            }
            
        }

        /// <summary>
        /// Returns null for a null or empty list. Otherwise ElapsedTime, Threads and
        /// TotalProcessorTime come from the last sample, PeakPageMemoryInMb is the maximum, and
        /// every other field is the mean over all samples.
        /// </summary>
        public ProcessStatisticsData CreateResourcesStatisticReport(List<ProcessStatisticsData> resourcesReports)
        {
        	if (resourcesReports == null || resourcesReports.Count == 0)
        	{
        		return null;
        	}
        		
        	var resourcesStatisticReport = new ProcessStatisticsData();
        	float totalProcessTimeInPercent = 0;
        	float idleTimeInPercent = 0;
        	int handle = 0;
        	float ioData = 0;
        	float ioRead = 0;
        	float ioWrite = 0;
        	float privateMemoryInMb = 0;
        	double totalTime = 0d;

            // The list is filled in sampling order, so the last entry is the most recent sample.
            resourcesStatisticReport.ElapsedTime = resourcesReports[resourcesReports.Count-1].ElapsedTime;
            resourcesStatisticReport.Threads = resourcesReports[resourcesReports.Count-1].Threads;
            resourcesStatisticReport.TotalProcessorTime = resourcesReports[resourcesReports.Count-1].TotalProcessorTime;
        	
        	foreach (var resourcesReport in resourcesReports)
        	{
        		// The new report starts at the type's default value and is raised to each larger
        		// sample value, giving the peak across the batch.
        		if (resourcesStatisticReport.PeakPageMemoryInMb < resourcesReport.PeakPageMemoryInMb)
        		{
        			resourcesStatisticReport.PeakPageMemoryInMb = resourcesReport.PeakPageMemoryInMb;
        		}
        		
        		totalProcessTimeInPercent += resourcesReport.AllProcessesProcessorTimeInPercent;
        		idleTimeInPercent += resourcesReport.IdleProcessorTimeInPercent;
        		handle += resourcesReport.HandleCount;
        		ioData += resourcesReport.IoDataInKbPerSecond;
        		ioRead += resourcesReport.IoReadInKbPerSecond;
        		ioWrite += resourcesReport.IoWriteInKbPerSecond;
        		privateMemoryInMb += resourcesReport.PrivateMemoryInMb;
        		totalTime += resourcesReport.TotalProcessorTimeInPercent;
        	}
        	
        	resourcesStatisticReport.AllProcessesProcessorTimeInPercent = totalProcessTimeInPercent / resourcesReports.Count;
        	// Integer division truncates. For example, handle counts of 101, 102 and 104 sum to
        	// 307, and 307 / 3 gives 102.
        	resourcesStatisticReport.HandleCount = handle / resourcesReports.Count;
        	resourcesStatisticReport.IdleProcessorTimeInPercent = idleTimeInPercent / resourcesReports.Count;
        	resourcesStatisticReport.IoDataInKbPerSecond = ioData / resourcesReports.Count;
        	resourcesStatisticReport.IoReadInKbPerSecond = ioRead / resourcesReports.Count;
        	resourcesStatisticReport.IoWriteInKbPerSecond = ioWrite / resourcesReports.Count;
        	resourcesStatisticReport.PrivateMemoryInMb = privateMemoryInMb / resourcesReports.Count;
        	// The processor-time sum is kept as a double and converted back to float after
        	// dividing.
        	resourcesStatisticReport.TotalProcessorTimeInPercent = (float)(totalTime / resourcesReports.Count);
        	
        	return resourcesStatisticReport;
        }
        
        // For each database have a list of operations, for each operation have a reuse all the operations.
        public Dictionary<string, DatabaseStatisticReport> CreateDatabasestatisticReport(List<DatabaseOperationReport> databaseOperationReports)
        {
            if (databaseOperationReports == null || databaseOperationReports.Count == 0)
            {
                return null;
            }

            // Initial part: generate a grouping based on databaseName-> Operation -> List of reports.
            // This is needed because we generate a single list of reports for all the databases, so the classifying
            //  is needed to bundle the statistics per database and per database operation.
            var statisticDictionary = new Dictionary<string, Dictionary<QueryInterfaceOperation, List<DatabaseOperationReport>>>();
            
            // Null reports are skipped here, so the grouped lists contain only real reports.
            foreach (var report in databaseOperationReports)
            {
                if (report == null)
                {
                    continue;
                }
                
                var dbName = report.DatabaseName;
                if (!statisticDictionary.ContainsKey(dbName))
                {
                    statisticDictionary[dbName] = new Dictionary<QueryInterfaceOperation, List<DatabaseOperationReport>>();
                }

                var dbOpList = statisticDictionary[dbName];
                var dbOperation = report.Operation;
                if (!dbOpList.ContainsKey(dbOperation))
                {
                    dbOpList[dbOperation] = new List<DatabaseOperationReport>();
                }
                
                var dbReportList = dbOpList[dbOperation];
                dbReportList.Add(report);
            }

            // Second part: Create a report for each database based on the operations and thie matching reports
            // Note that:
            // - we use spaced indentation to make the nesting clearer and preserve sanity.
            var databaseReports = new Dictionary<string, DatabaseStatisticReport>();
            // Each group's count, min, max and mean are built from scratch on a fresh
            // OperationStatisticReport, because the dictionary is new on each call.
            foreach (var databaseEntry in statisticDictionary)
            {
              if (databaseEntry.Value == null)
              {
            	continue;
              }
        
              var databaseName = databaseEntry.Key;
              if (!databaseReports.ContainsKey(databaseName))
              {
                  databaseReports[databaseName] = new DatabaseStatisticReport
                  {
                      DatabaseName = databaseName,
                      OperationsStatisticReport = new Dictionary<QueryInterfaceOperation, OperationStatisticReport>()
                  };
              }
      
              var databaseStatisticReport = databaseReports[databaseName];
              if (databaseEntry.Value != null && databaseEntry.Value.Count > 0)
              {
                foreach (var operationEntries in databaseEntry.Value)
                {
                  if (operationEntries.Value == null)
                  {
                	continue;
                  }
                  
                  var operation = operationEntries.Key;
                  if (!databaseStatisticReport.OperationsStatisticReport.ContainsKey(operation))
                  {
              		databaseStatisticReport.OperationsStatisticReport[operation] = new OperationStatisticReport
                                                                            {
                                                                                Operation = operation
                                                                            };
                  }
              		
                  var operationStatisticReport = databaseStatisticReport.OperationsStatisticReport[operation];

                  // A few extra variables to hold the sums. Work out avgs at the end
                  TimeSpan totalOpTime = new TimeSpan(),
                           totalFileIOTime = new TimeSpan(),
                           totalSynchTime = new TimeSpan();
                  
                  var reports = operationEntries.Value;
                  foreach (var operationReport in reports)
                  {
                	  if (operationReport== null)
                	  {
                		  continue;
                	  }
                      
                      totalOpTime += operationReport.OperationTime;
                      // The result message is kept together with the longest and the shortest
                      // operation so the extremes can be told apart.
                      if (operationReport.OperationTime > operationStatisticReport.MaxOperationTime)
                      {
                          operationStatisticReport.MaxOperationTime = operationReport.OperationTime;
                          operationStatisticReport.ResultMessageForTheMaxOperation = operationReport.OperationResult;
                      }

                      // A zero-tick minimum counts as not yet set, so the first report always
                      // fills it. For example, times of 5 ms and 3 ms give a minimum of 3 ms.
                      if (operationReport.OperationTime < operationStatisticReport.MinOperationTime || operationStatisticReport.MinOperationTime.Ticks == 0)
                      {
                          operationStatisticReport.MinOperationTime = operationReport.OperationTime;
                          operationStatisticReport.ResultMessageForTheMinOperation = operationReport.OperationResult;
                      }
                      
                      totalFileIOTime += operationReport.TimeUsedInFileIoOperation;
                      // File I/O time uses the same zero-means-unset rule for its minimum as
                      // operation time.
                      if (operationReport.TimeUsedInFileIoOperation < operationStatisticReport.MinTimeDoingFileIo
                          || operationStatisticReport.MinTimeDoingFileIo.Ticks == 0)
                      {
                          operationStatisticReport.MinTimeDoingFileIo = operationReport.TimeUsedInFileIoOperation;
                      }

                      if (operationReport.TimeUsedInFileIoOperation > operationStatisticReport.MaxTimeDoingFileIo)
                      {
                          operationStatisticReport.MaxTimeDoingFileIo = operationReport.TimeUsedInFileIoOperation;
                      }

                      totalSynchTime += operationReport.TimeUsedInSynchronistationOperation;
                      if (operationReport.TimeUsedInSynchronistationOperation < operationStatisticReport.MinTimeDoingSynchOperations
                          || operationStatisticReport.MinTimeDoingSynchOperations.Ticks == 0)
                      {
                          operationStatisticReport.MinTimeDoingSynchOperations = operationReport.TimeUsedInSynchronistationOperation;
                      }

                      if (operationReport.TimeUsedInSynchronistationOperation > operationStatisticReport.MaxTimeDoingSynchOperations)
                      {
                          operationStatisticReport.MaxTimeDoingSynchOperations = operationReport.TimeUsedInSynchronistationOperation;
                      }
                      
                      // Counts the reports folded into this operation's statistics.
                      operationStatisticReport.Count++;
                  }
                  
                  // Means are taken in ticks and truncated. For example, operation times of 10, 20
                  // and 30 ms total 60 ms, and dividing by 3 gives 20 ms.
                  operationStatisticReport.AverageOperationTime = new TimeSpan(totalOpTime.Ticks / reports.Count);
                  operationStatisticReport.AverageTimeInFileIo = new TimeSpan(totalFileIOTime.Ticks / reports.Count);
                  operationStatisticReport.AverageTimeDoingSynchOperations = new TimeSpan(totalSynchTime.Ticks / reports.Count);
                }
              }
            }

            return databaseReports;
        }

        /// <summary>
        /// Stamps the report with local time at the moment it is built, not when the batch's
        /// reports were gathered.
        /// </summary>
        public StatisticsReport CreateStatisticsReport(List<DatabaseOperationReport> databaseOperationReport, List<ProcessStatisticsData> resourcesReports)
        {
            var perfData = new StatisticsReport
                           {
                               DateTime = DateTime.Now,
                               DatabaseStatisticReports = CreateDatabasestatisticReport(databaseOperationReport),
                               ProcessStatisticsData = CreateResourcesStatisticReport(resourcesReports)
                           };
            return perfData;
        }

        /// <summary>
        /// Takes one process sample per DataCollectionFrequency while enabled and inside the
        /// window, and adds it to the batch the reporting loop collects.
        /// </summary>
        public void ResourcesStatisticsBackgroundWorker(object threadparameter)
        {
            if (threadparameter==null || !(threadparameter is ResourcesStatisticsThreadParameter))
            {
                throw new ArgumentNullException("threadparameter", MethodBase.GetCurrentMethod().Name);
            }

            // De-box the thread parm data.
            var parms = (ResourcesStatisticsThreadParameter)threadparameter;

            var waitingPeriodBeforeReporting = parms.DataCollectionFrequency;

            while (!_forceToStopResourcesStatisticsBackgroundThread)
            {
                if (_settings.Enabled)
                {
                    if (!_settings.LimitReportingPeriod
                        || (_settings.LoggingStartTime <= DateTime.Now && _settings.LoggingEndTime > DateTime.Now))
                    {

                        _resourcesStatisticsMutex.WaitOne();
                        // The sample is taken while the lock is held, so a swap in the reporting
                        // loop waits until the sample has been added.
                        _resourcesReports.Add(_processStatistics.GetProcessStatistics());
                        _resourcesStatisticsMutex.ReleaseMutex();
                    }
                }
                // With the default settings, a 5-second sampling interval and a 5-minute reporting
                // period, each report averages about 300 / 5 = 60 samples.
                Thread.Sleep(waitingPeriodBeforeReporting);
            }
            
        }
    }
}
