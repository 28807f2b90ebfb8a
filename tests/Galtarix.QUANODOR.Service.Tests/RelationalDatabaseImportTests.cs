/*
 * Fills a table through the ODBC data source, imports it into a fresh server as a relational
 * database, and searches it through the query proxy. CreateTable drops and recreates the table so
 * each run starts with the same three rows. One of those rows has a line break (chr(10)) inside
 * its city value. The test registers and imports the database, waits for the Ready status, then
 * maps each hit back to its line by record ID and the result's revision.
 */
using System.Data.Odbc;
using System.Linq;
using Galtarix.QUANODOR.ConfigInterface;
using Galtarix.QUANODOR.Global;
using Xunit;

namespace Galtarix.QUANODOR.Service.Tests
{
    public class RelationalDatabaseImportTests
    {
        private const string Table = "quanodor_vendors";

        private static void CreateTable()
        {
            using (var connection = new OdbcConnection("DSN=GaltarixTest;Uid=galtarix;Pwd=galtarix"))
            {
                connection.Open();
                // The drop comes first so a table left by an earlier run is replaced, not added
                // to.
                foreach (string sql in new[]
                {
                    "DROP TABLE IF EXISTS " + Table,
                    "CREATE TABLE " + Table + " (name varchar(40), city varchar(40))",
                    "INSERT INTO " + Table + " VALUES ('Smith Ltd', 'Springfield'), ('Jones Inc', 'Shelbyville'), ('Miller Co', 'North' || chr(10) || 'Haverbrook')"
                })
                {
                    using (var command = new OdbcCommand(sql, connection))
                        command.ExecuteNonQuery();
                }
            }
        }

        [Fact]
        public void TableFromTheOdbcDataSourceIsImportedAndSearched()
        {
            CreateTable();
            using (var host = new ServerHost())
            {
                Assert.True(host.Config.AddDatabase("OdbcVendors", eDatabaseType.RelationalDBServer));
                // The tab field delimiter is also what separates the columns in the lines returned
                // below.
                host.Config.ImportDatabase(new DatabaseProperties
                {
                    DatabaseName = "OdbcVendors",
                    DatabaseType = eDatabaseType.RelationalDBServer,
                    FieldDelimiter = "\t",
                    SubfieldDelimiter = " ",
                    FirstLineContainsCaption = true,
                    DatabaseIsActive = true,
                    RelationalDatabaseSettings = new RelationalConnectionObject
                    {
                        Type = eRelationalServerType.ODBC,
                        Database = "GaltarixTest",
                        ViewOrTable = Table,
                        Username = "galtarix",
                        Password = Encrypter.GetEncryptedPasswordBytes("galtarix"),
                        PasswordIsClearText = true
                    }
                });
                // The import runs in the background; searching before it reaches Ready could miss
                // records.
                Assert.Equal(eDatabaseConfigurationStatus.Ready, host.WaitForImport("OdbcVendors"));

                var query = new SearchQuery();
                query.AddWord("shelbyville");
                ClientInterface.SearchResult hits = host.Query.Search("OdbcVendors", query);

                // The revision from the search result is passed on, so each line comes from the
                // same revision the hits refer to.
                Assert.Equal(new[] { "Jones Inc\tShelbyville" }, hits.Results.Select(result => host.Query.GetLineToRecordID("OdbcVendors", result.RecordId, hits.RevisionNumber)));

                // A line break inside a value stays in its record.
                query = new SearchQuery();
                // The word sits after the embedded line break, so a hit here shows the break did
                // not split the record; the returned line holds a space in its place.
                query.AddWord("haverbrook");
                hits = host.Query.Search("OdbcVendors", query);
                Assert.Equal(new[] { "Miller Co\tNorth Haverbrook" }, hits.Results.Select(result => host.Query.GetLineToRecordID("OdbcVendors", result.RecordId, hits.RevisionNumber)));
            }
        }
    }
}
