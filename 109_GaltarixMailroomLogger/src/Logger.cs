namespace Galtarix.Mailroom.Logger
{
    using System;
    using System.Text;
    using Galtarix.Mailroom.Logger.Helpers;
    using Galtarix.Mailroom.Logger.Interfaces;
    using log4net;

    public partial class Logger : ILogger
    {
        /// <summary>
        /// Instance of LoggerWrapper
        /// </summary>
        private readonly ILoggerWrapper _loggerWrapper;

        /// <summary>
        /// Instance of LoggerInstanceCreator
        /// </summary>
        private readonly ILoggerInstanceCreator _loggerInstanceCreator;

        /// <summary>
        /// Instance of LogsPurger
        /// </summary>
        private readonly ILogsPurger _logsPurger;

        /// <summary>
        /// Instance of Log Helper
        /// </summary>
        private static ILogHelper _logHelper;

        /// <summary>
        /// Product version string, should be set before logging
        /// </summary>
        private static string _productGaltarixVersion = "";

        /// <summary>
        /// Type of the logger
        /// </summary>
        private LoggerType _loggerType;

        /// <summary>
        /// Get Full path for log files
        /// </summary>
        /// <param name="logFilename">name of the log file</param>
        /// <param name="logPath">Path of the log files</param>
        /// <returns>Full path</returns>
        private static string GetLogsFullpath(string logFilename, string logPath)
        {
            // Null or empty path falls back to the configured or temp log folder.
            if (string.IsNullOrEmpty(logPath))
            {
                logPath = LogSettings.LogPath;
            }

            return System.IO.Path.Combine(logPath, logFilename);
        }

        /// <summary>
        /// Load all Log settings
        /// </summary>
        /// <param name="moduleName">Module to load settings for</param>
        private static void LoadLoggerSettings(string moduleName)
        {
            LogSettings.LoadLogSettings(moduleName);
        }

        /// <summary>
        /// Purge logs
        /// </summary>
        private void PurgeLogs()
        {
            // Zero still purges, treating every file older than now as expired; negative days
            // disable purging.
            if (LogSettings.PurgeDays >= 0)
            {
                _logsPurger.InitPurger();
            }
        }

        /// <summary>
        /// Gets or Sets logger type
        /// </summary>
        public LoggerType LoggerType
        {
            get { return _loggerType; }
            set { _loggerType = value; }
        }

        /// <summary>
        /// Product Version
        /// </summary>
        public static string ProductGaltarixVersion
        {
            get { return _productGaltarixVersion; }
            set { _productGaltarixVersion = value; }
        }

        /// <summary>
        /// Logger Constructor
        /// </summary>
        /// <param name="logHelper">Instance of Log helper</param>
        /// <param name="loggerType">Type of logger</param>
        /// <param name="loggerInstanceCreator">Instance of Logger Instance Creator</param>
        /// <param name="loggerWrapper">Instance of Logger Wrapper</param>
        /// <param name="logsPurger">Instance of logs purger</param>
        public Logger(ILogHelper logHelper, LoggerType loggerType, 
            ILoggerInstanceCreator loggerInstanceCreator, 
            ILoggerWrapper loggerWrapper, 
            ILogsPurger logsPurger)
        {
            _loggerType = loggerType;
            // The log helper is static, so the newest Logger instance's helper serves all static
            // LogMessage calls.
            _logHelper = logHelper;
            _loggerInstanceCreator = loggerInstanceCreator;
            _loggerWrapper = loggerWrapper;
            _logsPurger = logsPurger;
        }

        /// <summary>
        /// Logger constructor
        /// </summary>
        /// <param name="loggerType">Type of Logger</param>
        public Logger(LoggerType loggerType)
        {
            _loggerType = loggerType;
            _logHelper = new LogHelper(new EnvironmentHandler(), new Galtarix.Transformation.Shared.Registry.RegistryAccessor(), new ProcessHandler());
            _loggerInstanceCreator = new LoggerInstanceCreator();
            _loggerWrapper = new LoggerWrapper();
            _logsPurger = new LogsPurger();
        }

        /// <summary>
        /// Initializes the Logging
        /// </summary>
        /// <param name="logPath">Path to the Log files</param>
        /// <param name="logName">name of the Log files</param>
        /// <param name="moduleName">Name of the module</param>
        public void InitLogger(string logPath, string logName, string moduleName)
        {
            // Batch logs get a fixed ".txt" name; the rolling appender keeps it static.
            string logFilename = logName + ".txt";
            InitializeLogger(moduleName, logFilename, logPath);
        }

        /// <summary>
        /// Initializes the Logging
        /// </summary>
        /// <param name="oem">Name of OEM for IDP SDK</param>
        /// <param name="moduleName">Name of the module</param>
        public void InitLogger(string oem, string moduleName)
        {
            // The trailing underscore is followed by the date pattern, e.g. "Oem_Server_" becomes
            // "Oem_Server_2024_01_31.txt".
            string logFilename = string.Format("{0}_{1}_", oem, moduleName);
            InitializeLogger(moduleName, logFilename);
        }

        /// <summary>
        /// Initializes the Logging
        /// </summary>
        /// <param name="moduleName">Name of the module</param>
        public void InitLogger(string moduleName)
        {
            string logFilename = string.Format("{0}_", moduleName);
            InitializeLogger(moduleName, logFilename);
        }

        /// <summary>
        /// Initializes the Logging
        /// </summary>
        /// <param name="moduleName">Name of the module</param>
        /// <param name="logFilename">name of the Log files</param>
        /// <param name="logPath">Path to the Log files</param>
        public void InitializeLogger(string moduleName, string logFilename, string logPath = "")
        {
            // A second init on the same instance is ignored; settings and file stay as first
            // configured.
            if (_loggerWrapper.Log != null)
            {
                return;
            }
            // Settings must load before purging and path building, since both read LogSettings.
            LoadLoggerSettings(moduleName);
            if (_loggerType == LoggerType.Application)
            {
                // Only application loggers start the background purge, so each batch init does not
                // spawn another purge thread.
                PurgeLogs();
            }

            string fullpath = GetLogsFullpath(logFilename, logPath);
            _loggerWrapper.Log = SetupLogger(fullpath, moduleName, _loggerType);
            // The appender is also on the root logger, so without this each row was written twice
            // and reached every other logger's file.
            _loggerWrapper.Additivity = false;
        }

        /// <summary>
        /// Setup the Logger
        /// </summary>
        /// <param name="fullpath">File name of the Log file with Path</param>
        /// <param name="moduleName">Name of the Module</param>
        /// <param name="loggerType">Type of Logger</param>
        /// <returns>instance of LOG</returns>
        public ILog SetupLogger(string fullpath, string moduleName, LoggerType loggerType)
        {
            string logHeader = GetHeaderTextToAppend(loggerType);
            return _loggerInstanceCreator.GetLoggerInstance(fullpath, moduleName, loggerType, logHeader);
        }

        /// <summary>
        /// Get Header Text for Log file
        /// It includes the product version along with OS details.
        /// </summary>
        /// <param name="loggerType">Type of Logger</param>
        /// <returns>Header Text</returns>
        public string GetHeaderTextToAppend(LoggerType loggerType)
        {
            var sb = new StringBuilder();
            sb.AppendLine(_logHelper.GetOsInformation());
            // Lines start with ';' so the header is set apart from tab-separated data rows.
            sb.AppendLine($";Product Version: {ProductGaltarixVersion}{Environment.NewLine};");
            // Column titles match the row layout: date, level, process id, memory, message, then
            // (class.method).
            sb.AppendLine(string.Format("{0}\t{1}\t{2}\t{3}\t{4}\t({5}.{6})",
                ";Time".PadRight(23),
                "Level".PadRight(4),
                "ProcId".PadLeft(8),
                "Memory(KB)".PadLeft(2),
                "Message",
                "Class",
                "Method")
            );
            return sb.ToString();
        }

        /// <summary>
        /// DeInitializes the Logging
        /// </summary>
        /// <param name="moduleName">Name of the module</param>
        /// <param name="loggerType">Type of Logger</param>
        public void DeInitLogger(string moduleName, LoggerType loggerType)
        {
            // Appenders are removed even if this instance never initialized, using the name
            // derived from module and type.
            _loggerInstanceCreator.RemoveLoggerInstance(moduleName, loggerType);
            if (_loggerWrapper != null && _loggerWrapper.Log != null)
            {
                _loggerWrapper.Log = null;
            }
        }

        /// <summary>
        /// Common log Method to log b/w start and end of the function
        /// </summary>
        /// <param name="logMethod">Method of LOG</param>
        /// <param name="className">Class to log for</param>
        /// <param name="methodName">Method to log for</param>
        /// <param name="message">Message to log</param>
        /// <param name="startStop">Start or stop of the method</param>
        public static void LogMessage(Action<object> logMethod, string className, string methodName, string message,
            MethodStartEnd startStop)
        {
            // add padding to the message because we want the message after 'START ' and 'END   '
            string qualifiedName = string.IsNullOrEmpty(className)
                ? $"({methodName})"
                : $"({className}.{methodName})";
            string strStartEnd;
            switch (startStop)
            {
                case MethodStartEnd.Start:
                    strStartEnd = LogConstant.START;
                    break;
                case MethodStartEnd.None:
                    strStartEnd = string.Empty;
                    break;
                case MethodStartEnd.End:
                default:
                    strStartEnd = LogConstant.END;
                    break;
            }

            // Example row body: "    4120\t    153600\tSTART Loading batch\t(Reader.Load)"; the
            // ids are padded to 8 and 10 columns.
            logMethod(string.Format("{0}\t{1}\t{2}{3}\t{4}",
                _logHelper.GetCurrentProcessId().ToString().PadLeft(8),
                _logHelper.GetMemoryConsumedByCurrentProcessInKb(_logHelper.GetCurrentProcessId()).ToString().PadLeft(10),
                strStartEnd,
                message,
                qualifiedName));
        }

        /// <summary>
        /// Log any message, from any module.
        /// </summary>
        /// <param name="eType">Log Level (Severity)</param>
        /// <param name="strClass">Class name</param>
        /// <param name="strMethodName">Method name</param>
        /// <param name="strLogMessage">Log message</param>
        /// <param name="startEnd">Tell if its is on method start or end</param>
        public void Message(LogLevels eType, string strClass, string strMethodName, string strLogMessage,
            MethodStartEnd startEnd)
        {
            LogLevels logLevels = eType;
            switch (logLevels)
            {
                case LogLevels.Error:
                    LogError(strClass, strMethodName, strLogMessage, startEnd);
                    break;
                case LogLevels.Warning:
                    LogWarning(strClass, strMethodName, strLogMessage, startEnd);
                    break;
                case LogLevels.Info:
                    LogInformation(strClass, strMethodName, strLogMessage, startEnd);
                    break;
                // Any unrecognized level, including Debug, goes to LogDebug.
                default:
                    LogDebug(strClass, strMethodName, strLogMessage, startEnd);
                    break;
            }
        }
    }
}
