namespace Galtarix.Reporting.Integration.Logging
{
    /// <summary>
    /// Defines the logging levels used for the trace.
    /// </summary>
    public enum Level
    {
        /// <summary>
        /// Values rise with detail. Each level includes the ones below it, and None turns logging
        /// off.
        /// </summary>
        None = 0,
        Error = 1,
        Warn = 2,
        Info = 3,
        /// <summary>
        /// Highest level. DebugEntry and DebugExit are only written at this level.
        /// </summary>
        Debug = 4
    }
}
