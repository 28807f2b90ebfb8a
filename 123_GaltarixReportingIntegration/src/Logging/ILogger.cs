using System;
using System.Collections.Generic;

namespace Galtarix.Reporting.Integration.Logging
{
    /// <summary>
    /// This is the shared interface for the logging object.
    /// </summary>
    public interface ILogger
    {
        /// <summary>
        /// Gets or sets the trace level.
        /// </summary>
        /// <value>The trace level.</value>
        Level TraceLevel { get; set; }

        /// <summary>
        /// Logs a method call in debug mode writing a debug message with the type name, the
        /// method name and the value of each passed parameter
        /// concatenated as a prefix to the passed in message. If the logger is not enabled for
        /// the debug level, the logging call is simply omitted.
        /// </summary>
        /// <param name="type">The class for which to log calls.</param>
        /// <param name="method">Name of the method.</param>
        /// <param name="param">List of formatted parameters.</param>
        void DebugEntry(Type type, string method, string[] param);
        /// <summary>
        /// Same as the overload above, with a single parameter that is already formatted.
        /// </summary>
        void DebugEntry(Type type, string method, string param);
        /// <summary>
        /// Logs entry with no parameters.
        /// </summary>
        void DebugEntry(Type type, string method);
        /// <summary>
        /// Pairs with DebugEntry to mark the end of a method.
        /// </summary>
        void DebugExit(Type type, string method, string[] param);
        void DebugExit(Type type, string method);
        
        /// <summary>
        /// Overloads that take loggerName write to a named logger instead of the logger for a type.
        /// </summary>
        void LogInfo(Type type, string text);
        void LogInfo(string loggerName, string text);
        void LogInfo(Type type, string text, string[] param);
        void LogInfo(string loggerName, string text, string[] param);
        void LogInfo(Type type, string text, string param);
        void LogInfo(string loggerName, string text, string param);
        /// <summary>
        /// errorCode is logged together with the text.
        /// </summary>
        void LogInfo(Type type, string text, string param, int errorCode);
        void LogInfo(string loggerName, string text, string param, int errorCode);
        void LogInfo(Type type, string text, int errorCode);
        void LogInfo(string loggerName, string text, int errorCode);

        /// <summary>
        /// Follows the level rules described for DebugEntry.
        /// </summary>
        void LogDebug(Type type, string text);
        void LogDebug(Type type, string text, string[] param);
        void LogDebug(Type type, string text, string param);
        
        void LogError(Type type, string text);
        void LogError(Type type, string text, string[] param);
        void LogError(Type type, string text, string param);
        /// <summary>
        /// The exception is logged along with the text.
        /// </summary>
        void LogError(Type type, string text, Exception ex);
        void LogError(Type type, string text, string[] param, Exception ex);
        void LogError(Type type, string text, string param, Exception ex);
        void LogError(Type type, string text, string param, Exception ex, int errorCode);
        void LogError(Type type, string text, Exception ex, int errorCode);
        void LogError(Type type, string text, string param, int errorCode);
        void LogError(Type type, string text, int errorCode);
        
        /// <summary>
        /// Warning overloads follow the same pattern as LogError.
        /// </summary>
        void LogWarning(Type type, string text);
        void LogWarning(Type type, string text, string param);
        void LogWarning(Type type, string text, int errorCode);
        void LogWarning(Type type, string text, string param, int errorCode);

        /// <summary>
        /// Writes each key and value in the list under the message.
        /// </summary>
        void DumpValues(Type type, IDictionary<string, string> list, string message);
    }
}
