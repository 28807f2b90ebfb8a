namespace Galtarix.Reporting.ETLAgent.Logging
{
    /// <summary>
    /// Event ids of the two kinds of failure the services report: database access and runtime.
    /// </summary>
    public static class LogCategories
    {
        public const int Db = 5;
        public const int Runtime = 7;
    }

    /// <summary>
    /// Event ids of single conditions.
    /// </summary>
    public enum LogEventId
    {
        BatchEditDuplicateId = 301
    }

    /// <summary>
    /// Event ids of the messages that the staging tasks write to the event log.
    /// </summary>
    public enum ReportingMessageId
    {
        ETLAGENT_SERVICE_STOPPED_BY_USER = 1204,
        ETLAGENT_TASK_FAILED = 1301,
        ETLAGENT_DUPLICATE_RECORD = 1302
    }
}
