/*
 * Getter-only settings for the agent: web service URLs and batch size, connection details for a
 * staging and a warehouse database, a daily operating window, job wait, poll and retry intervals,
 * cleanup and ETL batch sizes, log and configuration paths, timeouts, and switches for each
 * service.
 */
using System;

using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Config
{
    public interface IConfiguration
    {
        string[] GetWSAUrl();
        int GetWSABatchSize();

        string GetStagingDbServer();
        string GetStagingDbUser();
        string GetStagingDbPassword();
        string GetStagingDbSchema();
        string GetStagingDbSID();
        string GetStagingOraConnectionType();
        int GetStagingDbPort();
        int GetStagingDbType();
        bool GetIsStagingTrustedConnection();

        /// <summary>
        /// Only the time of day of these two values is compared; a start later than the end makes
        /// the window cross midnight.
        /// </summary>
        DateTime GetOperatingTimeStart();
        DateTime GetOperatingTimeEnd();

        int GetWaitTimeBetweenJobsSec();
        int GetDeleteStagingDataOlderThanDays();
        int GetDeleteStagingDataBatchSize();
        int GetPurgeFieldDataBatchSize();

        /// <summary>
        /// WarehouseETLService also sleeps for this interval between loop passes, after converting
        /// it to milliseconds.
        /// </summary>
        int GetMQ2StagingPollIntervalSec();
        int GetMaxMQ2StagingIterationsNum();

        string GetWhDbServer();
        string GetWhDbUser();
        string GetWhDbPassword();
        string GetWhDbSchema();
        string GetWhDbSID();
        int GetWhDbPort();
        int GetWhDbType();
        string GetWhOraConnectionType();
        bool GetIsWhTrustedConnection();

        int GetPurgeIntervalForFieldData();

        string GetLogFilePath();
        string GetLogConfigPath();
        string GetConfigurationFilePath();
        string GetConfigurationPath();

        int GetConfirmRetryIntervalMinutes();
        int GetMaxConfirmRetries();

        int GetDatabaseCommandTimeoutSeconds();
        int GetFailoverTimeoutSeconds();

        int GetETLBatchSize();

        bool GetUseStagingDb();
        bool GetDropIndexesOnMq2Staging();

        bool GetMQ2StagingServiceEnabled();
        bool GetETLServiceEnabled();
    }
}
