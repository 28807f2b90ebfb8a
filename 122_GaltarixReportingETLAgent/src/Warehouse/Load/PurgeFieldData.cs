/*
 * Deletes field_accum_fact rows whose dt_last_sess is older than a set number of days, counted
 * back from the database server's clock. Only PerformUpdates does work. It reads the server time
 * and computes the cutoff, then deletes in transactions of at most batchSize rows until a batch
 * removes nothing, checking for a manual stop before each batch. The SQL dialect is chosen by
 * provider: TOP for a SqlDataProvider, rownum for any other.
 */
using System;
using System.Data;

using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;
using System.Text;
using Galtarix.Reporting.ETLAgent.DorvolinException;
using Galtarix.Reporting.ETLAgent.Services;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Load
{
    /// <summary>
    /// Purges old field data
    /// </summary>
    internal class PurgeFieldData : ILoadDataTask
    {
        private readonly int _olderThanDays;
        private readonly int _batchSize;
        private readonly IDBMSProvider _whProvider;
        private readonly ILogger _logger = LogRegistry.GetLoggerInstance();

        public PurgeFieldData(int olderThanDays, int batchSize, IDBMSProvider whProvider)
        {
            _olderThanDays = olderThanDays;
            _whProvider = whProvider;
            _batchSize = batchSize;
        }
        
        public void CleanupTempData()
        {
            //nothing to do ..
        }

        public void DisposeData()
        {
           //nothing to do ..
        }


        public int BulkLoad()
        {
            //nothing to do ..
            return 0;
        }

        public int PerformUpdates()
        {
            // Any provider that is not a SqlDataProvider gets the Oracle statement.
            string procName = _whProvider is SqlDataProvider ? GetDeleteProcMSSQL() : GetDeleteProcOracle(); 
            _logger.LogInfo(GetType(), "Purging old field data ...");

            int totalDeletedSum = 0;
            int recordsDeleted = 1; //set 1 just to start while loop ...

            IDataReader dr = null;

            _logger.LogInfo(GetType(), "Getting current system time from database server ...");
            // The server's clock, not the agent's, defines the cutoff, so row age is measured in
            // the database's time.
            dr = _whProvider is SqlDataProvider 
                ? _whProvider.Select(string.Format("select GETDATE() as curr_date", _olderThanDays))
                : _whProvider.Select(string.Format("select systimestamp as curr_date from dual", _olderThanDays));

            dr.Read();

            DateTime currSystemTime = dr.IsDBNull(0) ? DateTime.MaxValue : Convert.ToDateTime(dr[0]);

            _logger.LogInfo(GetType(), "Current system time from database server {0}", currSystemTime.ToString());
            // Values read this way normally carry DateTimeKind.Unspecified, which ToUniversalTime
            // treats as local time on the agent's machine.
            currSystemTime = currSystemTime.ToUniversalTime();
            _logger.LogInfo(GetType(), "Current system time from database server converted to UTC {0}", currSystemTime.ToString());

            // With _olderThanDays at 30 the cutoff is 30 days before the converted server time.
            // Rows exactly at the cutoff are kept because the delete uses <.
            DateTime toBeSessionsDeletedOlderThanDate = currSystemTime.AddDays(_olderThanDays * -1);
            dr.Close();

            _logger.LogInfo(GetType(), "Deleting field details older than {0} days", _olderThanDays.ToString());
            _logger.LogInfo(GetType(), "Deleting field details older than {0}", toBeSessionsDeletedOlderThanDate.ToString());

            // Each round deletes at most _batchSize rows in its own transaction. For 2,500
            // matching rows and a batch size of 1,000, the rounds delete 1,000, 1,000, 500 and
            // then 0, which ends the loop with a total of 2,500.
            while (recordsDeleted > 0)
            {
                // A stop request ends the purge between batches by throwing
                // ServiceStoppingException; batches already committed stay deleted.
                if (Semaphore.GetInstance().IsManualServiceStopRequested())
                    throw new ServiceStoppingException();

                _whProvider.BeginWork();
                int totalDeleted = totalDeletedSum; //some sort of memory barrier ...    
                // {0} receives the batch size and {1} the provider's placeholder for dt_last_sess,
                // which is bound to the cutoff.
                int deleteResult = _whProvider.ExecuteNonQuery(string.Format(procName.ToString(), _batchSize, _whProvider.FormatParamPlaceHolder("dt_last_sess")),
                                                               _whProvider.CreateParameter("dt_last_sess", toBeSessionsDeletedOlderThanDate));
                recordsDeleted = deleteResult;
                totalDeletedSum = totalDeleted + deleteResult;

                _whProvider.CommitWork();

                _logger.LogInfo(GetType(), "Purging old field data ... {0} records deleted ...", recordsDeleted.ToString());
            }


            _logger.LogInfo(GetType(), "Purging old field data ... OK " + totalDeletedSum.ToString());
            return totalDeletedSum;
        }



        private string GetDeleteProcOracle()
        {
            // rownum <= {0} deletes at most batchSize rows per batch.
            return " delete from field_accum_fact where dt_last_sess < {1} and rownum <= {0}";
        }

        private static string GetDeleteProcMSSQL()
        {
            var deleteProcString = new StringBuilder();
            deleteProcString.Append("    delete top ({0}) from ");
            deleteProcString.Append("    field_accum_fact ");
            deleteProcString.Append("    where ");
            deleteProcString.Append("    dt_last_sess < {1}");
            return deleteProcString.ToString();
        }
    }
}
