namespace Galtarix.Mailroom.Logger
{
    using System;

    /// <summary>
    /// Process-wide facade over one batch Logger that also forwards every message to OnBatchLog
    /// subscribers.
    /// </summary>
    public static class BatchLogger
    {
        private static Logger _logger;

        /// <summary>
        /// Raised for every logged message, e.g. to show it in a UI
        /// </summary>
        public static event Action<LogLevels, string, string, string, MethodStartEnd, bool> OnBatchLog;

        /// <summary>
        /// Initializes the batch logger instance
        /// </summary>
        /// <param name="logPath"></param>
        /// <param name="logName"></param>
        /// <param name="moduleName"></param>
        public static void Init(string logPath, string logName, string moduleName)
        {
            // Replaces any earlier batch logger without detaching its appenders; call DeInit
            // before switching batches.
            _logger = new Logger(LoggerType.Batch);
            _logger.InitLogger(logPath, logName, moduleName);
        }

        /// <summary>
        /// Logs error type messages.
        /// </summary>
        /// <param name="className"></param>
        /// <param name="methodName"></param>
        /// <param name="errorMessage"></param>
        /// <param name="startStop"></param>
        /// <param name="bRaiseLogUI"></param>
        public static void LogError(string className, string methodName, string errorMessage,
            MethodStartEnd startStop = MethodStartEnd.None, bool bRaiseLogUI = false)
        {
            // The UI event is raised before the null check, so subscribers get messages even when
            // no batch log file is open.
            RaiseLogEvent(LogLevels.Error, className, methodName, errorMessage, startStop, bRaiseLogUI);

            var logger = _logger;
            if (logger == null)
            {
                return;
            }
            logger.LogError(className, methodName, errorMessage, startStop);
        }

        /// <summary>
        /// Logs warning type messages.
        /// </summary>
        /// <param name="className"></param>
        /// <param name="methodName"></param>
        /// <param name="errorMessage"></param>
        /// <param name="startStop"></param>
        /// <param name="bRaiseLogUI"></param>
        public static void LogWarning(string className, string methodName, string errorMessage,
            MethodStartEnd startStop = MethodStartEnd.None, bool bRaiseLogUI = false)
        {
            // Same order as LogError: event first, file write only when initialized.
            RaiseLogEvent(LogLevels.Warning, className, methodName, errorMessage, startStop, bRaiseLogUI);

            var logger = _logger;
            if (logger == null)
            {
                return;
            }
            logger.LogWarning(className, methodName, errorMessage, startStop);
        }

        /// <summary>
        /// Logs information type messages.
        /// </summary>
        /// <param name="className"></param>
        /// <param name="methodName"></param>
        /// <param name="errorMessage"></param>
        /// <param name="startStop"></param>
        /// <param name="bRaiseLogUI"></param>
        public static void LogInformation(string className, string methodName, string errorMessage, 
            MethodStartEnd startStop = MethodStartEnd.None, bool bRaiseLogUI = false)
        {
            // Same order as LogError: event first, file write only when initialized.
            RaiseLogEvent(LogLevels.Info, className, methodName, errorMessage, startStop, bRaiseLogUI);

            var logger = _logger;
            if (logger == null)
            {
                return;
            }
            logger.LogInformation(className, methodName, errorMessage, startStop);
        }

        /// <summary>
        /// Logs debug type messages.
        /// </summary>
        /// <param name="className"></param>
        /// <param name="methodName"></param>
        /// <param name="errorMessage"></param>
        /// <param name="startStop"></param>
        /// <param name="bRaiseLogUI"></param>
        public static void LogDebug(string className, string methodName, string errorMessage,
            MethodStartEnd startStop = MethodStartEnd.None, bool bRaiseLogUI = false)
        {
            // Same order as LogError: event first, file write only when initialized.
            RaiseLogEvent(LogLevels.Debug, className, methodName, errorMessage, startStop, bRaiseLogUI);

            var logger = _logger;
            if (logger == null)
            {
                return;
            }
            logger.LogDebug(className, methodName, errorMessage, startStop);
        }

        /// <summary>
        /// Logs messages of different log levels.
        /// </summary>
        /// <param name="eType"></param>
        /// <param name="strClass"></param>
        /// <param name="strMethodName"></param>
        /// <param name="strLogMessage"></param>
        /// <param name="startEnd"></param>
        /// <param name="bRaiseLogUI"></param>
        public static void Message(LogLevels eType, string strClass, string strMethodName, 
            string strLogMessage, MethodStartEnd startEnd, bool bRaiseLogUI=false)
        {
            // The event carries the caller's level unchanged, while the file write maps unknown
            // levels to debug.
            RaiseLogEvent(eType, strClass, strMethodName, strLogMessage, startEnd, bRaiseLogUI);

            var logger = _logger;
            if (logger == null)
            {
                return;
            }
            logger.Message(eType, strClass, strMethodName, strLogMessage, startEnd);
        }

        /// <summary>
        /// Deinitializes the logger instance.
        /// </summary>
        /// <param name="moduleName"></param>
        public static void DeInit(string moduleName)
        {
            if (_logger != null)
            {
                // The module name must match the one given to Init so the right log4net logger
                // loses its appenders.
                _logger.DeInitLogger(moduleName, LoggerType.Batch);
                _logger = null;
            }
        }

        /// <summary>
        /// Raises a log event for UI
        /// </summary>
        /// <param name="logLevels"></param>
        /// <param name="className"></param>
        /// <param name="methodName"></param>
        /// <param name="errorMessage"></param>
        /// <param name="startStop"></param>
        /// <param name="bRaiseLogUI"></param>
        private static void RaiseLogEvent(LogLevels logLevels, string className, string methodName, string errorMessage,
            MethodStartEnd startStop, bool bRaiseLogUI)
        {
            // bRaiseLogUI is only passed through; deciding whether to display the message is left
            // to the subscriber.
            if (OnBatchLog != null)
            {
                OnBatchLog(logLevels, className, methodName, errorMessage, startStop, bRaiseLogUI);
            }
        }
    }
}
