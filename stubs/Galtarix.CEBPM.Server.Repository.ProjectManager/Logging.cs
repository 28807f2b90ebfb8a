// Stand-in for the server's logging library (Galtarix.TA.Logging): loggers over named trace sources.
using System.Collections.Generic;
using System.Diagnostics;

namespace Galtarix.TA.Logging
{
    public static class TraceLogSources
    {
        private static readonly Dictionary<string, TraceSource> Sources = new Dictionary<string, TraceSource>();
        private static SourceLevels _level = SourceLevels.Warning;

        /// <summary>
        /// With trace logging on, every source logs all levels; else warnings and errors.
        /// </summary>
        public static void Initialize(bool traceLogging)
        {
            lock (Sources)
            {
                _level = traceLogging ? SourceLevels.All : SourceLevels.Warning;
                foreach (TraceSource source in Sources.Values)
                    source.Switch.Level = _level;
            }
        }

        public static TraceSource GetSource(string name)
        {
            lock (Sources)
            {
                if (!Sources.TryGetValue(name, out TraceSource source))
                    Sources[name] = source = new TraceSource(name, _level);
                return source;
            }
        }
    }

    public class LoggerBase
    {
        protected LoggerBase(TraceSource trace)
        {
            Source = trace;
        }

        public TraceSource Source { get; }

        public static LoggerBase GetTransConfLogger() => new LoggerBase(TraceLogSources.GetSource("TransConfig"));

        public void LogVerbose(string format, params object[] args) => Source.TraceEvent(TraceEventType.Verbose, 0, format, args);

        public void LogInfo(string format, params object[] args) => Source.TraceEvent(TraceEventType.Information, 0, format, args);

        public void LogWarning(string format, params object[] args) => Source.TraceEvent(TraceEventType.Warning, 0, format, args);

        public void LogError(string format, params object[] args) => Source.TraceEvent(TraceEventType.Error, 0, format, args);
    }
}
