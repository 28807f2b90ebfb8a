/*
 * Checks DatabaseImportExportSettings.ReadContentFileAndSettings, which reads a Content.xml
 * manifest from an export folder and joins each listed database with the user's import settings.
 * Each test gets its own temporary folder, created in the constructor and deleted recursively in
 * Dispose. The tests expect these results: folders come back combined with the export folder;
 * FullExport and DatabaseType come from the manifest; the active flag and revision come from the
 * user settings. A missing manifest is refused, as is a database the user did not list and a
 * folder that leaves the export folder.
 */
using System;
using System.Collections.Generic;
using System.IO;
using Xunit;

namespace Galtarix.QUANODOR.ConfigInterface.Tests
{
  public class DatabaseImportExportSettingsTests : IDisposable
  {
    /// <summary>
    /// xUnit creates a new instance for each test, and the GUID gives each instance its own folder.
    /// </summary>
    private readonly string _folder = Path.Combine(Path.GetTempPath(), "content-" + Guid.NewGuid().ToString("N"));

    public DatabaseImportExportSettingsTests()
    {
      Directory.CreateDirectory(_folder);
    }

    public void Dispose()
    {
      Directory.Delete(_folder, true);
    }

    /// <summary>
    /// Only Vendors gets the folder passed in and a DatabaseType; Customers always uses the folder
    /// Customers.
    /// </summary>
    private void WriteContent(string folderOfVendors)
    {
      File.WriteAllText(Path.Combine(_folder, "Content.xml"),
        "<DatabaseSettings>\n  <Version>1</Version>\n  <Database>\n    <DatabaseName>Vendors</DatabaseName>\n" +
        "    <DatabaseFolder>" + folderOfVendors + "</DatabaseFolder>\n    <FullExport>true</FullExport>\n" +
        "    <DatabaseType>1</DatabaseType>\n  </Database>\n  <Database>\n    <DatabaseName>Customers</DatabaseName>\n" +
        "    <DatabaseFolder>Customers</DatabaseFolder>\n    <FullExport>false</FullExport>\n  </Database>\n</DatabaseSettings>\n");
    }

    private static List<ImportDatabaseSettings> UserSettings(params string[] names)
    {
      var list = new List<ImportDatabaseSettings>();
      foreach (string name in names)
        list.Add(new ImportDatabaseSettings { DatabaseName = name, DatabaseIsActiveAfterImport = name == "Vendors", DatabaseRevisionNumber = 7 });
      return list;
    }

    [Fact]
    public void ManifestIsReadWithTheUsersImportSettings()
    {
      WriteContent("Vendors");

      var read = DatabaseImportExportSettings.ReadContentFileAndSettings(_folder, UserSettings("Vendors", "Customers"), 1);

      Assert.Equal(2, read.Count);
      Assert.Equal(Path.Combine(_folder, "Vendors"), read[0].Folder);
      Assert.True(read[0].FullExport && read[0].ActiveAfterImport);
      // DatabaseType 1 in the manifest is read as RelationalDBServer.
      Assert.Equal(eDatabaseType.RelationalDBServer, read[0].DatabaseType);
      // Customers is false on both: FullExport is false in the manifest and the active flag is
      // false in the user settings.
      Assert.False(read[1].FullExport || read[1].ActiveAfterImport);
      Assert.Equal(7, read[1].DatabaseRevisionNumber);
    }

    [Fact]
    public void ManifestWrittenWithoutWhitespaceKeepsEveryDatabaseAndField()
    {
      File.WriteAllText(Path.Combine(_folder, "Content.xml"),
        "<DatabaseSettings><Version>1</Version><Database><DatabaseName>Vendors</DatabaseName><DatabaseFolder>Vendors</DatabaseFolder>" +
        "<FullExport>true</FullExport><DatabaseType>1</DatabaseType></Database><Database><DatabaseName>Customers</DatabaseName>" +
        "<DatabaseFolder>Customers</DatabaseFolder><FullExport>false</FullExport></Database></DatabaseSettings>");

      // With null user settings, the manifest is still read in full.
      var read = DatabaseImportExportSettings.ReadContentFileAndSettings(_folder, null, 1);

      Assert.Equal(new[] { "Vendors", "Customers" }, read.ConvertAll(s => s.DatabaseName));
      Assert.Equal(Path.Combine(_folder, "Customers"), read[1].Folder);
      Assert.True(read[0].FullExport);
      Assert.Equal(eDatabaseType.RelationalDBServer, read[0].DatabaseType);
    }

    [Fact]
    public void MissingManifestUnknownDatabaseAndEscapingFolderAreRefused()
    {
      // No Content.xml has been written yet, so the read fails with the fixed message.
      var missing = Assert.Throws<Exception>(() => DatabaseImportExportSettings.ReadContentFileAndSettings(_folder, null, 1));
      Assert.Equal("Failed loading xml content file", missing.Message);

      WriteContent("Vendors");
      // The user settings name only Vendors while the manifest also lists Customers, and the error
      // names the missing one.
      var unknown = Assert.Throws<Exception>(() => DatabaseImportExportSettings.ReadContentFileAndSettings(_folder, UserSettings("Vendors"), 1));
      Assert.Contains("Customers", unknown.Message);

      // A folder of ../elsewhere points outside the export folder, so the read must throw.
      WriteContent(Path.Combine("..", "elsewhere"));
      Assert.Throws<Exception>(() => DatabaseImportExportSettings.ReadContentFileAndSettings(_folder, null, 1));
    }
  }
}
