 using System;

using Galtarix.CEBPM.DataLayer.Common.Diagnostics;

namespace Galtarix.TaldeRo.CaptureDataMigration
{
    /// <summary>
    /// Logging capabilities of migration tool
    /// </summary>
    public static class MigrationLog
    {
        /// <summary>
        /// Output stream for log messages
        /// </summary>
        public enum Output
        {
            /// <summary>
            /// Only log file is used for output
            /// </summary>
            LogFile,

            /// <summary>
            /// Log via console is used
            /// </summary>
            Console,

            /// <summary>
            /// Both log file and console are used
            /// </summary>
            All
        }

        /// <summary>
        /// Source of log message
        /// </summary>
        public enum Source
        {
            /// <summary>
            /// No filer applied on source
            /// </summary>
            All,

            /// <summary>
            /// Balancing part of the migration
            /// </summary>
            Balancing,

            /// <summary>
            /// Migration part of the migration
            /// </summary>
            Migration
        }

        /// <summary>
        /// Errors go to this logger without the source filter; only Log applies it.
        /// </summary>
        private static readonly Logger Logger = Logger.GetAssemblyLogger();

        /// <summary>
        /// Defaults let every source through until SetupFilters narrows them.
        /// </summary>
        private static Source _sourceFilter = Source.All;

        /// <summary>
        /// Defaults to the log file only, so nothing reaches the console until SetupFilters asks
        /// for it.
        /// </summary>
        private static Output _outputFilter = Output.LogFile;


        /// <summary>
        /// Settings of logging
        /// </summary>
        /// <param name="source">Filter of messages</param>
        /// <param name="output">Output stream</param>
        public static void SetupFilters(Source source, Output output)
        {
            // Both filters are shared by every caller of this static class, so a change applies to
            // all later messages.
            _sourceFilter = source;
            _outputFilter = output;
        }

        /// <summary>
        /// Logs the migration error.
        /// </summary>
        /// <param name="msg">Message to log.</param>
        public static void LogError(string msg)
        {
            // Errors skip the source filter, so they are written whatever source is selected.
            if (_outputFilter == Output.LogFile || _outputFilter == Output.All)
            {
                Logger.LogError(msg);
            }

            if (_outputFilter == Output.Console || _outputFilter == Output.All)
            {
                Console.WriteLine(msg);
            }
        }

        /// <summary>
        /// Logs the migration error.
        /// </summary>
        /// <param name="msg">Message to log.</param>
        /// <param name="ex">Exception to log.</param>
        public static void LogErrorWithException(string msg, Exception ex)
        {
            // The message and the exception text are written as two separate entries; a null ex
            // throws here, after the message has been logged.
            LogError(msg);
            LogError(ex.ToString());
        }

        /// <summary>
        /// Log message with filter.
        /// </summary>
        /// <param name="source">Source of message</param>
        /// <param name="msg">Text of message</param>
        public static void Log(Source source, string msg)
        {
            // A message is written to an output only when that output is enabled and its source
            // passes the filter; with Source.All as the filter, every message passes.
            if (_outputFilter == Output.LogFile || _outputFilter == Output.All)
            {
                if (_sourceFilter == Source.All || _sourceFilter == source)
                {
                    Logger.LogInfo(msg);
                }
            }

            if (_outputFilter == Output.Console || _outputFilter == Output.All)
            {
                if (_sourceFilter == Source.All || _sourceFilter == source)
                {
                    Console.WriteLine(msg);
                }
            }
        }
    }
}
