using System;
using System.Diagnostics;
using System.IO;
using Microsoft.Win32;
using Xunit;

namespace PatchInstaller.Tests
{
    public class PatchInstallerTests
    {
        private const string Transformation = @"SOFTWARE\Galtarix\Transformation";
        /// <summary>
        /// The test's base directory is also the started program's working directory, so the
        /// relative fix.msp and logs paths resolve there.
        /// </summary>
        private static readonly string Dir = AppDomain.CurrentDomain.BaseDirectory;

        static PatchInstallerTests()
        {
            // Mono keeps HKLM in files: a registry of the test's own, shared with the program it starts.
            string registry = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "registry");
            // Deleting the folder first makes every test run start from an empty registry.
            if (Directory.Exists(registry)) Directory.Delete(registry, true);
            // The variable is set in this process before its first registry access, and the
            // started mono processes inherit it, so both use one registry.
            Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", registry);
            // MONO_IOMAP=all lets Mono accept Windows-style paths, such as the backslash in
            // logs\patch.log passed to the program.
            Environment.SetEnvironmentVariable("MONO_IOMAP", "all");
            using (RegistryKey key = Registry.LocalMachine.CreateSubKey(Transformation))
            {
                key.SetValue("CurrentVersion", "6.0");
                key.SetValue("ProductName", "Galtarix Transformation Modules");
            }
            using (RegistryKey key = Registry.LocalMachine.CreateSubKey(@"SOFTWARE\Galtarix\SearchMatchingServer"))
            {
                key.SetValue("CurrentVersion", "5.5");
                key.SetValue("GaltarixVersion", "5.5.0.0.0.10");
                key.SetValue("ProductName", "Search and Matching Server Administration");
            }
            // This value makes the theory's ja case find a language pack that is already
            // installed.
            using (RegistryKey key = Registry.LocalMachine.CreateSubKey(Transformation + @"\4.0\Languages"))
                key.SetValue("ja", "日本語");
            // The logs folder must exist before the program writes logs\patch.log into it.
            Directory.CreateDirectory(Path.Combine(Dir, "logs"));
        }

        // Runs the program quietly for a product whose installed version is given and returns its log.
        private static string Run(string installed, string arguments)
        {
            // Only GaltarixVersion changes between runs, and it is written before the start, so
            // the program reads the build this test needs.
            using (RegistryKey key = Registry.LocalMachine.CreateSubKey(Transformation))
                key.SetValue("GaltarixVersion", installed);
            string log = Path.Combine(Dir, "logs", "patch.log");
            // The old log is removed so the returned text holds only this run; File.Delete does
            // nothing when the file is missing.
            File.Delete(log);
            var start = new ProcessStartInfo("mono", "\"" + Path.Combine(Dir, "PatchInstaller.exe") + "\" /quiet /productname KTM /mspfile fix.msp " + arguments + @" /log ""logs\patch.log""")
            { UseShellExecute = false, WorkingDirectory = Dir };
            using (Process p = Process.Start(start))
            {
                // A crash shows a message box even in quiet mode: it would wait for a click.
                if (!p.WaitForExit(60000)) p.Kill();
            }
            // If the program wrote no log, ReadAllText throws and the test fails.
            return File.ReadAllText(log);
        }

        [Fact]
        public void AppliesAFixPackOnTheInstalledServicePackWithMsiexec()
        {
            string log = Run("6.0.1.1.0.50", "/OEM KTM /upgradetype P /kofaxversion 6.0.1.2.0.100");

            Assert.Contains("msiexec.exe.", log);
            // The expected command passes fix.msp as a full path inside the test directory.
            Assert.Contains("/norestart /passive REINSTALL=ALL REINSTALLMODE=omus /P \"" + Path.Combine(Dir, "fix.msp") + "\"", log);
            // msiexec is absent here: its start fails and is logged
            Assert.Contains("The msiexec command throw an unexpected exception", log);
        }

        [Theory]
        [InlineData("/OEM KTM /upgradetype P", "The name of the Windows Patch file (.msp) is not initialized.")]
        [InlineData("/upgradetype P /kofaxversion 6.0.1.2.0.100", "The name of the Windows Patch file (.msp) is not initialized.")]
        [InlineData("/OEM KTM /upgradetype LP /language de /targetmajorminor 6.0", "The name of the Windows Patch file (.msp) is not initialized.")]
        [InlineData("/OEM KTT /upgradetype P /kofaxversion 6.0.1.2.0.100", "Error reading registry, the target product 'KTM' cannot be found.")]
        [InlineData("/OEM DOXiS /upgradetype P /kofaxversion 6.0.1.2.0.100", "The target product KTM is not installed.")]
        [InlineData("/OEM QUANODORAdmin /upgradetype P /kofaxversion 5.5.0.1.0.1", "KTM must be installed on a 32-bit operating system.")]
        [InlineData("/OEM KTM /upgradetype LP /language ja /targetmajorminor 6.0", "The language pack is already installed")]
        [InlineData("/OEM KTM /upgradetype LP /language ru /targetmajorminor 5.0", "The language pack cannot be applied. KTM is not installed.")]
        [InlineData("/OEM KTM /upgradetype P /kofaxversion 6.1.1.2.0.100", "The target product version Galtarix Transformation Modules 6.0 is not installed.")]
        [InlineData("/OEM KTM /upgradetype P /kofaxversion 6.0.2.2.0.100", "The fix pack can only be installed on top of Service Pack 2.")]
        [InlineData("/OEM KTM /upgradetype P /kofaxversion 6.0.0.2.0.100", "Fix pack cannot be installed on top of a newer Service Pack version.")]
        [InlineData("/OEM KTM /upgradetype P /kofaxversion 6.0.1.1.0.100", "This fix pack is already installed.")]
        [InlineData("/OEM KTM /upgradetype P /kofaxversion 6.0.1.0.0.100", "A newer version of the fix pack is already installed.")]
        [InlineData("/OEM KTM /upgradetype SP /kofaxversion 6.0.1.0.0.100", "This service pack is already installed.")]
        [InlineData("/OEM KTM /upgradetype SP /kofaxversion 6.0.0.0.0.100", "A newer version of the service pack is already installed.")]
        public void RefusesAPatchThatDoesNotFitTheInstalledProduct(string arguments, string message)
        {
            // Every case runs against installed 6.0.1.1.0.50: for example, offered 6.0.1.1.0.100
            // repeats fix pack 1 and is already installed, while offered 6.0.1.0.0.100 has the
            // older fix pack 0.
            string log = Run("6.0.1.1.0.50", arguments);

            Assert.Contains(message, log);
            Assert.DoesNotContain("msiexec", log);
        }

        [Fact]
        public void RefusesAnyUpdateWhileFixPack6013IsInstalled()
        {
            string log = Run("6.0.1.3.0.1610", "/OEM KTM /upgradetype P /kofaxversion 6.0.1.4.0.100");

            Assert.Contains("Fix Pack 6.0.1.3 is present on this machine.", log);
        }
    }
}
