/*
 * Keeps a pool of extraction process proxies sized to TargetExtractionProcessCount, lends idle
 * ones to callers and takes them back, and tells registered partitions when some are free. Start,
 * FetchCPUResources and ReleaseCPUResource each end by calling Provide, which runs ControlPool on
 * a thread pool thread; ControlPool starts or stops proxies to close the gap to the target and,
 * while a gap was found, queues itself again. The pool dictionary and the available and used id
 * lists are guarded by _resourceMutex, while the partition list and event subscriptions are
 * guarded by _consumerMutex. Start must run before the capacity check, since that check reads the
 * load balancer set there.
 */
namespace Galtarix.Server.Scheduler.ResourceHandling
{
    using System;
    using System.Collections.Generic;
    using System.Globalization;
    using System.Threading;
    using Galtarix.Server.Scheduler.Interface;
    using Galtarix.Server.Scheduler.LoadBalancer;
    using Galtarix.Server.Scheduler.Partitions;
    using Galtarix.Mailroom.Application;

    public class ResourceManager
    {
        public event EventHandler CPUResourceAvailable;

        #region Fields

        /// <summary>
        /// Maps proxy id to proxy. A started proxy stays here until StopAndRemoveResource, whether
        /// lent or idle, so its count is what ControlPool compares with the target.
        /// </summary>
        private readonly Dictionary<int, ExtractionProcessProxy> _resourcePool = new Dictionary<int, ExtractionProcessProxy>();
        /// <summary>
        /// Partitions registered through OnPartitionAdded; only its count is read, by the capacity
        /// check.
        /// </summary>
        private readonly List<Partition> _partitions = new List<Partition>();

        /// <summary>
        /// Guards _partitions and the CPUResourceAvailable subscriptions, apart from the resource
        /// lock, so partition registration does not wait on pool work.
        /// </summary>
        private readonly Mutex _consumerMutex = new Mutex(false);

        /// <summary>
        /// Ids that can be lent; FetchCPUResources takes from the front, so ids leave in the order
        /// they were added.
        /// </summary>
        private readonly List<int> _available = new List<int>();      // Available CPU resources
        private readonly List<int> _used = new List<int>();           // In use CPU resources

        /// <summary>
        /// Guards _resourcePool, _available and _used. A Mutex must be released by the thread that
        /// took it, so each holder releases it before returning or queuing more work.
        /// </summary>
        private readonly Mutex _resourceMutex = new Mutex(false);

        // Initialize to 1 is the default value used in test cases where the LoadBalancer has not been instantiated
        private int _maxPartitions = 1;
        private LoadBalancer _loadBalancer;
        /// <summary>
        /// Set by Start and cleared by StopAll; when false, fetches return nothing, returned
        /// proxies are stopped, and ControlPool makes no changes and stops rescheduling.
        /// </summary>
        private bool _run;

        private readonly SchedulerLogger _logger;

        #endregion

        #region Constructors and Destructors

        public ResourceManager()
        {
            _logger = SchedulerLogger.GetInstance();
            _logger.LogExtractionManager(LogLevel.Debug, "Create ResourceManager");
            TargetExtractionProcessCount = 1;
        }

        #endregion

        #region Public Properties

        /// <summary>
        /// The pool size ControlPool works toward; starts at 1, and a change takes effect on the
        /// next Provide.
        /// </summary>
        public int TargetExtractionProcessCount { get; set; }

        #endregion

        #region Public Methods

        public void Start(LoadBalancer loadBalancer)
        {
            _loadBalancer = loadBalancer;
            // Replaces the default of 1; zero or below is treated by IsSpaceForNewConsumer as a
            // limit of usable CPUs.
            _maxPartitions = Configuration.Instance.RegistryKeyMaxPartitions;

            _logger.LogScheduler(LogLevel.Info, string.Format("Start resource manager with MaxPartitions={0}", _maxPartitions));

            _run = true;
            // Queues the first pool check, which starts proxies up to the target.
            Provide();
        }

        public void StopAll()
        {
            _resourceMutex.WaitOne();

            _run = false;
            // Iterates a copy because StopAndRemoveResource removes ids from _available during the
            // loop. Only idle proxies are stopped here; lent ones are stopped when returned, since
            // _run is now false.
            foreach (int id in _available.ToArray())
            {
                StopAndRemoveResource(_resourcePool[id]);
            }

            _resourceMutex.ReleaseMutex();
        }

        public bool CanCreateCPUResourceConsumer
        {
            get
            {
                return IsSpaceForNewConsumer();
            }
        }

        /// <summary>
        /// Moves up to countNeeded idle ids from _available to _used. It returns fewer when not
        /// enough are idle, e.g. 3 needed with 2 idle gives 2, and an empty array once stopped.
        /// </summary>
        public ExtractionProcessProxy[] FetchCPUResources(int countNeeded)
        {
            List<ExtractionProcessProxy> fetch = new List<ExtractionProcessProxy>();

            _resourceMutex.WaitOne();

            if (_run)
            {
                while (fetch.Count < countNeeded && _available.Count > 0)
                {
                    ExtractionProcessProxy r = _resourcePool[_available[0]];
                    _available.Remove(r.Id);
                    _used.Add(r.Id);
                    fetch.Add(r);
                }
            }

            _resourceMutex.ReleaseMutex();

            // Runs after the mutex is released, so the queued ControlPool can take the lock and
            // top the pool up.
            Provide();
            return fetch.ToArray();
        }

        /// <summary>
        /// Puts a lent proxy back as idle; with bDispose set or the manager stopped it is stopped
        /// and removed at once, and a later pool check starts a replacement while running.
        /// </summary>
        public void ReleaseCPUResource(ExtractionProcessProxy cpuResource, bool bDispose)
        {
            _resourceMutex.WaitOne();

            _used.Remove(cpuResource.Id);
            _available.Add(cpuResource.Id);

            if (bDispose || !_run)
            {
                StopAndRemoveResource(cpuResource);
            }

            _resourceMutex.ReleaseMutex();

            Provide();
        }

        #endregion

        #region Private Methods

        private bool IsSpaceForNewConsumer()
        {
            _consumerMutex.WaitOne();
            int nMaxPar = _maxPartitions;

            // The limit is the configured maximum clamped to usable CPUs, with zero or below
            // meaning usable CPUs; e.g. max 8 with 4 usable gives 4, so with 3 partitions another
            // may be created and with 4 not.
            if (nMaxPar <= 0 || nMaxPar > _loadBalancer.UsableCpuResources)
            {
                nMaxPar = _loadBalancer.UsableCpuResources;
            }
            bool bCanCreate = _partitions.Count < nMaxPar;
            _consumerMutex.ReleaseMutex();

            return bCanCreate;
        }

        private void Provide()
        {
            try
            {
                // Errors from queueing are logged, not thrown, so callers of fetch and release are
                // not failed by the pool check.
                ThreadPool.QueueUserWorkItem(ProvideMethod, this);
            }
            catch (Exception ex)
            {
                _logger.LogResourceManager(LogLevel.Error, ex.Message);
            }
        }

        private static void ProvideMethod(object state)
        {
            ResourceManager me = state as ResourceManager;

            // state is the instance passed by Provide.
            me.ControlPool();
        }

        private void ControlPool()
        {
            bool bLocked = false;
            try
            {
                _resourceMutex.WaitOne();
                bLocked = true;

                int delta = 0;

                if (_run)
                {
                    // Example: target 4 with 6 proxies gives -2; target 4 with 1 proxy gives 3 new
                    // proxies in this pass.
                    delta = TargetExtractionProcessCount - _resourcePool.Count;

                    if (delta != 0)
                    {
                        if (delta > 0)
                        {
                            _logger.LogResourceManager(LogLevel.Info, string.Format("Start {0} new extraction processes.", delta));

                            for (int i = 0; i < delta; i++)
                            {
                                ExtractionProcessProxy r = new ExtractionProcessProxy();
                                AddAndStartResource(r);
                            }
                        }
                        else if (delta < 0)
                        {
                            int nToStop = -delta;
                            // Only idle proxies are stopped, so delta -2 with one idle proxy stops
                            // just one; the rest wait for later passes after proxies are returned.
                            nToStop = Math.Min(nToStop, _available.Count);

                            _logger.LogResourceManager(LogLevel.Info, string.Format("Stop {0} extraction processes.", nToStop.ToString(CultureInfo.InvariantCulture)));
                            for (int i = 0; i < nToStop; i++)
                            {
                                // On success StopAndRemoveResource drops the id from _available,
                                // which moves the next idle id to index 0.
                                StopAndRemoveResource(_resourcePool[_available[0]]);
                            }
                        }
                    }
                }

                // Released before notifying, so partition handlers that call FetchCPUResources can
                // take the lock.
                _resourceMutex.ReleaseMutex();
                bLocked = false;

                if (_available.Count > 0)
                {
                    NotifyCPUResourceAvailable();
                }

                // While a gap was found, the check repeats after the pause, so passes continue
                // until the pool matches the target or the manager stops.
                if (_run && delta != 0)
                {
                    Thread.Sleep(500); // Workaround to let resources start.
                    Provide();
                }
            }
            catch (Exception ex)
            {
                _logger.LogScheduler(LogLevel.Error, string.Format("Exception in ControlPool, {0}", ex.ToString()));
                // bLocked tells whether the exception came while the mutex was held, so it is
                // released exactly once.
                if (bLocked)
                {
                    _resourceMutex.ReleaseMutex();
                }
            }
        }

        /// <summary>
        /// Registers the proxy and marks it idle in one step; callers hold _resourceMutex.
        /// </summary>
        private void AddAndStartResource(ExtractionProcessProxy resource)
        {
            _resourcePool[resource.Id] = resource;
            _available.Add(resource.Id);
        }

        /// <summary>
        /// Errors are logged and swallowed so one failing proxy does not abort the stop loops in
        /// StopAll and ControlPool; callers hold _resourceMutex.
        /// </summary>
        private void StopAndRemoveResource(ExtractionProcessProxy resource)
        {
            try
            {
                // Stop runs before the maps are cleared. If it throws, the proxy stays in both
                // _available and _resourcePool.
                resource.Stop(false);   // Release any fetched tasks and stop processing.
                _available.Remove(resource.Id);
                _resourcePool.Remove(resource.Id);
                resource.Dispose();
            }
            catch (Exception ex)
            {
                _logger.LogScheduler(LogLevel.Error, string.Format("Exception in StopAndRemoveResource, {0}", ex.ToString()));
            }
        }

        internal void OnPartitionAdded(Partition oNewPartition)
        {
            _consumerMutex.WaitOne();
            // Ties the partition to availability notices; OnPartitionRemoved unsubscribes the same
            // handler.
            CPUResourceAvailable += oNewPartition.OnCpuResourceAvailable;
            _partitions.Add(oNewPartition);
            _consumerMutex.ReleaseMutex();
        }

        internal void OnPartitionRemoved(Partition oRemovedPartition)
        {
            _consumerMutex.WaitOne();
            CPUResourceAvailable -= oRemovedPartition.OnCpuResourceAvailable;
            _partitions.Remove(oRemovedPartition);
            _consumerMutex.ReleaseMutex();
        }

        private void NotifyCPUResourceAvailable()
        {
            OnCPUResourceAvailable(EventArgs.Empty);
        }

        /// <summary>
        /// Each handler runs on its own so a throwing subscriber is unsubscribed without stopping
        /// the others; the invocation list is copied first, so removal during the loop does not
        /// change which handlers this call reaches.
        /// </summary>
        private void OnCPUResourceAvailable(EventArgs e)
        {
            if (CPUResourceAvailable != null)
            {
                Delegate[] deligates = CPUResourceAvailable.GetInvocationList();
                foreach (Delegate deligate in deligates)
                {
                    EventHandler eventHandler = (EventHandler)deligate;
                    try
                    {
                        eventHandler.Invoke(this, e);
                    }
                    catch (Exception)
                    {
                        // If subscriber is down, remove him from event list:
                        CPUResourceAvailable -= eventHandler;
                    }
                }
            }
        }

        /// <summary>
        /// Collects and resets per-proxy values under the resource lock, then updates performance
        /// counters outside it.
        /// </summary>
        public void UpdatePerformanceCounter()
        {
            int nTotalCountDocuments = 0;
            int nTotalCountDocumentsServer1 = 0;
            int nTotalCountDocumentsServer2 = 0;
            double nTotalExtProcUtil = 0.0;
            int nTotalWorkingTime = 0;
            int nTotalNumberOfActiveExtractionProcesses = 0;

            _resourceMutex.WaitOne();
            try
            {
                foreach (KeyValuePair<int, ExtractionProcessProxy> kvpResource in _resourcePool)
                {
                    int nCountDocuments = 0;
                    int nCountDocumentsServer1 = 0;
                    int nCountDocumentsServer2 = 0;
                    double nExtractionProcessUtilization = 0.0;
                    int nTime = 0;
                    bool bProcessingActive = false;

                    kvpResource.Value.ResetTimerAndValues(out nCountDocumentsServer1, out nCountDocumentsServer2, out nCountDocuments, out nExtractionProcessUtilization, out nTime, out bProcessingActive);

                    // A zero interval counts as 1 so that proxy still carries weight in the
                    // utilization average.
                    if (nTime == 0)
                    {
                        nTime = 1;
                    }

                    // Getting the sums:
                    nTotalCountDocumentsServer1 += nCountDocumentsServer1;
                    nTotalCountDocumentsServer2 += nCountDocumentsServer2;
                    nTotalCountDocuments += nCountDocuments;
                    // Utilization is weighted by time: 0.5 over 100 and 1.0 over 300 sum to 350
                    // over 400, giving 0.875.
                    nTotalExtProcUtil += nExtractionProcessUtilization * nTime;
                    nTotalWorkingTime += nTime;
                    if (bProcessingActive)
                    {
                        nTotalNumberOfActiveExtractionProcesses++;
                    }
                }

                // Calculate average of utilization:
                if (nTotalWorkingTime > 0)
                {
                    nTotalExtProcUtil /= nTotalWorkingTime;
                }
            }
            catch
            {
            }
            _resourceMutex.ReleaseMutex();

            try
            {
                // Incrementcounter:
                SchedulerHelperClass.NumberOfPagesProcessed.IncrementBy(nTotalCountDocuments);
                // Page counters take the nCountDocuments totals, while document counters take the
                // sum of both server totals.
                SchedulerHelperClass.NumberOfDocumentsProcessed.IncrementBy(nTotalCountDocumentsServer1 + nTotalCountDocumentsServer2);
                SchedulerHelperClass.NumberOfDocumentsProcessedServer1.IncrementBy(nTotalCountDocumentsServer1);
                SchedulerHelperClass.NumberOfDocumentsProcessedServer2.IncrementBy(nTotalCountDocumentsServer2);

                // Update floating counter:
                SchedulerHelperClass.FloatAvgNumberOfPages.InsertItem(nTotalCountDocuments);
                SchedulerHelperClass.FloatAvgNumberOfDocuments.InsertItem(nTotalCountDocumentsServer1 + nTotalCountDocumentsServer2);
                SchedulerHelperClass.FloatAvgNumberOfDocumentsServer1.InsertItem(nTotalCountDocumentsServer1);
                SchedulerHelperClass.FloatAvgNumberOfDocumentsServer2.InsertItem(nTotalCountDocumentsServer2);

                // Each hourly floating average is rounded to the nearest whole number before it is
                // written as a raw counter value.
                double fTemp = SchedulerHelperClass.FloatAvgNumberOfPages.GetFloatingAverageCounterPerHour();
                SchedulerHelperClass.AvgNumberOfPagesProcessed.RawValue = Convert.ToInt32(Math.Round(fTemp));

                fTemp = SchedulerHelperClass.FloatAvgNumberOfDocuments.GetFloatingAverageCounterPerHour();
                SchedulerHelperClass.AvgNumberOfDocumentsProcessed.RawValue = Convert.ToInt32(Math.Round(fTemp));

                fTemp = SchedulerHelperClass.FloatAvgNumberOfDocumentsServer1.GetFloatingAverageCounterPerHour();
                SchedulerHelperClass.AvgNumberOfDocumentsProcessedServer1.RawValue = Convert.ToInt32(Math.Round(fTemp));

                fTemp = SchedulerHelperClass.FloatAvgNumberOfDocumentsServer2.GetFloatingAverageCounterPerHour();
                SchedulerHelperClass.AvgNumberOfDocumentsProcessedServer2.RawValue = Convert.ToInt32(Math.Round(fTemp));

                // Truncates rather than rounds: 0.875 becomes 87.
                SchedulerHelperClass.UtilizationOfExtractionProcessInPercent.RawValue = (int)(nTotalExtProcUtil * 100);
                SchedulerHelperClass.NumberOfActiveExtractionProcesses.RawValue = nTotalNumberOfActiveExtractionProcesses;
            }
            catch
            {
            }
        }

        #endregion
    }
}
