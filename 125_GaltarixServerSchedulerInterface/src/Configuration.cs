using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Globalization;
using System.Linq.Expressions;
using System.Runtime.CompilerServices;
using Microsoft.Win32;
using Galtarix.Server.Scheduler.Interface;

namespace Galtarix.Mailroom.Application
{
    /// <summary>
    /// Settings of the server scheduler, its worker processes and services, kept in the registry
    /// under HKLM\SOFTWARE\Galtarix\Transformation\4.0\Server; the log settings stand under
    /// ...\Logging, where the modules' logger reads them too. Instance reads them for the
    /// services. The configuration screen edits an instance of its own: changes are held,
    /// announced through PropertyChanged, and written by Commit. A value missing from the registry
    /// reads as the default given with its property.
    /// </summary>
    public class Configuration : INotifyPropertyChanged
    {
        private const string ServerKey = "SOFTWARE\\Galtarix\\Transformation\\4.0\\Server";
        private const string LoggingKey = "SOFTWARE\\Galtarix\\Transformation\\4.0\\Logging";
        private const string RegistryKeyPrefix = "RegistryKey";

        private static Configuration _instance;

        /// <summary>
        /// Changes not yet committed, by property name: registry key, value name and value.
        /// </summary>
        private readonly Dictionary<string, Tuple<string, string, object>> _changes = new Dictionary<string, Tuple<string, string, object>>();

        public event PropertyChangedEventHandler PropertyChanged;

        public static Configuration Instance
        {
            get { return _instance ?? (_instance = new Configuration()); }
        }

        #region settings

        /// <summary>
        /// Age in days after which log files are purged; a negative value keeps them.
        /// </summary>
        public int PurgeDays { get { return Get(30, null, LoggingKey); } set { Set(value, null, LoggingKey); } }

        public SchedulerLogLevel LogLevelScheduler { get { return Get(SchedulerLogLevel.Error, null, LoggingKey); } set { Set(value, null, LoggingKey); } }

        public string AppLogFilePath { get { return Get<string>(null, null, LoggingKey); } set { Set(value, null, LoggingKey); } }

        /// <summary>
        /// Language of the services, read by the services' culture setup from the same value.
        /// </summary>
        public string ServiceLanguage { get { return Get(string.Empty); } set { Set(value); } }

        /// <summary>
        /// Logon account the services use for the capture server; edited in its own boxes, not in
        /// the property grid.
        /// </summary>
        [Browsable(false)]
        public string UserName { get { return Get(string.Empty, "Username"); } set { Set(value, "Username"); } }

        [Browsable(false)]
        public string Password { get { return Get(string.Empty, "PasswordAC"); } set { Set(value, "PasswordAC"); } }

        public string RegistryKeyLogfilePath { get { return Get<string>(null, "LogFilePath", LoggingKey); } set { Set(value, "LogFilePath", LoggingKey); } }

        /// <summary>
        /// Minutes over which the floating averages of the performance counters are taken.
        /// </summary>
        public int RegistryKeyLifeTimePerformanceCounter { get { return Get(60); } set { Set(value); } }

        /// <summary>
        /// TCP port of the scheduler service: TCP_Port_Scheduler, else TCP_port, else 5000.
        /// </summary>
        public int RegistryKeySchedulerPort { get { return Get(Get(5000, "TCP_port"), "TCP_Port_Scheduler"); } set { Set(value, "TCP_Port_Scheduler"); } }

        public string RegistryValueSnapShotPath { get { return Get<string>(null, "SnapShotPath"); } set { Set(value, "SnapShotPath"); } }

        public bool RegistryKeyAutoStartBatchProcessing { get { return Get(false); } set { Set(value); } }

        public BatchMode RegistryKeyBatchMode { get { return Get(BatchMode.Both); } set { Set(value); } }

        /// <summary>
        /// Full path of ExtractionProcess.exe; null lets the scheduler look beside its assembly.
        /// </summary>
        public string RegistryKeyExtractionProcessFilePath { get { return Get<string>(null); } set { Set(value); } }

        public string RegistryKeyMailroomProcessFilePath { get { return Get<string>(null); } set { Set(value); } }

        /// <summary>
        /// Minutes until a task sent to an extraction process times out.
        /// </summary>
        public int RegistryKeyExtractionProcessTimeout { get { return Get(60 * 24); } set { Set(value); } }

        public int RegistryKeyExtractionProcessRestartCounter { get { return Get(1000); } set { Set(value); } }

        public int RegistryKeyExtractionProcessRetryOnError { get { return Get(2); } set { Set(value); } }

        public int RegistryKeyMailroomProcessRestartCounter { get { return Get(1000); } set { Set(value); } }

        public int RegistryKeyMailroomProcessRetryOnError { get { return Get(2); } set { Set(value); } }

        /// <summary>
        /// Wake-up interval of the load balancer as a TimeSpan string; null keeps the scheduler's own.
        /// </summary>
        public string RegistryKeyLoadBalancerWakeUpTimeSpan { get { return Get<string>(null); } set { Set(value); } }

        /// <summary>
        /// The limits below mean "no limit" at 0.
        /// </summary>
        public int RegistryKeyMinBatches { get { return Get(0); } set { Set(value); } }

        public int RegistryKeyMaxBatches { get { return Get(0); } set { Set(value); } }

        public int RegistryKeyMaxPartitions { get { return Get(0); } set { Set(value); } }

        public int RegistryKeyMaxUsedCores { get { return Get(0); } set { Set(value); } }

        public int RegistryKeyMaxMemoryUsageInMb { get { return Get(0); } set { Set(value); } }

        #endregion

        #region change tracking

        [Browsable(false)]
        public bool Modified
        {
            get { return _changes.Count > 0; }
        }

        public bool IsModified<T>(Expression<Func<T>> property)
        {
            return _changes.ContainsKey(((MemberExpression)property.Body).Member.Name);
        }

        /// <summary>
        /// Writes the held changes to the registry: numbers and flags as DWORD, text and enum
        /// names as string.
        /// </summary>
        public void Commit()
        {
            foreach (Tuple<string, string, object> change in _changes.Values)
            {
                using (RegistryKey key = Registry.LocalMachine.CreateSubKey(change.Item1))
                {
                    object value = change.Item3;
                    if (value is bool)
                    {
                        value = (bool)value ? 1 : 0;
                    }
                    key.SetValue(change.Item2, value ?? string.Empty);
                }
            }
            _changes.Clear();
        }

        #endregion

        #region private methods

        private T Get<T>(T defaultValue, string valueName = null, string keyName = ServerKey, [CallerMemberName] string property = null)
        {
            Tuple<string, string, object> change;
            if (_changes.TryGetValue(property, out change))
            {
                return (T)change.Item3;
            }

            object value;
            using (RegistryKey key = Registry.LocalMachine.OpenSubKey(keyName))
            {
                value = key?.GetValue(ValueName(property, valueName));
            }

            if (value == null)
            {
                return defaultValue;
            }
            if (typeof(T).IsEnum)
            {
                return (T)Enum.Parse(typeof(T), value.ToString(), true);
            }
            return (T)Convert.ChangeType(value, typeof(T), CultureInfo.InvariantCulture);
        }

        private void Set<T>(T value, string valueName = null, string keyName = ServerKey, [CallerMemberName] string property = null)
        {
            _changes[property] = Tuple.Create(keyName, ValueName(property, valueName), (object)value);
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(property));
        }

        /// <summary>
        /// The registry value is named after the property, without the RegistryKey prefix, unless
        /// a name is given.
        /// </summary>
        private static string ValueName(string property, string valueName)
        {
            if (valueName != null)
            {
                return valueName;
            }
            return property.StartsWith(RegistryKeyPrefix) ? property.Substring(RegistryKeyPrefix.Length) : property;
        }

        #endregion
    }
}
