/*
 * Times a using scope. The stopwatch starts in the constructor. Dispose stops it, hands the
 * elapsed time to the callback if one was given, and logs the message followed by the elapsed time
 * if the message is not empty.
 */
using Galtarix.CEBPM.DataLayer.Common.Diagnostics;
using System;
using System.Diagnostics;

namespace Galtarix.TaldeRo.CaptureDataMigration.Migration
{
    internal class TimeMeasureWriter : IDisposable
    {
        private static readonly Logger Logger = Logger.GetAssemblyLogger();
        private readonly string _message;
        private readonly Action<long> _logFunc;
        private readonly Action<TimeSpan> _logTimeFunc;
        private readonly Stopwatch _stopwatch;
        public TimeMeasureWriter(string message) 
        {
            _message = message;
            _stopwatch = new Stopwatch();
            _stopwatch.Start();
        }
        public TimeMeasureWriter(Action<TimeSpan> logFunc, string message = null)
        {
            _message = message;
            _logTimeFunc = logFunc;
            _stopwatch = new Stopwatch();
            _stopwatch.Start();
        }

        public void Dispose()
        {
            _stopwatch.Stop();
            _logFunc?.Invoke(_stopwatch.ElapsedMilliseconds);
            _logTimeFunc?.Invoke(_stopwatch.Elapsed);

            if (!string.IsNullOrEmpty(_message))
            {
                // Elapsed is appended in TimeSpan form, so a message of "Write took " logs as
                // "Write took 00:00:01.2345678".
                MigrationLog.Log(MigrationLog.Source.Migration, _message + _stopwatch.Elapsed.ToString());
            }
        }
    }
}
