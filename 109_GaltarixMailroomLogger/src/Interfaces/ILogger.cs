/*
 * Contract that Logger implements: an InitLogger overload chooses the file name and calls
 * InitializeLogger, which builds a log4net ILog through SetupLogger with the text from
 * GetHeaderTextToAppend. The Log methods then write at their own level, and Message routes a
 * LogLevels value to one of them.
 */
namespace Galtarix.Mailroom.Logger.Interfaces
{
    using log4net;

    public interface ILogger
    {
        LoggerType LoggerType { get; set; }

        string GetHeaderTextToAppend(LoggerType loggerType);

        /// <summary>
        /// An empty logPath means the configured LogSettings.LogPath.
        /// </summary>
        void InitializeLogger(string moduleName, string logFilename, string logPath = "");

        void InitLogger(string logPath, string logName, string moduleName);

        void InitLogger(string moduleName);

        void InitLogger(string oem, string moduleName);

        ILog SetupLogger(string fullpath, string moduleName, LoggerType loggerType);

        void LogDebug(string className, string methodName, string debugMessage,
            MethodStartEnd startStop = MethodStartEnd.None);

        void LogError(string className, string methodName, string errorMessage,
            MethodStartEnd startStop = MethodStartEnd.None);

        void LogInformation(string className, string methodName, string message,
            MethodStartEnd startStop = MethodStartEnd.None);

        void LogWarning(string className, string methodName, string warningMessage,
            MethodStartEnd startStop = MethodStartEnd.None);

        void Message(LogLevels eType, string strClass, string strMethodName, string strLogMessage,
            MethodStartEnd startEnd);
    }
}
