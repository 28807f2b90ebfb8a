// The data layer's diagnostics (Galtarix.CEBPM.DataLayer.Common.Diagnostics), with what the
// migration calls: a logger per assembly or class over a trace source, and timed activities.
using System;
using System.Diagnostics;
using System.Reflection;

namespace Galtarix.CEBPM.DataLayer.Common.Diagnostics
{
    /// <summary>
    /// Writes to the trace source named after the calling assembly (or class), so that the host's
    /// configuration routes it (system.diagnostics, sources).
    /// </summary>
    public class Logger
    {
        private Logger(string name)
        {
            Source = new TraceSource(name, SourceLevels.Information);
        }

        public TraceSource Source { get; }

        public static Logger GetAssemblyLogger() => new Logger(Assembly.GetCallingAssembly().GetName().Name);

        public static Logger GetAssemblyLogger<T>() => new Logger(typeof(T).Assembly.GetName().Name + "." + typeof(T).Name);

        public void LogInfo(string format, params object[] args) => Write(TraceEventType.Information, format, args);

        public void LogWarning(string format, params object[] args) => Write(TraceEventType.Warning, format, args);

        public void LogError(string format, params object[] args) => Write(TraceEventType.Error, format, args);

        public void LogError(string message, Exception exception) => Write(TraceEventType.Error, "{0}{1}", new object[] { message, exception });

        /// <summary>
        /// Logs the start of an activity and, when the result is disposed, its end and duration.
        /// </summary>
        public IDisposable StartNewActivity(string format, params object[] args) => new Activity(this, args.Length == 0 ? format : string.Format(format, args));

        private void Write(TraceEventType type, string format, object[] args)
        {
            Source.TraceEvent(type, 0, args.Length == 0 ? format : string.Format(format, args));
        }

        private sealed class Activity : IDisposable
        {
            private readonly Logger _logger;
            private readonly string _name;
            private readonly Stopwatch _time = Stopwatch.StartNew();

            public Activity(Logger logger, string name)
            {
                _logger = logger;
                _name = name;
                logger.Source.TraceEvent(TraceEventType.Verbose, 0, "Start " + name);
            }

            public void Dispose()
            {
                _logger.Source.TraceEvent(TraceEventType.Verbose, 0, "End " + _name + " (" + _time.Elapsed + ")");
            }
        }
    }
}
