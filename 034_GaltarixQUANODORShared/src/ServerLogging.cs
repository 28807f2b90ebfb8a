using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Security;
using System.Text;
using System.Threading;
using log4net;
using log4net.Config;
using log4net.Core;
using log4net.Repository.Hierarchy;
using Galtarix.QUANODOR.Global;

namespace Galtarix.QUANODOR.Shared
{
    /// <summary>
    /// Wraps one log4net logger and also keeps the last 100 messages, the last 100 warning/error
    /// messages, and running warning and error counts.
    /// </summary>
    public class ServerLogging
    {
        private readonly ILog _log4Net;
        
        /// <summary>
        /// Guards both recent-message lists; every read or write of them happens between WaitOne
        /// and ReleaseMutex.
        /// </summary>
        private readonly Mutex _loggerMutex;
        private readonly List<string> _recentLogs;
        private readonly List<string> _recentErrorLogs;
        private readonly int _maxRecentLogItems;
        private readonly int _maxRecentErrorLogItems;
        private readonly bool _logThreadIdInfo;
        private readonly bool _logMutexInfo;

        private int _errorCounter = 0;
        private int _warningCounter = 0;
        
        public ServerLogging(string filePath, LogLevel logLevel, int rollingLogFileSize, int rollingLogFileCount
            , bool logThreadIdInfo, bool logMutexInfo, bool logInConsole, string eventLogSourceName)
        {
            // For ServerLogging class, filePath cannot be null or empty because we need it to initialize it to the correct Log4Net object.
            if (string.IsNullOrEmpty(filePath))
            {
                // Thrown for an empty string as well as null, so the event log branch below can
                // only be reached with a non-empty path when console logging is off.
                throw new ArgumentNullException("filePath", MethodInfo.GetCurrentMethod().Name);
            }

            _loggerMutex = new Mutex();
            _recentLogs = new List<string>();
            _recentErrorLogs = new List<string>();
            _maxRecentLogItems = 100;
            _maxRecentErrorLogItems = 100;
            
            // Set initial values for logger properties.
            _errorCounter = 0;
            _warningCounter = 0;

            _logThreadIdInfo = logThreadIdInfo;
            _logMutexInfo = logMutexInfo;

            // A failure here is written to the event log and not rethrown; the logger is still
            // obtained, possibly unconfigured, so later calls on this instance keep working.
            try
            {
                string outPut;

                // Generate appenders.
                if (logInConsole)
                {
                    outPut = GenerateLog4NetXmlSettingsForDebugConsole(logLevel);
                }
                else if (string.IsNullOrEmpty(filePath))
                {
                    outPut = GenerateLog4NetXmlSettingsForEventLog(logLevel, eventLogSourceName);
                }
                else
                {
                    outPut = GenerateLog4NetXmlSettingsForFile(filePath, logLevel, rollingLogFileSize, rollingLogFileCount);
                }

                // XmlConfigurator.Configure sets up the default log4net repository for the whole
                // process, so the most recently built ServerLogging decides the appenders and root
                // level for all of them.
                var memoryStream = new MemoryStream(System.Text.Encoding.UTF8.GetBytes(outPut));
                XmlConfigurator.Configure(memoryStream);

                _log4Net = LogManager.GetLogger(typeof (ServerLogging));
            }
            catch (Exception e)
            {
                _log4Net = LogManager.GetLogger(typeof (ServerLogging));
                EventLog.WriteEntry(eventLogSourceName, e.Message, EventLogEntryType.Error, 222);
            }
        }

        /// <summary>
        /// The level and the log folder are those that the service was started with (GlobalSettings:
        /// its command line or its config file); where the start names none, the registry of the
        /// current instance does, else WARN and the program's own folder. The other settings come from
        /// that registry; a value that cannot be read falls back to 10 files of 10 MB. The load balancer
        /// always logs under ProgramData\Galtarix\LoadBalancer\Logs.
        /// </summary>
        public ServerLogging(string fileName, eServerType serverType, bool testMode)
            : this(Path.Combine(serverType == eServerType.LoadBalancer
                        ? Path.Combine(GlobalSettings.GetGaltarixProgramDataPath(), "LoadBalancer", "Logs")
                        : !string.IsNullOrEmpty(GlobalSettings.LogFilePath) ? GlobalSettings.LogFilePath
                        : ReadOrDefault(() => QuanodorRegistryKeyReader.LogfilePath(GlobalSettings.CurrentInstanceName), ""), fileName),
                   GlobalSettings.LogLevel != LogLevel.Undefined ? GlobalSettings.LogLevel
                   : ReadOrDefault(() => QuanodorRegistryKeyReader.LogLevel(GlobalSettings.CurrentInstanceName), LogLevel.Warn),
                   ReadOrDefault(() => QuanodorRegistryKeyReader.RollingFileSize(GlobalSettings.CurrentInstanceName), 10),
                   ReadOrDefault(() => QuanodorRegistryKeyReader.RollingFileCount(GlobalSettings.CurrentInstanceName), 10),
                   ReadOrDefault(() => QuanodorRegistryKeyReader.LogThreaIdInfo(GlobalSettings.CurrentInstanceName), false),
                   ReadOrDefault(() => QuanodorRegistryKeyReader.LogMutexInfo(GlobalSettings.CurrentInstanceName), false),
                   testMode, GetLoggingSource)
        {
        }

        private static T ReadOrDefault<T>(Func<T> readRegistry, T defaultValue)
        {
            try
            {
                return readRegistry();
            }
            catch (Exception)
            {
                return defaultValue;
            }
        }

        public static string GetLoggingSource
        {
            get { return GlobalSettings.LogSource; }
        }

        /// <summary>
        /// The cast holds because the logger comes from the default hierarchy repository set up in
        /// the constructor.
        /// </summary>
        public Level GetLogLevel()
        {
            return ((Logger)_log4Net.Logger).Level;
        }

        public void SetLogLevel(Level logLevel)
        {
            ((Logger)_log4Net.Logger).Level = logLevel;
        }

        public bool LogThreadIdInfo()
        {
            return _logThreadIdInfo;
        }

        public bool LogMutexInfo()
        {
            return _logMutexInfo;
        }
        
        public bool IsDebugEnabled()
        {
            return _log4Net.IsDebugEnabled;
        }

        /// <summary>
        /// Internal level used only to pick the tag text and decide which counter to increment.
        /// </summary>
        private enum InternalLogLevel
        {
            Debug,
            Error,
            Info,
            Fatal,
            Warn
        }

        /// <summary>
        /// Adding one and removing at index 0 keeps the count at the cap (100): the 101st add
        /// drops the oldest entry. Called with the logger mutex held.
        /// </summary>
        private static void AddRecentMessage(List<string> recentMessages, int maxItems, string message)
        {
            recentMessages.Add(message);
            if (recentMessages.Count > maxItems)
            {
                recentMessages.RemoveAt(0);
            }
        }

        /// <summary>
        /// Appends one timestamped line to the recent list, and also to the issue list for WARN,
        /// ERROR, FATAL or an unknown level. Each list keeps at most 100 entries, the oldest
        /// dropped first.
        /// </summary>
        private void StoreRecentMessage(InternalLogLevel logLevel, object message)
        {
            string logLevelString;

            var isAnIssue = false;

            switch (logLevel)
            {
                case InternalLogLevel.Debug:
                    logLevelString = "DEBUG";
                    break;
                case InternalLogLevel.Error:
                    logLevelString = "ERROR";
                    isAnIssue = true;
                    // Counters are incremented outside the mutex, so Interlocked keeps them exact
                    // under concurrent logging.
                    Interlocked.Increment(ref _errorCounter);
                    break;
                case InternalLogLevel.Info:
                    logLevelString = "INFO";
                    break;
                case InternalLogLevel.Fatal:
                    logLevelString = "FATAL";
                    isAnIssue = true;
                    Interlocked.Increment(ref _errorCounter);
                    break;
                case InternalLogLevel.Warn:
                    logLevelString = "WARN";
                    isAnIssue = true;
                    Interlocked.Increment(ref _warningCounter);
                    break;
                default:
                    logLevelString = "UNKNOWN";
                    isAnIssue = true;
                    break;
            }

            // Built before the mutex is taken so that formatting does not lengthen the time the
            // lock is held.
            var logNewMessage = string.Format("{0:} {1} - {2}", DateTime.Now, logLevelString, message);

            _loggerMutex.WaitOne();

            try
            {
                AddRecentMessage(_recentLogs, _maxRecentLogItems, logNewMessage);

                if (isAnIssue)
                {
                    AddRecentMessage(_recentErrorLogs, _maxRecentErrorLogItems, logNewMessage);
                }
            }
            catch (Exception e)
            {
                throw new QUANODORInternalPurposeException(e.Message, e);
            }
            finally
            {
                _loggerMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Each wrapper stores a message in the recent lists only when log4net has that level
        /// enabled, so the lists and counters follow the configured threshold.
        /// </summary>
        private void Debug(object message)
        {
            _log4Net.Debug(message);

            if (_log4Net.IsDebugEnabled)
            {
                StoreRecentMessage(InternalLogLevel.Debug, message);
            }
        }

        private void Error(object message)
        {
            _log4Net.Error(message);

            if (_log4Net.IsErrorEnabled)
            {
                StoreRecentMessage(InternalLogLevel.Error, message);
            }
        }

        private void Info(object message)
        {
            _log4Net.Info(message);

            if (_log4Net.IsInfoEnabled)
            {
                StoreRecentMessage(InternalLogLevel.Info, message);
            }
        }

        private void Fatal(object message)
        {
            _log4Net.Fatal(message);

            if (_log4Net.IsFatalEnabled)
            {
                StoreRecentMessage(InternalLogLevel.Fatal, message);
            }
        }

        private void Warn(object message)
        {
            _log4Net.Warn(message);

            if (_log4Net.IsWarnEnabled)
            {
                StoreRecentMessage(InternalLogLevel.Warn, message);
            }
        }


        public CounterReport GetCounterReport()
        {
            // The two counters are read one after the other, so a snapshot taken during logging
            // may pair values from slightly different moments.
            return new CounterReport(){WarningCounter = _warningCounter, ErrorCounter = _errorCounter};
        }

        /// <summary>
        /// The reset is not atomic with concurrent increments, so a message logged at the same
        /// moment may be counted before or after the reset.
        /// </summary>
        public void ResetCounterReport()
        {
            _warningCounter = 0;
            _errorCounter = 0;

            var message = string.Format("{0:} {1} - {2}", DateTime.Now, "INFO", Shared_lng.LogCounterReset);

            this._loggerMutex.WaitOne();
            try
            {
                // Each add is followed by the 100-item trim, so the lists stay within the cap.
                AddRecentMessage(this._recentErrorLogs, this._maxRecentErrorLogItems, message);
                AddRecentMessage(this._recentLogs, this._maxRecentLogItems, message);
            }
            finally
            {
                this._loggerMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Returns a copy so callers can iterate while other threads keep logging.
        /// </summary>
        public List<string> GetRecentLogMessages()
        {
            _loggerMutex.WaitOne();
            try
            {
                return new List<string>(_recentLogs);
            }
            catch (Exception e)
            {
                throw new QUANODORInternalPurposeException(e.Message, e);
            }
            finally
            {
                _loggerMutex.ReleaseMutex();
            }
        }

        public List<string> GetRecentErrorLogMessages()
        {
            _loggerMutex.WaitOne();
            try
            {
                return new List<string>(_recentErrorLogs);
            }
            catch (Exception e)
            {
                throw new QUANODORInternalPurposeException(e.Message, e);
            }
            finally
            {
                _loggerMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Size-based rolling with a fixed file name; for example size 10 and count 5 give files of
        /// at most 10MB plus five numbered backups. MinimalLock opens the file only for each write
        /// so other processes can read it.
        /// </summary>
        private static string GenerateLog4NetXmlSettingsForFile(string outputPath, LogLevel logLevel, int fileSizeInMb, int maxRollbackups)
        {
            var outPut = "<?xml version= \"1.0\" encoding=\"utf-8\"?>" +
                         "<log4net>" +
                         "<root>" +
                         "<level value=\"" + Converter.LogLevelToString(logLevel) + "\" />" + 
                         "<appender-ref ref=\"RollingFileAppender\" />" +
                         "</root>" +

                         "<appender name=\"RollingFileAppender\" type=\"log4net.Appender.RollingFileAppender\" >" +
                         "<encoding value=\"utf-8\" />" +
                         "<param name=\"File\" value=\"" + SecurityElement.Escape(outputPath) + "\" />" +
                         "<rollingStyle value=\"Size\" />" +
                         "<maxSizeRollBackups value=\"" + maxRollbackups + "\" />" +
                         "<maximumFileSize value=\"" + fileSizeInMb + "MB\" />" +
                         "<staticLogFileName value=\"true\" />" +
                         "<param name=\"AppendToFile\" value=\"true\" />" +
                         "<param name=\"lockingModel\" type=\"log4net.Appender.FileAppender+MinimalLock\" />" +
                         "<layout type=\"log4net.Layout.PatternLayout\">" +
                         "<conversionPattern value=\"%date  %-5level - %message%newline\"/>" +
                         "</layout>" +
                         "</appender>" +

                         "</log4net>";

            return outPut;
        }
    
        private static string GenerateLog4NetXmlSettingsForEventLog(LogLevel logLevel, string eventLogSourceName)
        {
            var outPut = "<?xml version= \"1.0\" encoding=\"utf-8\"?>" +
                         "<log4net>" +
                         "<root>" + 
                         "<level value=\"" + Converter.LogLevelToString(logLevel) + "\" />" + 
                         "<appender-ref ref=\"EventLogAppender\" />" + 
                         "</root>" +

                         "<appender name=\"EventLogAppender\" type=\"log4net.Appender.EventLogAppender\" >" + 
                         "<applicationName value=\"" + SecurityElement.Escape(eventLogSourceName) + "\" />" +
                         "<layout type=\"log4net.Layout.PatternLayout\">" + 
                         "<conversionPattern value=\"%date  %-5level - %message%newline\"/>" +
                         "</layout>" +
                         "</appender>" +

                         "</log4net>";

            return outPut;
        }


        private static string GenerateLog4NetXmlSettingsForDebugConsole(LogLevel logLevel)
        {
            var outPut = "<?xml version= \"1.0\" encoding=\"utf-8\"?>" +
                         "<log4net>" +
                         "<root>" +
                         "<level value=\"" + Converter.LogLevelToString(logLevel) + "\" />" +
                         "<appender-ref ref=\"ColoredConsoleAppender\" />" +
                         "</root>" +

                         "<appender name=\"ColoredConsoleAppender\" type=\"log4net.Appender.ColoredConsoleAppender\" >" +
                            "<mapping>" +
                               "<level value=\"ERROR\" />" +
                               "<foreColor value=\"White\" />" +
                               "<backColor value=\"Red, HighIntensity\" />" +
                            "</mapping>" +
                            "<mapping>" +
                                "<level value=\"WARN\" />" +
                                "<foreColor value=\"Yellow\" />" +
                                "</mapping>" +
                            "<mapping>" +
                                "<level value=\"DEBUG\" />" +
                                "<foreColor value=\"Green\" />" +
                            "</mapping>" +
                            "<layout type=\"log4net.Layout.PatternLayout\">" +
                            "<conversionPattern value=\"%date  %-5level - %message%newline\"/>" +
                            "</layout>" +
                         "</appender>" +

                         "</log4net>";

            return outPut;
        }

        /// <summary>
        /// These static helpers do nothing when the logger or the message is null, so callers can
        /// pass a logger that was never created.
        /// </summary>
        public static void LogDebug(string message, ServerLogging logger)
        {
            Log(LogLevel.Debug, message, logger);
        }

        public static void LogWarn(string message, ServerLogging logger)
        {
            Log(LogLevel.Warn, message, logger);
        }

        public static void LogError(string message, ServerLogging logger)
        {
            Log(LogLevel.Error, message, logger);
        }

        public static void LogFatal(string message, ServerLogging logger)
        {
            Log(LogLevel.Fatal, message, logger);
        }

        public static void LogInfo(string message, ServerLogging logger)
        {
            Log(LogLevel.Info, message, logger);
        }

        private static void Log(LogLevel level, string message, ServerLogging logger)
        {
            if (logger != null && message != null)
            {
                if (logger.LogThreadIdInfo())
                {
                    // AppDomain.GetCurrentThreadId returns the operating system thread id; the
                    // variable names are the reverse of their contents.
                    var managedThreadId = AppDomain.GetCurrentThreadId();
                    var systemThreadId = Thread.CurrentThread;
                    message = message + " - Managed thread ID: " + systemThreadId.ManagedThreadId + " - System thread ID: " + managedThreadId;
                    if (!string.IsNullOrEmpty(systemThreadId.Name))
                    {
                        message = message + " - Thread name: '" + systemThreadId.Name + "'";
                    }
                }

                // LogLevel values other than these five are silently dropped.
                switch (level)
                {
                    case LogLevel.Warn:
                        logger.Warn(message);
                        break;
                    case LogLevel.Debug:
                        logger.Debug(message);
                        break;
                    case LogLevel.Error:
                        logger.Error(message);
                        break;
                    case LogLevel.Info:
                        logger.Info(message);
                        break;
                    case LogLevel.Fatal:
                        logger.Fatal(message);
                        break;
                }
            }
        }

        /// <summary>
        /// Mutex tracing is written at DEBUG, so it only appears when mutex info is turned on and
        /// the level allows DEBUG.
        /// </summary>
        public static void LogGetMutex(string mutexName, ServerLogging logger, string messageForLog, string nodeInformation = null)
        {
            if (logger != null && logger.LogMutexInfo())
            {
                var mutexInfoMessage = "Wait for mutex '" + mutexName + "': " + messageForLog;
                if (!string.IsNullOrEmpty(nodeInformation))
                {
                    mutexInfoMessage = mutexInfoMessage + " - Node: " + nodeInformation;
                }
                LogDebug(mutexInfoMessage, logger);
            }
        }

        public static void LogReleaseMutex(string mutexName, ServerLogging logger, string messageForLog, string nodeInformation = null)
        {
            if (logger != null && logger.LogMutexInfo())
            {
                var mutexInfoMessage = "Release mutex '" + mutexName + "': " + messageForLog;
                if (!string.IsNullOrEmpty(nodeInformation))
                {
                    mutexInfoMessage = mutexInfoMessage + " - Node: " + nodeInformation;
                }
                LogDebug(mutexInfoMessage, logger);
            }
        }

        public static void LogExceptionAsErrorWithStackTraceAndInnerException(Exception ex, ServerLogging logger)
        {
            if (logger != null && ex != null)
            {
                string message;
                // Type, inner exception and stack trace are added only at DEBUG level; otherwise
                // just the message is logged.
                if (logger.IsDebugEnabled())
                {
                    message = string.Format("Exception Type: {0}.\nMessage: {1}.", ex.GetType(), ex.Message);
                    if (ex.InnerException != null)
                    {
                        message = string.Format("{0}\nInner Exception: {1}.", message, ex.InnerException);
                    }
                    // StackTrace is null for an exception that was never thrown, so an empty
                    // string is used in that case.
                    message = string.Format("{0}\nStack Trace: {1}.", message, (ex.StackTrace ?? string.Empty).Trim());
                }
                else
                {
                    message = ex.Message;
                }
                logger.Error(message);
            }
        }
    }
}
