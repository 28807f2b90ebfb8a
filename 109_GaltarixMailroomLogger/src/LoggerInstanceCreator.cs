/*
 * Creates the log4net file appender and named logger for a Logger. Each call builds a
 * RollingFileOneHeaderAppender with a tab-separated layout and the given header, rolling daily for
 * Application logs and by size for Batch logs. It registers the appender on the root logger and
 * attaches it to the logger named by type plus module; RemoveLoggerInstance strips every appender
 * from that named logger.
 */
namespace Galtarix.Mailroom.Logger
{
    using Galtarix.Mailroom.Logger.Interfaces;
    using log4net;
    using log4net.Appender;
    using log4net.Config;
    using log4net.Layout;

    internal class LoggerInstanceCreator : ILoggerInstanceCreator
    {
        /// <summary>The layout message with full date</summary>
        private const string LAYOUT_MESSAGE_WITH_FULLDATE =
            "%date{yyyy-MM-dd HH:mm:ss.fff}\t%-5level\t%message%newline";

        public ILog GetLoggerInstance(string fullpath, string moduleName, LoggerType loggerType, string logHeader)
        {
            string layoutPattern = LAYOUT_MESSAGE_WITH_FULLDATE;
            var layout = new PatternLayout(layoutPattern)
            {
                Header = logHeader
            };

            // MinimalLock opens the file only while writing, so several processes can append to
            // one file.
            var rfa = new RollingFileOneHeaderAppender
            {
                AppendToFile = true,
                File = fullpath,
                Layout = layout,
                LockingModel = new FileAppender.MinimalLock(),
                Name = loggerType.ToString(),
            };

            if (loggerType == LoggerType.Application)
            {
                rfa.RollingStyle = RollingFileAppender.RollingMode.Date;
                // With StaticLogFileName false the date is appended to the base name, e.g.
                // "Server_" followed by year_month_day and ".txt", giving one file per day.
                rfa.DatePattern = "yyyy_MM_dd'.txt'";
                rfa.StaticLogFileName = false;
            }
            else if (loggerType == LoggerType.Batch)
            {
                // Keeps at most 10 rolled files of up to 50 MB each.
                rfa.MaxSizeRollBackups = 10;
                rfa.MaximumFileSize = "50MB";
                rfa.RollingStyle = RollingFileAppender.RollingMode.Size;
                rfa.StaticLogFileName = true;
            }

            rfa.ActivateOptions();
            // This also puts the appender on the root logger, which is why Logger turns additivity
            // off.
            BasicConfigurator.Configure(rfa);

            string loggerName = string.Concat(loggerType, moduleName);
            ILog log = LogManager.GetLogger(loggerName);
            var loggerImpl = (log4net.Repository.Hierarchy.Logger)log.Logger;
            // A logger that already has appenders keeps them; the new appender is then on the root
            // only.
            if (loggerImpl.Appenders.Count == 0)
            {
                loggerImpl.AddAppender(rfa);
            }

            return log;
        }

        public void RemoveLoggerInstance(string moduleName, LoggerType loggerType)
        {
            string loggerName = string.Concat(loggerType, moduleName);
            ILog log = LogManager.GetLogger(loggerName);
            var loggerImpl = ((log4net.Repository.Hierarchy.Logger)log.Logger);
            if (loggerImpl.Appenders.Count > 0)
            {
                loggerImpl.RemoveAllAppenders();
            }
        }
    }
}
