using System;
using System.Collections.Generic;
using System.Threading;
using Galtarix.QUANODOR.Shared.Statistics;
using Xunit;

namespace Galtarix.QUANODOR.Shared.Tests
{
    public class StatisticsTests
    {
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
            var reported = new ManualResetEvent(false);
            var settings = new StatisticsManagerSettings
            {
                Enabled = false,
                ReportingFrequency = TimeSpan.FromSeconds(3),
                ProcessResourcesTrackingTime = TimeSpan.FromMilliseconds(50),
                DatabaseNamesFilter = new List<string> { "Hidden" },
                OperationsFiltered = new List<QueryInterfaceOperation>()
            };
            var manager = new StatisticsManager(report =>
            {
                if (report.DatabaseStatisticReports == null) return;
                lock (reports) reports.Add(report);
                reported.Set();
            }, settings);
            try
            {
                // The searches are recorded before the reporting threads start, so that they fall into one period.
                settings.Enabled = true;
                manager.AggregateStatisticReport(Search("Vendors", 10, "3 hits"));
                manager.AggregateStatisticReport(Search("Vendors", 30, "1 hit; exact"));
                manager.AggregateStatisticReport(Search("Hidden", 5, "0 hits"));
                manager.StartpBackgroundThreads();
                Assert.True(reported.WaitOne(TimeSpan.FromSeconds(10)));
            }
            finally
            {
                manager.StopBackgroundThreads();
            }

            StatisticsReport first = reports[0];
            Assert.Equal(new[] { "Vendors" }, first.DatabaseStatisticReports.Keys);
            Assert.NotNull(first.ProcessStatisticsData);
            Assert.True(first.ProcessStatisticsData.Threads > 0);
            OperationStatisticReport search = first.DatabaseStatisticReports["Vendors"].OperationsStatisticReport[QueryInterfaceOperation.Search];
            string row = OperationStatisticReport.FormatToCsvString(search, ";", true, false, false);
            Assert.Equal(string.Format("2;{0:F2};{1:F2};{2:F2};1 hit, exact;3 hits", 20.0, 30.0, 10.0), row);
            Assert.Equal(row.Split(';').Length, OperationStatisticReport.CsvHeader(QueryInterfaceOperation.Search, ";", "Vendors", true, false, false).Split(';').Length);
        }
    }
}
