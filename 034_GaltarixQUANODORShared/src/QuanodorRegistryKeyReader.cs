/*
 * Maps each server setting to a registry value under HKEY_LOCAL_MACHINE and returns it typed.
 * Per-instance settings live in a subkey named after the instance below the versioned root, and
 * global ones live in the versioned root itself; SubKeyPath chooses between the two. Most getters
 * pass the path and value name to RegistryKeyReader, which throws when the key or value is missing
 * or cannot be parsed. RegistryKeyPorts, ServiceRunningMode and PingTimeOut open the registry
 * directly, so a gap yields an empty list or a default instead of an exception.
 */
using System;
using System.Collections.Generic;
using Microsoft.Win32;

namespace Galtarix.QUANODOR.Shared
{
    public static class QuanodorRegistryKeyReader
    {
        //registry key
        private const string HklmRegRootServer = @"SOFTWARE\Galtarix\SearchMatchingServer\";
        /// <summary>
        /// Versioned root that every reader in this class resolves values under; it ends in a
        /// backslash so an instance name can be appended directly.
        /// </summary>
        private const string HklmRegRootServerWithVersion = @"SOFTWARE\Galtarix\SearchMatchingServer\5.5\";

        //registry key name
        private const string SecureSearchRegistryKeyName = "SecureSearchEnabled";
        private const string UpdateVersionRegistryKeyName = "UpdateVersion";
        private const string UseDomainRegistryKeyName = "InstallerUseDomainUser";
        private const string PortRegistryKeyName = "CommunicationPort";
        private const string LogLevelRegistryKeyName = "LogLevel";
        private const string ServerLanguageRegistryKeyName = "ServerLanguage";
        private const string LogMutexInfoRegistryKeyName = "LogMutexInfo";
        private const string LogThreaIdInfoRegistryKeyName = "LogThreaIdInfo";

        private const string RollingFileSizeRegistryKeyName = "RollingLogfileSizeInMB";
        private const string RollingFileCountRegistryKeyName = "RollingLogfileCount";
        private const string DatabaseDirectoryRegistryKeyName = "DataRootDirectory";
        private const string LogfilePathRegistryKeyName = "LogfilePath";
        private const string AutoUpdateThreadTimingRegistryKeyName = "DebugAutoUpdateThreadTiming";
        private const string ServiceRunningModeRegistryKeyName = "ServiceRunningMode";

        public static string GetCurrentRootRegistry()
        {
            return HklmRegRootServer;
        }

        /// <summary>
        /// Builds the key path. Global keys use the versioned root as is, and per-instance keys
        /// append the instance name, e.g. "Main" gives
        /// SOFTWARE\Galtarix\SearchMatchingServer\5.5\Main. The root already ends in a backslash, so
        /// no separator is added.
        /// </summary>
        private static string SubKeyPath(bool isQuanodorGlobalKey, string instanceName)
        {
            string subKeyPath = HklmRegRootServerWithVersion;

            if (isQuanodorGlobalKey == false)
            {
                subKeyPath += instanceName;
            }

            return subKeyPath;
        }

        public static string GetCurrentRootRegistryWithVersion()
        {
            return HklmRegRootServerWithVersion;
        }

        /// <summary>
        /// Instance-scoped; throws if the instance subkey or CommunicationPort is missing or not an
        /// integer, whereas RegistryKeyPorts quietly skips such instances.
        /// </summary>
        public static int Port(string instanceName)
        {
            const bool isGlobalKey = false;
            string subKeyPath = SubKeyPath(isGlobalKey, instanceName);
            return RegistryKeyReader.GetAndParseIntegerRegistryValue(subKeyPath, PortRegistryKeyName);
        }

        /// <summary>
        /// Accepts true/false in any case, yes/no, or exactly 0/1, as parsed by
        /// GetAndParseBooleanRegistryValue; anything else throws.
        /// </summary>
        public static bool LogMutexInfo(string instanceName)
        {
            const bool isGlobalKey = false;
            string subKeyPath = SubKeyPath(isGlobalKey, instanceName);
            return RegistryKeyReader.GetAndParseBooleanRegistryValue(subKeyPath, LogMutexInfoRegistryKeyName);
        }

        public static bool LogThreaIdInfo(string instanceName)
        {
            const bool isGlobalKey = false;
            string subKeyPath = SubKeyPath(isGlobalKey, instanceName);
            return RegistryKeyReader.GetAndParseBooleanRegistryValue(subKeyPath, LogThreaIdInfoRegistryKeyName);
        }

        /// <summary>
        /// Enumerates every instance subkey of the versioned root and pairs its name with its port;
        /// a missing root yields an empty list rather than an exception, and the order follows
        /// GetSubKeyNames.
        /// </summary>
        public static List<KeyValuePair<string, int>> RegistryKeyPorts()
        {
            var lstInstanceNamePorts = new List<KeyValuePair<string, int>>();
            using var baseQuanodorRegistryKey = Registry.LocalMachine.OpenSubKey(HklmRegRootServerWithVersion);
            if (baseQuanodorRegistryKey == null)
            {
                return lstInstanceNamePorts;
            }

            var lstInstanceNames = baseQuanodorRegistryKey.GetSubKeyNames();
            foreach (string InstanceName in lstInstanceNames)
            {
                using var instanceKey = Registry.LocalMachine.OpenSubKey(HklmRegRootServerWithVersion + InstanceName);
                // A subkey can disappear between enumeration and opening, so a null key is skipped
                // instead of failing the whole scan.
                if (instanceKey == null)
                {
                    continue;
                }
                // Instances without a port value are left out of the result without any error.
                if (instanceKey.GetValue(PortRegistryKeyName) == null)
                {
                    continue;
                }
                var sPort = instanceKey.GetValue(PortRegistryKeyName).ToString();
                int port;
                // DWORD values stringify as decimal, e.g. 8080 gives "8080" and is added; a string
                // such as "abc" fails TryParse and that instance is dropped.
                if (int.TryParse(sPort, out port))
                {
                    lstInstanceNamePorts.Add(new KeyValuePair<string, int>(InstanceName, port));
                }
            }

            return lstInstanceNamePorts;
        }

        public static LogLevel LogLevel(string instanceName)
        {
            const bool isGlobalKey = false;
            string subKeyPath = SubKeyPath(isGlobalKey, instanceName);
            // Read as raw text so LogLevelConversion decides which spellings are accepted; a
            // missing key or value throws from ReadRegistry before any parsing.
            String logLevelStr = RegistryKeyReader.ReadRegistry(subKeyPath, LogLevelRegistryKeyName);
            LogLevel logLevel;
            if (!LogLevelConversion.TryToParse(logLevelStr, out logLevel))
            {
                // The parse-failure text is nested inside the general read-failure message, so the
                // thrown message names this value within a broader access error.
                var exceptionMessage =
                    string.Format(Shared_lng.RegistryKeyCannotBeParsed, LogLevelRegistryKeyName);
                var completeErrorMessage = string.Format(Shared_lng.FailToAccessOrReadRegistryKey, exceptionMessage);
                throw new Exception(completeErrorMessage);
            }
            return logLevel;
        }

        /// <summary>
        /// Instance-scoped integer with the same behavior as Port: it throws when absent or not an
        /// integer.
        /// </summary>
        public static int AutoUpdateThreadTiming(string instanceName)
        {
            string subKeyPath = SubKeyPath(false, instanceName);
            return RegistryKeyReader.GetAndParseIntegerRegistryValue(subKeyPath, AutoUpdateThreadTimingRegistryKeyName);
        }

        /// <summary>
        /// Returns the stored text unchanged; no path validation or expansion happens here.
        /// </summary>
        public static String LogfilePath(string instanceName)
        {
            const bool isGlobalKey = false;
            string subKeyPath = SubKeyPath(isGlobalKey, instanceName);
            return RegistryKeyReader.ReadRegistry(subKeyPath, LogfilePathRegistryKeyName);
        }

        public static String QuanodorRootDirectoryPath(string instanceName)
        {
            const bool isGlobalKey = false;
            string subKeyPath = SubKeyPath(isGlobalKey, instanceName);
            return RegistryKeyReader.ReadRegistry(subKeyPath, DatabaseDirectoryRegistryKeyName);
        }

        public static String ServerLanguage(string instanceName)
        {
            const bool isGlobalKey = false;
            string subKeyPath = SubKeyPath(isGlobalKey, instanceName);
            return RegistryKeyReader.ReadRegistry(subKeyPath, ServerLanguageRegistryKeyName);
        }

        public static String UpdateVersion(string instanceName)
        {
            const bool isGlobalKey = false;
            string subKeyPath = SubKeyPath(isGlobalKey, instanceName);
            return RegistryKeyReader.ReadRegistry(subKeyPath, UpdateVersionRegistryKeyName);
        }


        /// <summary>
        /// No conversion or range check is applied, so a stored 0 or negative number is returned as
        /// is.
        /// </summary>
        public static int RollingFileSize(string instanceName)
        {
            string subKeyPath = SubKeyPath(false, instanceName);
            return RegistryKeyReader.GetAndParseIntegerRegistryValue(subKeyPath, RollingFileSizeRegistryKeyName);
        }

        public static int RollingFileCount(string instanceName)
        {
            string subKeyPath = SubKeyPath(false, instanceName);
            return RegistryKeyReader.GetAndParseIntegerRegistryValue(subKeyPath, RollingFileCountRegistryKeyName);
        }

        /// <summary>
        /// Global flag: the instance name is ignored because SubKeyPath appends it only for
        /// per-instance keys.
        /// </summary>
        public static bool SecureSearch()
        {
            const bool isGlobalKey = true;
            const string instanceName = "";

            string subKeyPath = SubKeyPath(isGlobalKey, instanceName);
            return RegistryKeyReader.GetAndParseBooleanRegistryValue(subKeyPath, SecureSearchRegistryKeyName);
        }

        /// <summary>
        /// Global value read from the versioned root: "Normal" or "Restricted" (or their numbers).
        /// A missing value means Normal, so the service starts without it.
        /// </summary>
        public static ServiceMode ServiceRunningMode()
        {
            // Opened directly rather than through ReadRegistry, which would throw on a missing
            // value instead of falling back to Normal.
            using var key = Registry.LocalMachine.OpenSubKey(SubKeyPath(true, ""));
            object value = (key != null) ? key.GetValue(ServiceRunningModeRegistryKeyName) : null;
            if (value == null)
            {
                return ServiceMode.Normal;
            }
            ServiceMode mode;
            // Matching is case-insensitive and numeric text parses too, so "restricted" is
            // accepted; a number with no matching member parses but fails IsDefined and throws.
            if (!Enum.TryParse(value.ToString(), true, out mode) || !Enum.IsDefined(typeof(ServiceMode), mode))
            {
                // Unlike LogLevel, this message is not wrapped in the read-failure text.
                throw new Exception(string.Format(Shared_lng.RegistryKeyCannotBeParsed, ServiceRunningModeRegistryKeyName));
            }
            return mode;
        }

        public static Boolean UseDomain()
        {
            const bool isGlobalKey = true;
            const string instanceName = "";

            string subKeyPath = SubKeyPath(isGlobalKey, instanceName);
            return RegistryKeyReader.GetAndParseBooleanRegistryValue(subKeyPath, UseDomainRegistryKeyName);
        }


        /// <summary>
        /// The three throttling value names are inline literals rather than constants; each read
        /// throws if the value is absent or not an integer.
        /// </summary>
        public static int ThrottlingBehaviorMaxConcurrentCalls(string instanceName)
        {
            string subKeyPath = SubKeyPath(false, instanceName);
            return RegistryKeyReader.GetAndParseIntegerRegistryValue(subKeyPath, "ThrottlingMaxConcurrentCalls");
        }

        public static int ThrottlingBehaviorMaxConcurrentInstances(string instanceName)
        {
            string subKeyPath = SubKeyPath(false, instanceName);
            return RegistryKeyReader.GetAndParseIntegerRegistryValue(subKeyPath, "ThrottlingMaxConcurrentInstances");
        }

        public static int ThrottlingBehaviorMaxConcurrentSessions(string instanceName)
        {
            string subKeyPath = SubKeyPath(false, instanceName);
            return RegistryKeyReader.GetAndParseIntegerRegistryValue(subKeyPath, "ThrottlingMaxConcurrentSessions");
        }

        /// <summary>
        /// Global value read from the versioned root: how long, in ms, a client waits for the
        /// pings of its hosts together. A missing value means 1000 ms.
        /// </summary>
        public static int PingTimeOut()
        {
            using var key = Registry.LocalMachine.OpenSubKey(SubKeyPath(true, ""));
            object value = (key != null) ? key.GetValue("PingTimeOut") : null;
            // A missing key or value gives 1000, but a present non-numeric value makes int.Parse
            // throw FormatException directly rather than the formatted exceptions used elsewhere.
            return (value != null) ? int.Parse(value.ToString()) : 1000;
        }
    }
}
