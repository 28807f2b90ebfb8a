using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;
using System.Data;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Extract
{
    /// <summary>
    /// Extracts administrative actions from staging in batches: ExecuteInt marks the next batch of
    /// new rows (status 0 to 1), ExecuteReader stamps them with the job key and reads them in
    /// action order. Duplicate admin actions are already kept out of staging when they are loaded.
    /// </summary>
    class ExtractAdminAction : IExtractDataTask
    {
        IDBMSProvider _stagingProvider;
        IDBMSProvider _whProvider;
        IDBMSProvider _bulkStagingProvider;

        ILogger _logger = LogRegistry.GetLoggerInstance();

        int _etlJobKey = -1;
        int _batchSize = 0;

        public ExtractAdminAction(IDBMSProvider stagingProvider, IDBMSProvider whProvider, IDBMSProvider bulkStagingProvider, int etlJobKey, int batchSize)
        {
            _etlJobKey = etlJobKey;
            _stagingProvider = stagingProvider;
            _whProvider = whProvider;
            _bulkStagingProvider = bulkStagingProvider;
            _batchSize = batchSize;
        }

        public void SetEtlJobKey(int etlJobKey)
        {
            _etlJobKey = etlJobKey;
        }

        public IDataReader ExecuteReader()
        {
            _logger.LogDebug(this.GetType(), "Updating etl job ...");
            _stagingProvider.ExecuteNonQuery(
                string.Format("update admin_action set etl_job_key = {0} where etl_job_status = {1}",
                    _stagingProvider.FormatParamPlaceHolder("etl_job_key"),
                    _stagingProvider.FormatParamPlaceHolder("etl_job_status")),
                _stagingProvider.CreateParameter("etl_job_key", _etlJobKey),
                _stagingProvider.CreateParameter("etl_job_status", 1));

            _logger.LogDebug(this.GetType(), "Extracting data ...");
            return _stagingProvider.Select(string.Format(
                    "select * from admin_action where etl_job_status = {0} order by action_datetime",
                    _stagingProvider.FormatParamPlaceHolder("etl_job_status")),
                _stagingProvider.CreateParameter("etl_job_status", 1));
        }

        /// <summary>
        /// Returns the number of rows marked, -2 when none were marked but new rows remain, and 0
        /// when nothing is left.
        /// </summary>
        public int ExecuteInt()
        {
            // SQL Server takes TOP; otherwise ROWNUM is used.
            string subselect = (_stagingProvider is SqlDataProvider ?
                string.Format("select top {0} admin_action_key from admin_action where etl_job_status = 0 order by action_datetime", _batchSize) :
                string.Format("select admin_action_key from (select admin_action_key from admin_action where etl_job_status = 0 order by action_datetime) where rownum <= {0}", _batchSize));

            int ret = _stagingProvider.ExecuteNonQuery(
                string.Format("update admin_action set etl_job_status = {0} where admin_action_key in ({1})",
                    _stagingProvider.FormatParamPlaceHolder("etl_job_status"),
                    subselect),
                _stagingProvider.CreateParameter("etl_job_status", 1));
            _logger.LogDebug(this.GetType(), "{0} admin_action records found ...", ret.ToString());

            int unusedCount = _stagingProvider.ExecuteScalarInt("select count(*) from admin_action where etl_job_status = 0");
            _logger.LogDebug(this.GetType(), "{0} admin_action records remaining ...", unusedCount.ToString());

            if (ret > 0)
                return ret;

            if (unusedCount > 0)
                return -2;

            return 0;
        }
    }
}
