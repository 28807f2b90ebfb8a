/*
 * Starts the integration server installer. It first prepares the process: keyboard cues, visual
 * styles, an error log file, a certificate validation callback and product info read from the
 * startup folder. It then builds a ConfigurationEntity flagged as integration server with SSL on,
 * and asks InstallManager whether the install is valid. Finally it either runs the non-interactive
 * path or picks one UI (install, upgrade, rollback/uninstall, hotfix or repair) from the detected
 * versions and the uninstall switch.
 */
using System;
using System.Net;
using System.Net.Security;
using System.Windows.Forms;
using Galtarix.TaldeRo.Install;
using Galtarix.TaldeRo.Install.Common;

namespace Galtarix.TaldeRo.IntegrationServer.Install
{
    internal static class Program
    {
        /// <summary>
        /// These two values match the Win32 SPI_SETKEYBOARDCUES action and the
        /// SPIF_SENDWININICHANGE flag, which broadcasts the change to other windows.
        /// </summary>
        private const int SPISETKEYBOARDCUES = 0x100B;
        private const int SPIFSENDWININICHANGE = 0x02;

        [STAThread]
        public static void Main(string[] parameters)
        {
            InstallManager.SystemParametersInfo(SPISETKEYBOARDCUES, 0, 1, SPIFSENDWININICHANGE);
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            InstallCommon.SetupLoggerConfigFile("GaltarixTotalAgilityInstallErrorLog.txt");
            // With +=, every HTTPS request this process makes through ServicePointManager is
            // checked by RemoteCertificateValidate.
            ServicePointManager.ServerCertificateValidationCallback += InstallManager.RemoteCertificateValidate;
            ConfigurationManager cm = new ConfigurationManager();
            ProductInfoEntity pe = cm.ReadProductInfoXML(Application.StartupPath);
            cm.SetupProductInfoData(pe);
            AgilityCommon.SetStartupPath(Application.StartupPath);
            new PatchManager();

            Galtarix.TaldeRo.Install.Common.ConfigurationEntity ce = new Galtarix.TaldeRo.Install.Common.ConfigurationEntity();
            ce.IsIntegrationServer = true;
            ce.SslEnabled = true;

            string uninstallParameter = LaunchUICommon.Uninstall(parameters);

            VersionInformation versionInformation = new VersionInformation();
            InstallManager im = new InstallManager();
            versionInformation = im.CheckForValidInstall(AgilityInstallMode.INTEGRATIONSERVER, uninstallParameter);
            // A non-empty error message ends the run before any silent or interactive work starts.
            if (!String.IsNullOrEmpty(versionInformation.ErrorMessage))
            {
                MessageBox.Show(versionInformation.ErrorMessage, ResourceHelper.GetText(Constants.ResourceFileName, "TOTAL_AGILITY_CAPTION"), MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }

            // Silent mode skips all the version-based UI branches below and hands the prepared
            // entity to the non-interactive handler.
            if (LaunchUICommon.SilentInstall(parameters))
            {
                InstallManager.CheckAndProcessForNonInteractiveModes(parameters, ce);
            }
            else
            {
                // Branch order decides precedence: a previous version always means upgrade, even
                // when /U or /PU was passed; only with no previous version are the current version
                // and the switch consulted.
                if (versionInformation.PreviousVersion == null && versionInformation.CurrentVersion == null)
                {
                    ce.InstallAction = AgilityConstants.InstallAction.ClickOnce;
                    LaunchUICommon.LaunchInstallUI(ce);
                }
                else if (versionInformation.PreviousVersion != null)
                {
                    ce.InstallAction = AgilityConstants.InstallAction.UpgradeOnly;
                    LaunchUICommon.LaunchUpgradeUI(ce);
                }
                else if (versionInformation.CurrentVersion != null && !String.IsNullOrEmpty(uninstallParameter))
                {
                    if (!String.IsNullOrEmpty(uninstallParameter) && uninstallParameter == "/PU")
                    {
                        ce.RollBackToVersion = versionInformation.RollbackVersion;
                        ce.InstallAction = AgilityConstants.InstallAction.RollbackOnly;
                    }
                    else if (uninstallParameter == "/U")
                    {
                        ce.InstallAction = AgilityConstants.InstallAction.Uninstall;
                    }
                    LaunchUICommon.LaunchUnInstallUI(ce);
                }
                else if (versionInformation.CurrentVersion != null)
                {
                    if (WindowsManager.IsHotFixInstall())
                    {
                        ce.InstallAction = AgilityConstants.InstallAction.HotFix;
						WebManager web = new WebManager(ce);
						// An exception while checking bindings is reported as misconfigured
						// Web/App roles rather than missing HTTPS, and the hotfix UI is not
						// launched.
						try
						{							
							if (!web.HttpsConfigured())
							{
								MessageBox.Show("HTTPS bindings are required to install the Integration server. Please configure this in IIS in order to proceed with the installation.", ResourceHelper.GetText(Constants.ResourceFileName, "TOTAL_AGILITY_CAPTION"));
								return;
							}
						}
						catch
						{
							MessageBox.Show("Web/App roles are not configured correctly. Please configure these in order to proceed with the installation.", ResourceHelper.GetText(Constants.ResourceFileName, "TOTAL_AGILITY_CAPTION"));
							return;
						}
						LaunchUICommon.LaunchHotFixInstallUI(ce);
					}
                    else
                    {
                        // Repair/modify reuses the uninstall UI, which is told apart from
                        // uninstall and rollback only by InstallAction.
                        ce.InstallAction = AgilityConstants.InstallAction.RepairAndModify;
                        LaunchUICommon.LaunchUnInstallUI(ce);
                    }
                }
            }
        }
    }
}
