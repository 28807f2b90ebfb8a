/*
 * Runs the installer's startup sequence: it sets a system keyboard parameter, prepares Windows
 * Forms rendering and logging, registers a certificate validation callback, and loads product
 * information from the startup folder. It stops early if CheckForAddons finds any add-on, or if
 * CheckForValidInstall returns an error message. Otherwise it either hands the arguments to the
 * non-interactive path or launches one UI. The UI is chosen from the previous and current versions
 * that come back and from the mode string derived from the arguments. A fresh configuration entity
 * carries the chosen InstallAction into most of the launched UIs, but the fresh-install and final
 * branches pass null instead.
 */
using System;
using System.Net;
using System.Windows.Forms;

namespace Galtarix.TaldeRo.Install
{
    public static class Program
    {
        private const int SPISETKEYBOARDCUES = 0x100b;  //For Accessibility
        private const int SPIFSENDWININICHANGE = 0x2;

        [STAThread]
        public static void Main(string[] parameters)
        {
            InstallManager.SystemParametersInfo(SPISETKEYBOARDCUES, 0, 1, SPIFSENDWININICHANGE);  //For acccessibility

            // Both calls must run before any window or message box is created, because Windows
            // Forms throws if SetCompatibleTextRenderingDefault is called after that.
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);

            InstallCommon.SetupLoggerFile("FabrikamTotalAgilityInstallLog.txt");
            // The handler is added with += at process level through ServicePointManager, so it
            // applies to later HTTPS requests made through that stack in this process and leaves
            // any existing handler attached.
            ServicePointManager.ServerCertificateValidationCallback += InstallManager.RemoteCertificateValidate;

            // Product information is read from the startup folder and applied before the add-on
            // and version checks run.
            var configurationManager = new ConfigurationManager();
            var productInfoEntity = configurationManager.ReadProductInfoXML(Application.StartupPath);
            configurationManager.SetupProductInfoData(productInfoEntity);
            Common.AgilityCommon.SetStartupPath(Application.StartupPath);
            //After loading product Information we will check if it is a valid machine to install Installer.
            var patchManager = new PatchManager();
            var addons = new System.Collections.Generic.List<string>();
            // Any detected add-on ends the program here, after CheckForAddons has already shown
            // its error message.
            if (CheckForAddons(patchManager, addons))
            {
                return;
            }

            // The result is compared below against "/PU" and "/U"; a null or empty result skips
            // the right-click uninstall branch.
            string modes = LaunchUICommon.Uninstall(parameters);

            // Creating instance of Agility Configuration Entity
            var agilityConfigurationEntity = new Common.ConfigurationEntity();

            VersionInformation version = new VersionInformation();
            // This replaces the instance created just above, so only the returned
            // VersionInformation is used.
            version = new InstallManager().CheckForValidInstall(Common.AgilityInstallMode.ClientOrServer, modes);
            if (!string.IsNullOrEmpty(version.ErrorMessage))
            {
                MessageBox.Show(version.ErrorMessage, ResourceHelper.GetText(Constants.ResourceFileName, "TOTAL_AGILITY_CAPTION"),
                MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }

            // Silent mode is checked after the error check but before the pending-restart checks,
            // so those restart checks never block it.
            if (LaunchUICommon.SilentInstall(parameters))
            {
                InstallManager.CheckAndProcessForNonInteractiveModes(parameters, agilityConfigurationEntity);
                return;
            }

            // If no version found then fresh install
            if (version.PreviousVersion == null && version.CurrentVersion == null)
            {
                // A pending restart blocks fresh and upgrade installs only; the uninstall and
                // hotfix branches never check for it.
                if (InstallManager.PendingReeboot())
                {
                    MessageBox.Show(ResourceHelper.GetText(Constants.ResourceFileName, "PENDING_RESTART"), ResourceHelper.GetText(Constants.ResourceFileName, "TOTAL_AGILITY_CAPTION"), MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return;
                }
                LaunchUICommon.LaunchInstallUI(null);
            }
            // else upgrade install
            else if (version.PreviousVersion != null)
            {
                if (InstallManager.PendingReeboot())
                {
                    MessageBox.Show(ResourceHelper.GetText(Constants.ResourceFileName, "PENDING_RESTART"), ResourceHelper.GetText(Constants.ResourceFileName, "TOTAL_AGILITY_CAPTION"), MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return;
                }
                // set is upgrade mode
                agilityConfigurationEntity.InstallAction = Common.AgilityConstants.InstallAction.IsUpgrade;
                LaunchUICommon.LaunchUpgradeUI(agilityConfigurationEntity);
            }
            // Uninstall from R-click of Installer media
            // If there is no other installed instance of previous Installer then this else block will be exectued
            else if (version.CurrentVersion != null && !String.IsNullOrEmpty(modes))
            {
                // Here modes is already known to be non-empty. A value other than "/PU" or "/U"
                // leaves InstallAction unset but still launches the uninstall UI with the entity.
                if (!string.IsNullOrEmpty(modes) && modes == "/PU")
                {
                    agilityConfigurationEntity.RollBackToVersion = version.RollbackVersion;
                    agilityConfigurationEntity.InstallAction = Common.AgilityConstants.InstallAction.IsUninstallWithStop;
                }
                else if (modes == "/U")
                {
                    agilityConfigurationEntity.InstallAction = Common.AgilityConstants.InstallAction.Uninstall;
                }
                LaunchUICommon.LaunchUnInstallUI(agilityConfigurationEntity);
            }
            // Hotfix install
            else if (version.CurrentVersion != null && WindowsManager.IsHotFixInstall())
            {
                agilityConfigurationEntity.InstallAction = Common.AgilityConstants.InstallAction.IsHotfix;
                LaunchUICommon.LaunchHotFixInstallUI(agilityConfigurationEntity);
            }
            // Uninstall from control panel (with uninstall button)
            else if (version.CurrentVersion != null)
            {
                // Reached when a current version exists, modes is empty and no hotfix is detected.
                agilityConfigurationEntity.InstallAction = Common.AgilityConstants.InstallAction.Uninstall;
                LaunchUICommon.LaunchUnInstallUI(null); // This block gets executed if no option is provided. null is passed to function LaunchUnInstallUI().
            }
        }

        /// <summary>
        /// Checks whether add-ons (SharePoint / CRM / TRIM) are installed and reports them.
        /// </summary>
        private static bool CheckForAddons(PatchManager patchManager, System.Collections.Generic.List<string> addons)
        {
            bool isAddonInstalled = false;
            if (patchManager.IsSharepointComponentsInstalled())
            {
                addons.Add(Constants.SharePoint);
            }
            if (patchManager.IsCrmInstalled())
            {
                addons.Add(Constants.Crm);
            }
            if (patchManager.IsTrimInstalled())
            {
                addons.Add(Constants.Trim);
            }
            // The names are added to the caller's list, so the caller can read them afterwards.
            // For example, if SharePoint and CRM are found, the message is the resource text
            // followed by the two names, each starting on a new line.
            if (addons.Count > 0)
            {
                string message = string.Empty;
                foreach (var item in addons)
                {
                    message = message + "\n";
                    message = message + item;
                }

                MessageBox.Show(ResourceHelper.GetText(Constants.ResourceFileName, "ADDONSLIST_TEXT") + message, ResourceHelper.GetText(Constants.ResourceFileName, "TOTAL_AGILITY_CAPTION"), MessageBoxButtons.OK, MessageBoxIcon.Error);
                isAddonInstalled = true;
            }

            return isAddonInstalled;
        }
    }
}
