/*
 * Each of the four public level methods pairs a LogLevels value with the matching log4net ILog
 * method and passes both to Log. Log drops the call when no ILog exists or the level is above the
 * configured one. Otherwise it binds the method to the wrapper's ILog and hands it to LogMessage
 * with the class, method, message and start/end marker.
 */
namespace Galtarix.Mailroom.Logger
{
    using System;
    using log4net;

    public partial class Logger
    {
        public void LogError(string className, string methodName, string errorMessage,
            MethodStartEnd startStop = MethodStartEnd.None)
        {
            // log => log.Error selects ILog.Error as an Action<object> without calling it. Log
            // applies it only after its checks pass.
            Log(LogLevels.Error, log => log.Error, className, methodName, errorMessage, startStop);
        }

        public void LogWarning(string className, string methodName, string warningMessage,
            MethodStartEnd startStop = MethodStartEnd.None)
        {
            Log(LogLevels.Warning, log => log.Warn, className, methodName, warningMessage, startStop);
        }

        public void LogInformation(string className, string methodName, string message,
            MethodStartEnd startStop = MethodStartEnd.None)
        {
            Log(LogLevels.Info, log => log.Info, className, methodName, message, startStop);
        }

        public void LogDebug(string className, string methodName, string debugMessage,
            MethodStartEnd startStop = MethodStartEnd.None)
        {
            Log(LogLevels.Debug, log => log.Debug, className, methodName, debugMessage, startStop);
        }

        /// <summary>
        /// Writes the row when the logger is initialized and the level is within the module's
        /// configured level (Error is always within it, Debug only at level Debug).
        /// </summary>
        private void Log(LogLevels level, Func<ILog, Action<object>> logMethod, string className, string methodName,
            string message, MethodStartEnd startStop)
        {
            // A missing ILog drops the message silently instead of throwing. For example, with
            // LogSettings.LogLevel at Warning, an Info call returns here.
            if (_loggerWrapper.Log == null || level > LogSettings.LogLevel)
            {
                return;
            }
            // The selector is applied to the wrapper's current ILog just before writing, so the
            // row goes to whichever instance is set at that moment.
            LogMessage(logMethod(_loggerWrapper.Log), className, methodName, message, startStop);
        }
    }
}
