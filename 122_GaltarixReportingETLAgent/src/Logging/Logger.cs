/*
 * Wraps log4net so callers log through ILogger by passing their own Type, which picks the log4net
 * logger on every call. Each level (debug, info, warning, error) has overloads that pass text
 * through, fill it with string.Format from one or several string arguments, attach an exception,
 * or append an EventID suffix. LogMemory and the two dump methods produce output only when debug
 * is enabled, so their extra work is skipped otherwise. The class keeps no state of its own;
 * loggers and their levels live in log4net's repository.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Text;
using log4net;

namespace Galtarix.Reporting.ETLAgent.Logging
{
    public class Logger : ILogger
    {
        /// <summary>
        /// The logger is looked up on each call rather than kept in a field; log4net names it after
        /// the type's full name, so per-namespace or per-class configuration applies to each
        /// caller's type.
        /// </summary>
        private ILog GetLogger(Type type)
        {
            return LogManager.GetLogger(type);
        }

        /// <summary>
        /// Writes up to four debug lines in whole megabytes: the managed heap size, then the
        /// private working set, the working set and the peak working set of the current process,
        /// read from the Windows Process performance counters.
        /// </summary>
        public void LogMemory(Type type, string description)
        {
            try
            {
                ILog logger = GetLogger(type);
                // Returning before any counter is opened keeps the cost of reading performance
                // counters out of normal runs where debug output is off.
                if (!logger.IsDebugEnabled) return;

                var s = string.Format("Managed .NET Memory Usage {0}: {1} MB", description,
                                    ((GC.GetTotalMemory(false))/1024/1024).ToString());
                logger.Debug(s);

                var processName = Process.GetCurrentProcess().ProcessName;

                const string wsetPrivCounterName = "Working Set - Private";
                // Each counter is checked for existence first, so a missing counter only drops its
                // own line and the others are still written.
                if (PerformanceCounterCategory.CounterExists(wsetPrivCounterName, "Process"))
                {
                    using (var wsetPrivCounter = new PerformanceCounter("Process", 
                                                                  wsetPrivCounterName, 
                                                                  processName))
                    {
                    var privateBytes = wsetPrivCounter.RawValue / 1024 / 1024;
                    s = string.Format("Working Set - Private Bytes {0}: {1} MB", description, privateBytes.ToString());
                    logger.Debug(s);
                    }
                }

                const string wsetCounterName = "Working Set";
                if (PerformanceCounterCategory.CounterExists(wsetCounterName, "Process"))
                {
                    using (var wsetCounter = new PerformanceCounter("Process",
                                                                  wsetCounterName,
                                                                  processName))
                    {
                    var workingSet = wsetCounter.RawValue/1024/1024;
                    s = string.Format("Working Set {0}: {1} MB", description, workingSet.ToString());
                    logger.Debug(s);
                    }
                }

                const string wsetPeakCounterName = "Working Set Peak";
                if (PerformanceCounterCategory.CounterExists(wsetPeakCounterName, "Process"))
                {
                    using (var wsetPeakCounter = new PerformanceCounter("Process",
                                                                  wsetPeakCounterName,
                                                                  processName))
                    {
                    var workingSetPeak = wsetPeakCounter.RawValue/1024/1024;
                    s = string.Format("Working Set Peak: {0} MB", workingSetPeak.ToString());
                    logger.Debug(s);
                    }
                }
            }
            catch (Exception ex)
            {
                // A failure anywhere in the measurement is logged as a warning with the exception
                // message and is not passed on to the caller.
                GetLogger(type).Warn(string.Format("Could not read memory performance counters. {0}",ex.Message));                
            }
        }

        public void DebugEntry(Type type, string method, string[] param)
        {
            // Entry lines start with "->" and exit lines with "<-"; for method "Load" with param
            // {"a","b"} this logs "->Load() Parameters:a;b".
            GetLogger(type).Debug("->" + method + "() Parameters:" + FormatParamString(param));
        }

        public void DebugEntry(Type type, string method, string param)
        {
            GetLogger(type).Debug("->" + method + "() Parameters:" + param);
        }

        public void DebugEntry(Type type, string method)
        {
            GetLogger(type).Debug("->" + method + "()");
        }

        public void DebugExit(Type type, string method, string[] param)
        {
            GetLogger(type).Debug("<-" + method + "() Parameters:" + FormatParamString(param));
        }

        public void DebugExit(Type type, string method)
        {
            GetLogger(type).Debug("<-" + method + "()");
        }

        public void LogInfo(Type type, string text)
        {
            GetLogger(type).Info(text);
        }

        public void LogInfo(Type type, string text, string[] param)
        {
            // The string array is used as string.Format's argument array, so its elements fill
            // {0}, {1} and so on: "Loaded {0} of {1}" with {"3","5"} gives "Loaded 3 of 5". Too
            // few elements for the placeholders throws FormatException.
            GetLogger(type).Info(string.Format(text, param));
        }

        public void LogInfo(Type type, string text, string param)
        {
            GetLogger(type).Info(string.Format(text, param));
        }

        public void LogDebug(Type type, string text)
        {
            GetLogger(type).Debug(text);
        }

        public void LogDebug(Type type, string text, string[] param)
        {
            GetLogger(type).Debug(string.Format(text, param));
        }

        public void LogDebug(Type type, string text, string param)
        {
            GetLogger(type).Debug(string.Format(text, param));
        }

        public void LogError(Type type, string text)
        {
            GetLogger(type).Error(text);
        }

        public void LogError(Type type, string text, string[] param)
        {
            GetLogger(type).Error(string.Format(text, param));
        }

        public void LogError(Type type, string text, string param)
        {
            GetLogger(type).Error(string.Format(text, param));
        }

        public void LogError(Type type, string text, Exception ex)
        {
            GetLogger(type).Error(text, ex);
        }

        public void LogError(Type type, string text, string[] param, Exception ex)
        {
            GetLogger(type).Error(string.Format(text, param), ex);
        }

        public void LogError(Type type, string text, string param, Exception ex)
        {
            GetLogger(type).Error(string.Format(text, param), ex);
        }

        public void LogError(Type type, string text, string param, Exception ex, int errorCode)
        {
            // This overload appends " - EventID:" while the other error-code overloads use "
            // EventID:"; a code of 12 gives "... - EventID:12".
            GetLogger(type).Error(string.Format(text, param) + " - EventID:" + errorCode.ToString(), ex);
        }
        
        public void LogWarning(Type type, string text)
        {
            GetLogger(type).Warn(text);
        }

        public void LogWarning(Type type, string text, string param)
        {
            GetLogger(type).Warn(string.Format(text, param));
        }

        public void LogError(Type type, string text, Exception ex, int errorCode)
        {
            GetLogger(type).Error(text + " EventID:" + errorCode.ToString(), ex);
        }

        public void LogError(Type type, string text, string param, int errorCode)
        {
            GetLogger(type).Error(string.Format(text, param) + " EventID:" + errorCode.ToString());
        }

        public void LogError(Type type, string text, int errorCode)
        {
            GetLogger(type).Error(text + " EventID:" + errorCode.ToString());
        }

        public void LogWarning(Type type, string text, int errorCode)
        {
            GetLogger(type).Warn(text + " EventID:" + errorCode.ToString());
        }

        public void LogWarning(Type type, string text, string param, int errorCode)
        {
            GetLogger(type).Warn(string.Format(text, param) + " EventID:" + errorCode.ToString());
        }

        public void LogInfo(Type type, string text, string param, int errorCode)
        {
            GetLogger(type).Info(string.Format(text, param) + " EventID:" + errorCode.ToString());
        }

        public void LogInfo(Type type, string text, int errorCode)
        {
            GetLogger(type).Info(text + " EventID:" + errorCode.ToString());
        }

        /// <summary>
        /// Checks the logger of the Logger class itself, not a caller's type, so the dump methods
        /// follow the debug level configured for this class.
        /// </summary>
        public bool IsDebugEnabled()
        {
            return GetLogger(GetType()).IsDebugEnabled;
        }

        public void DumpValues(Type type, IDictionary<string, string> list, string message)
        {
            if (IsDebugEnabled())
            {
                // Each pair becomes its own "key = value" line after a leading newline; {a:1, b:2}
                // gives a newline, "a = 1", "b = 2", logged as a second entry after the message.
                var s = new StringBuilder("\n");

                foreach (KeyValuePair<string, string> kvp in list)
                {
                    s.Append(string.Format("{0} = {1}\n", kvp.Key, kvp.Value));
                }

                LogDebug(type, message);
                LogDebug(type, s.ToString());

            }
        }

        public void DumpSerializable(Type callerType, object instance, Type instanceType, string message)
        {
            if (IsDebugEnabled())
            {
                // The message is logged before serialization, then the text produced by
                // serializing instance as instanceType follows as a separate debug entry.
                LogDebug(callerType, message);

                var s = new Serializer();
                var buffer = s.Serialize(instance, instanceType);

                LogDebug(callerType, buffer);
            }
        }

        /// <summary>
        /// Joins with ";" and returns an empty string for a null or empty array, so callers may
        /// pass either.
        /// </summary>
        private static string FormatParamString(string[] param)
        {
            if (param != null && param.Length > 0) return string.Join(";", param);
            return string.Empty;
        }
    }
}
