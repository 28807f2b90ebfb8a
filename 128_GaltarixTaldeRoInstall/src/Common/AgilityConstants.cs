namespace Galtarix.TaldeRo.Install.Common
{
    /// <summary>
    /// Constants of the install run.
    /// </summary>
    public static class AgilityConstants
    {
        /// <summary>
        /// What the launcher asks the installer package to do; the client/server launcher and the
        /// integration-server launcher name their actions differently. None: a fresh install.
        /// </summary>
        public enum InstallAction
        {
            None,
            ClickOnce,
            IsUpgrade,
            UpgradeOnly,
            Uninstall,
            IsUninstallWithStop,
            RollbackOnly,
            IsHotfix,
            HotFix,
            RepairAndModify
        }
    }

    /// <summary>
    /// Which product the launcher installs; it names the product's registry subkey and package.
    /// </summary>
    public enum AgilityInstallMode
    {
        ClientOrServer,
        INTEGRATIONSERVER
    }
}
