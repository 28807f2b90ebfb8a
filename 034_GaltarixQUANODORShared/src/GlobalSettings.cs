using System.IO;

namespace Galtarix.QUANODOR.Shared
{
    /// <summary>
    /// Gives the Galtarix folder under the shared program data folder, for example
    /// C:\ProgramData\Galtarix.
    /// </summary>
    public static class GlobalSettings
    {
        public static string GetGaltarixProgramDataPath()
        {
            string commonApplicationDataPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData);
            return Path.Combine(commonApplicationDataPath, "Galtarix");
        }

        /// <summary>
        /// Public, static and not read-only, so any caller can change it.
        /// </summary>
        public static string ProductName = "Galtarix Search and Matching Server";

        /// <summary>
        /// Settings of the running service, set at its start from the command line, the registry
        /// and the configuration file, and read by the server and the load balancer.
        /// </summary>
        public static readonly string DefaultInstanceName = "Default";
        public static readonly string DefaultLoadBalancerInstanceName = "LoadBalancer";
        public static string CurrentInstanceName = DefaultInstanceName;
        public static string LogSource = "QUANODOR";
        public static LogLevel LogLevel = LogLevel.Warn;
        /// <summary>The log folder that the start names (null: the registry's).</summary>
        public static string LogFilePath;
        public static string Language;
        public static ServiceMode ServiceRunningMode = ServiceMode.Normal;
        public static string ServerAddress;
        public static int QuanodorPort = 22000;
        public static int LoadBalancerPort = 22000;
        public static string LoadBalancerFolder;
        public static string CurrentDatabaseRootFolder;
        public static string QuanodorGroupName;

        /// <summary>
        /// -1: the number of search results is not limited.
        /// </summary>
        public static int QuanodorMaximumResultCountThreshold = -1;
    }
}
