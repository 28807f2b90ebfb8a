namespace Galtarix.Mailroom.Logger
{
    /// <summary>
    /// Different Log levels.
    /// </summary>
    public enum LogLevels
    {
        /// <summary>Errors</summary>
        Error = 0,
        /// <summary>Warnings</summary>
        Warning = 1,
        /// <summary>Information</summary>
        Info = 2,
        /// <summary>Debug Information</summary>
        Debug = 3,

        // The names under which the online learning (110) logs the same levels.
        ERROR = Error,
        logERROR = Error,
        logWARN = Warning,
        logWARNING = Warning,
        INFO = Info,
        logINFO = Info,
        logINFORM = Info,
        DEBUG = Debug,
        logDEBUG = Debug,
        logLEVEL_VERBOSE = Debug,
        // The names under which the capture modules (031, 088) log the same levels.
        logFatalError = Error,
        logINFO_DETAILED = Debug,
        MR_LOG_DIAGNOSTIC_INFO = Debug,
        // The names under which document review (037) logs them.
        Errors = Error,
        Information = Info,
        // The names under which verification (040) logs them.
        LOGLEVEL_ERROR = Error,
        LOGLEVEL_INFO = Info,
        LL_Debug = Debug,
        LOGLEVEL_DEBUG = Debug,
        Detail = Debug,
        Progress = Debug,
        // The name under which the correction and verification modules (086, 040) log their steps.
        Trace = Debug
    }
}
