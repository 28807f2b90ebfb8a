/*
 * Builds the registry paths for the server's settings and reads or writes named values through
 * RegistryKeyHandler. The help path is read from the root without a version segment. The update
 * version is read from local machine, under the versioned root plus the instance name. The recent
 * server lists are read and written under the versioned root in the current user's hive, so each
 * user has their own.
 */
namespace Galtarix.QUANODOR.Shared
{
    public static class QuanodorRegistryKeyHandler
    {
        #region Attributes

        private const string HklmRegRootServer = @"SOFTWARE\Galtarix\SearchMatchingServer\";
        private const string HklmRegRootServerWithVersion = @"SOFTWARE\Galtarix\SearchMatchingServer\5.5\";

        private const string HelpRootPathRegistryKeyName = @"HelpRootPath";
        private const string UpdateVersionRegistryKeyName = @"UpdateVersion";

        private const string RecentServersNodeRegistryKeyName = @"RecentServersNode";
        private const string RecentServersRegistryKeyName = @"RecentServers";

        #endregion Attributes

        #region Methods

        public static string GetCurrentRootRegistry()
        {
            return HklmRegRootServer;
        }

        /// <summary>
        /// The root ends with a backslash, so appending the instance name gives a valid child path,
        /// for example "...\5.5\Default". A null name appends nothing and yields the versioned root
        /// itself.
        /// </summary>
        private static string SubKeyPath(bool isQuanodorGlobalKey, string instanceName)
        {
            string subKey = HklmRegRootServerWithVersion;

            if (!isQuanodorGlobalKey)
            {
                subKey += instanceName;
            }
            return subKey;
        }

        public static string GetCurrentRootRegistryWithVersion()
        {
            return HklmRegRootServerWithVersion;
        }

        public static string UpdateVersion(string instanceName)
        {
            string subKey = SubKeyPath(false, instanceName);
            return RegistryKeyHandler.ReadLocalMachineRegistry(subKey, UpdateVersionRegistryKeyName);
        }

        public static string HelpRootPath()
        {
            // Read from the root without the version segment, in local machine.
            string subKey = GetCurrentRootRegistry();
            return RegistryKeyHandler.ReadLocalMachineRegistry(subKey, HelpRootPathRegistryKeyName);
        }

        public static string RecentServersNode()
        {
            string subKey = GetCurrentRootRegistryWithVersion();
            // The reader and its setter use the same value name under the same per-user path, so a
            // value written here is the one read back.
            return RegistryKeyHandler.ReadCurrentUserRegistry(subKey, RecentServersNodeRegistryKeyName);
        }

        public static void SetRecentServersNode(string value)
        {
            string subKey = GetCurrentRootRegistryWithVersion();
            RegistryKeyHandler.WriteCurrentUserRegistry(subKey, RecentServersNodeRegistryKeyName, value);
        }

        public static string RecentServers()
        {
            string subKey = GetCurrentRootRegistryWithVersion();
            return RegistryKeyHandler.ReadCurrentUserRegistry(subKey, RecentServersRegistryKeyName);
        }

        public static void SetRecentServers(string value)
        {
            string subKey = GetCurrentRootRegistryWithVersion();
            RegistryKeyHandler.WriteCurrentUserRegistry(subKey, RecentServersRegistryKeyName, value);
        }

        #endregion Methods
    }
}
