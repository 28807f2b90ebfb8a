// Stand-in for the maker's NLP interface library Galtarix.NLP.Interface (not in this tree), written from its callers
// (008, 021, 114): the NLP engine contract, its results, the NLP server's requests and responses, and its logger.
using System;
using System.Diagnostics;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace Galtarix.NLP.Interface.Diagnostics
{
    /// <summary>
    /// Writes one line per entry, with the time, the level and the name of the assembly that logs, to the trace
    /// listeners (the application's configuration sets them; under Mono, MONO_TRACE_LISTENER=Console.Error).
    /// </summary>
    public class Logger
    {
        private readonly string _name;

        private Logger(string name)
        {
            _name = name;
        }

        /// <summary>
        /// A logger named after the assembly that calls this.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static Logger GetCurrentAssemblyLogger()
        {
            return new Logger(Assembly.GetCallingAssembly().GetName().Name);
        }

        public void LogVerbose(string message) => Write("VERBOSE", message);

        public void LogInfo(string message) => Write("INFO", message);

        public void LogWarning(string message) => Write("WARNING", message);

        public void LogError(string message) => Write("ERROR", message);

        /// <summary>
        /// Logs the start of an activity and, when the result is disposed, its end and how long it took.
        /// </summary>
        public IDisposable StartNewActivity(string activityName)
        {
            return new Activity(this, activityName);
        }

        private void Write(string level, string message)
        {
            Trace.WriteLine($"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff} {level} [{_name}] {message}");
        }

        private sealed class Activity : IDisposable
        {
            private readonly Logger _logger;
            private readonly string _name;
            private readonly Stopwatch _stopwatch = Stopwatch.StartNew();

            public Activity(Logger logger, string name)
            {
                _logger = logger;
                _name = name;
                _logger.LogVerbose("Start: " + name);
            }

            public void Dispose()
            {
                _logger.LogVerbose($"End: {_name} ({_stopwatch.ElapsedMilliseconds} ms)");
            }
        }
    }
}
