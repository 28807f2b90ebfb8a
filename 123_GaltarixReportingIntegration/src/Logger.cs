/*
 * Wraps log4net behind a lazily created singleton that writes to a size-rolled file. While
 * Reporting.TraceLevel is not "NONE", reading Instance configures log4net from an XML string built
 * from Reporting.TraceFile and that level; a repository that is already configured is left as it
 * is. Each logging method returns at once if logging was disabled when the singleton was created.
 * Otherwise it fetches a log4net logger named for the caller's type and writes at the matching
 * level, formatting text with string.Format and sometimes appending an EventID suffix.
 */
using System;
using System.Text;
using System.Collections.Generic;
using log4net;
using log4net.Config;
using System.Xml;

namespace Galtarix.Reporting.Integration
{
    internal class Logger
    {
        /// <summary>
        /// Fixed when the singleton is created; a later change of Reporting.TraceLevel does not
        /// switch logging on or off for this instance.
        /// </summary>
        private bool _enabled = true;
        private Logger()
        {
            _enabled = Reporting.TraceLevel != "NONE";
        }

        private static Logger _instance = null;
        private static string _myLock = "lockInstance";
        /// <summary>
        /// Configuration is attempted before the lock on every read while the level is not "NONE".
        /// _Configure takes the same lock and does nothing once the repository is configured, so
        /// repeated reads cost little beyond the lock.
        /// </summary>
        internal static Logger Instance
        {
            get
            {
                if (Reporting.TraceLevel != "NONE")
                {
                    _Configure();
                }
                lock (_myLock)
                {
                    if (_instance == null)
                        _instance = new Logger();
                }
                return _instance;
            }
        }

        private ILog GetLogger(Type type)
        {
            return LogManager.GetLogger(type);
        }

        internal static void Configure()
        {
        }

        /// <summary>
        /// Builds a rolling file appender that appends to the file, rolls at 5120KB and keeps up to
        /// 10 backups, with the root level set to Reporting.TraceLevel. Any failure while parsing
        /// or configuring is written to the console and swallowed; if the repository stays
        /// unconfigured, the next Instance read tries again.
        /// </summary>
        private static void _Configure()
        {
            try
            {
                lock (_myLock)
                {
                    if (!LogManager.GetRepository().Configured)
                    {
                        string config = "<log4net>" + 
                        "<appender name=\"RollingFileAppender\" type=\"log4net.Appender.RollingFileAppender\"> " +
                        "<param name=\"File\" value=\"" + Reporting.TraceFile + "\" /> " +
                        "<param name=\"AppendToFile\" value=\"true\" /> " +
                        "<rollingStyle value=\"Size\"/> " +
                        "<maxSizeRollBackups value=\"10\"/> " +
                        "<maximumFileSize value=\"5120KB\"/> " +
                        "<staticLogFileName value=\"true\"/>" +
                        "<layout type=\"log4net.Layout.PatternLayout\"> <param name=\"ConversionPattern\" value=\"%d %-5p [Thread=%t] [%c{1}] %m%n\" /> </layout> " +
                        "</appender> <root><level value=\"" + Reporting.TraceLevel + "\" /> " +
                        "<appender-ref ref=\"RollingFileAppender\" /> " +
                        "</root></log4net>";
                        XmlDocument doc = new System.Xml.XmlDocument();
                        doc.LoadXml(config);
                        // GetElementsByTagName finds the log4net element, which is the document
                        // root, and only that element is passed on.
                        XmlConfigurator.Configure((XmlElement)doc.GetElementsByTagName("log4net")[0]);
                    }
                }
            }
            catch (Exception e)
            {
                Console.WriteLine("exception in logger configuration: {0}", e.Message);
            }
        }

        /// <summary>
        /// Joins with semicolons, so {"a","b"} gives "a;b"; null or an empty array gives an empty
        /// string, and the entry then ends with "Parameters:" alone.
        /// </summary>
        static private string FormatParamString(string[] param)
        {
            if (null != param && param.Length > 0)
                return String.Join(";", param);
            return string.Empty;
        }

        /// <summary>
        /// Entry and exit lines are marked "-&gt;" and "&lt;-" before the method name and "()", so
        /// matching pairs can be found in the log.
        /// </summary>
        public void DebugEntry(Type type, string method, string[] param)
        {
            if (!_enabled) return;

            GetLogger(type).Debug("->" + method + "()" + " Parameters:" + FormatParamString(param));
        }
        public void DebugEntry(Type type, string method, string param)
        {
            if (!_enabled) return;

            GetLogger(type).Debug("->" + method + "()" + " Parameters:" + param);
        }
        public void DebugEntry(Type type, string method)
        {
            if (!_enabled) return;

            GetLogger(type).Debug("->" + method + "()");
        }
        public void DebugExit(Type type, string method, string[] param)
        {
            if (!_enabled) return;

            GetLogger(type).Debug("<-" + method + "()" + " Parameters:" + FormatParamString(param));
        }
        public void DebugExit(Type type, string method)
        {
            if (!_enabled) return;

            GetLogger(type).Debug("<-" + method + "()");
        }
        public void LogInfo(Type type, string text)
        {
            if (!_enabled) return;

            GetLogger(type).Info(text);
        }
        /// <summary>
        /// The string[] is passed as the format argument array, so its elements fill {0}, {1} and
        /// so on; text "{0} of {1}" with {"2","5"} gives "2 of 5".
        /// </summary>
        public void LogInfo(Type type, string text, string[] param)
        {
            if (!_enabled) return;

            GetLogger(type).Info(string.Format(text, param));
        }
        public void LogInfo(Type type, string text, string param)
        {
            if (!_enabled) return;

            GetLogger(type).Info(string.Format(text, param));
        }
        public void LogDebug(Type type, string text)
        {
            if (!_enabled) return;

            GetLogger(type).Debug(text);
        }
        public void LogDebug(Type type, string text, string[] param)
        {
            if (!_enabled) return;

            GetLogger(type).Debug(string.Format(text, param));
        }
        public void LogDebug(Type type, string text, string param)
        {
            if (!_enabled) return;

            GetLogger(type).Debug(string.Format(text, param));
        }
        public void LogError(Type type, string text)
        {
            if (!_enabled) return;

            GetLogger(type).Error(text);
        }
        public void LogError(Type type, string text, string[] param)
        {
            if (!_enabled) return;

            GetLogger(type).Error(string.Format(text, param));
        }
        public void LogError(Type type, string text, string param)
        {
            if (!_enabled) return;

            GetLogger(type).Error(string.Format(text, param));
        }
        public void LogError(Type type, string text, Exception ex)
        {
            if (!_enabled) return;

            GetLogger(type).Error(text, ex);
        }
        public void LogError(Type type, string text, string[] param, Exception ex)
        {
            if (!_enabled) return;

            GetLogger(type).Error(string.Format(text, param), ex);
        }
        public void LogError(Type type, string text, string param, Exception ex)
        {
            if (!_enabled) return;

            GetLogger(type).Error(string.Format(text, param), ex);
        }
        /// <summary>
        /// Appends " - EventID:" and the code, while the other EventID overloads use " EventID:"
        /// with no dash; code 7 gives "... - EventID:7".
        /// </summary>
        public void LogError(Type type, string text, string param, Exception ex, int errorCode)
        {
            if (!_enabled) return;

            GetLogger(type).Error(string.Format(text, param) + " - EventID:" + errorCode, ex);
        }

        public void LogWarning(Type type, string text)
        {
            if (!_enabled) return;

            GetLogger(type).Warn(text);
        }

        public void LogWarning(Type type, string text, string param)
        {
            if (!_enabled) return;

            GetLogger(type).Warn(string.Format(text, param));
        }
        public void LogError(Type type, string text, Exception ex, int errorCode)
        {
            if (!_enabled) return;

            GetLogger(type).Error(text + " EventID:" + errorCode, ex);
        }
        public void LogError(Type type, string text, string param, int errorCode)
        {
            if (!_enabled) return;

            GetLogger(type).Error(string.Format(text, param) + " EventID:" + errorCode);
        }
        public void LogError(Type type, string text, int errorCode)
        {
            if (!_enabled) return;

            GetLogger(type).Error(text + " EventID:" + errorCode);
        }
        public void LogWarning(Type type, string text, int errorCode)
        {
            if (!_enabled) return;

            GetLogger(type).Warn(text + " EventID:" + errorCode);
        }
        public void LogWarning(Type type, string text, string param, int errorCode)
        {
            if (!_enabled) return;

            GetLogger(type).Warn(string.Format(text, param) + " EventID:" + errorCode);
        }
        public void LogInfo(Type type, string text, string param, int errorCode)
        {
            if (!_enabled) return;

            GetLogger(type).Info(string.Format(text, param) + " EventID:" + errorCode);
        }
        public void LogInfo(Type type, string text, int errorCode)
        {
            if (!_enabled) return;

            GetLogger(type).Info(text + " EventID:" + errorCode);
        }

        /// <summary>
        /// Checks the debug level of the logger named for Logger itself, not for a caller's type.
        /// </summary>
        public bool IsDebugEnabled()
        {
            return _enabled && GetLogger(this.GetType()).IsDebugEnabled;
        }

        /// <summary>
        /// Builds one line per pair after a leading newline, so {a=1, b=2} gives "\na = 1\nb =
        /// 2\n". It logs the message and the dump as two separate debug entries, and builds nothing
        /// unless debug is enabled.
        /// </summary>
        public void DumpValues(Type type, IDictionary<string, string> list, string message)
        {
            if (IsDebugEnabled())
            {
                StringBuilder buffer = new StringBuilder("\n");
                foreach (var item in list)
                {
                    buffer.Append(string.Format("{0} = {1}\n", item.Key, item.Value));
                }
                LogDebug(type, message);
                LogDebug(type, buffer.ToString());
            }
        }
    }
}
