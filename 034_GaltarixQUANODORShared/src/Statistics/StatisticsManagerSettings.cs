/*
 * Holds the options StatisticsManager reads: the on/off switch, sampling and reporting intervals,
 * an optional logging time window, and exclusion filters by database name and by operation. Every
 * instance field starts from a public static default. The static fields are set when the type is
 * initialized, before any instance exists, so the instance defaults are valid even though the
 * statics are declared further down the file.
 */
using System;
using System.Collections.Generic;
using Galtarix.QUANODOR.Global;

namespace Galtarix.QUANODOR.Shared.Statistics
{
    public class StatisticsManagerSettings
    {
        public string Filename = DefaultFilename;

        public string CsvDelimiter = DefaultCsvDelimiter;

        /// <summary>
        /// Off by default, so a manager built with default settings starts no threads and drops
        /// every report.
        /// </summary>
        public bool Enabled = DefaultEnabledSetting;

        public TimeSpan ReportingFrequency = DefaultReportingFrequencyTimespan;

        public TimeSpan ProcessResourcesTrackingTime = DefaultProcessResourcesTrackingTimespan;

        /// <summary>
        /// When true, both gathering and reporting happen only between LoggingStartTime and
        /// LoggingEndTime.
        /// </summary>
        public bool LimitReportingPeriod = DefaultLimitReportingPeriod;

        public DateTime LoggingStartTime = DefaultLoggingStartTime;

        public DateTime LoggingEndTime = DefaultLoggingEndTime;

        public bool FilterAllDatabasesStatistics = DefaultFilterAllDatabasesStatistics;

        /// <summary>
        /// A null value disables name filtering; any name in the list is excluded from the
        /// statistics.
        /// </summary>
        public List<string> DatabaseNamesFilter = DefaultDatabaseNamesFilter;

        public List<QueryInterfaceOperation> OperationsFiltered = DefaultOperationNamesFilter;

        public bool ShowTimingStatistics = DefaultShowTimingStatistics;

        public bool ShowIoTimingStatistics = DefaultShowIoTimingStatistics;

        public bool ShowSynchTimingStatistics = DefaultShowSynchTimingStatistics;


        public static readonly string DefaultFilename = "StatisticsLog.csv";
        public static readonly string DefaultCsvDelimiter = ";";
        public static readonly bool DefaultEnabledSetting = false;

        /// <summary>
        /// Five minutes between reports.
        /// </summary>
        public static readonly TimeSpan DefaultReportingFrequencyTimespan = new TimeSpan(0, 5, 0);

        /// <summary>
        /// Five seconds between process resource samples.
        /// </summary>
        public static readonly TimeSpan DefaultProcessResourcesTrackingTimespan = new TimeSpan(0, 0, 5);

        public static readonly  bool DefaultLimitReportingPeriod = false;

        /// <summary>
        /// Captured once, when the type is initialized. The default window therefore runs from that
        /// moment to seven days later, whenever a given instance is created.
        /// </summary>
        public static readonly DateTime DefaultLoggingStartTime = DateTime.Now;

        public static readonly DateTime DefaultLoggingEndTime = DateTime.Now + new TimeSpan(7, 0, 0, 0);

        public static readonly bool DefaultFilterAllDatabasesStatistics = false;

        public static readonly List<string> DefaultDatabaseNamesFilter = null;

        /// <summary>
        /// These operations are excluded from database statistics by default. Settings instances
        /// that keep the default share this one list object.
        /// </summary>
        public static readonly List<QueryInterfaceOperation> DefaultOperationNamesFilter = new List<QueryInterfaceOperation>()
                                                                                  {
                                                                                      QueryInterfaceOperation.GetServerRole,
                                                                                      QueryInterfaceOperation.GetServerClientInterfaceVersion,
                                                                                      QueryInterfaceOperation.GetSearchServerStatus,
                                                                                      QueryInterfaceOperation.GetDatabaseHash,
                                                                                      QueryInterfaceOperation.GetAvailableDatabases,
                                                                                      QueryInterfaceOperation.GetFirstRecordLines,
                                                                                      QueryInterfaceOperation.GetServerType,
                                                                                      QueryInterfaceOperation.GetDatabaseProperties,
                                                                                      QueryInterfaceOperation.Ping,
                                                                                      QueryInterfaceOperation.LogMessage
                                                                                  };

        public static readonly bool DefaultShowTimingStatistics = true;

        public static readonly bool DefaultShowIoTimingStatistics = true;

        public static readonly bool DefaultShowSynchTimingStatistics = true;


    }
}
