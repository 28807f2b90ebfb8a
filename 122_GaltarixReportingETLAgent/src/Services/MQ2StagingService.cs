using System;
using System.Configuration.Install;
using Galtarix.Reporting.ETLAgent.Config;
using Galtarix.Reporting.ETLAgent.Licensing;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.DorvolinException;
using Galtarix.Reporting.ETLAgent.Packgage;

namespace Galtarix.Reporting.ETLAgent.Services
{
    /// <summary>
    /// Single thread pool that reads data from the message queue and 
    /// adapt it to be compliant with the warehouse data structure.
    /// </summary>
    internal class MQ2StagingService : ETLServiceBase
    {
        private readonly IConfiguration _config;
        private readonly ILogger _logger = LogRegistry.GetLoggerInstance();

        public MQ2StagingService(IConfiguration config)
        {
            _config = config;
        }


        /// <summary>
        /// The license pool is created once per run and released after the loop exits by break; an
        /// exception outside the inner try skips the release.
        /// </summary>
        protected override void Run()
        {
            LicensePool.InitInstance();
            while (true)
            {
                try
                {
                    // The stop is checked before any lock is taken, so stopping never leaves the
                    // staging lock held.
                    if (_stopSignal || Semaphore.GetInstance().IsManualServiceStopRequested()) break;

                    // We only wonna do this work if this instance is active.
                    if (!Semaphore.GetInstance().IsMePrimary)
                    {
                        // We'll go and sleep now. To prevent too long sleep time, we'll sleep 
                        // in 1 second intervals. This will minimize the response time to any event.
                        if (!TrySleep(_config.GetMQ2StagingPollIntervalSec()*1000)) break;
                        continue;
                    }

                    // Make sure that only one thread instance performs the job ... 
                    bool locked = Semaphore.GetInstance().Mq2StagingGetLock();

                    if (!locked)
                    {
                        if (!TrySleep(_config.GetMQ2StagingPollIntervalSec() * 1000)) break;
                        continue;
                    }

                    // The staging lock is still released after a license failure, so polling
                    // continues and logs the error on every cycle.
                    if (!LicensePool.IsLicenseOk())
                    {
                        LogRegistry.GetLoggerInstanceEx().LogError(GetType(), "No license for Galtarix Reporting", (int)LogRegistry.ReportedErrorsEvents.NoLicense);
                    }
                    else
                    {
                        int iterationNum = 0;
                        // Starting at 1 lets the first pass run; a pass that processes zero
                        // messages ends the batch early.
                        int recordsProcessed = 1; //to start while loop ... see end of while condition!
                        // There is one bookmark per WSA URL, each reset to 1 at the start of every
                        // locked cycle. Each pass receives the bookmarks returned by the previous
                        // pass.
                        var arrOfWSALastUsedBookmarks = new int[_config.GetWSAUrl().Length]; 
                        for(int j=0; j<_config.GetWSAUrl().Length; j++) arrOfWSALastUsedBookmarks[j] = 1; //initial value for the first time
                        
                        while ((iterationNum++ < _config.GetMaxMQ2StagingIterationsNum()) && recordsProcessed > 0)
                        {
                            _logger.LogInfo(GetType(), "MQ2Staging iteration number {0} ...", iterationNum.ToString());
                            
                            var prepareStagingPackage = new PrepareStagingDataPackage(_config, arrOfWSALastUsedBookmarks);
                            recordsProcessed = prepareStagingPackage.Execute();
                            arrOfWSALastUsedBookmarks = (int[])prepareStagingPackage.GetResult();

                            _logger.LogInfo(GetType(), "MQ2Staging done ... {0} messages processed.", recordsProcessed.ToString());

                            if (_stopSignal || Semaphore.GetInstance().IsManualServiceStopRequested()) 
                                break;
                        }
                    }

                    // This is skipped when an exception is thrown above, so the lock is not
                    // released on that path.
                    Semaphore.GetInstance().UnlockMq2Staging();
                }
                catch (ServiceStoppingException)
                {
                    _logger.LogInfo(GetType(), "Stopping service ...");
                    break;
                }
                catch (Exception ex)
                {
                    _logger.LogError(GetType(), "An exception occured in service thread ...", ex);
                }

                if (_stopSignal || Semaphore.GetInstance().IsManualServiceStopRequested()) break;

                // We'll go and sleep now. To prevent too long sleep time, we'll sleep 
                // in 1 second intervals. This will minimize the response time to any event.
                // This time interval will be set in App.config file.                
                if (!TrySleep(_config.GetMQ2StagingPollIntervalSec() * 1000)) break;
                
            }
            LicensePool.DisposeInstance();
        }  
    }
}
