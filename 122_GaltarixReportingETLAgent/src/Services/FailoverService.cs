/*
 * Keeps this service instance's claim on the warehouse databases alive, looping on the service
 * thread. Each pass opens a warehouse connection and hands it, with the service name and the
 * failover timeout, to the shared Semaphore singleton to check in, then closes it. Database or
 * other failures mark this instance as not primary, and the loop carries on. A stop signal, a
 * manual stop request or a ServiceStoppingException ends the loop. On exit, an instance that is
 * still primary checks its databases out.
 */
using System;
using System.Linq;
using System.ServiceProcess;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Config;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.Properties;
using Galtarix.Reporting.ETLAgent.DorvolinException;
using System.Threading;
using System.Data.SqlClient;
using Oracle.DataAccess.Client;


namespace Galtarix.Reporting.ETLAgent.Services
{
    class FailoverService : ETLServiceBase
    {
        /// <summary>
        /// Object encapsulates methods needed to access ettings from the configuration file.
        /// </summary>
        private IConfiguration _config;

        /// <summary>
        /// Object encapsulates methods needed to access the warehouse DB.
        /// </summary>
        private IDBMSProvider _whProvider;

        /// <summary>
        /// This service name
        /// </summary>
        private String _serviceName;

        /// <summary>
        /// Used to communicate issues with the event log.
        /// </summary>
        ILogger _logger = LogRegistry.GetLoggerInstance();

        /// <summary>
        /// The warehouse provider is built once here from the configuration and reused by every
        /// pass of Run, which opens and closes its connection each time.
        /// </summary>
        public FailoverService(IConfiguration config, String serviceName)
            : base()
        {
            _config = config;
            DBProviderFactory df = new DBProviderFactory(_config);
            _whProvider = df.GetWHDatabaseProvider();
            _serviceName = serviceName;
        }

        /// <summary>
        /// Repeatedly connect to the DB, try to become primary, and reset flags.
        /// </summary>
        override protected void Run()
        {
            // Passes repeat after sleeping a third of the failover timeout. With the fixed 300
            // seconds, 300 / 3 * 1000 gives a wait of 100000 ms, so there are three checks per
            // timeout. The division is integer and truncates before the multiply. The loop also
            // ends when TrySleep returns false.
            do
            {
                try
                {
                    _logger.LogDebug(this.GetType(), "stopSignal = {0} ", _stopSignal.ToString());
                    _logger.LogDebug(this.GetType(), "manualStop = {0} ", Semaphore.GetInstance().IsManualServiceStopRequested().ToString());
                    // Checked again at the start of each pass so a stop raised after the while
                    // condition was tested leaves without touching the database.
                    if (_stopSignal || Semaphore.GetInstance().IsManualServiceStopRequested())
                    {
                        break;
                    }
                    _logger.LogInfo(this.GetType(), "Checking failover ...");
                    _whProvider.GetConnection();
                    // The same timeout that spaces the passes is handed to the check-in.
                    Semaphore.GetInstance().CheckInDatabases(_serviceName, _whProvider, _config.GetFailoverTimeoutSeconds());
                    _whProvider.CloseConnection();
                    _logger.LogInfo(this.GetType(), "Checking failover Done ...");
                }
                catch (ServiceStoppingException)
                {
                    _logger.LogInfo(this.GetType(), "Stopping service ...");
                    break;
                }
                catch (OracleException odbExc)
                {
                    ILogger logger = LogRegistry.GetLoggerInstanceEx();
                    logger.LogError(this.GetType(), _config.GetWhDbSchema() + " database access error.", odbExc, LogCategories.Db);
                    logger.LogError(this.GetType(), "Service failover check failed. The ETL Agent is not working.", odbExc, LogCategories.Runtime);
                    // Once cleared, no check-out happens after the loop unless the flag is set
                    // true again before the loop ends.
                    Semaphore.GetInstance().IsMePrimary = false;
                }
                catch (SqlException e)
                {
                    ILogger logger = LogRegistry.GetLoggerInstanceEx();
                    logger.LogError(this.GetType(), _config.GetWhDbSchema() + " database access error.", e, LogCategories.Db);
                    logger.LogError(this.GetType(), "Service failover check failed. The ETL Agent is not working.", e, LogCategories.Runtime);
                    Semaphore.GetInstance().IsMePrimary = false;
                }
                catch (Exception ex)
                {
                    _logger.LogError(this.GetType(), "An exception occured in service thread ...", ex);
                    ILogger logger = LogRegistry.GetLoggerInstanceEx();
                    logger.LogError(this.GetType(), "Service failover check failed. The ETL Agent is not working.", ex, LogCategories.Runtime);
                    Semaphore.GetInstance().IsMePrimary = false;
                }
            } while (!_stopSignal && !Semaphore.GetInstance().IsManualServiceStopRequested() && TrySleep((_config.GetFailoverTimeoutSeconds() / 3) * 1000));

            // A fresh connection is opened just for the check-out, since each pass closes the
            // connection it used.
            if (Semaphore.GetInstance().IsMePrimary)
            {
                _whProvider.GetConnection();
                Semaphore.GetInstance().CheckOutDatabases(_serviceName, _whProvider);
                _whProvider.CloseConnection();
            }
        }
    }
}
