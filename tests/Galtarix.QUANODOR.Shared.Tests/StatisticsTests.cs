/*
 * Tests the statistics manager. Recorded operation reports are aggregated per database and per
 * operation, with the filtered databases left out. Background threads hand each period's report,
 * along with sampled process data, to a callback. The aggregated figures are then formatted as CSV
 * rows whose columns match a header built with the same flags.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using Galtarix.QUANODOR.Shared.Statistics;
using Xunit;

namespace Galtarix.QUANODOR.Shared.Tests
{
    public class StatisticsTests
    {
        /// <summary>
        /// Builds a search report whose file I/O time is always 1 ms.
        /// </summary>
        private static DatabaseOperationReport Search(string database, int milliseconds, string result) => new DatabaseOperationReport
        {
            DatabaseName = database,
            Operation = QueryInterfaceOperation.Search,
            OperationResult = result,
            OperationTime = TimeSpan.FromMilliseconds(milliseconds),
            TimeUsedInFileIoOperation = TimeSpan.FromMilliseconds(1)
        };

        [Fact]
        public void OperationsAggregatedIntoAPeriodicReportWrittenAsCsv()
        {
            var reports = new List<StatisticsReport>();
            var sampled = new ManualResetEvent(false);
            // Enabled starts false and is switched on below on this same settings object before
            // the recording, and the manager then accepts the reports. The empty operation filter
            // keeps searches, and 'Hidden' is a database that the first report leaves out.
            var settings = new StatisticsManagerSettings
            {
                Enabled = false,
                ReportingFrequency = TimeSpan.FromSeconds(1),
                ProcessResourcesTrackingTime = TimeSpan.FromMilliseconds(50),
                DatabaseNamesFilter = new List<string> { "Hidden" },
                OperationsFiltered = new List<QueryInterfaceOperation>()
            };
            // The first report goes out at the start, it may be before the resource sampler's first sample (its process
            // data is then null); a period in which the sampler has sampled reports the process's data.
            var manager = new StatisticsManager(report =>
            {
                // The callback runs on the manager's threads, so the list is locked.
                lock (reports) reports.Add(report);
                if (report.ProcessStatisticsData != null) sampled.Set();
            }, settings);
            try
            {
                // The searches are recorded before the reporting threads start, so that they fall into one period.
                settings.Enabled = true;
                manager.AggregateStatisticReport(Search("Vendors", 10, "3 hits"));
                manager.AggregateStatisticReport(Search("Vendors", 30, "1 hit; exact"));
                manager.AggregateStatisticReport(Search("Hidden", 5, "0 hits"));
                manager.StartpBackgroundThreads();
                // The wait ends once any report carries process data, or fails after 30 seconds.
                Assert.True(sampled.WaitOne(TimeSpan.FromSeconds(30)));
            }
            finally
            {
                // Stopping in finally keeps the threads from outliving a failed test.
                manager.StopBackgroundThreads();
            }

            StatisticsReport first = reports[0];
            Assert.Equal(new[] { "Vendors" }, first.DatabaseStatisticReports.Keys);
            Assert.True(reports.First(report => report.ProcessStatisticsData != null).ProcessStatisticsData.Threads > 0);
            OperationStatisticReport search = first.DatabaseStatisticReports["Vendors"].OperationsStatisticReport[QueryInterfaceOperation.Search];
            string row = OperationStatisticReport.FormatToCsvString(search, ";", true, false, false);
            // Two searches of 10 and 30 ms give count 2, average 20, maximum 30 and minimum 10.
            // The ';' inside a result becomes ',' so that it does not split the row. Here the
            // results come out as '1 hit, exact' before '3 hits', the reverse of the recording
            // order. Both sides use the current culture for F2.
            Assert.Equal(string.Format("2;{0:F2};{1:F2};{2:F2};1 hit, exact;3 hits", 20.0, 30.0, 10.0), row);
            // A header built with the same flags has exactly as many columns as the row.
            Assert.Equal(row.Split(';').Length, OperationStatisticReport.CsvHeader(QueryInterfaceOperation.Search, ";", "Vendors", true, false, false).Split(';').Length);
        }
    }
}
