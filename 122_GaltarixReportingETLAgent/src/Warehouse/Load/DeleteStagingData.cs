/*
 * Removes staging rows older than a set number of days, as a load task of the ETL run.
 * PerformUpdates reads the current time from the staging database and turns it into a UTC cutoff.
 * It then runs a fixed list of stored procedures one after another, calling each repeatedly in
 * committed batches until it reports no rows affected. The other ILoadDataTask members do nothing.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Configuration.Install;
using System.ServiceProcess;
using System.Resources;

using Oracle.DataAccess.Client;

using Galtarix.Reporting.Integration;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.Config;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Services;
using Galtarix.Reporting.ETLAgent.DorvolinException;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Load
{
    class DeleteStagingData : ILoadDataTask
    {
        private int _olderThanDays;
        private int _batchSize;
        private ILogger _logger = LogRegistry.GetLoggerInstance();
        private IDBMSProvider _stagingProvider;

        public DeleteStagingData(int olderThanDays, int batchSize, IDBMSProvider stagingProvider)
        {
            _olderThanDays = olderThanDays;
            _batchSize = batchSize;
            _stagingProvider = stagingProvider;
        }
        /// <summary>
        /// No temporary data, bulk load or disposal is involved; all work happens in
        /// PerformUpdates, and BulkLoad reports 0 rows.
        /// </summary>
        public void CleanupTempData() { }
        public void DisposeData() { }
        public int BulkLoad()
        {
            return 0;
        }
        public int PerformUpdates()
        {
            int totalRecords = 0;
            int recordsAffected = 1;
            _logger.LogInfo(this.GetType(),"Deleting staging data ... ");

            // Run in this order, each drained fully before the next one starts.
            string[] deleteSPs = new string[] { "sp_del_kc_doc_field","sp_del_kc_doc_page","sp_del_kc_doc","sp_del_batch_field","sp_del_kc_batch_action",
            "sp_del_ch_det_batch_act","sp_del_ch_det_doc_act","sp_del_ch_det_page_act","sp_del_ch_det_fold_act","sp_del_ch_det_gen_act","sp_del_batch_edit","sp_del_admin_action"};

            IDataReader systemTimeReader = null;
            _logger.LogInfo(this.GetType(), "Getting current system time from database server ...");
            // SQL Server providers get GETDATE(); any other provider gets the form that reads
            // systimestamp from dual.
            if (_stagingProvider is SqlDataProvider)
            {
                systemTimeReader = _stagingProvider.Select(string.Format("select GETDATE() as curr_date"));
            }
            else
            {
                systemTimeReader = _stagingProvider.Select(string.Format("select systimestamp as curr_date from dual"));
            }
            systemTimeReader.Read();
            // A NULL server time becomes DateTime.MaxValue rather than failing here.
            DateTime systemTime = systemTimeReader.IsDBNull(0) ? DateTime.MaxValue : Convert.ToDateTime(systemTimeReader[0]);
            
            _logger.LogInfo(this.GetType(), "Current system time from database server {0}", systemTime.ToString() );
            // The cutoff comes from the database server's clock converted to UTC, not from the
            // agent machine's clock; for example, 30 days gives a cutoff 30 days before that UTC
            // time.
            systemTime = systemTime.ToUniversalTime();
            _logger.LogInfo(this.GetType(), "Current system time from database server converted to UTC {0}", systemTime.ToString());

            DateTime dUntilDate = systemTime.AddDays(_olderThanDays * -1);
            systemTimeReader.Close();

            _logger.LogInfo(this.GetType(), "Deleting processed staging data older than {0} days", _olderThanDays.ToString());
            _logger.LogInfo(this.GetType(), "Deleting processed staging data older than {0}", dUntilDate.ToString());

            foreach (string deleteSP in deleteSPs)
            {
                _logger.LogInfo(this.GetType(), "Executing {0} ....", deleteSP);
                // Reset to 1 so the while loop runs at least once for every procedure, even though
                // the previous one ended at 0.
                recordsAffected = 1;
                int iEachRecords = 0;

                while (recordsAffected > 0)
                {
                    // Checked before each batch, so a stop request ends the run between batches;
                    // batches already committed stay deleted.
                    if (Semaphore.GetInstance().IsManualServiceStopRequested())
                    {
                        throw new ServiceStoppingException();
                    }
                    _stagingProvider.BeginWork();
                    IDataParameter batchSizeParam = _stagingProvider.CreateParameter("batchsize", _batchSize);
                    IDataParameter dateParam = _stagingProvider.CreateParameter("older_than_date", dUntilDate);
                    // Marked as output; the count the procedure writes back drives the loop.
                    IDataParameter recordsAffectedParam = _stagingProvider.CreateParameter("rowsaffected", recordsAffected);
                    recordsAffectedParam.Direction = ParameterDirection.Output;
                    recordsAffectedParam.DbType = DbType.Int32;


                    _stagingProvider.ExecuteSP(deleteSP, new IDataParameter[] { batchSizeParam, dateParam,recordsAffectedParam });
                    // For example, if a procedure reports 1000, 1000, 500 and then 0, it is called
                    // four times, iEachRecords ends at 2500, and the loop moves on to the next
                    // procedure.
                    recordsAffected = Convert.ToInt32(recordsAffectedParam.Value);
                    totalRecords += recordsAffected;
                    iEachRecords += recordsAffected;
                    // Each batch is its own transaction, committed before the next stop check.
                    _stagingProvider.CommitWork();
                    
                    if (recordsAffected > 0)
                    {
                        _logger.LogInfo(this.GetType(), string.Format("{0} ... {1} records deleted ...",deleteSP,recordsAffected.ToString()));
                    }
                    else
                    {
                        _logger.LogInfo(this.GetType(), string.Format("{0} Done ... Total {1} records deleted ...", deleteSP, iEachRecords.ToString()));
                    }
                    
                }
            }
            _logger.LogInfo(this.GetType(),"Deleting old staging data .... OK ");
            // Sum over all procedures and all their batches.
            return totalRecords;
        }

    }
}
