/*
 * Keeps one shared instance that coordinates agent work on three levels. Within the process,
 * WhETLGetLock and Mq2StagingGetLock set two flags under a shared monitor so that warehouse ETL
 * and MQ-to-staging runs exclude each other, and the Unlock methods clear those flags. Across
 * agent instances, CheckInDatabases and CheckOutDatabases use the etl_failover row to register or
 * take over the primary role, and they record the outcome in IsMePrimary. Across machines,
 * LockDatabases marks the etl_agent row in the staging and warehouse databases as in use and hands
 * back ts tokens, which UnlockDatabases must be given to clear them.
 */
using System;
using System.Linq;
using System.Data;
using System.Net;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.Util;
using Galtarix.Reporting.ETLAgent.Config;

namespace Galtarix.Reporting.ETLAgent.Services
{
    internal class Semaphore
    {
        /// <summary>
        /// Created eagerly with the class, and the private constructor leaves GetInstance as the
        /// way other code reaches it, so all callers share these flags.
        /// </summary>
        private static Semaphore _instance = new Semaphore();
        //operations lock
        private bool _isMq2StagingLocked = false;
        /// <summary>
        /// Set by WhETLGetLock and cleared by UnlockWhETL, and Mq2StagingGetLock reads it to refuse
        /// staging work while ETL runs.
        /// </summary>
        private bool _isWhWTLLocked = false;
        //thread lock
        private Object _schlussel = new Object();
        private ILogger _logger = LogRegistry.GetLoggerInstance();
        private DBDataUtil _dbUtil = new DBDataUtil();
        /// <summary>
        /// Written by CheckInDatabases, which sets it true when this instance holds or takes the
        /// primary role, and cleared first thing in CheckOutDatabases.
        /// </summary>
        public bool IsMePrimary = false;

        /// <summary>
        /// Only ever set to true here, and nothing in this class resets it.
        /// </summary>
        private bool _isManualServiceStopRequested = false;

        public static Semaphore GetInstance() 
        {
            return _instance;
        }

        private Semaphore() { }

        public void SetManualServiceStopRequest()
        {
            _isManualServiceStopRequested = true;
        }

        public bool IsManualServiceStopRequested()
        {
            return _isManualServiceStopRequested;
        }

        /// <summary>
        /// Runs as one unit of work on the warehouse provider and commits in each of its three
        /// branches. failOverTimeoutSec is how long the registered primary may stay silent before
        /// this instance takes its place.
        /// </summary>
        public void CheckInDatabases(string instanceName, IDBMSProvider whProvider, int failOverTimeoutSec)
        {
          // SQL Server gets GETDATE() and any other provider gets systimestamp, so the timestamps
          // come from the database clock rather than from this host.
          string timeFunc = (whProvider is SqlDataProvider) ? "GETDATE()" : "systimestamp";
          // The identity is the host name plus the instance name, so host ETL01 with instance A
          // gives ETL01_A, and it is compared case-insensitively below.
          string iAm = System.Net.Dns.GetHostName() + "_" + instanceName;

          whProvider.BeginWork();
          _logger.LogInfo(this.GetType(), "Checking service role status ... ");
          
          //lock database
          whProvider.ExecuteNonQuery("update etl_failover set is_locked = 1");
          _logger.LogDebug(this.GetType(), "Database locked ... ");
          
          //read primary service ID
          string primaryInst = _dbUtil.GetStringOrDef(whProvider.ExecuteScalarString("select etl_agent_id from etl_failover where etl_failover_key = 1"));
          _logger.LogInfo(this.GetType(), "This service ID: {0} ", iAm);
          _logger.LogInfo(this.GetType(), "Current primary service ID: {0}", primaryInst);

          // This instance claims the role when the stored id equals what GetStringOrDef returns
          // for empty input, which is also what CheckOutDatabases writes on unregister. It also
          // claims it when the id already matches this instance, and then matching it again
          // refreshes dt_last_activity as a heartbeat.
          if (_dbUtil.GetStringOrDef("") == primaryInst || primaryInst.ToLower() == iAm.ToLower())
          {
              if (_dbUtil.GetStringOrDef("") == primaryInst)
              {
                  _logger.LogInfo(this.GetType(), "This service will be set as current primary service ... ");
              }
              else
              {
                  _logger.LogInfo(this.GetType(), "This service is the current primary service ... ");
              }

              //update primary instance ID
              whProvider.ExecuteNonQuery(string.Format("update etl_failover set etl_agent_id = '{0}'", iAm.Replace("'", "''")));
              //update last activity datetime
              whProvider.ExecuteNonQuery(string.Format("update etl_failover set dt_last_activity = {0}", timeFunc));

              //release lock
              whProvider.ExecuteNonQuery("update etl_failover set is_locked = 0");
              whProvider.CommitWork();
              IsMePrimary = true;
          }
          else
          {
            //another service is primary - checking last activity
            _logger.LogInfo(this.GetType(), "Checking current primary service last activity ...");
            // Reading the database's current time in the same query keeps both values on one
            // clock.
            IDataReader dtlastact = whProvider.Select(string.Format("select dt_last_activity, {0} as dt_db_now from etl_failover where etl_failover_key = 1", timeFunc));
            // If no row is read, lastActivity stays at MaxValue, so the difference below is
            // negative and no takeover happens.
            DateTime lastActivity = DateTime.MaxValue;
            DateTime dbNow = DateTime.Now;
            if (dtlastact.Read()) 
            {
              lastActivity = _dbUtil.GetDateOrDef(dtlastact["dt_last_activity"]);
              dbNow = _dbUtil.GetDateOrDef(dtlastact["dt_db_now"]);
            }
            dtlastact.Close();
            
            // Takeover only when the primary has been silent longer than the timeout, for example
            // 130 s against a 120 s timeout. The comparison uses the database clock on both
            // sides.
            if ((dbNow - lastActivity).TotalSeconds > failOverTimeoutSec) 
            {
              // Takeover messages go to the extended logger with the numeric codes 1103 and 1201.
              ILogger _loggerEx = LogRegistry.GetLoggerInstanceEx();
              _loggerEx.LogWarning(this.GetType(),
                string.Format("No activitiy from service {0} for {1} seconds ... Taking over role of primary service ...", primaryInst, failOverTimeoutSec),
                 1103);
            
              whProvider.ExecuteNonQuery(string.Format("update etl_failover set etl_agent_id = '{0}'", iAm.Replace("'", "''")));
              whProvider.ExecuteNonQuery(string.Format("update etl_failover set dt_last_activity = {0}", timeFunc));
              whProvider.ExecuteNonQuery("update etl_failover set is_locked = 0");
              whProvider.CommitWork();
              IsMePrimary = true;
              _loggerEx.LogInfo(this.GetType(), "Take over role of primary service OK.", 1201);
            }
            else 
            {
              _logger.LogInfo(this.GetType(), string.Format("Last primary service activity OK ... {0}", lastActivity.ToString()));
              _logger.LogInfo(this.GetType(), "This service status is a failover backup service ... ");
              // A backup instance changes nothing but the lock flag before committing.
              whProvider.ExecuteNonQuery("update etl_failover set is_locked = 0");
              whProvider.CommitWork();
              IsMePrimary = false;
            }
          }
        }

        public void CheckOutDatabases(string instanceName, IDBMSProvider whProvider)
        {
          // Cleared before any database call, so this instance stops acting as primary even if the
          // check-out below throws.
          IsMePrimary = false;
          string iAm = System.Net.Dns.GetHostName() + "_" + instanceName;

          whProvider.BeginWork();
          _logger.LogInfo(this.GetType(), "Checking out service role status ... ");
          
          //lock database
          whProvider.ExecuteNonQuery("update etl_failover set is_locked = 1");
          
          //read primary service ID
          string primaryInst = _dbUtil.GetStringOrDef(whProvider.ExecuteScalarString("select etl_agent_id from etl_failover where etl_failover_key = 1"));
          _logger.LogInfo(this.GetType(), "This service ID: {0} ", iAm);
          _logger.LogInfo(this.GetType(), "Current primary service ID: {0}", primaryInst);

          // Only the registered primary clears the id. Other instances only release the lock and
          // commit.
          if (primaryInst.ToLower() == iAm.ToLower()) 
          {
            _logger.LogInfo(this.GetType(), "This service is the current primary service ... ");
            _logger.LogInfo(this.GetType(), "Unregistering ... ");
            
            //reset primary service ID
            whProvider.ExecuteNonQuery(string.Format("update etl_failover set etl_agent_id = '{0}'", _dbUtil.GetStringOrDef("")));

            //release lock
            whProvider.ExecuteNonQuery("update etl_failover set is_locked = 0");
            whProvider.CommitWork();
          }
          else 
          {
            _logger.LogInfo(this.GetType(), "Skipping check out ... ");
            whProvider.ExecuteNonQuery("update etl_failover set is_locked = 0");
            whProvider.CommitWork();
          }
        }

        /// <summary>
        /// Blocks until staging work is idle and then marks ETL as running, and callers must pair
        /// it with UnlockWhETL.
        /// </summary>
        public void WhETLGetLock()
        {
            _logger.DebugEntry(this.GetType(), "WhETLGetLock");

            _logger.LogInfo(this.GetType(), "Getting thread lock ...");
            lock (_schlussel)
            {
                _logger.LogInfo(this.GetType(), "Thread lock OK ...");
                // The monitor stays held while this loop sleeps in one-second steps, so concurrent
                // Mq2StagingGetLock callers wait on it. UnlockMq2Staging takes no monitor, so it
                // can still clear the flag that ends this loop.
                while (_isMq2StagingLocked)
                {
                    _logger.LogDebug(this.GetType(), "MQ2Staging is busy ... waiting ... ");
                    System.Threading.Thread.Sleep(1000);
                }
                _logger.LogDebug(this.GetType(), "MQ2Staging is free ...  ");
                _logger.LogInfo(this.GetType(), "ETL Lock OK ...  ");
                _isWhWTLLocked = true;
            }
            _logger.DebugExit(this.GetType(), "WhETLGetLock");
        }

        /// <summary>
        /// Never waits for ETL: it returns false at once when the ETL flag is set, and returns true
        /// only after setting the staging flag. Callers that get true must call UnlockMq2Staging.
        /// </summary>
        public bool Mq2StagingGetLock()
        {
            _logger.DebugEntry(this.GetType(), "Mq2StagingGetLock");
            bool lockOK = false;
            if (IsWhETLLocked())
            {
                _logger.LogInfo(this.GetType(), "ETL is currently busy ... waiting for next iteration ...");
                lockOK = false;
            }
            else
            {
                _logger.LogInfo(this.GetType(), "Getting thread lock ...");
                lock (_schlussel)
                {
                    _logger.LogInfo(this.GetType(), "Thread lock OK ...");
                    // Checked again under the monitor because ETL may have taken its lock between
                    // the first check and entering this block.
                    if (!IsWhETLLocked())
                    {
                        _logger.LogDebug(this.GetType(), "Mq2StagingGetLock lock OK ...");
                        _isMq2StagingLocked = true;
                        lockOK = true;
                    }
                }
            }
            _logger.DebugExit(this.GetType(), "Mq2StagingGetLock");
            return lockOK;
        }

        public void UnlockMq2Staging()
        {
            _isMq2StagingLocked = false;
        }

        public void UnlockWhETL()
        {
            _isWhWTLLocked = false;
        }

        public bool IsWhETLLocked()
        {
            return _isWhWTLLocked;
        }

        /// <summary>
        /// Expects ts as filled by a successful LockDatabases, with ts[0] for staging and ts[1] for
        /// the warehouse. Fresh providers are built from conf, so it does not need the ones that
        /// were used to lock.
        /// </summary>
        public void UnlockDatabases(IConfiguration conf, int[] ts)
        {
            DBProviderFactory factory = new DBProviderFactory(conf);
            IDBMSProvider stagingProvider = factory.GetStagingDatabaseProvider();
            IDBMSProvider whProvider = factory.GetWHDatabaseProvider();

            UnlockDatabase(stagingProvider, ts[0], conf.GetStagingDbSchema());
            UnlockDatabase(whProvider, ts[1], conf.GetWhDbSchema());
        }

        /// <summary>
        /// Locks staging first and then the warehouse, and succeeds only if both return a nonzero
        /// ts. The ts array must have at least two elements, and it is written only on success.
        /// </summary>
        public bool LockDatabases(IConfiguration conf, int[] ts)
        {
            bool result = false;
            DBProviderFactory factory = new DBProviderFactory(conf);
            IDBMSProvider stagingProvider = factory.GetStagingDatabaseProvider();
            IDBMSProvider whProvider = factory.GetWHDatabaseProvider();

            int stagingTs = TryLockDatabase(stagingProvider, conf.GetStagingDbSchema());
            int whTs = 0;
            if (stagingTs != 0)
            {
                whTs = TryLockDatabase(whProvider, conf.GetWhDbSchema());
                if (whTs != 0)
                {
                    ts[0] = stagingTs;
                    ts[1] = whTs;
                    result = true;
                }
                else
                {
                    // Releases the staging lock when the warehouse is busy, so a failed attempt
                    // leaves neither database marked in use.
                    UnlockDatabase(stagingProvider, stagingTs, conf.GetStagingDbSchema());
                }
            }
            return result;
        }

        /// <summary>
        /// Clears in_use only on the row whose ts matches the token from TryLockDatabase. Errors
        /// are logged and rolled back but not rethrown, and the connection is closed in every case.
        /// </summary>
        private void UnlockDatabase(IDBMSProvider provider, int ts, string dbName)
        {
            try
            {
                provider.GetConnection();
                provider.BeginWork();

                provider.ExecuteNonQuery(string.Format("update etl_agent set in_use = 0 where ts = {0}", ts));
                provider.CommitWork();
                
                _logger.LogInfo(this.GetType(), dbName + " Unlocked.");
            }
            catch (Exception e)
            {
                ILogger _loggerEx = LogRegistry.GetLoggerInstanceEx();
                _loggerEx.LogError(this.GetType(), dbName + " database access error.", e, 5);
                provider.RollbackWork();
            }
            finally
            {
                provider.CloseConnection();
            }
        }

        /// <summary>
        /// Returns the row's ts as a lock token, or 0 when the database is already in use or any
        /// call fails, and the connection is closed on every path.
        /// </summary>
        private int TryLockDatabase(IDBMSProvider provider, string dbName)
        {
            try
            {
                provider.GetConnection();
                provider.BeginWork();

                int inUse = provider.ExecuteScalarInt("select in_use from etl_agent");
                // When the row is already marked in use, the work is rolled back and the current
                // holder is reported.
                if (inUse == 1)
                {
                    string user = provider.ExecuteScalarString("select etl_agent from etl_agent");
                    _logger.LogInfo(this.GetType(), dbName + " database already in use by another ETL agent \"{0}\"", user);
                    provider.RollbackWork();
                    return 0;
                }

                int ts = provider.ExecuteScalarInt("select ts from etl_agent");
                // The update is keyed by the ts just read. If no row still carries that value,
                // rows is 0 and the attempt is given up the same way as for an in-use row.
                int rows = provider.ExecuteNonQuery(string.Format("update etl_agent set etl_agent = '{0}' where ts = {1}", Environment.MachineName.Replace("'", "''"), ts));
                if (rows == 0)
                {
                    string user = provider.ExecuteScalarString("select etl_agent from etl_agent");
                    provider.RollbackWork();
                    _logger.LogInfo(this.GetType(), dbName + " database already in use by another ETL agent \"{0}\"", user);
                    return 0;
                }

                // in_use is set only after the name update has succeeded, and both changes commit
                // together.
                provider.ExecuteNonQuery(string.Format("update etl_agent set in_use = 1 where ts = {1}", Environment.MachineName, ts));
                provider.CommitWork();
                _logger.LogInfo(this.GetType(), dbName + " Locked.");
                return ts;
            }
            catch (Exception e)
            {
                ILogger _loggerEx = LogRegistry.GetLoggerInstanceEx();
                _loggerEx.LogError(this.GetType(), dbName + " database access error.", e, 5);
                // Any exception is logged, rolled back and reported as 0, so LockDatabases treats
                // it like a busy database.
                provider.RollbackWork();
                return 0;
            }
            finally
            {
                provider.CloseConnection();
            }
        }
    }
}
