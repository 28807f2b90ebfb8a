/*
 * Exercises the install launchers and their shared install library against the real local-machine
 * registry and the test output folder. The constructor and Dispose both delete the tree under
 * ProductKey, so each test starts with no installed versions. The constructor also loads the
 * product information from the base directory and sets the startup path there, so package and
 * patch paths come out rooted at the test assembly's folder. Installed writes the per-mode version
 * values that the version checks read. RunSilent starts a launcher under mono and returns the log
 * it leaves in the temp folder, while the other tests call the library directly and compare its
 * results with literal commands, switches and registry values.
 */
using System;
using System.IO;
using System.Diagnostics;
using Galtarix.TaldeRo.Install.Common;
using Microsoft.Win32;
using Xunit;

namespace Galtarix.TaldeRo.Install.Tests
{
    /// <summary>
    /// The launchers run in silent mode (no screens) with the ProductInfo.xml beside them; msiexec is
    /// not on this machine, so the install log shows the command line that it would have run.
    /// </summary>
    public class InstallTests : IDisposable
    {
        /// <summary>
        /// Root key of the product under HKLM; each install mode gets its own subkey named after
        /// the enum value, as Installed writes it.
        /// </summary>
        private const string ProductKey = @"SOFTWARE\Galtarix\TaldeRo";

        public InstallTests()
        {
            // With false as the second argument the delete does nothing when the key is absent, so
            // the first run on a clean machine does not throw.
            Registry.LocalMachine.DeleteSubKeyTree(ProductKey, false);
            // The XML comes from the same folder that SetStartupPath names next, which is why the
            // asserted msi and msp paths are joined to BaseDirectory.
            new ConfigurationManager().SetupProductInfoData(new ConfigurationManager().ReadProductInfoXML(AppDomain.CurrentDomain.BaseDirectory));
            AgilityCommon.SetStartupPath(AppDomain.CurrentDomain.BaseDirectory);
        }

        public void Dispose()
        {
            // Removes every version and add-on key a test created, so values from one test never
            // reach the next.
            Registry.LocalMachine.DeleteSubKeyTree(ProductKey, false);
        }

        /// <summary>
        /// The subkey is the enum's name, e.g. ClientOrServer gives
        /// SOFTWARE\Galtarix\TaldeRo\ClientOrServer. RollbackVersion is written only when given, so
        /// a later call without it leaves the earlier value in place while Version is overwritten.
        /// </summary>
        private static void Installed(AgilityInstallMode mode, string version, string rollbackVersion = null)
        {
            using (RegistryKey key = Registry.LocalMachine.CreateSubKey(ProductKey + "\\" + mode))
            {
                key.SetValue("Version", version);
                if (rollbackVersion != null)
                    key.SetValue("RollbackVersion", rollbackVersion);
            }
        }

        /// <summary>
        /// Starts a launcher as a user would (mono, on this machine's display), waits for it and
        /// returns its install log.
        /// </summary>
        private static string RunSilent(string launcher, string logFile, string parameters)
        {
            // Deleting the old log first keeps a log from an earlier run from satisfying the
            // assertions; if the launcher writes none, ReadAllText throws.
            string log = Path.Combine(Path.GetTempPath(), logFile);
            File.Delete(log);
            // The launcher path is quoted so a base directory with spaces stays one argument to
            // mono.
            var start = new ProcessStartInfo("mono", "\"" + Path.Combine(AppDomain.CurrentDomain.BaseDirectory, launcher) + "\" " + parameters) { UseShellExecute = false };
            using (Process process = Process.Start(start))
                Assert.True(process.WaitForExit(60000));
            return File.ReadAllText(log);
        }

        [Fact]
        public void SilentRunOnACleanMachineInstallsThePackageQuietly()
        {
            // /S with no installed version must lead to a quiet /i install of TaldeRo.msi beside
            // the launcher, and then to the logged failure to start msiexec.
            string log = RunSilent("Galtarix.TaldeRo.Install.exe", "FabrikamTotalAgilityInstallLog.txt", "/S");

            Assert.Contains("msiexec /i \"" + Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TaldeRo.msi") + "\" /qn", log);
            Assert.Contains("msiexec could not start", log);
        }

        [Fact]
        public void SilentIntegrationServerUninstallRemovesItsPackageWithItsProperties()
        {
            // Gives the silent uninstall an installed Integration Server version to remove.
            Installed(AgilityInstallMode.INTEGRATIONSERVER, "8.1.0.0");

            string log = RunSilent("Galtarix.TaldeRo.IntegrationServer.Install.exe", "GaltarixTotalAgilityInstallErrorLog.txt", "/Silent /u");

            Assert.Contains("TaldeRoIntegrationServer.msi\" INTEGRATIONSERVER=1 SSLENABLED=1 /qn", log);
            Assert.Contains("msiexec /x ", log);
        }

        [Fact]
        public void InstalledVersionIsComparedWithTheMediaInItsOwnMode()
        {
            var manager = new InstallManager();
            // With no subkey for the mode, no current version is reported.
            Assert.Null(manager.CheckForValidInstall(AgilityInstallMode.ClientOrServer, "").CurrentVersion);

            Installed(AgilityInstallMode.ClientOrServer, "8.0.2.0", "7.1.0.0");
            VersionInformation older = manager.CheckForValidInstall(AgilityInstallMode.ClientOrServer, "/PU");
            Assert.Equal("8.0.2.0", older.PreviousVersion);
            Assert.Equal("7.1.0.0", older.RollbackVersion);
            Assert.Null(manager.CheckForValidInstall(AgilityInstallMode.INTEGRATIONSERVER, "").PreviousVersion);

            // Same version as the media: reported as CurrentVersion with no error message.
            Installed(AgilityInstallMode.ClientOrServer, "8.1.0.0");
            VersionInformation same = manager.CheckForValidInstall(AgilityInstallMode.ClientOrServer, "");
            Assert.Equal("8.1.0.0", same.CurrentVersion);
            Assert.Null(same.ErrorMessage);

            Installed(AgilityInstallMode.ClientOrServer, "8.10.0.0");
            VersionInformation newer = manager.CheckForValidInstall(AgilityInstallMode.ClientOrServer, "");
            Assert.Contains("8.10.0.0", newer.ErrorMessage);
            Assert.Null(newer.CurrentVersion);
        }

        [Fact]
        public void EachActionGivesItsMsiexecCommand()
        {
            // InstallMode and PatchFile are shared static state, so both must be set before the
            // arguments are built; HotFix joins PatchFile to the startup path.
            AgilityCommon.InstallMode = AgilityInstallMode.ClientOrServer;
            AgilityCommon.ProductInfo.PatchFile = "hotfix.msp";
            string Command(AgilityConstants.InstallAction action, string rollback = null) =>
                InstallManager.MsiexecArguments(new ConfigurationEntity { InstallAction = action, RollBackToVersion = rollback }, false);

            Assert.StartsWith("/i ", Command(AgilityConstants.InstallAction.IsUpgrade));
            Assert.StartsWith("/p \"" + Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "hotfix.msp"), Command(AgilityConstants.InstallAction.HotFix));
            Assert.StartsWith("/fa ", Command(AgilityConstants.InstallAction.RepairAndModify));
            // Uninstall uses /x and appends the requested rollback version as ROLLBACKVERSION
            // after the package details.
            Assert.Matches("^/x .* ROLLBACKVERSION=7.1.0.0", Command(AgilityConstants.InstallAction.IsUninstallWithStop, "7.1.0.0"));
            Assert.True(WindowsManager.IsHotFixInstall());
        }

        [Fact]
        public void SwitchesAreReadWhateverTheirCase()
        {
            // The switch comes back exactly as passed, lower case kept, and an empty string means
            // no uninstall switch was found.
            Assert.Equal("/pu", LaunchUICommon.Uninstall(new[] { "/S", "/pu" }));
            Assert.Equal("", LaunchUICommon.Uninstall(new[] { "/S" }));
            Assert.True(LaunchUICommon.SilentInstall(new[] { "/u", "/silent" }));
            // /U alone is an uninstall switch, not a silent one, so the run stays interactive.
            Assert.False(LaunchUICommon.SilentInstall(new[] { "/U" }));
        }

        [Fact]
        public void AddonsAndAPendingRestartAreFoundInTheRegistry()
        {
            // Both add-on checks look for subkeys under the product key; only the CRM one is
            // created, so the Trim check stays false.
            var patches = new PatchManager();
            Assert.False(patches.IsCrmInstalled());
            Registry.LocalMachine.CreateSubKey(ProductKey + @"\AddOns\CRM").Dispose();
            Assert.True(patches.IsCrmInstalled());
            Assert.False(patches.IsTrimInstalled());

            // Windows lists file moves to finish at the next restart in
            // PendingFileRenameOperations under this key, so a value there turns PendingReeboot
            // true.
            const string sessionManager = @"SYSTEM\CurrentControlSet\Control\Session Manager";
            Assert.False(InstallManager.PendingReeboot());
            using (RegistryKey key = Registry.LocalMachine.CreateSubKey(sessionManager))
                key.SetValue("PendingFileRenameOperations", new[] { "a" });
            Assert.True(InstallManager.PendingReeboot());
            // Dispose only cleans the product key, so this key is removed here.
            Registry.LocalMachine.DeleteSubKeyTree(sessionManager);
        }

        [Fact]
        public void HttpsBindingIsLookedUpInTheIisConfiguration()
        {
            // A unique temporary Windows folder; pointing windir at it makes the IIS configuration
            // path resolve inside it.
            string windows = Path.Combine(Path.GetTempPath(), "i26-windir-" + Guid.NewGuid());
            string config = Path.Combine(windows, "System32", "inetsrv", "config");
            Directory.CreateDirectory(config);
            string previous = Environment.GetEnvironmentVariable("windir");
            Environment.SetEnvironmentVariable("windir", windows);
            try
            {
                var web = new WebManager(new ConfigurationEntity());
                // The config folder exists but applicationHost.config does not, so the read fails
                // with an IOException.
                Assert.ThrowsAny<IOException>(() => web.HttpsConfigured());

                // One site with a single port 443 binding. Only the protocol changes between the
                // two writes, so the result depends on the protocol, not the port.
                string site = "<configuration><system.applicationHost><sites><site name='Default'><bindings><binding protocol='{0}' bindingInformation='*:443:' /></bindings></site></sites></system.applicationHost></configuration>";
                File.WriteAllText(Path.Combine(config, "applicationHost.config"), string.Format(site, "http"));
                Assert.False(web.HttpsConfigured());
                File.WriteAllText(Path.Combine(config, "applicationHost.config"), string.Format(site, "https"));
                Assert.True(web.HttpsConfigured());
            }
            finally
            {
                // Runs even when an assertion fails, so later tests see the real windir again.
                Environment.SetEnvironmentVariable("windir", previous);
                Directory.Delete(windows, true);
            }
        }
    }
}
