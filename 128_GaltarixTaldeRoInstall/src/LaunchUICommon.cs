using System;
using System.Linq;
using System.Windows.Forms;
using Galtarix.TaldeRo.Install.Common;

namespace Galtarix.TaldeRo.Install
{
    /// <summary>
    /// Reads the launcher's switches and opens the screen of each kind of run.
    /// </summary>
    public static class LaunchUICommon
    {
        /// <summary>
        /// The uninstall switch as given: "/U" uninstalls, "/PU" rolls back; empty without one.
        /// </summary>
        public static string Uninstall(string[] parameters)
        {
            return parameters.FirstOrDefault(p => string.Equals(p, "/U", StringComparison.OrdinalIgnoreCase)
                || string.Equals(p, "/PU", StringComparison.OrdinalIgnoreCase)) ?? string.Empty;
        }

        /// <summary>
        /// "/S" or "/Silent" runs without screens.
        /// </summary>
        public static bool SilentInstall(string[] parameters)
        {
            return parameters.Any(p => string.Equals(p, "/S", StringComparison.OrdinalIgnoreCase)
                || string.Equals(p, "/Silent", StringComparison.OrdinalIgnoreCase));
        }

        public static void LaunchInstallUI(ConfigurationEntity configurationEntity)
        {
            Application.Run(new InstallForm(configurationEntity ?? new ConfigurationEntity(), "INSTALL_TITLE"));
        }

        public static void LaunchUpgradeUI(ConfigurationEntity configurationEntity)
        {
            Application.Run(new InstallForm(configurationEntity, "UPGRADE_TITLE"));
        }

        /// <summary>
        /// Without an entity, or with no action chosen, the screen uninstalls.
        /// </summary>
        public static void LaunchUnInstallUI(ConfigurationEntity configurationEntity)
        {
            configurationEntity = configurationEntity ?? new ConfigurationEntity();
            if (configurationEntity.InstallAction == AgilityConstants.InstallAction.None)
            {
                configurationEntity.InstallAction = AgilityConstants.InstallAction.Uninstall;
            }
            Application.Run(new InstallForm(configurationEntity, "UNINSTALL_TITLE"));
        }

        public static void LaunchHotFixInstallUI(ConfigurationEntity configurationEntity)
        {
            Application.Run(new InstallForm(configurationEntity, "HOTFIX_TITLE"));
        }
    }
}
