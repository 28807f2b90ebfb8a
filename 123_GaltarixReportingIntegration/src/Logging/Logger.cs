/*
 * Wraps one TraceSource named "Reporting" behind the ILogger interface as a lazily created
 * process-wide instance. Every write method first checks _enabled, then emits a TraceEvent whose
 * event type matches the call (Verbose, Information, Warning or Error) and whose id comes from
 * Log.EventId; the TraceSource switch then decides whether listeners see it. Setting TraceLevel
 * updates both _enabled and the switch through GetTraceLevel, so one assignment drives every
 * overload below.
 */
using System.Collections.Generic;
using Common = Galtarix.Reporting.Common;
using System;
using System.Diagnostics;
using System.Linq;
using System.Text;

namespace Galtarix.Reporting.Integration.Logging
{
    internal class Logger : ILogger
    {
        /// <summary>
        /// Single shared logger handed out by Instance; created on first access and never replaced.
        /// </summary>
        private static ILogger _instance;
        /// <summary>
        /// Stays null when the constructor sees Level.None; every write method reaches it only
        /// after checking _enabled.
        /// </summary>
        private TraceSource _ts;
        /// <summary>
        /// Only a coarse on/off gate for Level.None; finer filtering by severity is left to the
        /// TraceSource switch.
        /// </summary>
        private bool _enabled = true;
        /// <summary>
        /// Starts at Debug, so the constructor sees a level other than None and creates the trace
        /// source.
        /// </summary>
        private Level _traceLevel = Level.Debug;

        private Logger()
        {

            // Reads the property getter, which at this point returns the Debug field default, so
            // _enabled is true here.
            _enabled = (TraceLevel != Level.None)?true:false;
            if (_enabled)
                _ts = new TraceSource("Reporting");
        }

        /// <summary>
        /// The getter returns the stored level, not the switch's level, so a switch level set any
        /// other way is not reflected here.
        /// </summary>
        public Level TraceLevel
        {
            get { return _traceLevel; }
            set
            {
                _traceLevel = value;
                _enabled = (value != Level.None)?true:false;
                // Maps the project Level onto SourceLevels so the source drops events below the
                // chosen severity; for example Warn lets Warning and Error through but filters
                // Information and Verbose.
                _ts.Switch.Level = GetTraceLevel(value);
            }
        }

        	
		static string _myLock = "lockInstance";
        /// <summary>
        /// Creation happens inside the lock, so concurrent first callers share one Logger instead
        /// of each building its own trace source.
        /// </summary>
        internal static ILogger Instance 
		{

  get {
	    lock (_myLock){
                 if(_instance==null){
                        _instance = new Logger();
                     }
				}  
    return _instance;
  }
}

        /// <summary>
        /// Entry events are prefixed "-&gt;", exits "&lt;-"; the array is joined by
        /// FormatParamString, so method "Load" with {"a","b"} writes "-&gt;Load() Parameters:a;b".
        /// </summary>
        public void DebugEntry(Type type, string method, string[] param)
        {
            if (_enabled)
                _ts.TraceEvent(TraceEventType.Verbose, (int)Log.EventId.EntryDebug, "->" + method + "() Parameters:" + FormatParamString(param));
        }
        public void DebugEntry(Type type, string method, string param)
        {
            if (_enabled)
                _ts.TraceEvent(TraceEventType.Verbose, (int)Log.EventId.EntryDebug, "->" + method + "() Parameters:" + param);
        }

        public void DebugEntry(Type type, string method)
        {
            if (_enabled)
                _ts.TraceEvent(TraceEventType.Verbose, (int)Log.EventId.EntryDebug, "->" + method + "()");
        }

        public void DebugExit(Type type, string method, string[] param)
        {
            if (_enabled)
                _ts.TraceEvent(TraceEventType.Verbose, (int)Log.EventId.ExitDebug, "<-" + method + "() Parameters:" + FormatParamString(param));
        }
        public void DebugExit(Type type, string method)
        {
            if (_enabled)
                _ts.TraceEvent(TraceEventType.Verbose, (int)Log.EventId.ExitDebug, "<-" + method + "()");
        }
        public void LogInfo(Type type, string text)
        {
            if (_enabled)
                _ts.TraceEvent(TraceEventType.Information, (int)Log.EventId.LogInfo, text);
        }

        /// <summary>
        /// The loggerName argument does not reach the trace; only text is written, the same as the
        /// Type overload.
        /// </summary>
        public void LogInfo(string loggerName, string text)
        {
            if (_enabled)
                _ts.TraceEvent(TraceEventType.Information, (int)Log.EventId.LogInfo, text);
        }
        /// <summary>
        /// Unlike LogDebug, the text is not formatted here: text and the string array go to
        /// TraceEvent as format and arguments, and the listener fills the placeholders, so "Saved
        /// {0} of {1}" with {"3","5"} yields "Saved 3 of 5".
        /// </summary>
        public void LogInfo(Type type, string text, string[] param)
        {
            if (_enabled)
                _ts.TraceEvent(TraceEventType.Information, (int)Log.EventId.LogInfo, text, param);
        }
        public void LogInfo(string loggerName, string text, string[] param)
        {
            if (_enabled)
                _ts.TraceEvent(TraceEventType.Information, (int)Log.EventId.LogInfo, text, param);
        }
        public void LogInfo(Type type, string text, string param)
        {
            if (_enabled)
                _ts.TraceEvent(TraceEventType.Information, (int)Log.EventId.LogInfo, text, param);
        }
        public void LogInfo(string loggerName, string text, string param)
        {
            if (_enabled)
                _ts.TraceEvent(TraceEventType.Information, (int)Log.EventId.LogInfo, text, param);
        }
        /// <summary>
        /// The code is appended, not formatted: text "Done" with 4 gives "Done EventID:4".
        /// </summary>
        public void LogInfo(string loggerName, string text, int errorCode)
        {
            if (_enabled)
                _ts.TraceEvent(TraceEventType.Information, (int)Log.EventId.LogInfo, text + " EventID:" + errorCode);
        }

        public void LogDebug(Type type, string text)
        {
            if (_enabled)
                _ts.TraceEvent(TraceEventType.Verbose, (int)Log.EventId.Debug, text);
        }

        /// <summary>
        /// Formats before tracing, so a placeholder index beyond the array, such as {1} with one
        /// element, throws FormatException from this call.
        /// </summary>
        public void LogDebug(Type type, string text, string[] param)
        {
            if (_enabled)
                _ts.TraceEvent(TraceEventType.Verbose, (int)Log.EventId.Debug, string.Format(text, param));
        }

        public void LogDebug(Type type, string text, string param)
        {
            if (_enabled)
                _ts.TraceEvent(TraceEventType.Verbose, (int)Log.EventId.Debug, string.Format(text, param));
        }

        public void LogError(Type type, string text)
        {
            if (_enabled)
                _ts.TraceEvent(TraceEventType.Error, (int)Log.EventId.LogError, text);
        }

        public void LogError(Type type, string text, string[] param)
        {
            if (_enabled)
                _ts.TraceEvent(TraceEventType.Error, (int)Log.EventId.LogError, string.Format(text, param));
        }
        public void LogError(Type type, string text, string param)
        {
            if (_enabled)
                _ts.TraceEvent(TraceEventType.Error, (int)Log.EventId.LogError, string.Format(text, param));
        }
        /// <summary>
        /// Here text is the format string and ex its single argument, so the exception's ToString
        /// output appears only where text contains {0}.
        /// </summary>
        public void LogError(Type type, string text, Exception ex)
        {
            if (_enabled)
                _ts.TraceEvent(TraceEventType.Error, (int)Log.EventId.LogError, text, ex);
        }
        /// <summary>
        /// Writes the formatted text, a space, then the exception's ToString output; e.g. "Open
        /// {0}" with {"a.xml"} gives "Open a.xml " followed by type, message and stack.
        /// </summary>
        public void LogError(Type type, string text, string[] param, Exception ex)
        {
            if (_enabled)
                _ts.TraceEvent(TraceEventType.Error, (int)Log.EventId.LogError, "{0} {1}", string.Format(text, param), ex);
        }
        public void LogError(Type type, string text, string param, Exception ex)
        {
            if (_enabled)
                _ts.TraceEvent(TraceEventType.Error, (int)Log.EventId.LogError, "{0} {1}", string.Format(text, param), ex);
        }
        /// <summary>
        /// Example: text "Load {0}", param "a.xml" and code 12 give "Load a.xml - EventID:12", followed by the exception.
        /// </summary>
        public void LogError(Type type, string text, string param, Exception ex, int errorCode)
        {
            if (_enabled)
                _ts.TraceEvent(TraceEventType.Error, (int)Log.EventId.LogError, "{0} - EventID:{1} {2}", string.Format(text, param), errorCode, ex);
        }

        public void LogWarning(Type type, string text)
        {
            if (_enabled)
                _ts.TraceEvent(TraceEventType.Warning, (int)Log.EventId.LogWarning, text);
        }

        public void LogWarning(Type type, string text, string param)
        {
            if (_enabled)
                _ts.TraceEvent(TraceEventType.Warning, (int)Log.EventId.LogWarning, string.Format(text,param));
        }

        /// <summary>
        /// The code is joined into the format string with the exception as {0}, so "Failed {0}" and
        /// 9 give "Failed &lt;exception&gt; EventID:9".
        /// </summary>
        public void LogError(Type type, string text, Exception ex, int errorCode)
        {
            if (_enabled)
                _ts.TraceEvent(TraceEventType.Error, (int)Log.EventId.LogError, text + " EventID:" + errorCode, ex);
        }

        public void LogError(Type type, string text, string param, int errorCode)
        {
            if (_enabled)
                _ts.TraceEvent(TraceEventType.Error, (int)Log.EventId.LogError, string.Format(text, param) + " EventID:" + errorCode);
        }
        public void LogError(Type type, string text, int errorCode)
        {
            if (_enabled)
                _ts.TraceEvent(TraceEventType.Error, (int)Log.EventId.LogError, text + " EventID:" + errorCode);
        }

        public void LogWarning(Type type, string text, int errorCode)
        {
            if (_enabled)
                _ts.TraceEvent(TraceEventType.Warning, (int)Log.EventId.LogWarning, text + " EventID:" + errorCode);
        }

        public void LogWarning(Type type, string text, string param, int errorCode)
        {
            if (_enabled)
                _ts.TraceEvent(TraceEventType.Warning, (int)Log.EventId.LogWarning, string.Format(text, param) + " EventID:" + errorCode);
        }


        public void LogInfo(Type type, string text, string param, int errorCode)
        {
            if (_enabled)
                _ts.TraceEvent(TraceEventType.Information, (int)Log.EventId.LogInfo, string.Format(text,param) + " EventID:" + errorCode);
        }
        public void LogInfo(string loggerName, string text, string param, int errorCode)
        {
            if (_enabled)
                _ts.TraceEvent(TraceEventType.Information, (int)Log.EventId.LogInfo, string.Format(text, param) + " EventID:" + errorCode);
        }
        public void LogInfo(Type type, string text, int errorCode)
        {
            if (_enabled)
                _ts.TraceEvent(TraceEventType.Information, (int)Log.EventId.LogInfo, text + " EventID:" + errorCode);
        }

        /// <summary>
        /// Marked obsolete with error set, so any remaining call fails to compile; it reported true
        /// only for an enabled logger whose switch was Verbose or All.
        /// </summary>
        [Obsolete("Use property TraceLevel instead of this method", true)]
        public bool IsDebugEnabled() {
            return (_enabled && (_ts.Switch.Level == SourceLevels.Verbose || _ts.Switch.Level == SourceLevels.All));
        }

        /// <summary>
        /// Runs only when TraceLevel is exactly Debug, then writes two Verbose events: the message,
        /// then every pair on its own line, e.g. {a:1, b:2} becomes "\na = 1\nb = 2\n".
        /// </summary>
        public void DumpValues(Type type, IDictionary<string,string> list,string message)
        {
            if (TraceLevel == Level.Debug)
            {
                StringBuilder strDump = new StringBuilder("\n");
                foreach (var pair in list)
                {
                    strDump.Append(string.Format("{0} = {1}\n", pair.Key, pair.Value));
                }
                this.LogDebug(type, message);
                this.LogDebug(type, strDump.ToString());
            }
        }

        /// <summary>
        /// Any value outside the five listed levels falls to the default and turns the source off,
        /// the same as None.
        /// </summary>
        private SourceLevels GetTraceLevel(Level traceLevel)
        {
            SourceLevels levels;
            switch (traceLevel)
            {
                case Level.None:
                    levels = SourceLevels.Off;
                    break;
                case Level.Error:
                    levels = SourceLevels.Error;
                    break;
                case Level.Warn:
                    levels = SourceLevels.Warning;
                    break;
                case Level.Info:
                    levels = SourceLevels.Information;
                    break;
                case Level.Debug:
                    levels = SourceLevels.Verbose;
                    break;
                default:
                    levels = SourceLevels.Off;
                    break;
            }
            return levels;
        }

        /// <summary>
        /// Null or empty input gives an empty string, so entry and exit lines end right after
        /// "Parameters:".
        /// </summary>
        private string FormatParamString(string[] param)
        {
            if (param != null && param.Length > 0)
                return string.Join(";", param);
            else
                return string.Empty;
        }
    }
}
