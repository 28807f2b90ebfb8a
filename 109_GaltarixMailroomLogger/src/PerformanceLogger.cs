namespace Galtarix.Mailroom.Logger
{
    using System;
    using System.Diagnostics;
    using Galtarix.Mailroom.Logger.Interfaces;

    /// <summary>
    /// Logs the start of a step when created and its end with the elapsed time when disposed, as
    /// in Using New PerformanceLogger(...). A null logger logs nothing.
    /// </summary>
    public class PerformanceLogger : IDisposable
    {
        private readonly ILogger _logger;
        private readonly LogLevels _logLevel;
        private readonly string _className;
        private readonly string _methodName;
        private readonly string _message;
        private readonly Stopwatch _stopwatch = Stopwatch.StartNew();

        public PerformanceLogger(ILogger logger, LogLevels logLevel, string className, string methodName, string message)
        {
            _logger = logger;
            _logLevel = logLevel;
            _className = className;
            _methodName = methodName;
            _message = message;
            if (_logger != null)
            {
                _logger.Message(_logLevel, _className, _methodName, _message, MethodStartEnd.Start);
            }
        }

        /// <summary>Logs an information message of the timed step (with its class and method).</summary>
        public void LogInformation(string message)
        {
            _logger?.Message(LogLevels.Info, _className, _methodName, message, MethodStartEnd.None);
        }

        /// <summary>Logs an error of the timed step (with its class and method).</summary>
        public void LogError(string message)
        {
            _logger?.Message(LogLevels.Error, _className, _methodName, message, MethodStartEnd.None);
        }

        public void Dispose()
        {
            if (_logger != null)
            {
                _logger.Message(_logLevel, _className, _methodName,
                    string.Format("{0} ({1} ms)", _message, _stopwatch.ElapsedMilliseconds), MethodStartEnd.End);
            }
        }
    }
}
