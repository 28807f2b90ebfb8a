/*
 * Moves staged data into the data warehouse as a single package run. Execute opens warehouse,
 * staging and ETL-record connections, logs both schema versions, and reloads the dimension lookup
 * registry and date-key bounds. When the staging database is enabled, it then calls ProcessData,
 * which drains three kinds of staged data in a fixed order: KC batch actions, batch edits and
 * admin actions. Each drain loop repeats extract, transform into a shared static pool of three
 * DataTables, bulk load and LoadAndCommit, and wraps every pass in its own ETL job created and
 * finalized through ETLTaskHost. Afterwards Execute can purge old field data and delete processed
 * staging rows, each as its own ETL job; failures roll back warehouse and staging work, and the
 * finally block clears the pool and closes the connections.
 */
using System;
using System.Data;
using System.Collections.Generic;
using System.Threading;
using Galtarix.Reporting.ETLAgent.Config;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.Staging;
using Galtarix.Reporting.ETLAgent.Warehouse;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Warehouse.ETLTask;
using Galtarix.Reporting.ETLAgent.Warehouse.Extract;
using Galtarix.Reporting.ETLAgent.Warehouse.Load;
using Galtarix.Reporting.ETLAgent.Warehouse.Transform;
using Galtarix.Reporting.ETLAgent.Warehouse.Transform.Lookup;
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension;
using Galtarix.Reporting.ETLAgent.DorvolinException;

namespace Galtarix.Reporting.ETLAgent.Packgage
{
    /// <summary>
    /// Package run through IETLPackage. Execute returns 1 when every step completes and 0 when any
    /// of its catch blocks handled an exception. GetResult and GetLastError carry no information.
    /// </summary>
    internal class Staging2WhPackage : IETLPackage
    {
        /// <summary>
        /// Regular logger, fetched once per instance. The catch blocks also fetch a separate logger
        /// through GetLoggerInstanceEx and pass it numeric codes.
        /// </summary>
        private ILogger _logger = LogRegistry.GetLoggerInstance();
        /// <summary>
        /// Supplies the database provider settings, the staging-database flag, the index flag, and
        /// the purge and delete intervals and batch sizes read during Execute.
        /// </summary>
        private IConfiguration _config = null;

        /// <summary>
        /// Shared working tables: every transform writes into this array and every loader is bound
        /// to one slot of it by index. The field is static, so all instances of the package read
        /// and clear the same three tables.
        /// </summary>
        static DataTable[] TablePool;

        public Staging2WhPackage(IConfiguration config)
        {
            _config = config;
        }

        /// <summary>
        /// Always null; the outcome of a run is reported only through Execute's return value and
        /// the log.
        /// </summary>
        public object GetResult()
        {
            return null;
        }
        /// <summary>
        /// Creates the pool lazily. When TablePool is already set, the existing tables are kept, so
        /// the row capacities below are reserved only the first time.
        /// </summary>
        static void InitTablePool()
        {
            if (TablePool == null)
            {
                TablePool = new DataTable[3];
                DataTable dt1 = new DataTable();
                // MinimumCapacity makes the DataTable reserve room for this many rows up front.
                // The three slots are sized at 1,000,000, 2,000,000 and 3,000,000 rows.
                dt1.MinimumCapacity = 1000000;
                TablePool[0] = dt1;

                DataTable dt2 = new DataTable();
                dt2.MinimumCapacity = 2000000;
                TablePool[1] = dt2;

                DataTable dt3 = new DataTable();
                dt3.MinimumCapacity = 3000000;
                TablePool[2] = dt3;
            }
        }
        /// <summary>
        /// Runs the whole package. Setup comes first: connections, version logging, registry reload
        /// and date bounds. Then come staging processing, the optional purge and the staging
        /// cleanup. Any exception is caught here, so the caller only sees 1 or 0.
        /// </summary>
        public int Execute()
        {
            // Declared outside the try block so the catch and finally blocks can roll back and
            // close whatever providers were created.
            IDBMSProvider whProvider = null;
            IDBMSProvider stagingProvider = null;
            IDBMSProvider etlDBProvider = null;
            IDBMSProvider bulkStagingProvider = null;
            ETLTaskHost etlHost = null;

            ReceiveWSADataTask receiverTask = null;

            // Must run before the try block, because both the Process* methods and the ClearPool
            // call in finally index into TablePool.
            InitTablePool();

            // Starts at -1 and is overwritten with 1 at the end of the try block or with 0 in each
            // catch block.
            int res = -1;

            try
            {
                etlHost = null;

                // A single extract host is created with no task and reused by all three processing
                // loops. Each loop sets a new task through SetTask before calling ExecuteInt or
                // ExecuteReader.
                ExtractDataTaskHost extractHost =
                    new ExtractDataTaskHost(null);

                // Create db connection settings
                DBProviderFactory dpf = new DBProviderFactory(_config);

                // Each provider below is a separate object from the factory. The ETL job records
                // get their own warehouse provider, so CreateEtlJob and FinalizeEtlJob never go
                // through whProvider's BeginWork and CommitWork calls.
                _logger.LogInfo(GetType(), "Starting Staging2Wh data task ...");

                // Create data warehouse
                whProvider = dpf.GetWHDatabaseProvider();

                // Create staging provider
                stagingProvider = dpf.GetStagingDatabaseProvider();

                // Create warehouse provider for ETL job records
                etlDBProvider = dpf.GetWHDatabaseProvider();

                // Opens every provider's connection before the first query. The returned values
                // are not kept, so each provider holds on to its own connection.
                whProvider.GetConnection();
                stagingProvider.GetConnection();
                etlDBProvider.GetConnection();

                // We dont want to bulkinsert in same transaction as we read
                // if we do it will lock the staging tables
                if (stagingProvider.IsTransactionalBulkInsertSupported())
                {
                    // Transactional bulk insert is supported here, so the staging provider itself
                    // is reused and no extra connection is opened.
                    bulkStagingProvider = stagingProvider;
                }
                else
                {
                    // Bulk insert cannot share the read transaction, so a second staging provider
                    // with its own connection is opened for it.
                    bulkStagingProvider = dpf.GetStagingDatabaseProvider();
                    bulkStagingProvider.GetConnection();
                }

                // Only the first row is logged. If dorvolin_db_version is empty, Read returns
                // false and nothing is written for that database.
                IDataReader versionReader = stagingProvider.Select("select version, install_datetime from dorvolin_db_version", new IDataParameter[] { });
                if (versionReader.Read())
                {
                    _logger.LogInfo(GetType(), "Staging database version {0}", Convert.ToString(versionReader["version"]));
                    _logger.LogInfo(GetType(), "Installed {0}", Convert.ToString(versionReader["install_datetime"]));
                }
                // Closed before the variable is reused for the warehouse query; only the second
                // reader is also disposed.
                versionReader.Close();

                versionReader = whProvider.Select("select version, install_datetime from dorvolin_db_version", new IDataParameter[] { });
                if (versionReader.Read())
                {
                    _logger.LogInfo(GetType(), "Warehouse database version {0}", Convert.ToString(versionReader["version"]));
                    _logger.LogInfo(GetType(), "Installed {0}", Convert.ToString(versionReader["install_datetime"]));
                }
                versionReader.Close();
                versionReader.Dispose();

                // Stays -1 until a CreateEtlJob call returns a key. That -1 is the value copied
                // into ExtractActionFactory below, so later job keys reach the extract tasks
                // through extractHost.SetEtlJobKey instead.
                int etlJobKey = -1;

                RecordETLTask taskLog = null;

                _logger.LogInfo(GetType(), "Reloading dimension registry information ....");
                // Reloaded before any transform runs, so dimension lookups start from the
                // warehouse's current dimension rows.
                DimensionLookupRegistry.Reloadregistry(whProvider);
                _logger.LogInfo(GetType(), "Reloading dimension registry information OK");

                _logger.LogInfo(GetType(), "Looking up max/min date values from warehouse ...");

                // Lookup max date key before processing anything
                LookupDateKey.MaxDateKey = whProvider.ExecuteScalarInt("select max(date_key) from date_dim", new IDataParameter[] { });
                // Both bounds are stored in static fields of LookupDateKey before any transform
                // runs. The minimum query excludes date_key -1, so a row with that key is never
                // taken as the lower bound.
                LookupDateKey.MinDateKey = whProvider.ExecuteScalarInt("select min(date_key) from date_dim where date_key != -1", new IDataParameter[] { });

                _logger.LogInfo(GetType(), "Max date = {0} ", LookupDateKey.MaxDateKey.ToString());
                _logger.LogInfo(GetType(), "Min date = {0} ", LookupDateKey.MinDateKey.ToString());

                // Environment.TickCount counts milliseconds. The elapsed time logged at the end is
                // (now - start) / 1000 with integer division; for example, a difference of 125,400
                // ms is logged as 125 seconds.
                long milliseconds = Environment.TickCount;

                // Staging processing runs only when this flag is true. The field-data purge below
                // is decided separately by its own interval.
                if (_config.GetUseStagingDb() == true)
                {
                    // etlJobKey is an int, so the factory receives the current value, -1, not a
                    // live reference to the variable.
                    ExtractActionFactory taskFactory = new ExtractActionFactory(stagingProvider, whProvider,
                                                                bulkStagingProvider, etlJobKey, _config);

                    // The ref arguments let ProcessData leave etlHost, etlJobKey and taskLog
                    // holding the values from the last job it created or finalized.
                    ProcessData(whProvider, stagingProvider, etlDBProvider, bulkStagingProvider, ref etlHost, extractHost, ref etlJobKey, ref taskLog, taskFactory);
                }

                // Logs whatever etlJobKey holds at this point: -1 if no job was created, otherwise
                // the value the last FinalizeEtlJob call returned.
                _logger.LogInfo(GetType(), "Starting new ETL Job ID for deleting old data = {0}", etlJobKey.ToString());

                LoadDataTaskHost loadHost = new LoadDataTaskHost();
    
                loadHost = new LoadDataTaskHost();
                // This task log is replaced inside each branch below before any task uses it.
                taskLog = new RecordETLTask(etlJobKey, etlDBProvider);

                // An interval of zero or less disables the purge. A positive interval runs it
                // inside its own ETL job.
                if (_config.GetPurgeIntervalForFieldData() > 0)
                {
                    // Create ETL job
                    etlHost = new ETLTaskHost(new CreateEtlJob(etlDBProvider));
                    // Each maintenance step follows the same pattern: CreateEtlJob returns a new
                    // key, a RecordETLTask bound to that key logs the step's tasks, and
                    // FinalizeEtlJob closes the job.
                    etlJobKey = etlHost.Execute();
                    taskLog = new RecordETLTask(etlJobKey, etlDBProvider);

                    _logger.LogInfo(GetType(), "Purging old field data ...");
                    loadHost = new LoadDataTaskHost();
                    // PurgeFieldData runs against the warehouse with the configured interval and
                    // batch size. PerformUpdates executes it right away.
                    loadHost.AddTask(new PurgeFieldData(_config.GetPurgeIntervalForFieldData(), _config.GetPurgeFieldDataBatchSize(), whProvider), taskLog);
                    loadHost.PerformUpdates();
                    _logger.LogInfo(GetType(), "Purging old field data ... OK ...");

                    // Update ETL job
                    _logger.LogInfo(GetType(), "Finalizing ETL Job  ..... ");
                    etlHost = new ETLTaskHost(new FinalizeEtlJob(etlDBProvider, etlJobKey));
                    // etlJobKey is overwritten with FinalizeEtlJob's return value.
                    etlJobKey = etlHost.Execute();
                }
                else
                {
                    _logger.LogInfo(GetType(), "Purging old field data is disabled ...");
                }

                // Deletion of processed staging rows depends on the same staging flag as
                // processing. It uses the configured age in days and batch size.
                if (_config.GetUseStagingDb() == true)
                {
                    // Create ETL job
                    etlHost = new ETLTaskHost(new CreateEtlJob(etlDBProvider));
                    etlJobKey = etlHost.Execute();
                    taskLog = new RecordETLTask(etlJobKey, etlDBProvider);

                    _logger.LogInfo(GetType(), "Deleting processed staging data ...");
                    loadHost = new LoadDataTaskHost();
                    loadHost.AddTask(new DeleteStagingData(_config.GetDeleteStagingDataOlderThanDays(), _config.GetDeleteStagingDataBatchSize(), stagingProvider), taskLog);
                    loadHost.PerformUpdates();
                    _logger.LogInfo(GetType(), "Deleting processed staging data  ... OK ....");

                    // Update ETL job
                    _logger.LogInfo(GetType(), "Finalizing ETL Job  ..... ");
                    etlHost = new ETLTaskHost(new FinalizeEtlJob(etlDBProvider, etlJobKey));
                    etlJobKey = etlHost.Execute();
                }

                // Integer seconds since the TickCount captured before processing. Setup work done
                // before that point is not included.
                _logger.LogInfo(GetType(), "Finished Staging2Wh data package execution ... in {0} seconds ", ((Environment.TickCount - milliseconds) / 1000).ToString());

                // Reached only when every step above has returned without throwing.
                res = 1;
            }
            catch (ThreadInterruptedException)
            {
                // An interrupted wait or sleep on this thread ends the run. The interruption is
                // logged with code 103 on the extended logger, and both databases' work is rolled
                // back.
                ILogger logger = LogRegistry.GetLoggerInstanceEx();
                logger.LogInfo(this.GetType(), "Staging 2 warehouse package interrupted ...", 103);
                _logger.LogInfo(GetType(), "Rolling back work ...");
                try
                {
                    // Warehouse rollback runs before staging rollback inside one try block, so if
                    // the warehouse rollback throws, the staging rollback is skipped. The error is
                    // logged and not rethrown.
                    whProvider.RollbackWork();
                    stagingProvider.RollbackWork();
                    if (receiverTask != null) receiverTask.DelayMessages();
                }
                catch (Exception e)
                {
                    _logger.LogError(GetType(),
                        "Could not rollback work ... ", e);
                }

                // Interruption counts as an unsuccessful run.
                res = 0;
            }
            catch (ServiceStoppingException e1)
            {
                // Handled like an interruption: the exception's message is logged with code 103,
                // and the rollback failure handling is the same.
                ILogger logger = LogRegistry.GetLoggerInstanceEx();
                logger.LogInfo(this.GetType(), e1.Message, 103);
                _logger.LogInfo(GetType(), "Rolling back work ...");
                try
                {
                    whProvider.RollbackWork();
                    stagingProvider.RollbackWork();
                    if (receiverTask != null) receiverTask.DelayMessages();
                }
                catch (Exception ex)
                {
                    _logger.LogError(GetType(),
                        "Could not rollback work ... ", ex);
                }
                res = 0;
            }
            catch (Exception e)
            {
                // Any other exception is logged with code 3 on the extended logger and twice on
                // the regular logger, once before and once after the rollback.
                ILogger logger = LogRegistry.GetLoggerInstanceEx();
                logger.LogError(this.GetType(), "Could not execute the Staging2Wh data task, because an exception has occured" , e,
                    3);
                _logger.LogError(GetType(), "Rolling back work ...");
                try
                {
                    // Both providers roll back, so a pass that failed before LoadAndCommit commits
                    // neither warehouse nor staging changes.
                    whProvider.RollbackWork();
                    stagingProvider.RollbackWork();
                    
                    if (receiverTask != null)
                        receiverTask.DelayMessages();
                }
                catch (Exception ex)
                {
                    _logger.LogError(GetType(),
                        "Could not rollback work ... ", ex);
                }
                
                _logger.LogError(GetType(),
                    "Could not execute the Staging2Wh data task, because an exception has occured", e);
                
                res = 0;

            }
            finally
            {
                // Empties the pool whatever the outcome, so the next run starts with no leftover
                // rows, columns or primary keys.
                ClearPool();

                try
                {
                    // The ETL-record connection is closed before the warehouse connection. If the
                    // first close throws, the second is skipped and the error is logged.
                    etlDBProvider.CloseConnection();
                    whProvider.CloseConnection();
                }
                catch (Exception e)
                {
                    _logger.LogError(GetType(), "Could not close connection to warehouse database", e);
                }

                try
                {

                    // Staging connections are closed in their own try block, so a failure closing
                    // the warehouse connections does not stop them from being closed.
                    if (bulkStagingProvider != null)
                        bulkStagingProvider.CloseConnection();
                    stagingProvider.CloseConnection();
                }
                catch (Exception e)
                {
                    _logger.LogError(GetType(), "Could not close connection to staging database", e);
                }

            }

            return res;
        }

        /// <summary>
        /// Returns true as soon as any element equals exactly 1. For example, {0, 2, 1} gives true,
        /// {0, 2} gives false, and an empty array gives false.
        /// </summary>
        private bool ReceiversHaveData(int[] receiverLoad)
        {
            foreach (int n in receiverLoad)
                if (n == 1)
                    return true;

            return false;
        }

        /// <summary>
        /// Runs the three processing loops in a fixed order: KC batch actions, then batch edits,
        /// then admin actions. Each loop finishes draining its data before the next one starts. All
        /// three share the same extract host, extract factory and ref job state.
        /// </summary>
        private void ProcessData(IDBMSProvider whProvider, IDBMSProvider stagingProvider, IDBMSProvider etlDBProvider, 
                                        IDBMSProvider bulkStagingProvider, ref ETLTaskHost etlHost, ExtractDataTaskHost extractHost,
                                        ref int etlJobKey, ref RecordETLTask taskLog, ExtractActionFactory extractFactory)
        {

            if (_config.GetDropIndexesOnMq2Staging() == true)
            {
                _logger.LogInfo(GetType(), "Creating indexes ...");
                // When the flag is set, runs the staging stored procedure sp_create_idx before any
                // extract reads the staging tables.
                stagingProvider.ExecuteSP("sp_create_idx", new IDataParameter[] { });
                _logger.LogInfo(GetType(), "OK ...");
            }

            _logger.LogInfo(GetType(), "Starting processing batch action data ...");
            ProcessKCBatchActions(whProvider, stagingProvider, etlDBProvider, bulkStagingProvider, ref etlHost, extractHost, ref etlJobKey, ref taskLog, extractFactory);
            _logger.LogInfo(GetType(), "End processing batch action data ...");

            _logger.LogInfo(GetType(), "Starting processing batch edit data ...");
            ProcessBatchEditActions(whProvider, stagingProvider, etlDBProvider, bulkStagingProvider, ref etlHost, extractHost, ref etlJobKey, ref taskLog, extractFactory);
            _logger.LogInfo(GetType(), "End processing batch edit data ...");

            _logger.LogInfo(GetType(), "Start processing admin action data ...");
            ProcessAdminActions(whProvider, stagingProvider, etlDBProvider, bulkStagingProvider, ref etlHost, extractHost, ref etlJobKey, ref taskLog, extractFactory);
            _logger.LogInfo(GetType(), "End processing admin action data ...");
        }

        /// <summary>
        /// Returns the number of records received. Null, empty and failed receives all return 0; an
        /// exception is logged and swallowed, so callers can only tell it apart from an empty queue
        /// through the log.
        /// </summary>
        private int ReceiveFromQueue(IDataReceiver receiver, out List<Object> data, out List<string> correlData)
        {
            // Both out parameters are set first, so they are assigned even when Receive throws.
            data = null; correlData = null;
            try
            {
                _logger.LogInfo(GetType(), "Receiving data from queue ...");

                _logger.LogMemory(GetType(), "Before receive ... ");

                receiver.Receive(out data, out correlData);

                _logger.LogMemory(GetType(), "After receive ... ");

                if (data == null || data.Count == 0)
                {
                    _logger.LogInfo(GetType(), "No records returned from WSA ...");
                    return 0;
                }

                _logger.LogInfo(GetType(), "{0} records returned from WSA ...", data.Count.ToString());

                return data.Count;

            }
            catch (Exception e)
            {
                _logger.LogError(GetType(), "Error while receiving data from queue", e);
                return 0;
            }
        }

        /// <summary>
        /// Repeats passes until the extract reports no more data. ExecuteInt's result decides each
        /// pass: -2 means the batch was all duplicates, so staging is committed and another pass
        /// starts; -1 means staging is committed and the method returns; 0 or any other value of
        /// zero or less breaks the loop. A positive count loads TablePool[2] into the admin audit
        /// fact, runs LoadAndCommit, and finalizes the job as "admin_action".
        /// </summary>
        private void ProcessAdminActions(IDBMSProvider whProvider, IDBMSProvider stagingProvider, IDBMSProvider etlDBProvider, IDBMSProvider bulkStagingProvider,
                                         ref ETLTaskHost etlHost, ExtractDataTaskHost extractHost, ref int etlJobKey, ref RecordETLTask taskLog, ExtractActionFactory extractFactory)
        {

            while (true)
            {
                // Warehouse work is opened here only when bulk insert can run inside a
                // transaction. Otherwise LoadAndCommit opens it later, and the rollbacks below use
                // the same condition.
                if (whProvider.IsTransactionalBulkInsertSupported())
                    whProvider.BeginWork();

                // Staging work is opened on every pass. It is closed by CommitWork on -2 or -1, by
                // LoadAndCommit after a loaded pass, or by RollbackWork after the loop.
                stagingProvider.BeginWork();

                extractHost.SetTask(extractFactory.CreateExtractAdminAction());
                int n = extractHost.ExecuteInt();

                if (n == -2)
                {
                    _logger.LogInfo(GetType(), "All records in current batch were duplicate - checking other unprocessed batch actions/status data ...");
                    if (whProvider.IsTransactionalBulkInsertSupported())
                        whProvider.RollbackWork();
                    // Staging work is committed and warehouse work rolled back. The next pass then
                    // opens new transactions for both.
                    stagingProvider.CommitWork();
                    continue;
                }
                if (n == -1)
                {
                    _logger.LogInfo(GetType(), "Only duplicates found - no new admin actions data found ... ... ");
                    if (whProvider.IsTransactionalBulkInsertSupported())
                        whProvider.RollbackWork();
                    stagingProvider.CommitWork();
                    return;
                }
                // At this point only 0 or negative values other than -1 and -2 remain; they end
                // the loop.
                if (n <= 0) break;

                // Every pass with data gets its own ETL job. The new key is given to the extract
                // host, the transform and the finalize step.
                etlHost = new ETLTaskHost(new CreateEtlJob(etlDBProvider));
                etlJobKey = etlHost.Execute();
                _logger.LogInfo(GetType(), "Starting new ETL Job ID for admin audit data = {0}", etlJobKey.ToString());

                taskLog = new RecordETLTask(etlJobKey, etlDBProvider);

                extractHost.SetEtlJobKey(etlJobKey);
                extractHost.SetTaskLogger(taskLog);

                // Created with no task; SetTask below supplies the transform and its task log.
                TransformDataTaskHost transformHost = new TransformDataTaskHost(null, null);

                LoadDataTaskHost bulkTaskHost = new LoadDataTaskHost();
     
                // Clears columns, rows and keys, so the transform defines its own table shapes
                // from scratch.
                ClearPool();

                _logger.LogMemory(GetType(), "Before transformation ");
                // The reader comes from the same task whose ExecuteInt returned n. Transform fills
                // the pool slots from it.
                IDataReader reader = extractHost.ExecuteReader();

                transformHost.SetTask(new TransformAdminAction(whProvider, etlJobKey), taskLog);
                transformHost.Transform(reader, TablePool);
                reader.Close();
                reader.Dispose();
                _logger.LogMemory(GetType(), "After transformation ");

                // The admin audit fact loader is bound to TablePool[2], so it loads whatever the
                // transform left in that slot.
                ILoadDataTask load = new LoadAdminAuditFact(TablePool[2], whProvider);
                bulkTaskHost.AddTask(load, taskLog);
                // ExecBulkLoadTask runs the bulk load now. The task also stays registered in
                // bulkTaskHost, which LoadAndCommit later passes to PerformUpdates and
                // CleanupTempData.
                bulkTaskHost.ExecBulkLoadTask(load);

                // Emptied right after the bulk load, so the rows are released before the commit
                // step.
                ClearPool();
                _logger.LogMemory(GetType(), "After bulk load and cleanup ");

                _logger.LogInfo(GetType(), "Loading transformations for administrative action data  ..... Start");
                // Commits the warehouse first and then staging, so the processed staging rows and
                // the warehouse rows are committed in the same pass.
                LoadAndCommit(whProvider, stagingProvider, bulkTaskHost);
                _logger.LogInfo(GetType(), "Loading transformations for administrative action data   ..... OK");
                bulkTaskHost.Dispose();
                bulkTaskHost = null;

                // Update ETL job
                _logger.LogInfo(GetType(), "Finalizing ETL Job  ..... ");
                // Finalizes with the staging provider and the name "admin_action". The returned
                // value replaces etlJobKey.
                etlHost = new ETLTaskHost(new FinalizeEtlJob(etlDBProvider, etlJobKey, stagingProvider, "admin_action"));
                etlJobKey = etlHost.Execute();
            }
            // Reached only through break. Any work still open from the last BeginWork calls is
            // rolled back.
            _logger.LogInfo(GetType(), "No new admin actions data found ...");
            if (whProvider.IsTransactionalBulkInsertSupported())
                whProvider.RollbackWork();
            stagingProvider.RollbackWork();
        }

        /// <summary>
        /// Uses the same loop contract as the admin loop. Each pass with data runs five extract,
        /// transform and load stages on one bulkLoadTaskHost: batch edits, then batch, document,
        /// page and general change-detail actions. Loading and committing happen once, through
        /// LoadAndCommit, after the last stage. The job is finalized as "batch_edit".
        /// </summary>
        private void ProcessBatchEditActions(IDBMSProvider whProvider, IDBMSProvider stagingProvider, 
                                            IDBMSProvider etlDBProvider, IDBMSProvider bulkStagingProvider,
                                            ref ETLTaskHost etlHost, ExtractDataTaskHost extractHost,
                                            ref int etlJobKey, ref RecordETLTask taskLog, ExtractActionFactory extractFactory)
        {

            while (true)
            {
                if (whProvider.IsTransactionalBulkInsertSupported())
                    whProvider.BeginWork();

                stagingProvider.BeginWork();

                extractHost.SetTask(extractFactory.CreateExtractBatchEdit());
                int n = extractHost.ExecuteInt();

                if (n == -2)
                {
                    _logger.LogInfo(GetType(), "All records in current batch were duplicate - checking other unprocessed batch actions/status data ...");
                    if (whProvider.IsTransactionalBulkInsertSupported())
                        whProvider.RollbackWork();
                    stagingProvider.CommitWork();
                    continue;
                }
                if (n == -1)
                {
                    _logger.LogInfo(GetType(), "Only duplicates found - no new change/edit actions data found ... ");
                    if (whProvider.IsTransactionalBulkInsertSupported())
                        whProvider.RollbackWork();
                    stagingProvider.CommitWork();
                    return;
                }
                // Zero, or a negative value other than -1 and -2, ends the loop.
                if (n <= 0)
                   break;

                etlHost = new ETLTaskHost(new CreateEtlJob(etlDBProvider));
                etlJobKey = etlHost.Execute();
                _logger.LogInfo(GetType(), "Starting new ETL Job ID for change/edit actions data = {0}", etlJobKey.ToString());

                taskLog = new RecordETLTask(etlJobKey, etlDBProvider);

                extractHost.SetTaskLogger(taskLog);
                extractHost.SetEtlJobKey(etlJobKey);

                // Clears the pool before the first transform of the pass.
                ClearPool();

                TransformDataTaskHost transformHost = new TransformDataTaskHost(null, null);     
                LoadDataTaskHost bulkLoadTaskHost = new LoadDataTaskHost();

                _logger.LogMemory(GetType(), "Before transformation ");
                IDataReader reader = extractHost.ExecuteReader();

                transformHost.SetTask(new TransformBatchEdit(whProvider, etlJobKey), taskLog);
                transformHost.Transform(reader, TablePool);
                // The first reader of the pass is closed here, before the variable is reused for
                // the next stage.
                reader.Close();

                _logger.LogMemory(GetType(), "After transformation ");

                // The batch edit loader reads TablePool[0] from the first transform.
                ILoadDataTask batchEditLoad = new LoadBatchEdit(TablePool[0], whProvider);
                bulkLoadTaskHost.AddTask(batchEditLoad, taskLog);
                bulkLoadTaskHost.ExecBulkLoadTask(batchEditLoad);

                // Clears the pool between stages, because every stage's transform and loaders
                // reuse the same three slots.
                ClearPool();

                _logger.LogMemory(GetType(), "After bulk load and cleanup ");

                // extract change detail batch action
                extractHost.SetTask(extractFactory.CreateExtractExtractChangeDetailBatchAction());
                // The count is not checked, so every following stage runs even when it extracts
                // nothing.
                extractHost.ExecuteInt();

                _logger.LogMemory(GetType(), "Before transformation ");
                // The variable is reused; the previous reader was already closed above.
                reader = extractHost.ExecuteReader();

                transformHost.SetTask(new TransformChangeDetailBatchAction(whProvider, etlJobKey), taskLog);
                transformHost.Transform(reader, TablePool);
                reader.Close();
                reader.Dispose();

                _logger.LogMemory(GetType(), "After transformation ");

                //create batch and batch facts
                ILoadDataTask load = new LoadBatchDim(TablePool[0], whProvider);
                // One transform feeds two loaders: batch dimension rows come from slot 0 and batch
                // audit facts from slot 2.
                ILoadDataTask batchFactLoad = new LoadBatchAuditFact(TablePool[2], whProvider);
                bulkLoadTaskHost.AddTask(load, taskLog);
                bulkLoadTaskHost.AddTask(batchFactLoad, taskLog);
                bulkLoadTaskHost.ExecBulkLoadTask(load);
                // Loads run in the order they are called, so the dimension is loaded before its
                // fact.
                bulkLoadTaskHost.ExecBulkLoadTask(batchFactLoad);

                ClearPool();

                _logger.LogMemory(GetType(), "After bulk load and cleanup ");

                // extract change detail document action
                extractHost.SetTask(extractFactory.CreateExtractExtractChangeDetailDocAction());
                extractHost.ExecuteInt();

                _logger.LogMemory(GetType(), "Before transformation ");
                reader = extractHost.ExecuteReader();

                transformHost.SetTask(new TransformChangeDetailDocAction(whProvider, etlJobKey), taskLog);
                transformHost.Transform(reader, TablePool);
                reader.Close();
                reader.Dispose();

                _logger.LogMemory(GetType(), "After transformation ");

                //create document and document fact and export
                ILoadDataTask docTask = new LoadDocumentDim(TablePool[0], whProvider, etlJobKey);
                ILoadDataTask docActionTask = new LoadDocAuditFact(TablePool[2], whProvider);
                ILoadDataTask docExportTask = new LoadDocExportFact(TablePool[1], whProvider);
                bulkLoadTaskHost.AddTask(docTask, taskLog);
                bulkLoadTaskHost.AddTask(docActionTask, taskLog);
                bulkLoadTaskHost.AddTask(docExportTask, taskLog);
                bulkLoadTaskHost.ExecBulkLoadTask(docTask);
                bulkLoadTaskHost.ExecBulkLoadTask(docActionTask);
                bulkLoadTaskHost.ExecBulkLoadTask(docExportTask);

                ClearPool();

                _logger.LogMemory(GetType(), "After bulk load and cleanup ");

                // extract change detail page action
                extractHost.SetTask(extractFactory.CreateExtractExtractChangeDetailPageAction());
                extractHost.ExecuteInt();

                _logger.LogMemory(GetType(), "Before transformation ");
                reader = extractHost.ExecuteReader();

                transformHost.SetTask(new TransformChangeDetailPageAction(whProvider, etlJobKey), taskLog);
                transformHost.Transform(reader, TablePool);
                reader.Close();
                reader.Dispose();

                _logger.LogMemory(GetType(), "After transformation ");

                //create page and page facts
                ILoadDataTask pageTask = new LoadPageDim(TablePool[1], whProvider, etlJobKey);
                ILoadDataTask pageActionTask = new LoadPageAuditFact(TablePool[2], whProvider);
                bulkLoadTaskHost.AddTask(pageTask, taskLog);
                bulkLoadTaskHost.AddTask(pageActionTask, taskLog);
                bulkLoadTaskHost.ExecBulkLoadTask(pageTask);
                bulkLoadTaskHost.ExecBulkLoadTask(pageActionTask);

                ClearPool();

                _logger.LogMemory(GetType(), "After bulk load and cleanup ");


                // extract change detail general action
                extractHost.SetTask(extractFactory.CreateExtractExtractChangeDetailGenAction());
                extractHost.ExecuteInt();

                _logger.LogMemory(GetType(), "Before transformation ");
                reader = extractHost.ExecuteReader();

                transformHost.SetTask(new TransformChangeDetailGenAction(whProvider, etlJobKey), taskLog);
                transformHost.Transform(reader, TablePool);
                reader.Close();
                reader.Dispose();

                _logger.LogMemory(GetType(), "After transformation ");

                //create  general facts
                ILoadDataTask generalActionTask = new LoadGenAuditFact(TablePool[2], whProvider);
                bulkLoadTaskHost.AddTask(generalActionTask, taskLog);
                bulkLoadTaskHost.ExecBulkLoadTask(generalActionTask);

                ClearPool();

                _logger.LogMemory(GetType(), "After bulk load and cleanup ");

                _logger.LogInfo(GetType(), "Loading transformations for action data  ..... Start");
                // One commit covers all five stages of the pass, so either all of them are
                // committed or none are.
                LoadAndCommit(whProvider, stagingProvider, bulkLoadTaskHost);
                _logger.LogInfo(GetType(), "Loading transformations for action data  ..... OK");
                bulkLoadTaskHost.Dispose();
                bulkLoadTaskHost = null;

                // Update ETL job
                _logger.LogInfo(GetType(), "Finalizing ETL Job  ..... ");
                // Finalized with the name "batch_edit", under the job key created at the start of
                // this pass.
                etlHost = new ETLTaskHost(new FinalizeEtlJob(etlDBProvider, etlJobKey, stagingProvider, "batch_edit"));
                etlJobKey = etlHost.Execute();      
            }
            _logger.LogInfo(GetType(), "No new change/edit actions data found ...");
            if (whProvider.IsTransactionalBulkInsertSupported())
                whProvider.RollbackWork();
            stagingProvider.RollbackWork();
        }

        /// <summary>
        /// Uses the same loop contract as the other loops. Each pass with data pre-loads
        /// dimensions, then runs five stages: KC batch action, document status, document field
        /// status, document page status and batch field. Results returned by earlier bulk loads are
        /// fed into the accumulating fact loaders of the last stage, so the stage order matters.
        /// The job is finalized as "kc_batch_action".
        /// </summary>
        private void ProcessKCBatchActions(IDBMSProvider whProvider, IDBMSProvider stagingProvider,
                                           IDBMSProvider etlDBProvider, IDBMSProvider bulkStagingProvider,
                                           ref ETLTaskHost etlHost, ExtractDataTaskHost extractHost, ref int etlJobKey, 
                                           ref RecordETLTask taskLog, ExtractActionFactory extractFactory)
        {

            while (true)
            {
                if (whProvider.IsTransactionalBulkInsertSupported())
                    whProvider.BeginWork();

                stagingProvider.BeginWork();

                extractHost.SetTask(extractFactory.CreateExtractKCBatchAction());
                int n = extractHost.ExecuteInt();

                if (n == -2)
                {
                    _logger.LogInfo(GetType(), "All records in current batch were duplicate - checking other unprocessed batch actions/status data ...");
                    if (whProvider.IsTransactionalBulkInsertSupported())
                        whProvider.RollbackWork();
                    stagingProvider.CommitWork();
                    continue;
                }

                if (n == -1)
                {
                    _logger.LogInfo(GetType(), "Only duplicates found - no new batch actions/status data found ...");
                    if (whProvider.IsTransactionalBulkInsertSupported())
                        whProvider.RollbackWork();
                    stagingProvider.CommitWork();
                    return;
                }
                // Zero, or a negative value other than -1 and -2, ends the loop.
                if (n <= 0)
                    break;

                etlHost = new ETLTaskHost(new CreateEtlJob(etlDBProvider));
                etlJobKey = etlHost.Execute();
                _logger.LogInfo(GetType(), "Starting new ETL Job for status data ID = {0}", etlJobKey.ToString());

                taskLog = new RecordETLTask(etlJobKey, etlDBProvider);

                extractHost.SetEtlJobKey(etlJobKey);
                extractHost.SetTaskLogger(taskLog);

                // Runs after the job key exists and before any transform. It receives both
                // providers, the factory's GetWSAReceiveTask result and the new key.
                DimensionLookupRegistry.PreLoadDimensions(whProvider, stagingProvider, extractFactory.GetWSAReceiveTask(), etlJobKey);

                TransformDataTaskHost transformHost = new TransformDataTaskHost(null, null);   
                LoadDataTaskHost bulkLoadTaskHost = new LoadDataTaskHost();

                ClearPool();

                _logger.LogMemory(GetType(), "Before transformation ");
                IDataReader reader = extractHost.ExecuteReader();

                transformHost.SetTask(new TransformKcBatchAction(whProvider, etlJobKey), taskLog);
                transformHost.Transform(reader, TablePool);
                reader.Close();
                reader.Dispose();

                _logger.LogMemory(GetType(), "After transformation ");

                // Replaces the host created above with a fresh one before any task is added to it.
                bulkLoadTaskHost.Dispose();
                bulkLoadTaskHost = new LoadDataTaskHost();

                //create batch and batch facts
                ILoadDataTask load = new LoadBatchDim(TablePool[0], whProvider);
                ILoadDataTask batchFactLoad = new LoadBatchAuditFact(TablePool[2], whProvider);
                ILoadDataTask loadSess = new LoadBatchSessionSnapshot(TablePool[1], whProvider);
          
                bulkLoadTaskHost.AddTask(load, taskLog);
                bulkLoadTaskHost.AddTask(batchFactLoad, taskLog);
                bulkLoadTaskHost.AddTask(loadSess, taskLog);

                // ExecBulkLoadTask returns an int. The results for the batch dimension and the
                // batch session snapshot are kept for the batch field stage below.
                int batchDimLoadKey = bulkLoadTaskHost.ExecBulkLoadTask(load);
                bulkLoadTaskHost.ExecBulkLoadTask(batchFactLoad);
                int batchSessLoadKey = bulkLoadTaskHost.ExecBulkLoadTask(loadSess);

                ClearPool();

                _logger.LogMemory(GetType(), "After bulk load and cleanup ");

                // extract document status data
                extractHost.SetTask(extractFactory.CreateExtractStatusKcDoc());
                extractHost.ExecuteInt();

                _logger.LogMemory(GetType(), "Before transformation ");
                reader = extractHost.ExecuteReader();

                transformHost.SetTask(new TransformStatusKcDoc(whProvider, etlJobKey), taskLog);
                transformHost.Transform(reader, TablePool);
                reader.Close();
                reader.Dispose();

                _logger.LogMemory(GetType(), "After transformation ");

                //create document and document session snapshot
                ILoadDataTask docTask = new LoadDocumentDim(TablePool[0], whProvider, etlJobKey);
                // Document dimension rows come from slot 0 and document session snapshots from
                // slot 1. The snapshot load result is kept for LoadDocAccumFact.
                ILoadDataTask docSnapshot_stat= new LoadDocSessionSnapshot(TablePool[1], whProvider);

                bulkLoadTaskHost.AddTask(docTask, taskLog);
                bulkLoadTaskHost.AddTask(docSnapshot_stat, taskLog);
       
                bulkLoadTaskHost.ExecBulkLoadTask(docTask);
                int docSnapshotKey = bulkLoadTaskHost.ExecBulkLoadTask(docSnapshot_stat);

                ClearPool();

                _logger.LogMemory(GetType(), "After bulk load and cleanup ");

                // extract document field status data
                extractHost.SetTask(extractFactory.CreateExtractStatusKcDocField());
                extractHost.ExecuteInt();

                _logger.LogMemory(GetType(), "Before transformation ");
                reader = extractHost.ExecuteReader();

                transformHost.SetTask(new TransformStatusKcDocField(whProvider, etlJobKey), taskLog);
                transformHost.Transform(reader, TablePool);
                reader.Close();
                reader.Dispose();

                _logger.LogMemory(GetType(), "After transformation ");

                //create field and field facts
                ILoadDataTask fieldTask = new LoadFieldDim(TablePool[0], whProvider);
                // Field dimension rows come from slot 0, and the field accumulating fact is built
                // from slot 2 with the job key.
                ILoadDataTask fldAccum_stat = new LoadFieldAccumFact(TablePool[2], whProvider, etlJobKey);

                bulkLoadTaskHost.AddTask(fieldTask, taskLog);
                bulkLoadTaskHost.AddTask(fldAccum_stat, taskLog);
 
                bulkLoadTaskHost.ExecBulkLoadTask(fieldTask);
                bulkLoadTaskHost.ExecBulkLoadTask(fldAccum_stat);

                ClearPool();

                 _logger.LogMemory(GetType(), "After bulk load and cleanup ");


                // extract document page status data
                extractHost.SetTask(extractFactory.CreateExtractStatusKcDocPage());
                extractHost.ExecuteInt();

                _logger.LogMemory(GetType(), "Before transformation ");
                reader = extractHost.ExecuteReader();

                transformHost.SetTask(new TransformStatusKcDocPage(whProvider, etlJobKey), taskLog);
                transformHost.Transform(reader, TablePool);
                reader.Close();
                reader.Dispose();

                _logger.LogMemory(GetType(), "After transformation ");

                //create  page stat dimension
                ILoadDataTask pageTask_stat = new LoadPageDim(TablePool[2], whProvider, etlJobKey);

                bulkLoadTaskHost.AddTask(pageTask_stat, taskLog);
                  
                bulkLoadTaskHost.ExecBulkLoadTask(pageTask_stat);

                ClearPool();

                _logger.LogMemory(GetType(), "After bulk load and cleanup ");

                // extract batchfields to staging
                extractHost.SetTask(new ExtractBatchField(stagingProvider, etlJobKey));
                extractHost.ExecuteInt();

                _logger.LogMemory(GetType(), "Before transformation ");
                reader = extractHost.ExecuteReader();

                transformHost.SetTask(new TransformBatchField(whProvider, etlJobKey), taskLog);
                transformHost.Transform(reader, TablePool);
                reader.Close();
                reader.Dispose();

                _logger.LogMemory(GetType(), "After transformation ");

                // The batch field fact reads slot 2 and also receives batchDimLoadKey from the
                // first stage's batch dimension load.
                ILoadDataTask loadBatchFieldFact = new LoadBatchFieldFact(TablePool[2], batchDimLoadKey, whProvider);
                // These three loaders take no pool table. They work from the warehouse provider,
                // the job key and results kept from earlier loads: batchSessLoadKey for the batch
                // accumulating fact, docSnapshotKey for the document accumulating fact, and none
                // for the field aggregates.
                ILoadDataTask loadBatchAccum_stat = new LoadBatchAccumFact(whProvider, etlJobKey, batchSessLoadKey);
                ILoadDataTask loadDocAccum_stat = new LoadDocAccumFact(whProvider, etlJobKey, docSnapshotKey);
                ILoadDataTask loadFieldAgg_stat = new LoadAggregateFields(whProvider, etlJobKey);


                bulkLoadTaskHost.AddTask(loadBatchFieldFact, taskLog);
                bulkLoadTaskHost.AddTask(loadBatchAccum_stat, taskLog);
                bulkLoadTaskHost.AddTask(loadDocAccum_stat, taskLog);
                bulkLoadTaskHost.AddTask(loadFieldAgg_stat, taskLog);

                // Executed in the same order they were added, after every stage they depend on has
                // loaded.
                bulkLoadTaskHost.ExecBulkLoadTask(loadBatchFieldFact);
                bulkLoadTaskHost.ExecBulkLoadTask(loadBatchAccum_stat);
                bulkLoadTaskHost.ExecBulkLoadTask(loadDocAccum_stat);
                bulkLoadTaskHost.ExecBulkLoadTask(loadFieldAgg_stat);

                ClearPool();

                _logger.LogMemory(GetType(), "After bulk load and cleanup ");

                _logger.LogInfo(GetType(), "Loading transformations for status data  ..... Start");
                LoadAndCommit(whProvider, stagingProvider, bulkLoadTaskHost);
                bulkLoadTaskHost.Dispose();
                bulkLoadTaskHost = null;

                _logger.LogInfo(GetType(), "Loading transformations for status data  ..... OK");
                _logger.LogInfo(GetType(), "Finalizing ETL Job  ..... ");

                // Finalized with the name "kc_batch_action". The returned value replaces etlJobKey
                // for the next pass.
                etlHost = new ETLTaskHost(new FinalizeEtlJob(etlDBProvider, etlJobKey, stagingProvider, "kc_batch_action"));
                etlJobKey = etlHost.Execute();
            }
            // Reached only through break. Work left open by the last BeginWork calls is rolled
            // back.
            _logger.LogInfo(GetType(), "No new batch actions/status data found ...");
            if (whProvider.IsTransactionalBulkInsertSupported())
                whProvider.RollbackWork();
            stagingProvider.RollbackWork();
        }

        /// <summary>
        /// Resets all three pool tables: primary keys are dropped first, then rows, then columns,
        /// leaving each table with no schema. A garbage collection is then forced so the released
        /// rows can be reclaimed. Requires InitTablePool to have run, otherwise indexing the null
        /// array throws.
        /// </summary>
        private static void ClearPool()
        {
            TablePool[0].PrimaryKey = null;
            TablePool[1].PrimaryKey = null;
            TablePool[2].PrimaryKey = null;

            TablePool[0].Clear();
            TablePool[1].Clear();
            TablePool[2].Clear();

            TablePool[0].Columns.Clear();
            TablePool[1].Columns.Clear();
            TablePool[2].Columns.Clear();

            GC.Collect(3);
        }

        /// <summary>
        /// Commits one processing pass. When warehouse work was not opened at the start of the
        /// pass, it is opened here, so only UpdateSCD and PerformUpdates fall inside it. Order:
        /// UpdateSCD, PerformUpdates, warehouse commit, staging commit, then temporary-data
        /// cleanup.
        /// </summary>
        private void LoadAndCommit(IDBMSProvider whProvider, IDBMSProvider stagingProvider, LoadDataTaskHost loadHost)
        {
            if (!whProvider.IsTransactionalBulkInsertSupported())
                whProvider.BeginWork();

            DimensionLookupRegistry.UpdateSCD(whProvider);
            loadHost.PerformUpdates();

            try
            {
                // A failed warehouse commit is logged and rethrown, so staging is not committed
                // and Execute's catch rolls both back.
                whProvider.CommitWork();
            }
            catch (Exception e)
            {
                _logger.LogError(GetType(), "Could not commit data warehouse work.", e);
                throw;
            }
            try
            {
                // Runs only after the warehouse commit succeeded. If this commit fails, the
                // exception is rethrown, but the warehouse changes are already committed.
                stagingProvider.CommitWork();
            }
            catch (Exception e)
            {
                _logger.LogError(GetType(), "Could not commit data staging data work.", e);
                throw;
            }
            try
            {
                // Cleanup runs after both commits, and a failure here is only a warning. Committed
                // data is kept and the pass goes on to finalize.
                loadHost.CleanupTempData();
            }
            catch (Exception e)
            {
                _logger.LogWarning(GetType(), "Could not clean up temporary data." + e.ToString());
            }
        }

        /// <summary>
        /// Always null; errors are reported only through the loggers.
        /// </summary>
        public string GetLastError()
        {
            return null;
        }
    }
}
