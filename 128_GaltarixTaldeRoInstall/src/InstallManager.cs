using System;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Net.Security;
using System.Runtime.InteropServices;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using Galtarix.TaldeRo.Install.Common;
using Microsoft.Win32;

namespace Galtarix.TaldeRo.Install
{
    /// <summary>
    /// Checks the machine against the media and hands the install to Windows Installer (msiexec).
    /// </summary>
    public class InstallManager
    {
        [DllImport("user32.dll", SetLastError = true)]
        public static extern bool SystemParametersInfo(int uiAction, int uiParam, int pvParam, int fWinIni);

        /// <summary>
        /// The certificate of a server that the installer calls is taken as the framework takes it: without faults;
        /// its faults are logged.
        /// </summary>
        public static bool RemoteCertificateValidate(object sender, X509Certificate certificate, X509Chain chain, SslPolicyErrors sslPolicyErrors)
        {
            if (sslPolicyErrors != SslPolicyErrors.None)
            {
                InstallCommon.Log("Certificate " + certificate?.Subject + " refused: " + sslPolicyErrors);
                return false;
            }
            return true;
        }

        /// <summary>
        /// Compares the version installed in this mode (HKLM, the product key's subkey of the mode)
        /// with the media's: the same is current, an older one previous; a newer one stops the run.
        /// </summary>
        public VersionInformation CheckForValidInstall(AgilityInstallMode installMode, string uninstallParameter)
        {
            AgilityCommon.InstallMode = installMode;
            var result = new VersionInformation();
            using (RegistryKey key = Registry.LocalMachine.OpenSubKey(ProductKey))
            {
                string installed = key?.GetValue("Version") as string;
                result.RollbackVersion = key?.GetValue("RollbackVersion") as string;
                InstallCommon.Log("Install check " + installMode + " " + uninstallParameter + ": installed " + (installed ?? "none"));
                if (installed == null)
                {
                    return result;
                }
                int order = new Version(installed).CompareTo(new Version(AgilityCommon.ProductInfo.Version));
                if (order == 0)
                {
                    result.CurrentVersion = installed;
                }
                else if (order < 0)
                {
                    result.PreviousVersion = installed;
                }
                else
                {
                    result.ErrorMessage = string.Format(ResourceHelper.GetText(Constants.ResourceFileName, "NEWER_VERSION_INSTALLED"), installed, AgilityCommon.ProductInfo.Version);
                }
            }
            return result;
        }

        /// <summary>
        /// Windows keeps the files that it will replace at the next restart in this value.
        /// </summary>
        public static bool PendingReeboot()
        {
            using (RegistryKey key = Registry.LocalMachine.OpenSubKey(@"SYSTEM\CurrentControlSet\Control\Session Manager"))
            {
                return key?.GetValue("PendingFileRenameOperations") != null;
            }
        }

        /// <summary>
        /// Silent run: uninstalls when an uninstall switch is given, else installs, without screens.
        /// </summary>
        public static void CheckAndProcessForNonInteractiveModes(string[] parameters, ConfigurationEntity configurationEntity)
        {
            if (!string.IsNullOrEmpty(LaunchUICommon.Uninstall(parameters)))
            {
                configurationEntity.InstallAction = AgilityConstants.InstallAction.Uninstall;
            }
            Install(configurationEntity, true);
        }

        /// <summary>
        /// Runs msiexec for the entity's action and returns its exit code (-1 when it cannot start).
        /// </summary>
        public static int Install(ConfigurationEntity configurationEntity, bool quiet)
        {
            string arguments = MsiexecArguments(configurationEntity, quiet);
            InstallCommon.Log("msiexec " + arguments);
            try
            {
                using (Process process = Process.Start(new ProcessStartInfo("msiexec", arguments) { UseShellExecute = false }))
                {
                    process.WaitForExit();
                    InstallCommon.Log("msiexec ended with " + process.ExitCode);
                    return process.ExitCode;
                }
            }
            catch (Win32Exception e)
            {
                InstallCommon.Log("msiexec could not start: " + e.Message);
                return -1;
            }
        }

        /// <summary>
        /// The msiexec command line of an action: install or upgrade the mode's package, uninstall or
        /// roll back, apply the media's hotfix, or repair; the entity's choices go as properties.
        /// </summary>
        public static string MsiexecArguments(ConfigurationEntity configurationEntity, bool quiet)
        {
            ProductInfoEntity product = AgilityCommon.ProductInfo;
            string package = Path.Combine(AgilityCommon.StartupPath, product.Packages[AgilityCommon.InstallMode.ToString()]);
            var arguments = new StringBuilder();
            switch (configurationEntity.InstallAction)
            {
                case AgilityConstants.InstallAction.Uninstall:
                case AgilityConstants.InstallAction.IsUninstallWithStop:
                case AgilityConstants.InstallAction.RollbackOnly:
                    arguments.Append("/x \"" + package + "\"");
                    break;
                case AgilityConstants.InstallAction.IsHotfix:
                case AgilityConstants.InstallAction.HotFix:
                    arguments.Append("/p \"" + Path.Combine(AgilityCommon.StartupPath, product.PatchFile) + "\"");
                    break;
                case AgilityConstants.InstallAction.RepairAndModify:
                    arguments.Append("/fa \"" + package + "\"");
                    break;
                default:
                    arguments.Append("/i \"" + package + "\"");
                    break;
            }
            if (configurationEntity.IsIntegrationServer)
            {
                arguments.Append(" INTEGRATIONSERVER=1");
            }
            if (configurationEntity.SslEnabled)
            {
                arguments.Append(" SSLENABLED=1");
            }
            if (!string.IsNullOrEmpty(configurationEntity.RollBackToVersion))
            {
                arguments.Append(" ROLLBACKVERSION=" + configurationEntity.RollBackToVersion);
            }
            if (quiet)
            {
                arguments.Append(" /qn");
            }
            if (InstallCommon.LogFile != null)
            {
                arguments.Append(" /l*v \"" + Path.ChangeExtension(InstallCommon.LogFile, ".msi.log") + "\"");
            }
            return arguments.ToString();
        }

        private static string ProductKey => AgilityCommon.ProductInfo.RegistryKey + "\\" + AgilityCommon.InstallMode;
    }
}
