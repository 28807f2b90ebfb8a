/*
 * Starts a server with statistics logging into a per-test temporary folder and reads back the CSV
 * it writes. Rows parses that file, which may hold several header lines beginning with "Date", and
 * keys each data row by the latest header. Sum totals one column across the rows that have it. One
 * test runs three searches and polls until their counts are reported; the other leaves logging off
 * and expects no file.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Threading;
using Xunit;

namespace Galtarix.QUANODOR.Service.Tests
{
    public class StatisticsLogTests : IDisposable
    {
        /// <summary>
        /// xUnit builds a new instance for each test, so every test gets its own folder, which
        /// Dispose deletes.
        /// </summary>
        private readonly string _folder = Path.Combine(Path.GetTempPath(), "quanodor-statistics-" + Guid.NewGuid().ToString("N"));

        public StatisticsLogTests()
        {
            Directory.CreateDirectory(_folder);
        }

        private string StatisticsFile
        {
            get { return Path.Combine(_folder, "statistics.csv"); }
        }

        private static SearchQuery Words(params string[] words)
        {
            var query = new SearchQuery();
            foreach (string word in words)
                query.AddWord(word);
            return query;
        }

        /// <summary>The file's rows, each as its columns by the header above it.</summary>
        private List<Dictionary<string, string>> Rows()
        {
            var rows = new List<Dictionary<string, string>>();
            // Before the first report there is no file yet; that counts as no rows, so the polling
            // loop can keep going.
            if (!File.Exists(StatisticsFile))
                return rows;
            string[] header = null;
            foreach (string[] cells in File.ReadAllLines(StatisticsFile).Select(line => line.Split(';')))
            {
                // A header replaces the previous one, so each later row is read by the columns of
                // the header above it.
                if (cells[0] == "Date")
                    header = cells;
                else
                    rows.Add(header.Zip(cells, (name, cell) => new { name, cell }).ToDictionary(column => column.name, column => column.cell));
            }
            return rows;
        }

        private static int Sum(IEnumerable<Dictionary<string, string>> rows, string column)
        {
            // Rows without the column add nothing; a non-numeric cell makes int.Parse throw.
            return rows.Where(row => row.ContainsKey(column)).Sum(row => int.Parse(row[column]));
        }

        [Fact]
        public void SearchesAreCountedPerDatabaseWithTheirResult()
        {
            // Half-second frequencies make reports appear quickly enough for the polling loop
            // below.
            using (var host = new ServerHost("/statisticsloggingenabled=true", "/statisticsloggingfilename=" + StatisticsFile,
                "/statisticsloggingreportingfrequency=00:00:00.5", "/statisticsloggingresourcesreportingfrequency=00:00:00.5"))
            {
                string source = Path.Combine(_folder, "vendors.csv");
                File.WriteAllLines(source, new[] { "Name;City", "Smith Ltd;Springfield", "Jones Inc;Shelbyville" });
                Assert.True(host.Config.AddDatabase("Vendors", eDatabaseType.TextFile));
                host.Config.ImportDatabase(new DatabaseProperties
                {
                    DatabaseName = "Vendors",
                    DatabaseSource = source,
                    DatabaseType = eDatabaseType.TextFile,
                    FieldDelimiter = ";",
                    SubfieldDelimiter = " ",
                    FirstLineContainsCaption = true,
                    DatabaseIsActive = true
                });
                Assert.Equal(eDatabaseConfigurationStatus.Ready, host.WaitForImport("Vendors"));

                // Only "Smith Ltd" contains the word, so exactly one result.
                Assert.Single(host.Query.Search("Vendors", Words("smith")).Results);
                host.Query.Search("Vendors", Words("springfield"));
                // A search on a database that does not exist fails at the client, yet it is
                // expected to be counted under its own name.
                Assert.ThrowsAny<Exception>(() => host.Query.Search("Unknown", Words("smith")));

                List<Dictionary<string, string>> rows = Rows();
                // Up to 100 rereads 100 ms apart, about ten seconds, until all three searches
                // appear. The whole file is reread each time because the counts are spread over
                // the rows of several reporting periods.
                for (int i = 0; i < 100 && Sum(rows, "(Vendors) - Search Count") + Sum(rows, "(Unknown) - Search Count") < 3; i++)
                {
                    Thread.Sleep(100);
                    rows = Rows();
                }

                Assert.Equal(2, Sum(rows, "(Vendors) - Search Count"));
                Assert.Equal(1, Sum(rows, "(Unknown) - Search Count"));
                // Exactly one row holds the failed search with count "1"; its message column must
                // name the unknown database.
                Dictionary<string, string> unknown = rows.Single(row => row.ContainsKey("(Unknown) - Search Count") && row["(Unknown) - Search Count"] == "1");
                Assert.Contains("Unknown", unknown["(Unknown) - Search Messsage(longuest operation)"]);
                // Every row that reports Vendors searches must end its message with "hits".
                Assert.All(rows.Where(row => row.ContainsKey("(Vendors) - Search Count") && row["(Vendors) - Search Count"] != "0"),
                    row => Assert.EndsWith("hits", row["(Vendors) - Search Messsage(longuest operation)"]));
            }
        }

        [Fact]
        public void DisabledStatisticsWriteNoFile()
        {
            // Same file name and frequencies as above, but without the enabling switch.
            using (var host = new ServerHost("/statisticsloggingfilename=" + StatisticsFile,
                "/statisticsloggingreportingfrequency=00:00:00.2", "/statisticsloggingresourcesreportingfrequency=00:00:00.2"))
            {
                Assert.ThrowsAny<Exception>(() => host.Query.Search("Unknown", Words("smith")));
                // One second spans several 0.2-second reporting periods in which a file would
                // otherwise have appeared.
                Thread.Sleep(1000);
            }
            Assert.False(File.Exists(StatisticsFile));
        }

        public void Dispose()
        {
            Directory.Delete(_folder, true);
        }
    }
}
