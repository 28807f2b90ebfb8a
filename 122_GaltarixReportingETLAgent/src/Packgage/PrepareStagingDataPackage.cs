/*
 * Runs one staging-preparation task per WSA receiver and records how many records each one
 * processed. The receiver array from DBProviderFactory and _receiverLoad are indexed in parallel.
 * A zero entry skips that receiver; after a task runs, its entry is replaced by the task's
 * processed count, which GetResult then returns. Any error other than ServiceStoppingException is
 * logged, and Execute then returns 0.
 */
using System;
using Galtarix.Reporting.ETLAgent.Config;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.DorvolinException;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.Staging;
using System.Data.SqlClient;

namespace Galtarix.Reporting.ETLAgent.Packgage
{
	/// <summary>
    /// Preparer Staging data package.
    /// </summary>
    internal class PrepareStagingDataPackage : IETLPackage
    {
        #region fields

        private IConfiguration _config = null;
        /// <summary>
        /// One entry per WSA receiver, in the factory's receiver order, so it must be at least as
        /// long as that list. Execute overwrites the entries it runs.
        /// </summary>
        private int[] _receiverLoad = null;

        private ILogger _logger = LogRegistry.GetLoggerInstance();

        #endregion fields

        #region constructors

        /// <summary>
		/// Creates a new instance of PrepareStagingDataPackage.
		/// </summary>
		/// <param name="config">The ETL agent configuration.</param>
		/// <param name="receiverLoad">Mapped logical service to the number of invocation of this service.</param>
        public PrepareStagingDataPackage(IConfiguration config, int[] receiverLoad)
        {
            _config = config;
            _receiverLoad = receiverLoad;
        }

        #endregion constructor

        #region public implemintation

        /// <summary>
		/// Returns the receiver load. 
		/// </summary>
		/// <returns>The logical service list.</returns>
        public object GetResult()
        {
            // Returns the same array that Execute changes, so after Execute it holds processed
            // counts rather than the input load.
            return _receiverLoad;
        }

		/// <summary>
		/// Execute prepare Staging data package.
		/// </summary>
        public int Execute()
        {
            int recordsProcessed = 0;
            DBProviderFactory factory = null;
            long startTick;
            try
            {
                factory = new DBProviderFactory(_config);
                // Set once, so each 'Finished' log line shows seconds since the package began, not
                // since that task began.
                startTick = Environment.TickCount;
                
                IDataReceiver[] receivers = factory.GetWSAReceiver();
                _logger.LogInfo(this.GetType(), "Number of WSA services : {0} .", receivers.Length.ToString());
                
                //run multiple WSA services
                int i = 0;
                for (int count = 0; count < receivers.Length; count++)
                {
                    // Example: load [5,0,3] runs receivers 0 and 2. If they process 120 and 40
                    // records, the array becomes [120,0,40] and Execute returns 160.
                    if (_receiverLoad[count] != 0)
                    {
                        IDataReceiver receiver = receivers[count];
                        _logger.LogMemory(this.GetType(), "before preparing staging data task ...");
                        // i counts only receivers that actually run, so the numbers in the log can
                        // differ from the array indexes.
                        _logger.LogInfo(this.GetType(), "Starting prepare staging data task for WSA service ... {0}", (i++).ToString());
                        _logger.LogInfo(this.GetType(), "WSA batch size={0}", _config.GetWSABatchSize().ToString());
                        _logger.LogInfo(this.GetType(), "WSA ={0}", receiver.GetUrl());
                        PrepareStagingDataTask task = new PrepareStagingDataTask(
                            factory.GetStagingDatabaseProvider(),
                            receiver,
                            _config);

                        int processed = 0;
                        try
                        {
                            recordsProcessed += processed = task.Execute();
                        }
                        finally
                        {
                            // Cleanup runs whether Execute returns normally or throws. If Execute
                            // throws, control then goes to the catch blocks below.
                            task.Cleanup();
                        }
                        // Reached only when the task returned normally; if it threw, the entry
                        // keeps its input value.
                        _receiverLoad[count] = processed;
                        
                        // Forces a garbage collection between tasks; memory is logged before each
                        // task and after this collection.
                        GC.Collect(3);
                        _logger.LogDebug(this.GetType(), "Running garbage collection ...");
                        _logger.LogMemory(this.GetType(), "Memory usage after garbage collection ...");

                        _logger.LogInfo(this.GetType(), "Finished prepare staging data task ... {0} seconds",
                            ((Environment.TickCount - startTick) / 1000).ToString());
                    }
                }
                return recordsProcessed;
            }
            catch (ServiceStoppingException se)
            {
                _logger.LogInfo(this.GetType(), "Interrupting prepare staging data package ...");
                // Rethrown so that a service stop aborts the package instead of being reported as
                // 0 records.
                throw;
            }
            catch (Exception e)
            {
                _logger.LogError(this.GetType(), "Could not execute the prepare staging data task, because an exception has occured", e);
                // Counts from tasks that already finished are lost and the caller sees 0, although
                // _receiverLoad keeps the entries already updated.
                return 0;
            }
            finally
            {
                GC.Collect(3);
            }
        }

        public string GetLastError()
        {
            // Always null; errors are only logged.
            return null;
        }

        #endregion public implemintation
    }
}
