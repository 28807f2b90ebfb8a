/*
 * Sends information, warnings and errors to the Windows event log through one private Write, and
 * makes all debug, memory and dump calls do nothing. Each overload formats its text, appends an
 * exception if one is given, and passes the result to Write. Overloads without a code use event id
 * 0. Write creates the event source on first use and turns any event-log failure into a debug line
 * in the file logger. The Type argument is ignored throughout.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;

namespace Galtarix.Reporting.ETLAgent.Logging
{
    /// <summary>
    /// Writes information, warnings and errors to the Application event log under the service's
    /// name (set by ETLAgent.OnStart), with the given code as event id. Debug output, memory figures
    /// and dumps stay in the file log.
    /// </summary>
    internal class EventLogLogger : ILogger
    {
        /// <summary>
        /// Used both to create the source and to write under it, so changing it after the first
        /// entry registers a second source rather than renaming the first.
        /// </summary>
        public static string SourceName = "Galtarix Reporting ETL Agent";

        private static void Write(string text, EventLogEntryType type, int eventId)
        {
            // Creating a source needs administrative rights, and WriteEntry throws for an event id
            // outside 0 to 65535. Each of these failures ends in the catch below.
            try
            {
                if (!EventLog.SourceExists(SourceName))
                {
                    EventLog.CreateEventSource(SourceName, "Application");
                }
                // The caller's code becomes the event id, e.g. LogError(type, text,
                // LogCategories.Db) writes id 5.
                EventLog.WriteEntry(SourceName, text, type, eventId);
            }
            catch (Exception ex)
            {
                // Without rights on the event log the entry goes to the file log only.
                LogRegistry.GetLoggerInstance().LogDebug(typeof(EventLogLogger), "Could not write to the event log: " + ex.Message);
            }
        }

        private static string WithException(string text, Exception ex)
        {
            // A null exception leaves the text unchanged. Otherwise the exception's ToString
            // output, with its type, message and stack trace, follows on a new line.
            return ex == null ? text : text + Environment.NewLine + ex.ToString();
        }

        /// <summary>
        /// These members are empty, so this logger adds nothing to debug, memory or dump output.
        /// </summary>
        public void LogMemory(Type type, string description) { }
        public void DebugEntry(Type type, string method, string[] param) { }
        public void DebugEntry(Type type, string method, string param) { }
        public void DebugEntry(Type type, string method) { }
        public void DebugExit(Type type, string method, string[] param) { }
        public void DebugExit(Type type, string method) { }
        public void LogDebug(Type type, string text) { }
        public void LogDebug(Type type, string text, string[] param) { }
        public void LogDebug(Type type, string text, string param) { }

        public void LogInfo(Type type, string text) { LogInfo(type, text, 0); }
        /// <summary>
        /// The array fills the placeholders in order, e.g. "{0} of {1}" with {"3", "5"} gives "3 of
        /// 5". Too few elements make string.Format throw before Write is reached.
        /// </summary>
        public void LogInfo(Type type, string text, string[] param) { LogInfo(type, string.Format(text, param), 0); }
        public void LogInfo(Type type, string text, string param) { LogInfo(type, text, param, 0); }
        public void LogInfo(Type type, string text, int errorCode) { Write(text, EventLogEntryType.Information, errorCode); }
        public void LogInfo(Type type, string text, string param, int errorCode) { LogInfo(type, string.Format(text, param), errorCode); }

        public void LogWarning(Type type, string text) { LogWarning(type, text, 0); }
        public void LogWarning(Type type, string text, string param) { LogWarning(type, text, param, 0); }
        public void LogWarning(Type type, string text, int errorCode) { Write(text, EventLogEntryType.Warning, errorCode); }
        public void LogWarning(Type type, string text, string param, int errorCode) { LogWarning(type, string.Format(text, param), errorCode); }

        public void LogError(Type type, string text) { LogError(type, text, 0); }
        public void LogError(Type type, string text, string[] param) { LogError(type, string.Format(text, param), 0); }
        public void LogError(Type type, string text, string param) { LogError(type, text, param, 0); }
        public void LogError(Type type, string text, Exception ex) { LogError(type, text, ex, 0); }
        public void LogError(Type type, string text, string[] param, Exception ex) { LogError(type, string.Format(text, param), ex, 0); }
        public void LogError(Type type, string text, string param, Exception ex) { LogError(type, text, param, ex, 0); }
        public void LogError(Type type, string text, string param, Exception ex, int errorCode) { LogError(type, string.Format(text, param), ex, errorCode); }
        public void LogError(Type type, string text, Exception ex, int errorCode) { Write(WithException(text, ex), EventLogEntryType.Error, errorCode); }
        public void LogError(Type type, string text, int errorCode) { Write(text, EventLogEntryType.Error, errorCode); }
        public void LogError(Type type, string text, string param, int errorCode) { LogError(type, string.Format(text, param), errorCode); }

        /// <summary>
        /// Returning false tells callers that no debug output is written here.
        /// </summary>
        public bool IsDebugEnabled() { return false; }
        public void DumpValues(Type type, IDictionary<string, string> list, string message) { }
        public void DumpSerializable(Type callerType, object instance, Type instanceType, string message) { }
    }
}
