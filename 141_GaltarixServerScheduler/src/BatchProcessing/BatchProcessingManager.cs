using System;
using System.Collections.Generic;
using System.Threading;
using Galtarix.Server.Scheduler.Interface;
using Galtarix.Mailroom.Application;

namespace Galtarix.Server.Scheduler.BatchProcessing
{
    internal class BppWaitArgs
    {
        public readonly int Id;
        public readonly BatchProcessingManager Bpm;

        public BppWaitArgs(int id, BatchProcessingManager bpm)
        {
            Id = id;
            Bpm = bpm;
        }
    }
    public class BatchProcessingManager
    {
        /// <summary>
        /// Proxies whose loop has decided to stop sit here until their process has exited and been
        /// disposed, so they no longer count toward the active pool size.
        /// </summary>
        private readonly Dictionary<int, BatchProcessingProxy> _activeProxyPool;
        private readonly Dictionary<int, BatchProcessingProxy> _stoppedProxyPool;
        /// <summary>
        /// Guards both pools and the target count. The worker threads and the thread-pool callbacks
        /// take it as well as the public callers.
        /// </summary>
        private readonly Mutex _mutex;
        private readonly SchedulerLogger _logger;
        private int _targetBatchCount;
        private int _minBatches = 1;
        private int _maxBatches = int.MaxValue;

        public BatchProcessingManager()
        {
            _logger = SchedulerLogger.GetInstance();
            _activeProxyPool = new Dictionary<int, BatchProcessingProxy>();
            _stoppedProxyPool = new Dictionary<int, BatchProcessingProxy>();
            _logger.LogBatchProcessingManager(LogLevel.Debug, "Create BatchProcessingManager");
            _targetBatchCount = 0;
            _mutex = new Mutex(false);
        }

        /// <summary>
        /// Sets the desired number of batch processing processes. This is only
        /// called by the administration tool via SetTargetNumberOfBatches. This
        /// call starts or stops batch processing processes. 
        /// </summary>
        /// <param name="newValue">Desired number of batch processing processes </param>
        public void SetTargetBatchCount(int newValue)
        {
            // The target is stored before clamping; the mutex keeps a value outside [min..max]
            // from MustStopProxy until LimitTargetBatchCount corrects it.
            _mutex.WaitOne();
            _targetBatchCount = newValue;

            LimitTargetBatchCount();

            //comparison if value was changed to be within bounds, logging if so
            if (_targetBatchCount != newValue)
            {
                _logger.LogBatchProcessingManager(LogLevel.Debug, 
                    string.Format("TargetBPPCount out of limits: {0} -> {1}, Min={2}, Max={3}", newValue, _targetBatchCount, _minBatches, _maxBatches));
            }

            //add missing processes or request termination from others
            var diff = _targetBatchCount - _activeProxyPool.Count;
            _mutex.ReleaseMutex();
            // Growing the pool starts processes right away. Shrinking only lowers the target, and
            // each proxy removes itself through MustStopProxy once its current batch is no longer
            // running.
            if (diff > 0)
            {
                _logger.LogBatchProcessingManager(LogLevel.Debug, string.Format("SetTargetBatchCount: Start {0} additional batch processing processes.", diff));
                CreateBatchProcessingProxies(diff);
            }
            else if (diff < 0)
            {
                _logger.LogBatchProcessingManager(LogLevel.Debug, string.Format("SetTargetBatchCount: Stop {0} batch processing processes.", -diff));
                // proxy will stop then next batch is finished
                return;
            }
        }

        public int GetTargetBatchCount()
        {
            return _targetBatchCount;
        }

        public int GetCurrentBatchCount()
        {
            return _activeProxyPool.Count;
        }

        /// <summary>
        /// Start scheduler with configured number of batch processing processes
        /// </summary>
        public void Start()
        {
            _logger.LogBatchProcessingManager(LogLevel.Debug, "Begin BatchProcessingManager.Start()");

            //limit values in range [1..Intmax] and also MaxBatches>=MinBatches
            _minBatches = Configuration.Instance.RegistryKeyMinBatches;
            _maxBatches = Configuration.Instance.RegistryKeyMaxBatches;
            // A non-positive minimum becomes 1, and a non-positive maximum means no upper limit.
            // If the minimum then exceeds the maximum it is lowered to it, for example min 5 and
            // max 3 gives min 3.
            if (_minBatches <= 0)
                _minBatches = 1;
            if (_maxBatches <= 0)
                _maxBatches = int.MaxValue;
            if (_minBatches > _maxBatches)
                _minBatches = _maxBatches;

            //initiate target batch count with 2 for >=4 procs, or 1 otherwise
            _targetBatchCount = Environment.ProcessorCount >= 4 ? 2 : 1;

          // With 8 processors and limits [3..10], the initial 2 is raised to 3 and the change is
          // logged.
          int oldValue = _targetBatchCount; //comparison if value was changed to be within bounds, logging if so
            LimitTargetBatchCount();
            if (_targetBatchCount != oldValue)
            {
                _logger.LogBatchProcessingManager(LogLevel.Debug,
                    string.Format("TargetBPPCount out of limits: {0} -> {1}, Min={2}, Max={3}", oldValue, _targetBatchCount, _minBatches, _maxBatches));
            }
            
            //.. and start
            CreateBatchProcessingProxies(_targetBatchCount);  
              
            _logger.LogBatchProcessingManager(LogLevel.Debug, "End BatchProcessingManager.Start()");
        }

        /// <summary>
        /// Stop scheduler, all batch processing processes.
        ///  - termination of the child processes will be requested
        ///  - wait until all processes are terminated
        ///  - the method returns when all proxies are stopped
        /// </summary>
        public void StopAllBatchProcessingProxies()
        {
            _logger.LogBatchProcessingManager(LogLevel.Debug, "Begin: StopAll");

            _mutex.WaitOne();

            // Zeroing the target and both limits makes every later MustStopProxy call stop its
            // proxy. It also stops a LimitTargetBatchCount call from raising the target again.
            _targetBatchCount = 0;

            _maxBatches = 0;
            _minBatches = 0;

            foreach (BatchProcessingProxy bpp in _activeProxyPool.Values)
            {
                bpp.RequestStoppingBatchProcessingProxy();
            }
            // The mutex is released before waiting because each proxy must take it in
            // MustStopProxy to leave the active pool. Holding it here would block the loop
            // forever.
            _mutex.ReleaseMutex();

            int activeCount;
            // Polls once a second until every proxy has left the active pool. Proxies still in the
            // stopped pool may not have finished terminating when this returns.
            do
            {
                Thread.Sleep(1000);
                _mutex.WaitOne();
                activeCount = _activeProxyPool.Count;
                 _mutex.ReleaseMutex();
            } while (activeCount > 0);

            _logger.LogBatchProcessingManager(LogLevel.Debug, "End: StopAll");
        }

        private void CreateBatchProcessingProxies(int numberOfNewProxies)
        {
            for (int i = 0; i < numberOfNewProxies; ++i)
            {
                AddAndStartProxy(new BatchProcessingProxy(this));
            }
        }

        private void AddAndStartProxy(BatchProcessingProxy proxy)
        {
            _mutex.WaitOne();
            try
            {
                // The proxy is registered only if Start succeeds, so a failed start throws out of
                // here without leaving an entry behind.
                proxy.Start();
                _activeProxyPool[proxy.Id] = proxy;
            }
            finally
            {
                _mutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Stop a proxy if proxy should be stopped. This call is initiated from
        /// batch processing proxy. If the proxy should terminate this call moves the
        /// proxy from the active host list to the stopped proxies and starts a 
        /// thread which waits for the termination of the batch processing process.
        /// </summary>
        /// <param name="id">Proxy id</param>
        ///<param name="bForceStop">Must be stopped</param>
        /// <returns>True if proxy thread must stop</returns>
        public bool MustStopProxy(int id, bool bForceStop)
        {
            bool proxyIsStopping = false;
            _mutex.WaitOne();
            try
            {
                // The condition is re-evaluated under the mutex for each caller. Once enough
                // proxies have left, the rest see the target as met and keep running.
                if (bForceStop || _targetBatchCount < _activeProxyPool.Count)
                {
                    // update pool management
                    proxyIsStopping = true;
                    // Throws KeyNotFoundException if the id is not active, for example on a second
                    // call for the same proxy. It is logged and rethrown.
                    BatchProcessingProxy proxy = _activeProxyPool[id];
                    _activeProxyPool.Remove(id);
                    _stoppedProxyPool.Add(id, proxy);

                    //termination of the batch proessing process can take a while; 
                    //therfore start an extra thread to wait for the termination
                    // and to release ressources
                    ThreadPool.QueueUserWorkItem(WaitForBppTermination, new BppWaitArgs(id, this));
                }
            }
            catch (Exception ex)
            {
                _logger.LogBatchProcessingManager(LogLevel.Error, string.Format("MustStopProxy: {0}", ex.Message));
                throw;
            }
            finally
            {
                _mutex.ReleaseMutex();
            }

            return proxyIsStopping;
        }

        private static void WaitForBppTermination(object arg)
        {
            var args = (BppWaitArgs) arg;
            args.Bpm.InternalWaitForBppTermination(args.Id);
        }

        /// <summary>
        /// This method waits for the termination of a batch processing process
        /// and releases the resources. 
        /// </summary>
        /// <param name="id">Proxy to be waited</param>
        private void InternalWaitForBppTermination(int id)
        {
            BatchProcessingProxy proxy;
            try
            {
                _logger.LogBatchProcessingManager(LogLevel.Debug, string.Format("Start InternalWaitForBPPTermination: {0}", id));
                _mutex.WaitOne();
                proxy = _stoppedProxyPool[id];
                _mutex.ReleaseMutex();
                // Stop joins the proxy thread and may kill the process, so it runs outside the
                // mutex. This lets other proxies reach MustStopProxy in the meantime.
                proxy.Stop();
                _mutex.WaitOne();
                _stoppedProxyPool.Remove(id);
                _mutex.ReleaseMutex();
                proxy.Dispose();
                _logger.LogBatchProcessingManager(LogLevel.Debug, string.Format("End InternalWaitForBPPTermination: {0}", id));
            }
            catch (Exception ex)
            {
                SchedulerLogger.GetInstance().LogBatchProcessingManager(LogLevel.Error, ex.Message);
            }
        }

        private void LimitTargetBatchCount()
        {
            //limit to configured limits
            if (_targetBatchCount > _maxBatches)
                _targetBatchCount = _maxBatches;
            if (_targetBatchCount < _minBatches)
                _targetBatchCount = _minBatches;
        }
    }
}
