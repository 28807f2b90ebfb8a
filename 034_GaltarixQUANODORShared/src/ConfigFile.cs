/*
 * Reads typed appSettings entries through ConfigurationManager and falls back to defaults supplied
 * by the caller. Each getter reads its key and turns any read failure into an Exception that names
 * the key and carries the inner message. A non-empty entry is trimmed and converted to the target
 * type; otherwise the default is written back as text through StoreDefault and returned.
 * Conversion errors from the Parse calls happen outside the try and reach the caller unwrapped.
 * The process-wide appSettings collection is the only shared state, so where it is writable, a
 * stored default is what later reads of that key see.
 */
namespace Galtarix.QUANODOR.Shared
{
    using System;
    using System.Collections.Generic;
    using System.Configuration;
    using System.Globalization;
    using System.Linq;
    using Galtarix.QUANODOR.Global;
    using Galtarix.QUANODOR.Shared.Statistics;

    /// <summary>
    /// All members are static and the class holds no fields; every getter works directly on
    /// ConfigurationManager.AppSettings.
    /// </summary>
    public static class ConfigFile
    {
        /// <summary>
        /// Keeps the default in the in-memory appSettings. Mono hands these out read-only (and anew
        /// on each read), so there the default is only returned.
        /// </summary>
        private static void StoreDefault(string key, string value)
        {
            // Only NotSupportedException is absorbed here; any other exception from the setter
            // reaches the getter's caller, even though the getter has already settled on the
            // default.
            try
            {
                ConfigurationManager.AppSettings[key] = value;
            }
            catch (NotSupportedException)
            {
            }
        }

        /// <summary>
        /// Returns the configured group name with surrounding whitespace removed; a missing or
        /// empty entry yields defaultValue, which is also stored under the same key.
        /// </summary>
        public static string GetQuanodorAdministratorsGroupNameIfExistsOrSetDefault(string defaultValue)
        {
            string tempValue;

            try
            {
                tempValue = ConfigurationManager.AppSettings["QuanodorAdministratorsGroupName"];
            }
            catch (Exception ex)
            {
                // The wrapper keeps the key name in the message, but the original exception
                // survives only as its Message text, not as InnerException, so its type and stack
                // trace do not reach the caller.
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "QuanodorAdministratorsGroupName", ex.Message));
            }

            if (!string.IsNullOrEmpty(tempValue))
            {
                // An entry made only of spaces passes the IsNullOrEmpty check and comes back as an
                // empty string rather than as the default.
                return tempValue.Trim();
            }

            // Once the default is stored, a later call takes the trim path and returns the stored
            // text; a null or empty default still counts as missing on that call.
            StoreDefault("QuanodorAdministratorsGroupName", defaultValue);
            return defaultValue;
        }

        /// <summary>
        /// int.Parse uses the current culture: " 250 " gives 250 after Trim, while "2.5" or a
        /// number above Int32.MaxValue throws FormatException or OverflowException straight to the
        /// caller.
        /// </summary>
        public static int GetQuanodorMaximumResultCountThresholdIfExistsOrSetDefault(int defaultValue)
        {
            string tempValue;

            try
            {
                tempValue = ConfigurationManager.AppSettings["QuanodorMaximumResultCountThreshold"];
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "QuanodorMaximumResultCountThreshold", ex.Message));
            }

            // Whitespace-only text passes this check, so "  " reaches int.Parse as an empty string
            // and throws FormatException instead of falling back to the default.
            if (!string.IsNullOrEmpty(tempValue))
            {
                return int.Parse(tempValue.Trim());
            }

            // The default is stored as its decimal text, so 500 becomes "500", which int.Parse
            // reads back unchanged on the next call.
            StoreDefault("QuanodorMaximumResultCountThreshold", defaultValue.ToString());
            return defaultValue;
        }

        /// <summary>
        /// Returns the trimmed language entry as plain text; this method does not check that it
        /// names a known culture.
        /// </summary>
        public static string GetLanguageIfExistsOrSetDefault(string defaultValue)
        {
            string tempValue;

            try
            {
                tempValue = ConfigurationManager.AppSettings["Language"];
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "Language", ex.Message));
            }

            if (!string.IsNullOrEmpty(tempValue))
            {
                return tempValue.Trim();
            }

            StoreDefault("Language", defaultValue);
            return defaultValue;
        }

        /// <summary>
        /// Behaves like the IfExistsOrSetDefault getters despite the shorter name: a configured
        /// value is parsed as an int, and a missing one is stored and returned.
        /// </summary>
        public static int GetAutomaticUpdateThreadTimingInSecs(int defaultValue)
        {
            string tempValue;

            try
            {
                tempValue = ConfigurationManager.AppSettings["AutomaticUpdateThreadTimingInSecs"];
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "AutomaticUpdateThreadTimingInSecs", ex.Message));
            }

            if (!string.IsNullOrEmpty(tempValue))
            {
                return int.Parse(tempValue.Trim());
            }

            StoreDefault("AutomaticUpdateThreadTimingInSecs", defaultValue.ToString());
            return defaultValue;
        }

        public static int GetPortIfExistsOrSetDefault(int defaultValue)
        {
            string tempValue;

            try
            {
                tempValue = ConfigurationManager.AppSettings["Port"];
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "Port", ex.Message));
            }

            if (!string.IsNullOrEmpty(tempValue))
            {
                // A non-numeric port such as "80a" throws FormatException from int.Parse; no range
                // check is made here, so values such as 0 or 70000 are returned as read.
                return int.Parse(tempValue.Trim());
            }

            StoreDefault("Port", defaultValue.ToString());
            return defaultValue;
        }

        /// <summary>
        /// The instance name is returned trimmed and otherwise unchanged.
        /// </summary>
        public static string GetInstanceNameIfExistsOrSetDefault(string defaultValue)
        {
            string tempValue;

            try
            {
                tempValue = ConfigurationManager.AppSettings["InstanceName"];
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "InstanceName", ex.Message));
            }

            if (!string.IsNullOrEmpty(tempValue))
            {
                return tempValue.Trim();
            }

            StoreDefault("InstanceName", defaultValue);
            return defaultValue;
        }

        public static RunningMode GetRunningModeIfExistsOrSetDefault(RunningMode defaultValue)
        {
            string tempValue;

            try
            {
                tempValue = ConfigurationManager.AppSettings["RunningMode"];
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "RunningMode", ex.Message));
            }

            if (!string.IsNullOrEmpty(tempValue))
            {
                // Text-to-enum conversion is delegated to Global.Converter.StringToRunningMode, so
                // that method decides which spellings are accepted and how unknown text is
                // handled.
                return Galtarix.QUANODOR.Global.Converter.StringToRunningMode(tempValue.Trim());
            }

            // The default is stored in the form produced by Global.Converter.RunningModeToString,
            // the counterpart of the converter used on the read path.
            StoreDefault("RunningMode", Galtarix.QUANODOR.Global.Converter.RunningModeToString(defaultValue));
            return defaultValue;
        }

        public static int GetRollingFileSizeIfExistsOrSetDefault(int defaultValue)
        {
            string tempValue;

            try
            {
                tempValue = ConfigurationManager.AppSettings["Port"];
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "Port", ex.Message));
            }

            if (!string.IsNullOrEmpty(tempValue))
            {
                return int.Parse(tempValue.Trim());
            }

            StoreDefault("Port", defaultValue.ToString());
            return defaultValue;
        }

        /// <summary>
        /// bool.Parse accepts "true" or "false" in any letter case after trimming; text such as
        /// "1", "yes" or "on" throws FormatException to the caller.
        /// </summary>
        public static bool GetUseSecureSearchIfExistsOrSetDefault(bool defaultValue)
        {
            string tempValue;

            try
            {
                tempValue = ConfigurationManager.AppSettings["SecureSearchEnabled"];
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "SecureSearchEnabled", ex.Message));
            }

            if (!string.IsNullOrEmpty(tempValue))
            {
                return bool.Parse(tempValue.Trim());
            }

            // bool.ToString writes "True" or "False", which bool.Parse accepts when the stored
            // entry is read back.
            StoreDefault("SecureSearchEnabled", defaultValue.ToString());
            return defaultValue;
        }

        /// <summary>
        /// The three WCF throttling getters share this shape and differ only in their key; each
        /// accepts any Int32 text, zero and negatives included, because no range check is made.
        /// </summary>
        public static int GetThrottlingBehaviorMaxConcurrentCallsIfExistsOrSetDefault(int defaultValue)
        {
            string tempValue;

            try
            {
                tempValue = ConfigurationManager.AppSettings["WcfThrottlingMaxConcurrentCalls"];
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "WcfThrottlingMaxConcurrentCalls", ex.Message));
            }

            if (!string.IsNullOrEmpty(tempValue))
            {
                return int.Parse(tempValue.Trim());
            }

            StoreDefault("WcfThrottlingMaxConcurrentCalls", defaultValue.ToString());
            return defaultValue;
        }

        public static int GetThrottlingBehaviorMaxConcurrentInstancesIfExistsOrSetDefault(int defaultValue)
        {
            string tempValue;

            try
            {
                tempValue = ConfigurationManager.AppSettings["WcfThrottlingMaxConcurrentInstances"];
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "WcfThrottlingMaxConcurrentInstances", ex.Message));
            }

            if (!string.IsNullOrEmpty(tempValue))
            {
                return int.Parse(tempValue.Trim());
            }

            StoreDefault("WcfThrottlingMaxConcurrentInstances", defaultValue.ToString());
            return defaultValue;
        }

        public static int GetThrottlingBehaviorMaxConcurrentSessionsIfExistsOrSetDefault(int defaultValue)
        {
            string tempValue;

            try
            {
                tempValue = ConfigurationManager.AppSettings["WcfThrottlingMaxConcurrentSessions"];
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "WcfThrottlingMaxConcurrentSessions", ex.Message));
            }

            if (!string.IsNullOrEmpty(tempValue))
            {
                return int.Parse(tempValue.Trim());
            }

            StoreDefault("WcfThrottlingMaxConcurrentSessions", defaultValue.ToString());
            return defaultValue;
        }

        /// <summary>
        /// LogLevel text goes through the Shared.Converter class, not the Global one used for
        /// RunningMode, and the same class formats the stored default.
        /// </summary>
        public static LogLevel GetLogLevelIfExistsOrSetDefault(LogLevel defaultValue)
        {
            string tempValue;

            try
            {
                tempValue = ConfigurationManager.AppSettings["LogLevel"];
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "LogLevel", ex.Message));
            }

            if (!string.IsNullOrEmpty(tempValue))
            {
                return Galtarix.QUANODOR.Shared.Converter.StringToLogLevel(tempValue.Trim());
            }

            StoreDefault("LogLevel", Galtarix.QUANODOR.Shared.Converter.LogLevelToString(defaultValue));
            return defaultValue;
        }

        /// <summary>
        /// The log file path is returned trimmed; it is not resolved, combined or checked for
        /// existence here.
        /// </summary>
        public static string GetLogFilePathIfExistsOrSetDefault(string defaultValue)
        {
            string tempValue;

            try
            {
                tempValue = ConfigurationManager.AppSettings["LogFilePath"];
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "LogFilePath", ex.Message));
            }

            if (!string.IsNullOrEmpty(tempValue))
            {
                return tempValue.Trim();
            }

            StoreDefault("LogFilePath", defaultValue);
            return defaultValue;
        }

        /// <summary>
        /// The size is read as a plain int; the megabyte unit appears only in the key name and is
        /// not applied in this method.
        /// </summary>
        public static int GetRollingFileSizeInMbIfExistsOrSetDefault(int defaultValue)
        {
            string tempValue;

            try
            {
                tempValue = ConfigurationManager.AppSettings["RollingLogfileSizeInMB"];
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "RollingLogfileSizeInMB", ex.Message));
            }

            if (!string.IsNullOrEmpty(tempValue))
            {
                return int.Parse(tempValue.Trim());
            }

            StoreDefault("RollingLogfileSizeInMB", defaultValue.ToString());
            return defaultValue;
        }

        /// <summary>
        /// The count is returned as read, so zero or negative values pass through unchanged.
        /// </summary>
        public static int GetRollingLogFileCountIfExistsOrSetDefault(int defaultValue)
        {
            string tempValue;

            try
            {
                tempValue = ConfigurationManager.AppSettings["RollingLogfileCount"];
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "RollingLogfileCount", ex.Message));
            }

            if (!string.IsNullOrEmpty(tempValue))
            {
                return int.Parse(tempValue.Trim());
            }

            StoreDefault("RollingLogfileCount", defaultValue.ToString());
            return defaultValue;
        }

        /// <summary>
        /// The key read and stored is exactly LogThreaIdInfo, so a configuration entry must carry
        /// that name to be found.
        /// </summary>
        public static bool GetLogThreadIdInfoIfExistsOrSetDefault(bool defaultValue)
        {
            string tempValue;

            try
            {
                tempValue = ConfigurationManager.AppSettings["LogThreaIdInfo"];
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "LogThreaIdInfo", ex.Message));
            }

            if (!string.IsNullOrEmpty(tempValue))
            {
                return bool.Parse(tempValue.Trim());
            }

            StoreDefault("LogThreaIdInfo", defaultValue.ToString());
            return defaultValue;
        }

        /// <summary>
        /// Follows the same bool rules as the other flag getters, under the LogMutexInfo key.
        /// </summary>
        public static bool GetLogMutexInfoIfExistsOrSetDefault(bool defaultValue)
        {
            string tempValue;

            try
            {
                tempValue = ConfigurationManager.AppSettings["LogMutexInfo"];
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "LogMutexInfo", ex.Message));
            }

            if (!string.IsNullOrEmpty(tempValue))
            {
                return bool.Parse(tempValue.Trim());
            }

            StoreDefault("LogMutexInfo", defaultValue.ToString());
            return defaultValue;
        }

        /// <summary>
        /// The data root directory comes back trimmed, so leading or trailing spaces in the
        /// configured path are dropped.
        /// </summary>
        public static string GetDataRootFolderIfExistsOrSetDefault(string defaultValue)
        {
            string tempValue;

            try
            {
                tempValue = ConfigurationManager.AppSettings["DataRootDirectory"];
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "DataRootDirectory", ex.Message));
            }

            if (!string.IsNullOrEmpty(tempValue))
            {
                return tempValue.Trim();
            }

            StoreDefault("DataRootDirectory", defaultValue);
            return defaultValue;
        }

        /// <summary>
        /// The frequency in seconds is parsed as an int: "30" yields 30, while fractional text such
        /// as "0.5" throws FormatException.
        /// </summary>
        public static int GetClusterStateCheckFrequencyInSecsIfExistsOrSetDefault(int defaultValue)
        {
            string tempValue;

            try
            {
                tempValue = ConfigurationManager.AppSettings["ClusterStateCheckFrequencyInSecs"];
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "ClusterStateCheckFrequencyInSecs", ex.Message));
            }

            if (!string.IsNullOrEmpty(tempValue))
            {
                return int.Parse(tempValue.Trim());
            }

            StoreDefault("ClusterStateCheckFrequencyInSecs", defaultValue.ToString());
            return defaultValue;
        }

        public static string GetStatisticsManagerCsvDelimiterIfExistsOrSetDefault(string defaultValue)
        {
            string tempValue;

            try
            {
                tempValue = ConfigurationManager.AppSettings["StatisticsLoggingDelimiter"];
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "StatisticsLoggingDelimiter", ex.Message));
            }

            if (!string.IsNullOrEmpty(tempValue))
            {
                // Trim also removes whitespace delimiters, so an entry made of a single tab or
                // space comes back as an empty string.
                return tempValue.Trim();
            }

            StoreDefault("StatisticsLoggingDelimiter", defaultValue);
            return defaultValue;
        }

        /// <summary>
        /// The enablement flag follows the same bool parsing and storing rules as
        /// SecureSearchEnabled.
        /// </summary>
        public static bool GetStatisticsManagerEnablementIfExistsOrSetDefault(bool defaultValue)
        {
            string tempValue;

            try
            {
                tempValue = ConfigurationManager.AppSettings["StatisticsLoggingEnabled"];
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "StatisticsLoggingEnabled", ex.Message));
            }

            if (!string.IsNullOrEmpty(tempValue))
            {
                return bool.Parse(tempValue.Trim());
            }

            StoreDefault("StatisticsLoggingEnabled", defaultValue.ToString());
            return defaultValue;
        }

        /// <summary>
        /// The statistics file name is returned trimmed, with no path handling.
        /// </summary>
        public static string GetStatisticsManageFilenameIfExistsOrSetDefault(string defaultValue)
        {
            string tempValue;

            try
            {
                tempValue = ConfigurationManager.AppSettings["StatisticsLoggingFilename"];
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "StatisticsLoggingFilename", ex.Message));
            }

            if (!string.IsNullOrEmpty(tempValue))
            {
                return tempValue.Trim();
            }

            StoreDefault("StatisticsLoggingFilename", defaultValue);
            return defaultValue;
        }

        public static TimeSpan GetStatisticsManagerReportingFrequencyIfExistsOrSetDefault(TimeSpan defaultValue)
        {
            string tempValue;

            try
            {
                tempValue = ConfigurationManager.AppSettings["StatisticsLoggingReportingFrequency"];
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "StatisticsLoggingReportingFrequency", ex.Message));
            }

            if (!string.IsNullOrEmpty(tempValue))
            {
                // TimeSpan.Parse reads "00:05:00" as five minutes, while a bare integer such as
                // "5" means five days; malformed text throws FormatException unwrapped.
                return TimeSpan.Parse(tempValue.Trim());
            }

            // TimeSpan.ToString writes the constant format, so five minutes is stored as
            // "00:05:00", which TimeSpan.Parse reads back as the same value.
            StoreDefault("StatisticsLoggingReportingFrequency", defaultValue.ToString());
            return defaultValue;
        }

        /// <summary>
        /// Uses the same parsing and storing rules as the reporting frequency, under the key for
        /// resource reporting.
        /// </summary>
        public static TimeSpan GetStatisticsManagerProcessResourcesTrackingTimeIfExistsOrSetDefault(TimeSpan defaultValue)
        {
            string tempValue;

            try
            {
                tempValue = ConfigurationManager.AppSettings["StatisticsLoggingResourcesReportingFrequency"];
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "StatisticsLoggingResourcesReportingFrequency", ex.Message));
            }

            if (!string.IsNullOrEmpty(tempValue))
            {
                return TimeSpan.Parse(tempValue.Trim());
            }

            StoreDefault("StatisticsLoggingResourcesReportingFrequency", defaultValue.ToString());

            return defaultValue;
        }

        public static List<string> GetStatisticsManagerDatabaseNamesFilterIfExistsOrSetDefault(List<string> defaultValue)
        {
            string configEntry;
            try
            {
                configEntry = ConfigurationManager.AppSettings["StatisticsLoggingDatabaseNamesFiltered"];
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "StatisticsLoggingDatabaseNamesFiltered", ex.Message));
            }

            if (!string.IsNullOrEmpty(configEntry))
            {
                // The entry is split on ';' and each part is trimmed: "db1; db2" yields ["db1",
                // "db2"], while a trailing separator, as in "db1;", adds an empty string as a
                // second element.
                string[] configEntryArray = configEntry.Split(';');
                List<string> configEntryList = configEntryArray.Select(database => database.Trim()).ToList();
                return configEntryList;
            }

            // No Configfile entry -> Set Default configfile entry
            string defaultEntry = "";
            // The default list is joined with ';' so the read path can split it back: ["db1",
            // "db2"] is stored as "db1;db2". A null or empty list stores an empty entry, which
            // later reads still treat as missing.
            if (defaultValue != null)
            {
                for (int i = 0; i < defaultValue.Count; i++)
                {
                    if (i == 0)
                    {
                        defaultEntry = defaultValue[i];
                    }
                    else
                    {
                        defaultEntry += ";" + defaultValue[i];
                    }
                }
            }

            StoreDefault("StatisticsLoggingDatabaseNamesFiltered", defaultEntry);
            // The caller's own list instance is returned, not a copy; a configured entry instead
            // yields a new list on every call.
            return defaultValue;
        }

        public static bool GetStatisticsManagerFilterAllDatabasesIfExistsOrSetDefault(bool defaultValue)
        {
            string tempValue;

            try
            {
                tempValue = ConfigurationManager.AppSettings["StatisticsLoggingFilterAllDatabases"];
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "StatisticsLoggingFilterAllDatabases", ex.Message));
            }

            if (!string.IsNullOrEmpty(tempValue))
            {
                return bool.Parse(tempValue.Trim());
            }

            StoreDefault("StatisticsLoggingFilterAllDatabases", defaultValue.ToString());
            return defaultValue;
        }

        public static List<QueryInterfaceOperation> GetStatisticsManagerOperationsFilteredIfExistsOrSetDefault(List<QueryInterfaceOperation> defaultValue)
        {
            string tempValue;

            try
            {
                tempValue = ConfigurationManager.AppSettings["StatisticsLoggingOperationsFiltered"];
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "StatisticsLoggingOperationsFiltered", ex.Message));
            }

            if (!string.IsNullOrEmpty(tempValue))
            {
                var valueTokens = tempValue.Split(';');
                List<QueryInterfaceOperation> filteredOperations = new List<QueryInterfaceOperation>();
                foreach (string valueToken in valueTokens)
                {
                    // Enum.Parse ignores case here, so names that differ from the enum members
                    // only in letter case are accepted, and numeric text is accepted too. An empty
                    // or unknown token throws ArgumentException to the caller, so one bad token
                    // fails the whole list.
                    filteredOperations.Add((QueryInterfaceOperation)Enum.Parse(typeof(QueryInterfaceOperation), valueToken.Trim(), true));
                }

                return filteredOperations;
            }

            string defaultEntry = "";
            if (defaultValue != null)
            {
                for (int i = 0; i < defaultValue.Count; i++)
                {
                    if (i == 0)
                    {
                        defaultEntry = defaultValue[i].ToString();
                    }
                    else
                    {
                        // Concatenating an enum calls its ToString, so the stored entry holds
                        // member names joined by ';', the same form the read path parses back.
                        defaultEntry += ";" + defaultValue[i];
                    }
                }
            }

            StoreDefault("StatisticsLoggingOperationsFiltered", defaultEntry);
            // As with the database list, the default is returned as passed, null included.
            return defaultValue;
        }

        /// <summary>
        /// Follows the shared bool rules under the StatisticsLoggingLimitReportingPeriod key.
        /// </summary>
        public static bool GetStatisticsManagerLimitReportingPeriodIfExistsOrSetDefault(bool defaultValue)
        {
            string tempValue;

            try
            {
                tempValue = ConfigurationManager.AppSettings["StatisticsLoggingLimitReportingPeriod"];
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "StatisticsLoggingLimitReportingPeriod", ex.Message));
            }

            if (!string.IsNullOrEmpty(tempValue))
            {
                return bool.Parse(tempValue.Trim());
            }

            StoreDefault("StatisticsLoggingLimitReportingPeriod", defaultValue.ToString());
            return defaultValue;
        }

        public static DateTime GetStatisticsManagerLoggingStartTimeIfExistsOrSetDefault(DateTime defaultValue)
        {
            string tempValue;

            try
            {
                tempValue = ConfigurationManager.AppSettings["StatisticsLoggingStartTime"];
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "StatisticsLoggingStartTime", ex.Message));
            }

            if (!string.IsNullOrEmpty(tempValue))
            {
                return DateTime.Parse(tempValue.Trim());
            }

            // The default is written with invariant-culture formatting, so the stored text does
            // not depend on the machine's regional settings.
            StoreDefault("StatisticsLoggingStartTime", defaultValue.ToString(CultureInfo.InvariantCulture));
            return defaultValue;
        }

        /// <summary>
        /// Mirrors the start-time getter under its own key, including the invariant-culture
        /// formatting of the stored default.
        /// </summary>
        public static DateTime GetStatisticsManagerLoggingEndTimeIfExistsOrSetDefault(DateTime defaultValue)
        {
            string tempValue;

            try
            {
                tempValue = ConfigurationManager.AppSettings["StatisticsLoggingEndTime"];
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "StatisticsLoggingEndTime", ex.Message));
            }

            if (!string.IsNullOrEmpty(tempValue))
            {
                return DateTime.Parse(tempValue.Trim());
            }

            StoreDefault("StatisticsLoggingEndTime", defaultValue.ToString(CultureInfo.InvariantCulture));
            return defaultValue;
        }

        /// <summary>
        /// The three Show...TimingStatistics getters differ only in their key and follow the same
        /// bool parsing and storing rules.
        /// </summary>
        public static bool GetStatisticsManagerShowTimingStatisticsIfExistsOrSetDefault(bool defaultValue)
        {
            string tempValue;

            try
            {
                tempValue = ConfigurationManager.AppSettings["ShowTimingStatistics"];
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "ShowTimingStatistics", ex.Message));
            }

            if (!string.IsNullOrEmpty(tempValue))
            {
                return bool.Parse(tempValue.Trim());
            }

            StoreDefault("ShowTimingStatistics", defaultValue.ToString());
            return defaultValue;
        }

        public static bool GetStatisticsManagerShowIoTimingStatisticsIfExistsOrSetDefault(bool defaultValue)
        {
            string tempValue;

            try
            {
                tempValue = ConfigurationManager.AppSettings["ShowIoTimingStatistics"];
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "ShowIoTimingStatistics", ex.Message));
            }

            if (!string.IsNullOrEmpty(tempValue))
            {
                return bool.Parse(tempValue.Trim());
            }

            StoreDefault("ShowIoTimingStatistics", defaultValue.ToString());
            return defaultValue;
        }

        public static bool GetStatisticsManagerShowSynchTimingStatisticsIfExistsOrSetDefault(bool defaultValue)
        {
            string tempValue;

            try
            {
                tempValue = ConfigurationManager.AppSettings["ShowSynchTimingStatistics"];
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "ShowSynchTimingStatistics", ex.Message));
            }

            if (!string.IsNullOrEmpty(tempValue))
            {
                return bool.Parse(tempValue.Trim());
            }

            StoreDefault("ShowSynchTimingStatistics", defaultValue.ToString());
            return defaultValue;
        }

        /// <summary>
        /// A configured LogAllQueries value must be bool text; anything else throws FormatException
        /// from bool.Parse.
        /// </summary>
        public static bool GetLogAllQueriesIfExistsOrSetDefault(bool defaultValue)
        {
            string tempValue;

            try
            {
                tempValue = ConfigurationManager.AppSettings["LogAllQueries"];
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "LogAllQueries", ex.Message));
            }

            if (!string.IsNullOrEmpty(tempValue))
            {
                return bool.Parse(tempValue.Trim());
            }

            StoreDefault("LogAllQueries", defaultValue.ToString());
            return defaultValue;
        }

        public static TimeSpan GetLogQueriesIfOverTimeThresholdIfExistsOrSetDefault(TimeSpan defaultValue)
        {
            string tempValue;

            try
            {
                tempValue = ConfigurationManager.AppSettings["LogQueriesIfOverTimeThreshold"];
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format(Shared_lng.FailReadValueFromConfigFile, "LogQueriesIfOverTimeThreshold", ex.Message));
            }

            if (!string.IsNullOrEmpty(tempValue))
            {
                // Configured text is converted by Shared.Parser.StringToTimeSpan rather than by
                // TimeSpan.Parse, so that parser defines which formats are accepted.
                return Galtarix.QUANODOR.Shared.Parser.StringToTimeSpan(tempValue.Trim());
            }

            // The default is still stored with TimeSpan.ToString in its constant format, and a
            // later read passes that text to StringToTimeSpan.
            StoreDefault("LogQueriesIfOverTimeThreshold", defaultValue.ToString());
            return defaultValue;
        }
    }
}
