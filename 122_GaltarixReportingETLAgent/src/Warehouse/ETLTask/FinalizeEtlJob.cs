/*
 * Marks an ETL job as finished inside one warehouse transaction. Execute sets etl_end_time to the
 * database's current time, sets etl_status to 1, and optionally moves staging rows from
 * etl_job_status 1 to 2 before committing. Any exception rolls the warehouse work back and is
 * rethrown.
 */
using System;
using System.Linq;
using Galtarix.Reporting.ETLAgent.DataAccess;
using System.Text;
using System.Data;

namespace Galtarix.Reporting.ETLAgent.Warehouse.ETLTask
{
    // Finalize job: set etl_end_time in etl_job
    internal class FinalizeEtlJob : IETLTask
    {
        private IDBMSProvider _whProvider;
        /// <summary>
        /// Null when the two-argument constructor is used. Together with an empty staging table
        /// name, that skips the staging step.
        /// </summary>
        private IDBMSProvider _stagingProvider;
        private int _etlJobKey = -1;
        private string _stagingTable = string.Empty;

        public FinalizeEtlJob(IDBMSProvider whProvider, Int32 etlJobKey)
        {
            this._whProvider = whProvider;
            this._etlJobKey = etlJobKey;
        }

        public FinalizeEtlJob(IDBMSProvider whProvider,Int32 etlJobKey, IDBMSProvider stagingProvider, string stagingTable)
        {
            this._whProvider = whProvider;
            this._etlJobKey = etlJobKey;
            this._stagingProvider = stagingProvider;
            this._stagingTable = stagingTable;
        }

        public Int32 Execute()
        {
            // If we are MSSQL sysdate -> GETDATE()
            string sysdate = _whProvider is SqlDataProvider ? "GETDATE()" : "systimestamp";

            try
            {
                // Opens the transaction that CommitWork or RollbackWork below closes. Both updates
                // run inside it.
                _whProvider.BeginWork();
                
                StringBuilder c = new StringBuilder();
                c.Append("update etl_job set etl_end_time = {0} where etl_job_key = {1}");

                Int32 retVal = _whProvider.ExecuteNonQuery(
                    string.Format(c.ToString(), sysdate, _whProvider.FormatParamPlaceHolder("etl_job_key")),
                    new IDataParameter[]
                    {
                        _whProvider.CreateParameter("etl_job_key", this._etlJobKey)
                    });


                // The status is passed as a parameter with the value 1. The end time is inlined as
                // a function call instead.
                c = new StringBuilder("update etl_job set etl_status = {0} where etl_job_key = {1}");

                retVal += _whProvider.ExecuteNonQuery(
                    string.Format(c.ToString(), _whProvider.FormatParamPlaceHolder("etl_status"), _whProvider.FormatParamPlaceHolder("etl_job_key")),
                    new IDataParameter[]
                    {
                        _whProvider.CreateParameter("etl_status", 1),
                        _whProvider.CreateParameter("etl_job_key", _etlJobKey)
                    });


                // Runs only when both a staging table and its provider were supplied, which only
                // the four-argument constructor allows.
                if (!string.IsNullOrEmpty(_stagingTable) && _stagingProvider != null)
                {
                    // Goes through the staging provider, not the warehouse one. Its row count is
                    // not added to retVal.
                    _stagingProvider.ExecuteNonQuery(
                        string.Format(
                            "update {0} set etl_job_status = 2 where etl_job_status = 1",
                            _stagingTable
                        )
                     );
                }

                _whProvider.CommitWork();
                return retVal;
            }
            catch (Exception)
            {
                // Rolls back the warehouse work, then rethrows the original exception with its
                // stack intact.
                _whProvider.RollbackWork();
                throw;
            }
        }
    }
}
