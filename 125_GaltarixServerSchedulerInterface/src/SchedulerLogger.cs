/*
 * Writes the scheduler's log lines to a log4net file named for the day, or falls back to the
 * Windows event log under the ServerSchedulerService source. GetInstance builds one shared
 * instance under a lock: it picks the log folder from configuration and reads the level, then the
 * private constructor configures a log4net repository from an XML string it generates. Any failure
 * during that setup sets the static event-log flag, and from then on every message goes to the
 * event log instead. The public Log methods only choose a module label and pass the message to
 * LogMessage, which formats a fixed-width line carrying the process id and working-set memory.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Security.AccessControl;
using System.Security.Principal;
using System.Text;
using log4net;
using log4net.Repository;
using log4net.Config;
using log4net.Repository.Hierarchy;
using Galtarix.Mailroom.Application;

namespace Galtarix.Server.Scheduler.Interface
{
    //LOG -- SchedulerLogger class
    public sealed class SchedulerLogger
    {
        /// <summary>
        /// This threshold is used only in event-log mode; in file mode log4net filters by the root
        /// level written into the XML. The constructor always overwrites this initial value.
        /// </summary>
        private readonly LogLevel _logLevel = LogLevel.Error;
        /// <summary>
        /// This stays null when the logger is in event-log mode, and LogMessage reads it only while
        /// the flag is false.
        /// </summary>
        private readonly ILog _log4NetLogger;
        /// <summary>
        /// Lazily created singleton. GetInstance creates it under a lock, so only one logger is
        /// constructed.
        /// </summary>
        private static SchedulerLogger _logger;
        /// <summary>
        /// Lock object guarding the lazy construction in GetInstance.
        /// </summary>
        private static readonly object _syncRoot = new object();
        /// <summary>
        /// Event log name passed to CreateEventSource when the source has to be registered.
        /// </summary>
        private const string LOG_CLIENT = "Galtarix Server Scheduler";
        /// <summary>
        /// Used both as the event log source and as the name of the log4net repository.
        /// </summary>
        private const string SOURCE_NAME = "ServerSchedulerService";
        /// <summary>
        /// Static and shared with the single instance. GetInstance clears it before construction
        /// and sets it when no path is configured, and the constructor sets it on any setup
        /// failure. Once it is true, LogMessage sends everything to the event log.
        /// </summary>
        private static bool _bUseEventLogAsLoggingSource;

        //private ctor ensures only this class can create an instance
        private SchedulerLogger(string outputPath, LogLevel logLevel)
        {
            MutexSecurity securitySettings = new MutexSecurity();
            securitySettings.AddAccessRule(new MutexAccessRule(new SecurityIdentifier(WellKnownSidType.WorldSid, null), MutexRights.FullControl, AccessControlType.Allow));

            _logLevel = logLevel;

            try
            {
                //init log4Net
                if (!_bUseEventLogAsLoggingSource)
                {
                    // A configured path that is not an existing directory is treated as a file
                    // path and replaced by its folder.
                    if (!Directory.Exists(outputPath))
                    {
                        outputPath = Path.GetDirectoryName(outputPath);
                    }

                    // A negative PurgeDays skips purging of old logs; zero or more is passed on to
                    // LogFilePurger.
                    if (Configuration.Instance.PurgeDays >= 0)
                        LogFilePurger.PurgeLogs(outputPath, Configuration.Instance.PurgeDays);

                    // The date is fixed when the logger is built, so a long-running process keeps
                    // writing to the file named for the day it started.
                    string filename = Path.Combine(outputPath, string.Format("Scheduler_{0:yyyy_MM_dd}.txt", DateTime.Now));

                    string cfgString = GenerateXmlStream(filename, ToLog4NetLevel(logLevel));

                    // The generated configuration is fed to log4net from memory, so no
                    // configuration file on disk is needed.
                    MemoryStream stream = new MemoryStream(Encoding.Default.GetBytes(cfgString));
                    // A named repository keeps this configuration apart from log4net's default
                    // one. The singleton guard in GetInstance keeps this line from running twice
                    // in one process.
                    ILoggerRepository rep = LogManager.CreateRepository(SOURCE_NAME);
                    XmlConfigurator.Configure(rep, stream);

                    _log4NetLogger = LogManager.GetLogger(SOURCE_NAME, typeof(SchedulerLogger));


                    WriteEventLogEntry(SOURCE_NAME, "Scheduler logfile Path = " + filename, EventLogEntryType.Information, 0);
                }
            }
            catch (Exception ex)
            {
                // Setting the flag makes all later messages bypass log4net, which may be only
                // partly configured at this point.
                _bUseEventLogAsLoggingSource = true;

                try
                {
                    // The source is registered only if it is absent. A failure here is printed to
                    // the console, and the error entry below is still attempted.
                    if (!EventLog.SourceExists(SOURCE_NAME))
                    {
                        EventLog.CreateEventSource(SOURCE_NAME, LOG_CLIENT);
                    }
                }
                catch (Exception sourceEx)
                {
                    Console.WriteLine(sourceEx.Message);
                }

                // The setup failure is recorded with event id 222 and only the exception message.
                WriteEventLogEntry(SOURCE_NAME, ex.Message, EventLogEntryType.Error, 222);
            }
        }

        /// <summary>
        /// Maps the configured scheduler level to LogLevel. An unlisted value, or an exception
        /// while reading configuration, leaves the default of Error.
        /// </summary>
        private static LogLevel ReadLogLevel()
        {
            LogLevel logLevel = LogLevel.Error;

            try
            {
                SchedulerLogLevel schedulerLogLevel = Configuration.Instance.LogLevelScheduler;

                switch (schedulerLogLevel)
                {
                    case SchedulerLogLevel.Error:
                        logLevel = LogLevel.Error;
                        break;
                    case SchedulerLogLevel.Warn:
                        logLevel = LogLevel.Warning;
                        break;
                    case SchedulerLogLevel.Info:
                        logLevel = LogLevel.Info;
                        break;
                    case SchedulerLogLevel.Debug:
                        logLevel = LogLevel.Debug;
                        break;
                }
            }
            catch (Exception)
            {
            }

            return logLevel;
        }

        /// <summary>
        /// Produces the level name written into the log4net root element; a value without a case,
        /// such as All, gives an empty string.
        /// </summary>
        private static string ToLog4NetLevel(LogLevel logLevel)
        {
            switch (logLevel)
            {
                case LogLevel.Error:
                    return "ERROR";
                case LogLevel.Warning:
                    return "WARN";
                case LogLevel.Info:
                    return "INFO";
                case LogLevel.Debug:
                    return "DEBUG";
                default:
                    return string.Empty;
            }
        }

        /// <summary>
        /// Builds a log4net configuration with one FileAppender that appends to the given file,
        /// with the root threshold set to the given level. The outputPath parameter receives the
        /// full file name, not a folder. The InterProcessLock model lets several processes share
        /// the file by locking it for each write.
        /// </summary>
        private static string GenerateXmlStream(string outputPath, string logLevel)
        {
            string strLog4 = "<log4net>" +
                            "<root>" +
                            "<level value=\"" + logLevel + "\" />" +
                            "<appender-ref ref=\"LogFileAppender\" />" +
                            "</root>" +
                            "<appender name=\"LogFileAppender\" type=\"log4net.Appender.FileAppender\" >" +
                            "<param name=\"File\" value=\"" + outputPath + "\" />" +
                            "<param name=\"AppendToFile\" value=\"true\" />" +
                            "<param name=\"lockingModel\" type=\"log4net.Appender.FileAppender+InterProcessLock\" />" +
                            "<layout type=\"log4net.Layout.PatternLayout\">" +
                            "</layout>" +
                            "</appender>" +
                            "</log4net>";

            return strLog4;
        }

        /// <summary>
        /// Returns the one shared logger and creates it on the first call. The lock covers both the
        /// null check and the construction, so concurrent first calls build only one instance.
        /// </summary>
        public static SchedulerLogger GetInstance()
        {
            lock (_syncRoot)
            if (_logger == null)
            {
                _bUseEventLogAsLoggingSource = false;

                string logOutputPath = Configuration.Instance.AppLogFilePath;

                // Falls back to the registry path when the application path is empty.
                if(string.IsNullOrEmpty(logOutputPath))
                {
                    logOutputPath = Configuration.Instance.RegistryKeyLogfilePath;
                }

                // no valid log path
                if(string.IsNullOrEmpty(logOutputPath))
                {
                    WriteEventLogEntry(SOURCE_NAME, "Cannot find a path for logging in registry, create Key 'LogFilePath' in 'Logging'.", EventLogEntryType.Error, 100);
                    // With no path at all, the constructor skips log4net entirely and the logger
                    // runs in event-log mode from the start.
                    _bUseEventLogAsLoggingSource = true;
                }

                LogLevel logLevel = ReadLogLevel();

                _logger = new SchedulerLogger(logOutputPath, logLevel);
            }

            return _logger;
        }

        /// <summary>
        /// Each public Log method only fixes the module label, adding an id where one is given, so
        /// processId 7 in LogExtractionProcess gives "ExtractionProcess 7", and then hands off to
        /// LogMessage.
        /// </summary>
        public void LogScheduler(LogLevel level, string message)
        {
            LogMessage(level, "Scheduler", message);
        }

        public void LogExtractionProcess(LogLevel level, int processId, string message)
        {
            LogMessage(level, string.Format("ExtractionProcess {0}", processId), message);
        }

        public void LogExtractionManager(LogLevel level, string message)
        {
            LogMessage(level, "ExtractionManager", message);
        }

        public void LogExtractionProxy(LogLevel level, int processId, string message)
        {
            LogMessage(level, string.Format("ExtractionProcessProxy {0}", processId), message);
        }

        public void LogMailroomProcess(LogLevel level, int processId, string message)
        {
            LogMessage(level, string.Format("MailroomProcess {0}", processId), message);
        }

        public void LogBatchProcessingManager(LogLevel level, string message)
        {
            LogMessage(level, "BatchProcessingManager", message);
        }

        public void LogBatchProcessingProxy(LogLevel level, int processId, string message)
        {
            LogMessage(level, string.Format("BatchProcessingProxy {0}", processId), message);
        }

        public void LogSessionManager(LogLevel level, string message)
        {
            LogMessage(level, "SessionManager", message);
        }

        public void LogSessionProxy(LogLevel level, int sessionID, string message)
        {
            LogMessage(level, string.Format("SessionProxy {0}", sessionID), message);
        }

        public void LogPartition(LogLevel level, int processId, string message)
        {
            LogMessage(level, string.Format("Partition {0}", processId), message);
        }

        public void LogPartitionManager(LogLevel level, string message)
        {
            LogMessage(level, "PartitionManager", message);
        }

        public void LogResourceManager(LogLevel level, string message)
        {
            LogMessage(level, "ResourceManager", message);
        }

        public void LogTaskManager(LogLevel level, string message)
        {
            LogMessage(level, "TaskManager", message);
        }

        public void LogLoadBalancer(LogLevel level, string message)
        {
            LogMessage(level, "LoadBalancer", message);
        }

        /// <summary>
        /// Any exception raised while writing the entry is printed to the console and never
        /// rethrown, so logging cannot stop the caller.
        /// </summary>
        private static void WriteEventLogEntry(string source, string message, EventLogEntryType type, int eventId)
        {
            try
            {
                EventLog.WriteEntry(source, message, type, eventId);
            }
            catch (Exception ex)
            {
                Console.WriteLine(ex.Message);
            }
        }

        /// <summary>
        /// Formats one line and routes it by level, either to log4net or, in event-log mode, to the
        /// event log.
        /// </summary>
        private void LogMessage(LogLevel level, string module, string logMessage)
        {
            // The process id and memory are looked up for every message. Columns are left-aligned
            // and padded to 7 for the level, 6 for the id, 8 for the memory and 28 for the module,
            // so a Warning from process 4120 using 51200 KB reads "Warning | 4120   | 51200    | "
            // followed by the module.
            int processId = Process.GetCurrentProcess().Id;
            long memoryUsage = GetMemoryConsumedByCurrentProcessInKb(processId);

            // Create Message
            string message = string.Format("{0:dd.MM.yyyy HH:mm:ss.fff} | {1,-7} | {2,-6} | {3,-8} | {4,-28} | {5}",
                                    DateTime.Now.ToLocalTime(), level, processId, memoryUsage, module, logMessage);

            // In file mode the log4net root level filters each call. In event-log mode the
            // comparison against _logLevel does the filtering, using LogLevel's order.
            switch (level)
            {
                // The event is handed straight to the repository's appenders, so it bypasses the
                // configured threshold without changing the shared logger level.
                case LogLevel.All:
                    // In event-log mode such messages are written as Information with no level
                    // check.
                    if(!_bUseEventLogAsLoggingSource)
                    {
                        ILoggerRepository repository = _log4NetLogger.Logger.Repository;
                        log4net.Core.LoggingEvent loggingEvent = new log4net.Core.LoggingEvent(typeof(SchedulerLogger), repository, _log4NetLogger.Logger.Name, log4net.Core.Level.Info, message, null);
                        foreach (log4net.Appender.IAppender appender in repository.GetAppenders())
                            appender.DoAppend(loggingEvent);
                    }
                    else
                        WriteEventLogEntry(SOURCE_NAME, message, EventLogEntryType.Information, 0);
                    break;
                    
                case LogLevel.Error:
                    if (!_bUseEventLogAsLoggingSource)
                    {
                        // Frame 2 skips LogMessage and the public Log wrapper, so it points at the
                        // wrapper's caller. This holds only while callers reach LogMessage through
                        // exactly one wrapper.
                        string stackTrace = new System.Diagnostics.StackFrame(2, true).ToString();

                        // A trailing newline is trimmed so the caller location fits inside the
                        // brackets on the same line.
                        if (stackTrace.EndsWith(Environment.NewLine))
                            stackTrace = stackTrace.Substring(0, stackTrace.Length - Environment.NewLine.Length);                        

                        message += string.Format(" [{0}]", stackTrace);
                        _log4NetLogger.Error(message);
                    }
                    else if(_logLevel >= LogLevel.Error)
                        WriteEventLogEntry(SOURCE_NAME, message, EventLogEntryType.Error, 0);
                    break;

                case LogLevel.Warning:
                    if (!_bUseEventLogAsLoggingSource)
                        _log4NetLogger.Warn(message);
                    else if (_logLevel >= LogLevel.Warning)
                        WriteEventLogEntry(SOURCE_NAME, message, EventLogEntryType.Warning, 0);
                    break;

                case LogLevel.Info:
                    if (!_bUseEventLogAsLoggingSource)
                        _log4NetLogger.Info(message);
                    else if (_logLevel >= LogLevel.Info)
                        WriteEventLogEntry(SOURCE_NAME, message, EventLogEntryType.Information, 0);
                    break;

                case LogLevel.Debug:
                    if (!_bUseEventLogAsLoggingSource)
                        _log4NetLogger.Debug(message);
                    else if (_logLevel >= LogLevel.Debug)
                        WriteEventLogEntry(SOURCE_NAME, message, EventLogEntryType.Information, 0);
                    break;

                // An unlisted level is logged as a warning with its message in file mode. In
                // event-log mode only the text "No Type" is written, and the message itself is
                // dropped.
                default:
                    if (!_bUseEventLogAsLoggingSource)
                        _log4NetLogger.Warn("No Type: " + message);
                    else
                        WriteEventLogEntry(SOURCE_NAME, "No Type", EventLogEntryType.Information, 0);
                    break;
            }
        }

        /// <summary>
        /// Takes the working set in bytes and divides it by 1024 with integer division, so
        /// 52,430,000 bytes gives 51,201 KB.
        /// </summary>
        private static long GetMemoryConsumedByCurrentProcessInKb(int processId)
        {
            Process currentProcess = Process.GetProcessById(processId);
            long memoryConsumedInKilobytes = currentProcess.WorkingSet64;
            return memoryConsumedInKilobytes / 1024;
        }
    }
}
