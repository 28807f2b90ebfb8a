/*
 * Logging contract used across the agent, keyed by the caller's Type. It covers entry and exit
 * tracing, and info, debug, warning and error messages with optional parameters, exceptions and
 * numeric error codes. It also covers memory logging and dumps of dictionaries and serializable
 * objects. Callers pass format text such as "{0} records affected" to the single-param overloads,
 * so the text acts as a format string.
 */
using System;
using System.Collections.Generic;

namespace Galtarix.Reporting.ETLAgent.Logging
{
    public interface ILogger
    {
        void LogMemory(Type type, string description);

        void DebugEntry(Type type, string method, String[] param);
        void DebugEntry(Type type, string method, String param);
        void DebugEntry(Type type, string method);

        void DebugExit(Type type, string method, String[] param);
        void DebugExit(Type type, string method);

        void LogInfo(Type type, string text);
        void LogInfo(Type type, string text, string[] param);
        void LogInfo(Type type, string text, String param);

        void LogDebug(Type type, string text);
        void LogDebug(Type type, string text, string[] param);
        void LogDebug(Type type, string text, String param);

        void LogError(Type type, string text);
        void LogError(Type type, string text, string[] param);
        void LogError(Type type, string text, String param);
        void LogError(Type type, string text, Exception ex);
        void LogError(Type type, string text, string[] param, Exception ex);
        void LogError(Type type, string text, String param, Exception ex);

        void LogWarning(Type type, string text);
        void LogWarning(Type type, string text, String param);

        /// <summary>
        /// These errorCode overloads add a numeric code to the same message kinds as the overloads
        /// above.
        /// </summary>
        void LogInfo(Type type, string text, int errorCode);
        void LogInfo(Type type, string text, String param, int errorCode);

        void LogError(Type type, string text, String param, Exception ex, int errorCode);
        void LogError(Type type, string text, Exception ex, int errorCode);
        void LogError(Type type, string text, int errorCode);
        void LogError(Type type, string text, String param, int errorCode);

        void LogWarning(Type type, string text, String param, int errorCode);
        void LogWarning(Type type, string text, int errorCode);


        /// <summary>
        /// Callers can test this before building text that only debug output needs.
        /// </summary>
        bool IsDebugEnabled();

        void DumpValues(Type type, IDictionary<string, string> list, string message);
        /// <summary>
        /// MapDataTaskInvoker passes the failing source object together with its runtime type, so
        /// instanceType is the actual type, not the declared one.
        /// </summary>
        void DumpSerializable(Type callerType, object instance, Type instanceType, string message);
    }
}
