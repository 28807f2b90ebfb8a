namespace Galtarix.Mailroom.Application
{
    /// <summary>
    /// Log level of the server scheduler as stored in the configuration; SchedulerLogger maps it
    /// to its own LogLevel. Error is 0, the level of a value that was never set.
    /// </summary>
    public enum SchedulerLogLevel
    {
        Error,
        Warn,
        Info,
        Debug
    }
}
