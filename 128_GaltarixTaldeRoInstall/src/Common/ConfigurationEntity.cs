namespace Galtarix.TaldeRo.Install.Common
{
    /// <summary>
    /// The choices of one install run, handed from the launcher to the screens and the installer.
    /// </summary>
    public class ConfigurationEntity
    {
        public AgilityConstants.InstallAction InstallAction { get; set; }

        /// <summary>
        /// The version that a rollback ("/PU") restores.
        /// </summary>
        public string RollBackToVersion { get; set; }

        public bool IsIntegrationServer { get; set; }

        public bool SslEnabled { get; set; }
    }
}
