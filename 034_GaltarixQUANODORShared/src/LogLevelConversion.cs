/*
 * Converts between LogLevel values and their upper-case names. Parse relies on TryToParse and
 * throws when it fails. ToString maps a level back to its name and throws for any level without
 * one, such as Undefined.
 */
using System;

namespace Galtarix.QUANODOR.Shared
{
    public class LogLevelConversion
    {
        public static LogLevel Parse(string logLevelString)
        {
            LogLevel logLevel;

            if (LogLevelConversion.TryToParse(logLevelString, out logLevel) == false)
            {
                throw new Exception("The following string does  not match a predefined logLevel: " + logLevelString);
            }

            return logLevel;
        }


        public static bool TryToParse(string logLevelString, out LogLevel logLevel)
        {
            // Matching ignores case through ToUpper, so "warn" gives Warn; a null string throws
            // here instead of returning false.
            switch (logLevelString.ToUpper())
            {
                case "DEBUG":
                {
                    logLevel = LogLevel.Debug;
                    return true;
                    }

                case "INFO":
                {
                    logLevel = LogLevel.Info;
                    return true;
                    }

                case "WARN":
                {
                    logLevel = LogLevel.Warn;
                    return true;
                    }

                case "ERROR":
                {
                    logLevel = LogLevel.Error;
                    return true;
                    }

                default:
                            // Unknown text such as "WARNING" or "TRACE" yields Undefined, so the
                            // out value is always assigned.
                            logLevel = LogLevel.Undefined;
                            return false;
            }
        }


        public static string ToString(LogLevel logLevel)
        {
            switch (logLevel)
            {
                case LogLevel.Debug: { return "DEBUG"; }
                case LogLevel.Error: { return "ERROR"; }
                case LogLevel.Info: { return "INFO"; }
                case LogLevel.Warn: { return "WARN"; } 
                // Undefined ends here, so TryToParse's failure value cannot be turned back into
                // text.
                default: throw new Exception("Unexpected logLevel state: " + logLevel + ", in the function: ConvertLogLevelEnumToString()");
            }
        }
    }
}
