namespace Galtarix.Mailroom.Logger
{
    /// <summary>
    /// Kind of log a logger writes
    /// </summary>
    public enum LoggerType
    {
        /// <summary>
        /// Application logs roll by date and trigger purging; batch logs roll by size.
        /// </summary>
        Application = 0,
        Batch = 1
    }
}
