/*
 * Keeps one process-wide Application-type Logger and forwards each log call to it. An InitLogger
 * overload creates and initializes the instance, the Log methods and Message pass calls through,
 * and DeInitLogger detaches its appenders and clears the field. Calls made before initialization
 * or after de-initialization are dropped without error.
 */
namespace Galtarix.Mailroom.Logger
{
    public static class ApplicationLogger
    {
        private static Logger _logger;

        public static void InitLogger(string moduleName)
        {
            _logger = new Logger(LoggerType.Application);
            _logger.InitLogger(moduleName);
        }

        public static void InitLogger(string oem, string moduleName, string productGaltarixVersion)
        {
            _logger = new Logger(LoggerType.Application);
            // Set before initialization because the header, built while the Logger initializes,
            // includes this version; the property is static, so it applies to every Logger.
            Logger.ProductGaltarixVersion = productGaltarixVersion;
            _logger.InitLogger(oem, moduleName);
        }

        /// <summary>
        /// The application logger, null before InitLogger and after DeInitLogger.
        /// </summary>
        public static Interfaces.ILogger GetLogger()
        {
            return _logger;
        }

        public static void LogError(string className, string methodName, string errorMessage,
            MethodStartEnd startStop = MethodStartEnd.None)
        {
            // Read once into a local so the null check and the call use the same instance even if
            // DeInitLogger clears the field in between.
            var logger = _logger;
            if (logger == null)
            {
                return;
            }
            logger.LogError(className, methodName, errorMessage, startStop);
        }

        public static void LogWarning(string className, string methodName, string errorMessage,
            MethodStartEnd startStop = MethodStartEnd.None)
        {
            var logger = _logger;
            if (logger == null)
            {
                return;
            }
            logger.LogWarning(className, methodName, errorMessage, startStop);
        }

        public static void LogInformation(string className, string methodName, string errorMessage, 
            MethodStartEnd startStop = MethodStartEnd.None)
        {
            var logger = _logger;
            if (logger == null)
            {
                return;
            }
            logger.LogInformation(className, methodName, errorMessage, startStop);
        }

        public static void LogDebug(string className, string methodName, string errorMessage,
            MethodStartEnd startStop = MethodStartEnd.None)
        {
            var logger = _logger;
            if (logger == null)
            {
                return;
            }
            logger.LogDebug(className, methodName, errorMessage, startStop);
        }

        public static void Message(LogLevels eType, string strClass, string strMethodName, 
            string strLogMessage, MethodStartEnd startEnd)
        {
            var logger = _logger;
            if (logger == null)
            {
                return;
            }
            logger.Message(eType, strClass, strMethodName, strLogMessage, startEnd);
        }

        public static void DeInitLogger(string moduleName)
        {
            if (_logger != null)
            {
                // The module name must match the one given to InitLogger, because the log4net
                // logger is found by logger type plus module name, e.g. "ApplicationServer".
                _logger.DeInitLogger(moduleName, LoggerType.Application);
                _logger = null;
            }
        }
    }
}
