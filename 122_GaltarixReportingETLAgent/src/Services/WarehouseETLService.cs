/*
 * Runs the warehouse ETL in a background loop, at most once per wait period and only inside a
 * daily time window. Each pass checks that this node is primary and not stopping, tests the window
 * and the time since the last run, then takes the warehouse ETL lock and runs a Staging2WhPackage.
 * Between passes it sleeps for the poll interval. The loop ends on a stop signal, a manual stop
 * request, a ServiceStoppingException or a failed sleep.
 */
using System;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.Packgage;
using Galtarix.Reporting.ETLAgent.Config;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.Integration.DTO.Interfaces;
using Galtarix.Reporting.ETLAgent.DorvolinException;

namespace Galtarix.Reporting.ETLAgent.Services
{
    class WarehouseETLService : ETLServiceBase
    {
        IConfiguration _config;
        ILogger _logger;
        /// <summary>
        /// MinValue makes the first wait check pass at once, because the elapsed time is then tens
        /// of billions of seconds.
        /// </summary>
        DateTime _lastRun = DateTime.MinValue;

        public WarehouseETLService(IConfiguration config)
        {
            _logger = LogRegistry.GetLoggerInstance();
            _config = config;
        }

        /// <summary>
        /// Only times of day are compared. For a window of 08:00 to 18:00, 12:00 is inside. When
        /// the start is later than the end, the second block overrides the first and treats the
        /// window as crossing midnight: with 22:00 to 06:00, both 23:00 and 03:00 give true, while
        /// 12:00 gives false.
        /// </summary>
        bool IsOperatingTime()
        {
            bool bOperatingTime = false;
            DateTime currentTime = DateTime.Now;

            _logger.LogInfo(this.GetType(), string.Format("Using operating time from {0} to {1}", _config.GetOperatingTimeStart().ToString("HH:mm:ss"), _config.GetOperatingTimeEnd().ToString("HH:mm:ss")));
            _logger.LogInfo(this.GetType(), string.Format("Current time {0} ", currentTime.ToString("HH:mm:ss")));

            if (currentTime.TimeOfDay >= _config.GetOperatingTimeStart().TimeOfDay)
            {
                if (currentTime.TimeOfDay <= _config.GetOperatingTimeEnd().TimeOfDay)
                {
                    bOperatingTime = true;
                }
            }

            if(_config.GetOperatingTimeStart().TimeOfDay > _config.GetOperatingTimeEnd().TimeOfDay)
            {
                if (currentTime.TimeOfDay >= _config.GetOperatingTimeEnd().TimeOfDay)
                {
                    if (currentTime.TimeOfDay <= _config.GetOperatingTimeStart().TimeOfDay)
                    {
                        bOperatingTime = false;
                    }
                    else
                    {
                        bOperatingTime = true;
                    }
                }
                else
                {
                    bOperatingTime = true;
                }
            }

            _logger.LogInfo(this.GetType(), "In operating time .... {0}", bOperatingTime.ToString());

            return bOperatingTime;
        }

        bool IsWaitTimeElapsed(out long seconds2Go)
        {
            TimeSpan span = (DateTime.Now - _lastRun);
            // Elapsed time is rounded to the nearest whole second. With a 300 s wait and 120 s
            // elapsed, seconds2Go is 180 and the result is false; once 300 s have elapsed it is
            // true and seconds2Go is zero or below.
            long elapsedSec = Convert.ToInt64(span.TotalSeconds);

            seconds2Go = _config.GetWaitTimeBetweenJobsSec() - elapsedSec;
            if (elapsedSec >= _config.GetWaitTimeBetweenJobsSec())
                return true;

            return false;
        }

        protected override void Run()
        {
            while (true)
            {
                try
                {
                    // A non-primary node does no work: it sleeps and checks again, and skips the
                    // stop checks below unless the sleep fails.
                    if (!Semaphore.GetInstance().IsMePrimary)
                    {
                        if (!TrySleep(_config.GetMQ2StagingPollIntervalSec() * 1000))
                            break;
                        continue;
                    }

                    if (_stopSignal || Semaphore.GetInstance().IsManualServiceStopRequested())
                        break;

                    if (IsOperatingTime())
                    {
                        long s2go = 0;
                        if (IsWaitTimeElapsed(out s2go))
                        {
                            // Primacy is tested again once the lock is held, so the package runs
                            // only if this node is still primary; otherwise the lock is released
                            // straight away.
                            Semaphore.GetInstance().WhETLGetLock();

                            if (Semaphore.GetInstance().IsMePrimary)
                            {
                                try
                                {
                                    var package = new Staging2WhPackage(_config);
                                    package.Execute();
                                    package = null;

                                    // The package reference is dropped and a collection forced
                                    // before the next pass.
                                    GC.Collect(3);

                                    // _lastRun is set only after Execute returns. If Execute
                                    // throws, the outer catch logs the error and the next pass can
                                    // retry after one poll interval rather than the full wait.
                                    _lastRun = DateTime.Now;
                                }
                                finally
                                {
                                    // The lock is released even when Execute throws.
                                    Semaphore.GetInstance().UnlockWhETL();
                                }
                            }
                            else
                            {
                                Semaphore.GetInstance().UnlockWhETL();
                            }
                        }
                        else
                        {
                            _logger.LogInfo(this.GetType(), "Waiting for wait time between jobs. Next ETL Job in {0} seconds", s2go.ToString());
                        }
                    }
                }
                catch (ServiceStoppingException)
                {
                    _logger.LogInfo(this.GetType(), "Stopping service ...");
                    break;
                }
                catch (Exception e)
                {
                    _logger.LogError(this.GetType(), "An exception occured in service thread ...", e);
                }

                if (_stopSignal)
                    break;

                // return ends Run just as break would, because nothing follows the loop.
                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                    return;

                // The interval is configured in seconds and passed in milliseconds, so 30 becomes
                // 30000.
                if (!TrySleep(_config.GetMQ2StagingPollIntervalSec() * 1000))
                    break;
            }
        }
    }
}
