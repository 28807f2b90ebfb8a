/*
 * Fans out every logging, debugging, memory and dump call to each ILogger in a list, so callers
 * write to several log targets through one ILogger. Each method passes its arguments unchanged
 * through List.ForEach, in list order. IsDebugEnabled is the one method that combines the loggers'
 * answers instead of just forwarding. The constructor keeps the list by reference, so loggers
 * added to or removed from it later are seen by the next call. If one logger throws, ForEach stops
 * there and the exception reaches the caller, and loggers after it in the list miss that entry.
 */
using System;
using System.Collections.Generic;

namespace Galtarix.Reporting.ETLAgent.Logging
{
    internal class LoggerEx : ILogger
    {
        /// <summary>
        /// Shared with whoever built the list, not copied. A null list makes every later call throw
        /// NullReferenceException.
        /// </summary>
        private List<ILogger> _list;

        public LoggerEx(List<ILogger> loggerList)
        {
            _list = loggerList;
        }

        #region System Memory Debugging interface

        /// <summary>
        /// Like every forwarding method below, it keeps no state and adds nothing to the arguments,
        /// so formatting and filtering are left to each logger.
        /// </summary>
        public void LogMemory(Type type, string description)
        {
            _list.ForEach(logger => logger.LogMemory(type, description));
        }

        #endregion

        #region Debugging interface

        /// <summary>
        /// The string[], string and no-parameter overloads each forward to the matching overload of
        /// every logger, so the overload a caller picks decides which one the loggers see.
        /// </summary>
        public void DebugEntry(Type type, string method, string[] param)
        {
            _list.ForEach(logger => logger.DebugEntry(type, method, param));
        }

        public void DebugEntry(Type type, string method, string param)
        {
            _list.ForEach(logger => logger.DebugEntry(type, method, param));
        }

        public void DebugEntry(Type type, string method)
        {
            _list.ForEach(logger => logger.DebugEntry(type, method));
        }

        public void DebugExit(Type type, string method, string[] param)
        {
            _list.ForEach(logger => logger.DebugExit(type, method, param));
        }

        public void DebugExit(Type type, string method)
        {
            _list.ForEach(logger => logger.DebugExit(type, method));
        }

        #endregion

        #region Logging interface

        public void LogInfo(Type type, string text)
        {
            _list.ForEach(logger => logger.LogInfo(type, text));
        }

        public void LogInfo(Type type, string text, string[] param)
        {
            _list.ForEach(logger => logger.LogInfo(type, text, param));
        }

        public void LogInfo(Type type, string text, string param)
        {
            _list.ForEach(logger => logger.LogInfo(type, text, param));
        }

        public void LogDebug(Type type, string text)
        {
            _list.ForEach(logger => logger.LogDebug(type, text));
        }

        public void LogDebug(Type type, string text, string[] param)
        {
            _list.ForEach(logger => logger.LogDebug(type, text, param));
        }

        public void LogDebug(Type type, string text, string param)
        {
            _list.ForEach(logger => logger.LogDebug(type, text, param));
        }

        public void LogError(Type type, string text)
        {
            _list.ForEach(logger => logger.LogError(type, text));
        }

        public void LogError(Type type, string text, string[] param)
        {
            _list.ForEach(logger => logger.LogError(type, text, param));
        }

        public void LogError(Type type, string text, string param)
        {
            _list.ForEach(logger => logger.LogError(type, text, param));
        }

        public void LogError(Type type, string text, Exception ex)
        {
            _list.ForEach(logger => logger.LogError(type, text, ex));
        }

        public void LogError(Type type, string text, string[] param, Exception ex)
        {
            _list.ForEach(logger => logger.LogError(type, text, param, ex));
        }

        public void LogError(Type type, string text, string param, Exception ex)
        {
            _list.ForEach(logger => logger.LogError(type, text, param, ex));
        }
        public void LogWarning(Type type, string text)
        {
            _list.ForEach(logger => logger.LogWarning(type, text));
        }
        public void LogWarning(Type type, string text, string param)
        {
            _list.ForEach(logger => logger.LogWarning(type, text, param));
        }

        /* ERROR CODES */

        public void LogError(Type type, string text, Exception ex, int errorCode)
        {
            // The error-code overloads follow the same pattern: the code is passed through
            // untouched, and nothing here checks its value.
            _list.ForEach(logger => logger.LogError(type, text, ex, errorCode));
        }

        public void LogError(Type type, string text, String param, int errorCode)
        {
            _list.ForEach(logger => logger.LogError(type, text, param, errorCode));
        }

        public void LogError(Type type, string text, int errorCode)
        {
            _list.ForEach(logger => logger.LogError(type, text, errorCode));
        }

        public void LogError(Type type, string text, String param, Exception ex, int errorCode)
        {
            _list.ForEach(logger => logger.LogError(type, text, param, ex, errorCode));
        }

        public void LogWarning(Type type, string text, int errorCode)
        {
            _list.ForEach(logger => logger.LogWarning(type, text, errorCode));
        }

        public void LogWarning(Type type, string text, String param, int errorCode)
        {
            _list.ForEach(logger => logger.LogWarning(type, text, param, errorCode));
        }

        public void LogInfo(Type type, string text, String param, int errorCode)
        {
            _list.ForEach(logger => logger.LogInfo(type, text, param, errorCode));
        }

        public void LogInfo(Type type, string text, int errorCode)
        {
            _list.ForEach(logger => logger.LogInfo(type, text, errorCode));
        }
        
        #endregion

        /// <summary>
        /// Debug counts as enabled only when every logger in the list reports it. With an empty
        /// list the result stays true.
        /// </summary>
        public bool IsDebugEnabled()
        {
            bool result = true;
            _list.ForEach(
                logger => 
                    {
                        // &= does not short-circuit, so IsDebugEnabled is called on every logger
                        // even after one returns false. For loggers answering true, false, true,
                        // the result goes true, false, false.
                        result &= logger.IsDebugEnabled();
                    }
            );
            return result;
        }


        #region dumpXMLintoLog

        /// <summary>
        /// The same dictionary instance is handed to each logger in turn, so a logger that changes
        /// it affects what later loggers receive.
        /// </summary>
        public void DumpValues(Type type, IDictionary<string, string> list, string message)
        { 
            _list.ForEach(logger => logger.DumpValues(type, list, message));
        }

        public void DumpSerializable(Type callerType, object instance, Type instanceType, string message)
        { 
            _list.ForEach(logger => logger.DumpSerializable(callerType, instance, instanceType, message));
        }
        #endregion

    }
}
