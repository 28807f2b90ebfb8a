/*
 * Checks how command-line switches turn into ConfigSettings. Parse splits the arguments with the
 * shared parser, using "=" as separator, and hands the resulting dictionary to the settings
 * mapper, which gives null for arguments it rejects. One test passes a long list of switches,
 * short and long forms together, and compares every resulting value. Another starts a ServerHost
 * with a log folder and level, then reads the log file the run leaves behind. A third expects null
 * for a doubled port switch and for help.
 */
using System;
using System.Collections.Generic;
using System.IO;
using Galtarix.QUANODOR.Global;
using Galtarix.QUANODOR.Server;
using Galtarix.QUANODOR.Shared;
using Galtarix.QUANODOR.Shared.Statistics;
using Xunit;

namespace Galtarix.QUANODOR.Service.Tests
{
    public class CommandLineSwitchTests
    {
        // The console mode's parsing: the arguments as the program splits them, then mapped onto the settings.
        private static ConfigSettings Parse(params string[] args)
        {
            // The separator splits "/p=23000" into key "/p" and value "23000"; keys come back in
            // lower case, as the shared parser tests show.
            return ParseParametersToConfigSettings.Parse(CommandLineParser.Parse(args, true, "="));
        }

        [Fact]
        public void EverySwitchSetsItsSetting()
        {
            // Short and long forms of a switch are given side by side with equal values (/t with
            // /testmode, /i with /instance, /ll with /loglevel), so both spellings are accepted
            // together; the port is given only as /p because /p beside /port yields null below.
            ConfigSettings settings = Parse(
                "/t", "/testmode", "/i=Inst", "/instance=Inst", "/b=/data/q", "/basefolder=/data/q", "/p=23000",
                "/ll=debug", "/loglevel=debug", "/language=de-DE", "/restrictedmode", "/groupname=Admins", "/logfilepath=/logs",
                "/clienttcpbindingclosetimeoutinsecs=1", "/clienttcpbindingopentimeoutinsecs=2", "/clienttcpbindingreceivetimeoutinsecs=3", "/clienttcpbindingsendtimeoutinsecs=4",
                "/configtcpbindingclosetimeoutinsecs=5", "/configtcpbindingopentimeoutinsecs=6", "/configtcpbindingreceivetimeoutinsecs=7", "/configtcpbindingsendtimeoutinsecs=8",
                "/streamingtcpbindingclosetimeoutinsecs=9", "/streamingtcpbindingopentimeoutinsecs=10", "/streamingtcpbindingreceivetimeoutinsecs=11", "/streamingtcpbindingsendtimeoutinsecs=12",
                "/ksmsmaximumresultcountthreshold=50",
                "/statisticslogdelimiter=|", "/statisticsloggingenabled=true", "/statisticsloggingfilename=stats.csv",
                "/statisticsloggingreportingfrequency=00:10:00", "/statisticsloggingresourcesreportingfrequency=00:00:30",
                "/statisticsloggingdatabasenamesfiltered=Vendors;Orders", "/statisticsloggingfilteralldatabases=true",
                "/statisticsloggingoperationsfiltered=search;ping", "/statisticslogginglimitreportingperiod=true",
                "/statisticsloggingstarttime=2026-01-02", "/statisticsloggingendtime=2026-02-03",
                "/showtimingstatistics=false", "/showiotimingstatistics=false", "/showsynchtimingstatistics=false",
                "/logqueriesifovertimethreshold=250", "/logallqueries=true");

            // The test-mode switches surface as SelfHosting.
            Assert.True(settings.SelfHosting);
            // These show the mappings: /ll=debug becomes LogLevel.Debug, /restrictedmode becomes
            // RunningMode.SingleNodeMode, and the query threshold 250 is read as milliseconds.
            Assert.Equal(new object[] { "Inst", "/data/q", 23000, LogLevel.Debug, "de-DE", RunningMode.SingleNodeMode, "Admins", "/logs", 50, TimeSpan.FromMilliseconds(250), true },
                new object[] { settings.InstanceName, settings.DataRootFolder, settings.Port, settings.LogLevel, settings.Language, settings.RunningMode, settings.QuanodorGroupName, settings.LogFilePath, settings.QuanodorMaximumResultCountThreshold, settings.LogQueriesIfOverTimeThreshold, settings.LogAllQueries });
            // The twelve timeouts were given 1 to 12 in switch order, so a switch mapped onto the
            // wrong interface or direction shows up as a misplaced number.
            Assert.Equal(new[] { 1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12 }, new[]
            {
                settings.ClientInterfaceTcpBindingCloseTimeoutInSecs, settings.ClientInterfaceTcpBindingOpenTimeoutInSecs, settings.ClientInterfaceTcpBindingReceiveTimeoutInSecs, settings.ClientInterfaceTcpBindingSendTimeoutInSecs,
                settings.ConfigInterfaceTcpBindingCloseTimeoutInSecs, settings.ConfigInterfaceTcpBindingOpenTimeoutInSecs, settings.ConfigInterfaceTcpBindingReceiveTimeoutInSecs, settings.ConfigInterfaceTcpBindingSendTimeoutInSecs,
                settings.StreamingInterfaceTcpBindingCloseTimeoutInSecs, settings.StreamingInterfaceTcpBindingOpenTimeoutInSecs, settings.StreamingInterfaceTcpBindingReceiveTimeoutInSecs, settings.StreamingInterfaceTcpBindingSendTimeoutInSecs
            });
            StatisticsManagerSettings statistics = settings.StatisticsManagerSettings;
            // The frequencies parse as TimeSpan text: "00:10:00" is ten minutes and "00:00:30" is
            // thirty seconds. The resources frequency lands in ProcessResourcesTrackingTime.
            Assert.Equal(new object[] { "|", true, "stats.csv", TimeSpan.FromMinutes(10), TimeSpan.FromSeconds(30), true, true, new DateTime(2026, 1, 2), new DateTime(2026, 2, 3), false, false, false },
                new object[] { statistics.CsvDelimiter, statistics.Enabled, statistics.Filename, statistics.ReportingFrequency, statistics.ProcessResourcesTrackingTime, statistics.FilterAllDatabasesStatistics, statistics.LimitReportingPeriod, statistics.LoggingStartTime, statistics.LoggingEndTime, statistics.ShowTimingStatistics, statistics.ShowIoTimingStatistics, statistics.ShowSynchTimingStatistics });
            // List switches are split at ';' and keep their order; lower-case operation names map
            // onto the enum members.
            Assert.Equal(new List<string> { "Vendors", "Orders" }, statistics.DatabaseNamesFilter);
            Assert.Equal(new List<QueryInterfaceOperation> { QueryInterfaceOperation.Search, QueryInterfaceOperation.Ping }, statistics.OperationsFiltered);
        }

        [Fact]
        public void LogIsWrittenWhereTheSwitchSaysAtItsLevel()
        {
            // A fresh folder for each run, removed in finally, so a log left by an earlier run
            // cannot satisfy the assert.
            string folder = Path.Combine(Path.GetTempPath(), "quanodor-log-" + Guid.NewGuid().ToString("N"));
            try
            {
                // The host is disposed at once because only the log lines written during startup
                // are needed.
                using (new ServerHost("/logfilepath=" + folder, "/ll=debug"))
                {
                }
                string log = File.ReadAllText(Path.Combine(folder, "QUANODOR.log"));
                // Written at the start, at DEBUG only.
                Assert.Contains("InitPerfromanceCounter Start", log);
            }
            finally
            {
                if (Directory.Exists(folder)) Directory.Delete(folder, true);
            }
        }

        [Fact]
        public void UnknownSwitchOrHelpGivesNoSettings()
        {
            // Null is expected when /port is given beside /p, and when /? is given alone.
            Assert.Null(Parse("/p=23000", "/port=23000"));
            Assert.Null(Parse("/?"));
        }
    }
}
