using System.Collections.Generic;

namespace Galtarix.Reporting.ETLAgent.Logging
{
    /// <summary>
    /// Hands out the agent's loggers: the log4net file logger, and the extended logger that also
    /// writes to the event log (for messages an administrator has to see).
    /// </summary>
    public static class LogRegistry
    {
        /// <summary>
        /// Event ids of errors that are reported to the event log.
        /// </summary>
        public enum ReportedErrorsEvents
        {
            NoLicense = 1001
        }

        private static readonly ILogger _logger = new Logger();
        private static readonly ILogger _loggerEx = new LoggerEx(new List<ILogger> { _logger, new EventLogLogger() });

        public static ILogger GetLoggerInstance()
        {
            return _logger;
        }

        public static ILogger GetLoggerInstanceEx()
        {
            return _loggerEx;
        }
    }
}
