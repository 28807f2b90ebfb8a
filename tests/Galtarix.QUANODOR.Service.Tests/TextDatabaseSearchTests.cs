/*
 * Imports a semicolon text file into a fresh server and searches it through the query proxy. Words
 * builds a full-map query from the given words. The import declares a substitution from "Strasse"
 * to "Street". A search for "smith" and "street" is expected to find both Smith records, whose
 * addresses hold only "Strasse". A search for "City", which occurs only in the caption line,
 * should find nothing.
 */
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Xunit;

namespace Galtarix.QUANODOR.Service.Tests
{
    public class TextDatabaseSearchTests
    {
        private static SearchQuery Words(params string[] words)
        {
            var query = new SearchQuery { MapType = eSearchMap.eFullMap };
            foreach (string word in words)
                query.AddWord(word);
            return query;
        }

        [Fact]
        public void ImportedTextFileIsSearchedThroughTheQueryEndpoint()
        {
            using (var host = new ServerHost())
            {
                // CreateDirectory does nothing if the folder already exists, so this is harmless
                // whether or not the server made it.
                Directory.CreateDirectory(host.DataFolder);
                string source = Path.Combine(host.DataFolder, "vendors.csv");
                File.WriteAllLines(source, new[]
                {
                    "Name;Street;City",
                    "Smith Ltd;Main Strasse 1;Springfield",
                    "Smithson & Co;Hill Strasse 7;Shelbyville",
                    "Jones Inc;Lake Road 3;Springfield"
                });
                Assert.True(host.Config.AddDatabase("Vendors", eDatabaseType.TextFile));
                host.Config.ImportDatabase(new DatabaseProperties
                {
                    DatabaseName = "Vendors",
                    DatabaseSource = source,
                    DatabaseType = eDatabaseType.TextFile,
                    FieldDelimiter = ";",
                    SubfieldDelimiter = " ",
                    FirstLineContainsCaption = true,
                    DatabaseIsActive = true,
                    SubstitutionPairs = new List<SubstitutionPair> { new SubstitutionPair("Strasse", "Street") }
                });
                Assert.Equal(eDatabaseConfigurationStatus.Ready, host.WaitForImport("Vendors"));

                ClientInterface.SearchResult hits = host.Query.Search("Vendors", Words("smith", "street"));
                ClientInterface.SearchResult none = host.Query.Search("Vendors", Words("City"));

                // Each hit is turned back into its source line with the revision of this search
                // result.
                List<string> lines = hits.Results.Select(result => host.Query.GetLineToRecordID("Vendors", result.RecordId, hits.RevisionNumber)).ToList();
                // Sorted because the order of hits is not part of the check; Jones Inc has neither
                // word and must be absent.
                Assert.Equal(new[] { "Smith Ltd;Main Strasse 1;Springfield", "Smithson & Co;Hill Strasse 7;Shelbyville" }, lines.OrderBy(line => line));
                Assert.Empty(none.Results);
            }
        }
    }
}
