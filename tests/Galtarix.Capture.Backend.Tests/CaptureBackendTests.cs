/*
 * Checks that the backend's Default instance takes its paths and version from registry values
 * written beforehand. It reads its settings, hidden batch-list columns and rejection notes from
 * two XML files in the server folder's Config directory. The test builds a unique temporary server
 * folder and writes the key and both files. It then reads everything through ICaptureBackend,
 * trims the default column list with the loaded settings, and deletes the folder at the end.
 */
using System;
using System.IO;
using System.Linq;
using Galtarix.Capture.Backend.Batch;
using Galtarix.Capture.Backend.Interfaces;
using Microsoft.Win32;
using Xunit;

namespace Galtarix.Capture.Backend.Tests
{
    public class CaptureBackendTests
    {
        /// <summary>CaptureBackend.Default is read once per process: the installation is set up before.</summary>
        [Fact]
        public void DefaultReadsTheInstallationItsConfigurationAndRejectionNotes()
        {
            // The "N" format gives 32 hex digits without hyphens, so each run gets its own folder
            // name.
            string serverPath = Path.Combine(Path.GetTempPath(), "galtarix-backend-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(Path.Combine(serverPath, "Config"));
            // Only these registry values are written, and ExePath is the only one checked directly
            // through backend.Registry. The asserted ConfigPath is ServerPath plus "Config".
            using (var key = Registry.LocalMachine.CreateSubKey(@"SOFTWARE\Galtarix Image Products\Ascent Capture\3.0"))
            {
                key.SetValue("ServerPath", serverPath);
                key.SetValue("LocalPath", Path.Combine(serverPath, "Local"));
                key.SetValue("ExePath", Path.Combine(serverPath, "Bin"));
                key.SetValue("CurrentVersion", "10.2");
                key.SetValue("AppTitle", "Galtarix Capture 10.2");
            }
            // The Module with ModuleId '*' hides ScanUser for every module. The LCI.Validation
            // entry adds Queue and also names a column that does not exist.
            File.WriteAllText(Path.Combine(serverPath, "Config", "ACConfig.xml"), @"<ACConfig>
  <ReliableFileSystem><Retry MaxRetrySeconds='30' MilliSecondsBetweenTries='250' /></ReliableFileSystem>
  <Transformation>
    <ConfigurationSet Name='Production' />
    <Services ShareCredentials='0' />
    <Modules>
      <Module ModuleId='*'><OpenBatchWindow><HiddenColumns><HiddenColumn Name='ScanUser' /></HiddenColumns></OpenBatchWindow></Module>
      <Module ModuleId='LCI.Validation'><OpenBatchWindow><HiddenColumns><HiddenColumn Name='Queue' /><HiddenColumn Name='NoSuchColumn' /></HiddenColumns></OpenBatchWindow></Module>
    </Modules>
  </Transformation>
</ACConfig>");
            File.WriteAllText(Path.Combine(serverPath, "Config", "ACNotes.xml"), @"<AscentCaptureNotes><Modules>
  <Module Name='All'><Notes><Note Name='Unreadable' /></Notes></Module>
  <Module Name='LCI.Validation'><Notes><Note Name='Total missing' /></Notes></Module>
</Modules></AscentCaptureNotes>");

            try
            {
                // This first access reads the registry and both files, so they must be in place
                // before this line.
                ICaptureBackend backend = CaptureBackend.Default;

                Assert.Equal(Path.Combine(serverPath, "Config"), backend.CaptureInfo.ConfigPath);
                Assert.Equal(new Version(10, 2), backend.CaptureInfo.ProductVersion);
                // The registry title carries a trailing " 10.2", but the asserted AppTitle has no
                // version suffix.
                Assert.Equal("Galtarix Capture", backend.CaptureInfo.AppTitle);
                // For CurrentVersion 10.2, which parses to Version(10, 2), page counts per batch
                // are reported as unsupported.
                Assert.False(backend.CaptureInfo.IsBatchPageCountSupported);
                Assert.Equal(Path.Combine(serverPath, "Bin"), backend.Registry.ExePath);
                Assert.True(backend.Configuration.ReliableFileSystem);
                // The Retry attributes come back as 30 seconds and 250 milliseconds. The attribute
                // is spelled MilliSecondsBetweenTries, while the property is spelled
                // MillisecondsBetweenTries.
                Assert.Equal((30, 250), (backend.Configuration.MaxRetrySeconds, backend.Configuration.MillisecondsBetweenTries));
                Assert.Equal("Production", backend.Configuration.ActiveConfigurationSet);
                Assert.False(backend.Configuration.ShareCredentialsForServices);
                // LCI.Validation gets its own Queue followed by the wildcard ScanUser, and the
                // unknown column name is dropped. LCI.Verification has no entry of its own, yet it
                // still gets ScanUser from '*'.
                Assert.Equal(new[] { ColumnNames.Queue, ColumnNames.ScanUser }, backend.Configuration.ColumnsHiddenInOpenBatch["LCI.Validation"].ToArray());
                Assert.Equal(new[] { ColumnNames.ScanUser }, backend.Configuration.ColumnsHiddenInOpenBatch["LCI.Verification"].ToArray());
                // Notes of the module named All come first and are merged into each module's list.
                // All itself is not kept as a key.
                Assert.Equal(new[] { "Unreadable", "Total missing" }, backend.Configuration.RejectionNotes["LCI.Validation"].ToArray());
                Assert.False(backend.Configuration.RejectionNotes.ContainsKey("All"));

                var columns = Columns.DefaultColumns;
                // After removing unsupported columns with the flag false and validation's hidden
                // columns, BatchField, PageCount, Queue and ScanUser are gone, and BatchName leads
                // the list.
                Columns.RemoveUnsupportedColumns(columns, false);
                Columns.RemoveHiddenColumns(columns, "LCI.Validation");
                Assert.DoesNotContain(columns, c => c.ColumnName == ColumnNames.BatchField || c.ColumnName == ColumnNames.PageCount
                                                || c.ColumnName == ColumnNames.Queue || c.ColumnName == ColumnNames.ScanUser);
                Assert.Equal(ColumnNames.BatchName, columns[0].ColumnName);
            }
            finally
            {
                Directory.Delete(serverPath, true);
            }
        }
    }
}
