namespace Galtarix.TaldeRo.Install.Common
{
    /// <summary>
    /// State of the install run that every class reads: the media folder and the product on it.
    /// </summary>
    public static class AgilityCommon
    {
        public static string StartupPath { get; private set; }

        public static ProductInfoEntity ProductInfo { get; set; }

        /// <summary>
        /// Set by the install check: the product that this launcher installs.
        /// </summary>
        public static AgilityInstallMode InstallMode { get; set; }

        public static void SetStartupPath(string startupPath)
        {
            StartupPath = startupPath;
        }
    }
}
