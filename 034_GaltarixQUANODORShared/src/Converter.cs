/*
 * Maps log level names to LogLevel values and back. StringToLogLevel delegates to
 * TryToParseStringToLogLevel and turns its false result into an exception with a localized
 * message. LogLevelToString gives the upper-case name for the five named levels and throws for any
 * other value, such as Undefined. Parsing and printing use the same five names, so a printed level
 * parses back to itself.
 */
using System;

namespace Galtarix.QUANODOR.Shared
{
    /// <summary>
    /// Static helper which allows to convert {string <--> LogLevel}.
    /// </summary>
    public static class Converter
    {
        #region Methods

        /// <summary>
        /// Convert the string which represent a LogLevel value to the associated LogLevel.
        /// </summary>
        public static LogLevel StringToLogLevel(System.String logLevelAsString)
        {
            LogLevel logLevel;
            // When parsing fails, the localized message gets the rejected text, the target type
            // name and the reason text.
            if (TryToParseStringToLogLevel(logLevelAsString, out logLevel))
            {
                return logLevel;
            }
            throw new Exception(string.Format(Shared_lng.FailToConvert, logLevelAsString, "LogLevel", Shared_lng.UnexpectedValue));
        }

        public static bool TryToParseStringToLogLevel(System.String logLevelString, out LogLevel logLevel)
        {
            // Upper-casing first makes the match case-insensitive, so "warn", "Warn" and "WARN"
            // all give LogLevel.Warn. A null argument throws from ToUpper instead of returning
            // false.
            System.String processingLogLevelString = logLevelString.ToUpper();

            // String equality compares values, so the interned literal matches any string with
            // these characters.
            if (processingLogLevelString == System.String.Intern("DEBUG"))
            {
                logLevel = LogLevel.Debug;
                return true;
            }
            if (processingLogLevelString == System.String.Intern("INFO"))
            {
                logLevel = LogLevel.Info;
                return true;
            }
            if (processingLogLevelString == System.String.Intern("WARN"))
            {
                logLevel = LogLevel.Warn;
                return true;
            }
            if (processingLogLevelString == System.String.Intern("ERROR"))
            {
                logLevel = LogLevel.Error;
                return true;
            }
            if (processingLogLevelString == System.String.Intern("FATAL"))
            {
                logLevel = LogLevel.Fatal;
                return true;
            }

            // Undefined is only the out value on failure, so callers must check the returned bool
            // before using it.
            logLevel = LogLevel.Undefined;
            return false;
        }

        /// <summary>
        /// Convert a LogLevel to the string which represent the LogLevel.
        /// </summary>
        public static System.String LogLevelToString(LogLevel logLevel)
        {
            switch (logLevel)
            {
                case LogLevel.Debug:
                    return System.String.Intern("DEBUG");
                case LogLevel.Error:
                    return System.String.Intern("ERROR");
                case LogLevel.Info:
                    return System.String.Intern("INFO");
                case LogLevel.Warn:
                    return System.String.Intern("WARN");
                case LogLevel.Fatal:
                    return System.String.Intern("FATAL");
            }
            // Reached for Undefined and for any integer cast to LogLevel that is not one of the
            // five named cases.
            throw new Exception(string.Format(Shared_lng.FailToConvert, logLevel, "string", Shared_lng.UnexpectedValue));
        }

        #endregion Methods
    }
}
