/*
 * Wraps a log4net logger whose configuration is built as an XML string at construction time, and
 * keeps the most recent log lines in memory. The constructor gathers the log directory, level,
 * rolling size and backup count from a RegistryKeyReader for the current instance, fills in
 * defaults, and hands them to CreateLogger, which picks a console, event log or rolling file
 * appender. Each instance logging method forwards to log4net; when that level is enabled,
 * StoreRecentMessage appends a timestamped line to capped lists under a mutex and raises the
 * warning or error counter. The static helpers take the instance as an argument, drop calls with a
 * null logger or message, and can append thread details before dispatching.
 */
using System;
using System.Collections.Generic;
using System.Threading;
using System.Text;
using System.IO;
using log4net;
using log4net.Core;
using log4net.Config;
using log4net.Repository.Hierarchy;
using System.Diagnostics;

namespace Galtarix.QUANODOR.Global
{
    public class ServerLogging
    {
        /// <summary>
        /// Assigned in CreateLogger on both its success and failure paths, so the other members can
        /// dereference it once the constructor has finished.
        /// </summary>
        ILog m_log4netLogger = null;

        /* ***** Used to protect access to this class. ***** */
        readonly Mutex m_LoggerMutex;

        /// <summary>
        /// Rolling history of every stored message; the error list below takes only warn, error,
        /// fatal and unknown levels. Both lists are guarded by m_LoggerMutex.
        /// </summary>
        readonly List<string> m_RecentLogs;        
        readonly List<string> m_RecentErrorLogs;        
        /// <summary>
        /// Caps for the two lists, both set to 100 in the constructor; the oldest entry is dropped
        /// when an add goes past the cap.
        /// </summary>
        readonly int m_MaxRecentLogItems;
        readonly int m_MaxRecentErrorLogItems;

        /// <summary>
        /// Copied from the reader at construction; the static Log and mutex helpers read them
        /// through LogThreadIdInfo and LogMutexInfo.
        /// </summary>
        readonly bool m_logThreadIdInfo;
        readonly bool m_logMutexInfo;

        /// <summary>
        /// This is the current number of errors
        /// </summary>
        int m_ErrorCounter;
        /// <summary>
        /// This is the current number of warnings
        /// </summary>
        int m_WarningCounter;

        /// <summary>
        /// Event log source used both for the entries the constructor writes directly and as
        /// applicationName of the event log appender.
        /// </summary>
        public static String GetLoggingSource
        {
            get { return GlobalSettings.LogSource; }
        }
        #region Constructor
        /// <summary>
        /// FileName is only the file name; the directory comes from the reader or, for a load
        /// balancer, a fixed folder. bTestMode selects the colored console appender whatever the
        /// path.
        /// </summary>
        public ServerLogging(string FileName, eServerType serverType, bool bTestMode)
        {
            RegistryKeyReader RegKeys = new RegistryKeyReader(GlobalSettings.CurrentInstanceName);
            string LogDirectoryPath = RegKeys.RegistryKeyLogfilePath();
            // Falls back to WARN when no level is configured; the text is inserted verbatim into
            // the level attribute, so it must be a log4net level name.
            string LogLevel = ReadLogLevel(ref RegKeys);
            string LogSizeLimit = RegKeys.RegistryKeyRollingFileSizeInMB();
            string LogRollBackup = RegKeys.RegistryKeyRollingFileCount();
            
            bool logThreadIdInfo = RegKeys.RegistryKeyLogThreaIdInfo();
            bool logMutexInfo = RegKeys.RegistryKeyLogMutexInfo();

            #region Changing the logfile
            // A load balancer ignores any configured path and always logs under
            // CommonApplicationData, e.g. C:\ProgramData\Galtarix\LoadBalancer\Logs on a default
            // Windows install; other server types keep the reader's value.
            if (serverType == eServerType.LoadBalancer)
            {
                string sCommonProgramData;
                string sOutputPath = string.Empty;
                sCommonProgramData = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData);
                sOutputPath = Path.Combine(sCommonProgramData, "Galtarix");
                sOutputPath = Path.Combine(sOutputPath, "LoadBalancer");
                sOutputPath = Path.Combine(sOutputPath, "Logs");
                LogDirectoryPath = sOutputPath;
            }
            #endregion

            #region Logfile Logging
            // Reports the chosen folder to the event log. An empty path is reported as warning
            // 100, because CreateLogger then routes output to the event log appender instead of a
            // file unless test mode is on.
            if (!String.IsNullOrEmpty(LogDirectoryPath))
            {
                EventLog.WriteEntry(GetLoggingSource, 
                    String.Format(Global_lng.LogLogfilePath, GlobalSettings.ProductName, LogDirectoryPath), EventLogEntryType.Information);
            }
            else
            {
                // The entry is written as a warning with event id 100.
                EventLog.WriteEntry(GetLoggingSource,
                    Global_lng.LogFindNoLoggingPath, EventLogEntryType.Warning, 100);
            }

            #endregion
            
            // A missing backup count and size both default to the string "10", giving ten backups
            // of at most 10MB each once inserted into the appender XML.
            if (String.IsNullOrEmpty(LogRollBackup))
            {
                LogRollBackup = "10";
            }
            if (String.IsNullOrEmpty(LogSizeLimit))
            {
                LogSizeLimit = "10";
            }
            /* ***** Create the log4net logger ***** */
            CreateLogger(LogDirectoryPath, LogLevel, FileName, bTestMode, LogSizeLimit, LogRollBackup);

            m_LoggerMutex = new Mutex();
            m_RecentLogs = new List<string>();
            m_RecentErrorLogs = new List<string>();
            
            m_MaxRecentLogItems = 100;
            m_MaxRecentErrorLogItems = 100;
            
            m_ErrorCounter = 0;
            m_WarningCounter = 0;

            m_logThreadIdInfo = logThreadIdInfo;
            m_logMutexInfo = logMutexInfo;
        }

        private ILog GetLogger()
        {
            return m_log4netLogger;
        }

        /// <summary>
        /// Casts to log4net's hierarchy Logger to read the level set directly on this logger; it is
        /// null while the level is only inherited from the root configured in CreateLogger.
        /// </summary>
        public Level GetLogLevel()
        {
            return ((Logger)m_log4netLogger.Logger).Level;
        }
        /// <summary>
        /// Changes the threshold for this logger only; the IsXxxEnabled checks read the effective
        /// level, so the change also decides which messages reach the recent lists.
        /// </summary>
        public void SetLogLevel(Level value)
        {
            ((Logger)m_log4netLogger.Logger).Level = value;
        }

        public bool LogThreadIdInfo()
        {
            return m_logThreadIdInfo;
        }

        public bool LogMutexInfo()
        {
            return m_logMutexInfo;
        }
        #endregion
        #region IsDebugEnabled
        public bool IsDebugEnabled()
        {
            return m_log4netLogger.IsDebugEnabled;
        }
        #endregion
        #region StoringMessages
        /// <summary>
        /// Called after log4net has received the message. The level picks a label, whether the line
        /// also joins the error list, and which counter rises; Warn lines go to the error list too,
        /// and Fatal counts as an error. message must not be null, since ToString is called on it
        /// below.
        /// </summary>
        private void StoreRecentMessage(InternalLogLevel LogLevel, Object message)
        {
            string sLogLevel;
            bool bStoreInErrorList = false;
            switch (LogLevel)
            {
                case InternalLogLevel.Debug:
                    sLogLevel = "DEBUG";
                    break;

                case InternalLogLevel.Error:
                    sLogLevel = "ERROR";
                    bStoreInErrorList = true;
                    // Counters use Interlocked because they are incremented outside the mutex.
                    System.Threading.Interlocked.Increment(ref m_ErrorCounter);
                    break;

                case InternalLogLevel.Info:
                    sLogLevel = "INFO";
                    break;

                case InternalLogLevel.Fatal:
                    sLogLevel = "FATAL";
                    bStoreInErrorList = true;
                    System.Threading.Interlocked.Increment(ref m_ErrorCounter);
                    break;

                case InternalLogLevel.Warn:
                    sLogLevel = "WARN";
                    bStoreInErrorList = true;
                    System.Threading.Interlocked.Increment(ref m_WarningCounter);
                    break;

                default:
                    sLogLevel = "UNKNOWN";
                    bStoreInErrorList = true;
                    break;
            }

            // Build string to store, 
            // using the same format as log4net uses to log to files.
            string sMessage = String.Format("{0} {1} - {2}", DateTime.Now.ToString(),
                                                    sLogLevel, message.ToString());

            // WaitOne sits outside the try, so ReleaseMutex in finally runs only once the mutex is
            // owned; a Mutex is owned by a thread and releasing one not held would throw.
            m_LoggerMutex.WaitOne();

            try
            {
                // Adding first and then removing index 0 keeps the list at its cap: the 101st
                // message evicts the oldest.
                m_RecentLogs.Add(sMessage);
                if(m_RecentLogs.Count > m_MaxRecentLogItems)
                    m_RecentLogs.RemoveAt(0);

                if (bStoreInErrorList == true)
                {
                    m_RecentErrorLogs.Add(sMessage);
                    if (m_RecentErrorLogs.Count > m_MaxRecentErrorLogItems)
                        m_RecentErrorLogs.RemoveAt(0);
                }
            }
            catch (Exception Ex)
            {
                // Failures while the mutex is held are rethrown wrapped, with the original as
                // inner exception.
                throw new QUANODORInternalPurposeException(Ex.Message, Ex);
            }
            finally
            {
                m_LoggerMutex.ReleaseMutex();
            }
        }
        #endregion
        #region Loggingmessages from the outside
        /// <summary>
        /// log4net applies its own level filter; the IsDebugEnabled check mirrors it so the recent
        /// lists only hold lines log4net would write. Error, Info and Warn below follow the same
        /// pattern.
        /// </summary>
        public void Debug(Object message)
        {
            m_log4netLogger.Debug(message);
            if (m_log4netLogger.IsDebugEnabled)
                StoreRecentMessage(InternalLogLevel.Debug, message);
        }

        public void Error(Object message)
        {
            m_log4netLogger.Error(message);

            if (m_log4netLogger.IsErrorEnabled == true)
                StoreRecentMessage(InternalLogLevel.Error, message);
        }

        public void Info(Object message)
        {
            m_log4netLogger.Info(message);

            if (m_log4netLogger.IsInfoEnabled == true)
                StoreRecentMessage(InternalLogLevel.Info, message);
        }

        /// <summary>
        /// Unlike the other levels, Fatal is stored and counted even when the configured level
        /// disables it.
        /// </summary>
        public void Fatal(Object message)
        {
            m_log4netLogger.Fatal(message);

            StoreRecentMessage(InternalLogLevel.Fatal, message);
        }

        public void Warn(Object message)
        {
            m_log4netLogger.Warn(message);

            if (m_log4netLogger.IsWarnEnabled == true)
                StoreRecentMessage(InternalLogLevel.Warn, message);
        }

        /// <summary>
        /// Reads both counters without the mutex, so a concurrent increment may show in one value
        /// but not the other.
        /// </summary>
        public void GetErrorCounters(out int WarningCounter, out int ErrorCounter)
        {
            WarningCounter = m_WarningCounter;
            ErrorCounter = m_ErrorCounter;
        }

        /// <summary>
        /// Zeroes both counters and records an INFO marker line in both lists; the marker is not
        /// counted, and the lists are not trimmed here.
        /// </summary>
        public void ResetErrorCounters()
        {
            m_WarningCounter = 0;
            m_ErrorCounter = 0;

            string sDebugLogMessage = String.Format("{0} {1} - {2}", DateTime.Now.ToString(),
                                                    "INFO", Global_lng.LogCounterReset);
            m_LoggerMutex.WaitOne();
            try
            {
                m_RecentErrorLogs.Add(sDebugLogMessage);
                m_RecentLogs.Add(sDebugLogMessage);
            }
            finally
            {
                m_LoggerMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Returns a copy taken under the mutex, so callers can iterate it while new messages keep
        /// arriving.
        /// </summary>
        public List<string> GetRecentLogMessages()
        {
            m_LoggerMutex.WaitOne();
            try
            {
                return new List<string>(m_RecentLogs);
            }
            catch (Exception Ex)
            {
                throw new QUANODORInternalPurposeException(Ex.Message, Ex);
            }
            finally
            {
                m_LoggerMutex.ReleaseMutex();
            }
        }

        public List<string> GetRecentErrorLogMessages()
        {
            m_LoggerMutex.WaitOne();
            try
            {
                return new List<string>(m_RecentErrorLogs);
            }
            catch (Exception Ex)
            {
                throw new QUANODORInternalPurposeException(Ex.Message, Ex);
            }
            finally
            {
                m_LoggerMutex.ReleaseMutex();
            }
        }

        #endregion
        #region Configure the LOGger
        /// <summary>
        /// Choice of appender: bDebugMode (the constructor's bTestMode) wins and logs to a colored
        /// console, an empty OutputPath sends output to the event log, and otherwise a size-based
        /// rolling file is written. On any failure the exception text goes to the event log as
        /// error 222 and the logger is still obtained, so callers never see null, though it is left
        /// with whatever configuration log4net already had.
        /// </summary>
        private void CreateLogger(string OutputPath, string level, string filename, bool bDebugMode, string RollingFileSizeInMB, string rolingFileCount)
        {
            try
            {
                string LogSettings = String.Empty;
                if (bDebugMode)
                {
                    LogSettings = GenerateXMLStreamForDebugConsole(level);
                }
                else if (string.IsNullOrEmpty(OutputPath))
                {
                    LogSettings = GenerateXMLStreamForEventLog(level);
                }
                else
                {
                    // If the configured path names an existing file, its parent is used. For
                    // example, C:\Logs\x.log becomes C:\Logs. A folder that does not exist yet
                    // is kept, and the appender creates it.
                    if (File.Exists(OutputPath))
                        OutputPath = Path.GetDirectoryName(OutputPath);
                    // E.g. OutputPath C:\Logs and filename Server.log give C:\Logs\Server.log.
                    string PathAndFilename = Path.Combine(OutputPath, filename);

                    LogSettings = GenerateXMLStream(PathAndFilename, level, RollingFileSizeInMB, rolingFileCount);
                }

                // The generated XML is fed to XmlConfigurator from memory, so no configuration
                // file is read.
                MemoryStream ms = new MemoryStream(Encoding.UTF8.GetBytes(LogSettings));

                XmlConfigurator.Configure(ms);
                // Named after this type, the logger takes its level from the root element
                // configured just above.
                m_log4netLogger = LogManager.GetLogger(typeof(ServerLogging));
            }
            catch (Exception ex)
            {
                EventLog.WriteEntry(GetLoggingSource, ex.Message, EventLogEntryType.Error, 222);
                m_log4netLogger = LogManager.GetLogger(typeof(ServerLogging));
            }
        }
        private string ReadLogLevel(ref RegistryKeyReader reader)
        {
            string LogLevel = reader.RegistryKeyLogLevel();
            if (string.IsNullOrEmpty(LogLevel))
            {
                LogLevel = "WARN";
            }
            return LogLevel;
        }
        #region XML Stream Generation
        /// <summary>
        /// Values are concatenated without escaping, so a path containing a double quote, &lt; or
        /// &amp; yields invalid XML and ends in CreateLogger's catch. FileSizeInMB gets the MB
        /// suffix, so "10" becomes 10MB; MinimalLock opens the file only for each write, and
        /// staticLogFileName keeps the current file at the given name while rolled files get
        /// numbered.
        /// </summary>
        private string GenerateXMLStream(string outputPath, string logLevel, string FileSizeInMB, string maxRollbackups)
        {
            const string sTagBeginn = "<log4net><root><level value=\"";
            const string sTagTwo = "\" /><appender-ref ref=\"RollingFileAppender\" /></root><appender name=\"RollingFileAppender\" type=\"log4net.Appender.RollingFileAppender\" ><param name=\"File\" value=\"";
            const string sTagThree = "\" /><rollingStyle value=\"Size\" /><maxSizeRollBackups value=\"";
            const string sTagFour = "\" /><maximumFileSize value=\"";
            const string sTagFive = "MB\" /><staticLogFileName value=\"true\" /><param name=\"AppendToFile\" value=\"true\" /><param name=\"lockingModel\" type=\"log4net.Appender.FileAppender+MinimalLock\" />";
            const string sTagSix = "<layout type=\"log4net.Layout.PatternLayout\"><conversionPattern value=\"%date  %-5level - %message%newline\"/></layout></appender></log4net>";

            string LogSettings = sTagBeginn + logLevel + sTagTwo + outputPath + sTagThree + maxRollbackups + sTagFour + FileSizeInMB + sTagFive + sTagSix;
            return LogSettings;
        }
        /// <summary>
        /// Uses GetLoggingSource as applicationName, so appender entries share a source with the
        /// entries the constructor writes.
        /// </summary>
        private string GenerateXMLStreamForEventLog(string logLevel)
        {
            const string sTagBeginn = "<log4net><root><level value=\"";
            const string sTagTwo = "\" /><appender-ref ref=\"EventLogAppender\" /></root><appender name=\"EventLogAppender\" type=\"log4net.Appender.EventLogAppender\" ><applicationName value=\"";
            const string sTagThree = "\" />";
            const string sTagFour = "<layout type=\"log4net.Layout.PatternLayout\"><conversionPattern value=\"%date  %-5level - %message%newline\"/></layout></appender></log4net>";

            string LogSettings = sTagBeginn + logLevel + sTagTwo + GetLoggingSource + sTagThree + sTagFour;
            return LogSettings;            
        }
        /// <summary>
        /// Maps ERROR, WARN and DEBUG to colors; INFO and FATAL lines keep the console's default
        /// colors.
        /// </summary>
        private string GenerateXMLStreamForDebugConsole(string logLevel)
        {
            const string sTagBeginn = "<log4net><root><level value=\"";
            const string sTagAppenderRef1 = "\" /><appender-ref ref=\"ColoredConsoleAppender\" /></root>";
            const string sTagAppender = "<appender name=\"ColoredConsoleAppender\" type=\"log4net.Appender.ColoredConsoleAppender\" >";
            const string sTagLogLevelError = "<mapping><level value=\"ERROR\" /><foreColor value=\"White\" /><backColor value=\"Red, HighIntensity\" /></mapping>";
            const string sTagLogLevelWarn = "<mapping><level value=\"WARN\" /><foreColor value=\"Yellow\" /></mapping>";
            const string sTagLogLevelDebug = "<mapping><level value=\"DEBUG\" /><foreColor value=\"Green\" /></mapping>";
            const string sTagend = "<layout type=\"log4net.Layout.PatternLayout\"><conversionPattern value=\"%date  %-5level - %message%newline\"/></layout></appender></log4net>";

            string LogSettings = sTagBeginn + logLevel + sTagAppenderRef1 + sTagAppender + sTagLogLevelError
                                +sTagLogLevelWarn + sTagLogLevelDebug + sTagend;

            return LogSettings;
        }
        #endregion
        #endregion

        #region Logging

        /// <summary>
        /// Selects label, list and counter in StoreRecentMessage; separate from LogLevel below,
        /// which the static helpers use and which has no Fatal member.
        /// </summary>
        private enum InternalLogLevel
        {
            Debug,
            Error,
            Info,
            Fatal,
            Warn,
        }

        /// <summary>
        /// Log levels: Only used to validate. 
        /// resulting call e.g. for enum LogLevel.INFO is logger.info()
        /// </summary>
        private enum LogLevel
        {
            Info,
            Debug,
            Warn,
            Error
        }

        /// <summary>
        /// Log Debug message.
        /// </summary>
        public static void LogDebug(string message, ServerLogging logger)
        {
            Log(LogLevel.Debug, message, logger);
        }

        /// <summary>
        /// Log Warning message.
        /// </summary>
        public static void LogWarn(string message, ServerLogging logger)
        {
            Log(LogLevel.Warn, message, logger);
        }

        /// <summary>
        /// Log Error message.
        /// </summary>
        public static void LogError(string message, ServerLogging logger)
        {
            Log(LogLevel.Error, message, logger);
        }

        /// <summary>
        /// Log Info message.
        /// </summary>
        public static void LogInfo(string message, ServerLogging logger)
        {
            Log(LogLevel.Info, message, logger);
        }

        /// <summary>
        /// Log a message
        /// </summary>      
        private static void Log(LogLevel level, string message, ServerLogging logger)
        {
            // A null logger or message makes the call a no-op, so the helpers may be called before
            // a logger exists.
            if (logger != null && message != null)
            {
                // With thread info on, "Started" becomes e.g. "Started - Managed thread ID: 7 -
                // Sytem thread ID: 4312 - Thread name: 'Worker'"; the name part appears only for
                // named threads.
                if (logger.LogThreadIdInfo())
                {
                    int systemThreadId = AppDomain.GetCurrentThreadId(); // Unmanaged thread ID.
                    Thread currentThread = System.Threading.Thread.CurrentThread; // It's important to log the current thread name!
                    message = message + " - Managed thread ID: " + currentThread.ManagedThreadId +
                        " - Sytem thread ID: " + systemThreadId;
                    if (!String.IsNullOrEmpty(currentThread.Name))
                        message = message + " - Thread name: '" + currentThread.Name + "'";
                }

                // Each of the four public wrappers maps to one case; there is no Fatal path
                // through these helpers.
                switch (level)
                {
                    case LogLevel.Debug:
                        logger.Debug(message);
                        break;
                    case LogLevel.Warn:
                        logger.Warn(message);
                        break;
                    case LogLevel.Error:
                        logger.Error(message);
                        break;
                    case LogLevel.Info:
                        logger.Info(message);
                        break;
                    default:
                        break;
                }
            }
        } // Log


        #endregion

        #region Mutex logging
        /// <summary>
        /// Produces nothing unless mutex logging is switched on; the line is then logged at Debug,
        /// so it also needs the Debug level enabled to reach the output or the recent lists.
        /// </summary>
        public static void LogGetMutex(string mutexName, ServerLogging logger, string messageForLog)
        {
            if (logger != null && logger.LogMutexInfo())
            {
                string message = "- Wait for mutex '" + mutexName + "': " + messageForLog;

                LogDebug(message, logger);
            }
        }

        /// <summary>
        /// Same gating as LogGetMutex; only the message prefix differs.
        /// </summary>
        public static void LogReleaseMutex(string mutexName, ServerLogging logger, string messageForLog)
        {
            if (logger != null && logger.LogMutexInfo())
            {
                string message = "- Release mutex '" + mutexName + "': " + messageForLog;

                LogDebug(message, logger);
            }
        }
        #endregion

        #region ToLoggerstring
        /// <summary>
        /// Log an ex message as error and in case of debug as stack trace and in case 
        /// of existing inner exceptions step down recursivley printing the complete 
        /// hierarchical exeption views as string.
        /// </summary>        
        public static void LogExceptionAsErrorWithStackTraceAndInnerException(Exception ex, ServerLogging logger)
        {
            // With Debug enabled the error text carries type, message, inner exception and trimmed
            // stack trace; otherwise only ex.Message. It goes through Error, so it raises the
            // error counter and enters the error list.
            if (logger != null && ex != null)
            {
                String sMessage = String.Empty;

                if (logger.IsDebugEnabled())
                {
                    sMessage = String.Format("Exception Type: {0}.\nMessage: {1}.", ex.GetType().ToString(), ex.Message);
                    // The inner exception is formatted through its ToString, which already
                    // includes its type, message, stack trace and any deeper inner exceptions.
                    if (ex.InnerException != null)
                        sMessage = String.Format("{0}\nInner Exception: {1}.", sMessage, ex.InnerException);
                    // StackTrace is null on an exception object that was never thrown, so this
                    // expects a caught exception.
                    sMessage = String.Format("{0}\nStack Trace: {1}.", sMessage, ex.StackTrace.ToString().Trim());
                }
                else
                    sMessage = ex.Message;

                logger.Error(sMessage);
            } // if
        } // LogExceptionAsErrorWithStackTrace
        #endregion
    }
}
