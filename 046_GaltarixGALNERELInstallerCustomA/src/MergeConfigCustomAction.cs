/*
 * Backs up, merges, restores and removes the product's XML config files during Windows Installer
 * upgrades, patches and uninstalls. A major upgrade copies each live config to a "backup_" file
 * before the new version lands. A patch install merges three copies: the old and new installer
 * defaults from a cache folder and the user's customized backup. The merged text is written over
 * the live config. A patch uninstall copies the cached backup back over the live file, and full
 * removal deletes configs, backups and the cache. Most of the work reads CustomActionData through
 * ISession, while the major-upgrade action reads session properties directly.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Linq;
using System.Text;
using Microsoft.Win32;
using Microsoft.Deployment.WindowsInstaller;

namespace Galtarix.GALNEREL.Installer.CustomAction.MergeConfigNS
{
    /// <remarks>
    /// Carrying out Merge configuration code to allow two different versions of the same Galtarix product 
    /// configuration to merge without over overwriting the target machine installation with bundle software
    /// default configuration files. 
    /// </remarks>
    public class MergeConfigCustomAction
    {

        #region  CUSTOMER_PROPERTIES

        /// <summary>
        /// Names of installer properties or CustomActionData keys. The major-upgrade action reads
        /// them from the session, and the other actions look them up in the dictionary from
        /// GetCustomActionData.
        /// </summary>
        public const string INSTALLLOCATION            = "INSTALLLOCATION";

        public const string PRODUCTCODE                = "ProductCode";

        public const string KCEXEPATH                  = "KCEXEPATH";

        public const string CONFIGCACHE                = "CONFIGCACHE";

        public const string PREV_CONFIGCACHE           = "PREV_CONFIGCACHE";
        public const string MAJORUPGRADEFROM           = "MAJORUPGRADEFROM";
        public const string MAJORUPGRADEFROMVERSION    = "MAJORUPGRADEFROMVERSION";
        public const string INSTALLED_VERSION          = "INSTALLED_VERSION";
        public const string INSTALLING_VERSION         = "INSTALLING_VERSION";
        public const string CONFIGS                    = "CONFIGS";
        public const string KCCONFIGS                  = "KCCONFIGS";

        public const string CONFIG_MARKER_INSTALLER = ".installer";
        public const string CONFIG_MARKER_BACKUP = ".backup";
        public const string CONFIG_MERGE_LOG = ".merge.log";
        private static string _configBackupDir = Path.Combine(
                Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), @"Galtarix\Transformation\ThinClientServer");
        /// <summary>
        /// Used only by the major-upgrade backup. The patch and removal paths take their config
        /// names from the comma-separated CONFIGS and KCCONFIGS values instead.
        /// </summary>
        private static string[] _coreConfigNames = { "Web.config" };
        private static string[] _kcConfigNames = { "KCThinClientModule.exe.config" };

        /// <summary>
        /// Combined as "backup_" + version + "_" + config name. For example, version 12.0 and
        /// Web.config give backup_12.0_Web.config. RemoveAllConfigs later finds these files with
        /// the pattern "backup_*" + name.
        /// </summary>
        public const string MAJORUPDATE_BACKUP_PREFIX = @"backup_";

        /// <summary>
        /// Resolved once when the class is initialized. The %windir% environment variable must be
        /// set, because Path.Combine throws on a null argument.
        /// </summary>
        private static string _winInstallerDir = Path.Combine(Environment.GetEnvironmentVariable("windir"),
                                                                  @"Installer");

        #endregion

        #region ---- PUBLIC ----
        #region --- MAJORUPDATE AND REMOVAL ---

        [CustomAction]
        public static ActionResult BackupConfigsOnMajorUpgrade(Session session)
        {
            const string METHOD_PREFIX = "MergeConfigCustomAction.BackupConfigsOnMajorUpgrade: ";

            ActionResult result = ActionResult.Failure;

            try
            {
                session.Log("START MergeConfigCustomAction.BackupConfigsOnMajorUpgrade: " + session[PRODUCTCODE]);

                string upgradeFromVersion = session[MAJORUPGRADEFROMVERSION];
                if (!string.IsNullOrEmpty(upgradeFromVersion))
                {
                    //Upgrading to a newer version!

                    session.Log(METHOD_PREFIX + "Upgrading from Version = " + upgradeFromVersion);
                    
                    string installedProductCode = session[MAJORUPGRADEFROM];
                    session.Log(METHOD_PREFIX + "Installed ProductCode = " + installedProductCode);
                    
                    string installPath = session[INSTALLLOCATION];
                    session.Log(METHOD_PREFIX + "InstallPath = " + installPath);

                    //Backup Configuration in target installation for the Previous version
                    BackupConfigFiles(session, installPath, _coreConfigNames, upgradeFromVersion, METHOD_PREFIX);

                    //KTSBUG-3757 MAJORUPDATE KCThinClientModule.exe.config Viewer AM and SE work properly VKVKPS
                    string kcExePath = session[KCEXEPATH];
                    // The second application's config is optional. It is backed up only when
                    // KCEXEPATH holds a non-empty path.
                    if (!string.IsNullOrEmpty(kcExePath))
                    {
                        BackupConfigFiles(session, kcExePath, _kcConfigNames, upgradeFromVersion, METHOD_PREFIX);
                    }

                    //At this point, ALL INSTALLER CONFIG ARE BACKED UP
                    string prevCacheDirPath = Path.Combine(_winInstallerDir, installedProductCode);
                    // This folder is removed only when it is empty. If MAJORUPGRADEFROM is empty,
                    // the path falls back to the Installer folder itself, and the emptiness check
                    // keeps that folder from being deleted.
                    if (Directory.Exists(prevCacheDirPath))
                    {
                        if (!Directory.GetFileSystemEntries(prevCacheDirPath).Any<string>())
                        {
                            try
                            {
                                session.Log(METHOD_PREFIX + "Deleted old cache directory: " + prevCacheDirPath);
                                Directory.Delete(prevCacheDirPath, true);
                            }
                            catch (Exception ex)
                            {
                            }
                        }
                    }
                }
                else
                {
                    session.Log(METHOD_PREFIX + "This is a new install. Nothing to backup.");
                }

                result = ActionResult.Success;
            }
            catch (Exception e)
            {
                session.Log("MergeConfigCustomAction.BackupConfigsOnMajorUpgrade(ISession) EXCEPTION: " + e.ToString());
                result = ActionResult.Failure;
            }
            finally
            {
                session.Log("END MergeConfigCustomAction.BackupConfigsOnMajorUpgrade");
            }

            return result;
        }




        /// <summary>
        /// Copies each existing config to a "backup_" prefixed file next to it and
        /// deletes the ".ORIG" copies and merge logs left by the older version.
        /// </summary>
        private static void BackupConfigFiles(Session session,string path,string[] configNames,string installedVersion,string methodPrefix)
        {
            foreach (string srcConfigName in configNames)
            {
                //'Web.config', 'KCThinClientModule.exe.config'
                string sourceFilePath = Path.Combine(path, srcConfigName);

                if (File.Exists(sourceFilePath))
                {
                    string destinationFilePath = path;
                    if (!Directory.Exists(destinationFilePath))
                    {
                        Directory.CreateDirectory(destinationFilePath);
                    }

                    destinationFilePath = Path.Combine(destinationFilePath,
                                                   MAJORUPDATE_BACKUP_PREFIX + installedVersion + "_" + srcConfigName);

                    // Overwrite is true, so running the upgrade twice from the same version
                    // replaces the earlier backup instead of failing.
                    File.Copy(sourceFilePath, destinationFilePath, true);                  
                    session.Log(methodPrefix + "Successfully backed up from:" + sourceFilePath);
                    session.Log(methodPrefix + "Backed up to: " + destinationFilePath);
                }

                var originalFiles = Directory.GetFiles(path, srcConfigName + ".ORIG*");
                foreach (string fileName in originalFiles)
                {
                    File.Delete(fileName);
                    session.Log(methodPrefix + "Deleted from older version: " + fileName);
                }
                var installerFiles = Directory.GetFiles(path, "*" + CONFIG_MERGE_LOG);
                foreach (string fileName in installerFiles)
                {
                    File.Delete(fileName);
                    session.Log(methodPrefix + "Deleted from older version: " + fileName);
                }
            }
        }
        [CustomAction]
        public static ActionResult MergeConfigsOnPatchInstall(Session session)
        {
            try
            {
                MergeConfigsOnPatchInstall(new InstallerSession(session));
            }
            catch (Exception e)
            {
                session.Log("MergeConfigCustomAction.MergeConfigsOnPatchInstall(Session) EXCEPTION: " + e.ToString());
                return ActionResult.Failure;
            }

            return ActionResult.Success;
        }

        /// <summary>
        /// This runs with CustomActionData, not session properties. Every exception is logged here
        /// and rethrown, so the Session overload above returns Failure when merging fails.
        /// </summary>
        public static void MergeConfigsOnPatchInstall(ISession session)
        {
            const string METHOD_PREFIX = "MergeConfigCustomAction.MergeConfigsOnPatchInstall: ";

            try
            {
                session.Log("START MergeConfigCustomAction.MergeConfigsOnPatchInstall");
                // Reads INSTALLLOCATION and INSTALLED_VERSION with the dictionary indexer, so a
                // missing key throws and the action fails. The Web.config text replacement runs
                // before the version check, so it also applies to a base install. A missing
                // Web.config in the install location likewise throws.
                PrintCustomActionData(session);

                IDictionary<string, string> customActionData = session.GetCustomActionData();

                string installPath = customActionData[INSTALLLOCATION];

                //KTSBUG-3775 MAJORUPDATE - 12.1> UPDATE COMPLETE, BUT UPDATE FAILED Reference error encountered while trying to open page
                string webConfigContent = new StringBuilder(installPath).Append(Path.DirectorySeparatorChar).Append("Web.config").ToString();
                var webConfigData = File.ReadAllText(webConfigContent);
                //after update webconfig is still containing FileAccessBackend instead of KCThinClientBackend
                webConfigData = webConfigData.Replace("FileAccessBackend", "KCThinClientBackend");
                File.WriteAllText(webConfigContent, webConfigData);


                string installedVersion = customActionData[MergeConfigCustomAction.INSTALLED_VERSION];
                // An empty INSTALLED_VERSION means there is no earlier version to merge from. In
                // that case only the Web.config rewrite and the temp-folder cleanup run.
                if (installedVersion.Length > 0)
                {
                    string installingVersion = customActionData[MergeConfigCustomAction.INSTALLING_VERSION];
                    string cachePath         = customActionData[MergeConfigCustomAction.CONFIGCACHE];

                    // Split does not trim, so a value like "Web.config, App.config" passes "
                    // App.config", with its leading space, into the file names.
                    string[] configs = customActionData[CONFIGS].Split(',');
                    foreach (string config in configs)
                    {
                        MergeConfigsOnPatchInstall(session, installPath, cachePath, config, installedVersion, installingVersion);
                    }

                    string kcExePath = string.Empty;
                    if (customActionData.ContainsKey(KCEXEPATH))
                    {
                        kcExePath = customActionData[KCEXEPATH];
                    }

                    if (!string.IsNullOrEmpty(kcExePath))
                    {
                        // KCCONFIGS is read only when KCEXEPATH is non-empty, so the key may be
                        // absent when there is no second application path.
                        string[] kcconfigs = customActionData[KCCONFIGS].Split(',');
                        foreach (string config in kcconfigs)
                        {
                            MergeConfigsOnPatchInstall(session, kcExePath, cachePath, config, installedVersion, installingVersion);
                        }
                    }
                }
                else
                {
                    session.Log(METHOD_PREFIX + "No merging required for base installation");
                }

                //KTSBUG-3455 UPDATE1 VRN fails when web.config exists in all folders 
                DeleteGeneratedTempDirs();
            }
            catch (Exception e)
            {
                session.Log("MergeConfigCustomAction.MergeConfigsOnPatchInstall(ISession) EXCEPTION: " + e.ToString());
                throw;
            }
            finally
            {
                session.Log("END MergeConfigCustomAction.MergeConfigsOnPatchInstall");
            }
        }

        private static string GetBackupConfigFilename(string configName, string galtarixVersion)
        {
            // Example: ("Web.config", "12.1") gives "Web.config.12.1.backup". The two helpers
            // below follow the same pattern with ".installer" and ".merge.log".
            return string.Format("{0}.{1}.backup", configName, galtarixVersion);
        }

        private static string GetInstallerConfigFilename(string configName, string galtarixVersion)
        {
            return string.Format("{0}.{1}.installer", configName, galtarixVersion);
        }

        private static string GetMergeLogFilename(string configName, string galtarixVersion)
        {
            return string.Format("{0}.{1}.merge.log", configName, galtarixVersion);
        }
        /// <summary>
        /// Performs one three-way merge. For installed 12.0, installing 12.1 and Web.config, it
        /// reads cache\Web.config.12.0.installer as the old default and
        /// cache\Web.config.12.1.installer as the new default. It reads
        /// configDir\Web.config.12.0.backup as the customized copy. It writes configDir\Web.config
        /// and logs to configDir\Web.config.12.1.merge.log. If either installer copy or the backup
        /// is missing, it logs and returns without changing the live config.
        /// </summary>
        private static void MergeConfigsOnPatchInstall(ISession session, string configDirPath, string cachePath, string configName,
                                               string installedVersion, string installingVersion)
        {
            const string METHOD_PREFIX = "MergeConfigCustomAction.MergeConfigsOnPatchInstall: ";

            //This is the old version!
            string installedConfigFilePath = Path.Combine(cachePath, GetInstallerConfigFilename(configName, installedVersion));
            if (!File.Exists(installedConfigFilePath))
            {
                session.Log(METHOD_PREFIX + "Missing old version of config file: " + installedConfigFilePath);
                return;
            }

            //This is the new version.
            string installingConfigFilePath = Path.Combine(cachePath, GetInstallerConfigFilename(configName, installingVersion));
            if (!File.Exists(installingConfigFilePath))
            {
                session.Log(METHOD_PREFIX + "Missing new version of config file: " + installingConfigFilePath);
                return;
            }

            session.Log(METHOD_PREFIX + "Using old version: " + installedConfigFilePath +
                             " and new version " + installingConfigFilePath);
            
            string installerConfigFilePath = Path.Combine(configDirPath, configName);
            session.Log(METHOD_PREFIX + "Destination config file: " + installerConfigFilePath);
             
            string backupConfigFilename = GetBackupConfigFilename(configName, installedVersion);
            string curBackupConfigFilePath = Path.Combine(configDirPath, backupConfigFilename);
            // A backup already in the config folder takes priority. Only when it is absent is the
            // cached copy copied in, so File.Copy without overwrite cannot collide.
            if (!File.Exists(curBackupConfigFilePath))
            {
                string backupCacheConfigFilePath = Path.Combine(cachePath, backupConfigFilename); 
                if (File.Exists(backupCacheConfigFilePath))
                {
                    File.Copy(backupCacheConfigFilePath, curBackupConfigFilePath);
                    session.Log(METHOD_PREFIX + "Copying backup file from cache: " + backupCacheConfigFilePath);
                }
                else
                {
                    session.Log(METHOD_PREFIX + "Custom files do not exist: " +
                                     backupConfigFilename + ", " + backupCacheConfigFilePath);
                    return;
                }
            }

            session.Log(METHOD_PREFIX + "Using custom changes from: " + curBackupConfigFilePath);
            
            string mergeLogFilePath = Path.Combine(configDirPath, GetMergeLogFilename(configName, installingVersion));
            // File.Delete does not throw when the file is absent, so a leftover log from an
            // earlier attempt is cleared and a first run still works.
            File.Delete(mergeLogFilePath);

            StreamWriter mergeLogWriter = File.CreateText(mergeLogFilePath);
            session.Log(METHOD_PREFIX + "Created config merge log: " + mergeLogFilePath);

            try
            {
                MergeConfig mergeConfig = new MergeConfig(mergeLogWriter);

                mergeLogWriter.WriteLine("Merging configuration files:");
                mergeLogWriter.WriteLine("    FROM [CUR CONFIG (ORIG)]: " + curBackupConfigFilePath);
                mergeLogWriter.WriteLine("    TO [INSTALLER CONFIG (NEW)]: " + installerConfigFilePath);
                mergeLogWriter.WriteLine();
                mergeLogWriter.WriteLine("--------------------------------------------------------------------------");
                mergeLogWriter.WriteLine();

                //<probing privatePath="Transformation" /> once merged - assembly fail to load

                string mergedConfig = mergeConfig.Merge(installingConfigFilePath, installedConfigFilePath, curBackupConfigFilePath);
                // Only the exact spaced form of this element is rewritten. Other spacing or
                // attribute orders pass through unchanged.
                mergedConfig = mergedConfig.Replace("<probing privatePath=\"Transformation\" />", "<probing privatePath=\"Transformation\"/>");
                File.WriteAllText(installerConfigFilePath, mergedConfig);

                session.Log(METHOD_PREFIX + "Finished merging to " + installerConfigFilePath);
            }
            finally
            {
                // Runs even when Merge throws, so the log keeps whatever was written before the
                // failure. The exception still reaches the ISession overload, which logs and
                // rethrows it.
                mergeLogWriter.Flush();
                mergeLogWriter.Close();
            }
        }

        [CustomAction]
        public static ActionResult RevertConfigsOnPatchUninstall(Session session)
        {
            try
            {
                RevertConfigsOnPatchUninstall(new InstallerSession(session));
            }
            catch (Exception e)
            {
                session.Log("MergeConfigCustomAction.RevertConfigsOnPatchUninstall(Session) EXCEPTION: " + e.ToString());
                return ActionResult.Failure;
            }

            return ActionResult.Success;
        }

        public static void RevertConfigsOnPatchUninstall(ISession session)
        {
            try
            {
                session.Log("START MergeConfigCustomAction.RevertConfigsOnPatchUninstall");
                PrintCustomActionData(session);
                IDictionary<string, string> customActionData = session.GetCustomActionData();
                
                string installedVersion = customActionData[INSTALLED_VERSION];
                string backToVersion    = customActionData[INSTALLING_VERSION];
                string cachePath        = customActionData[CONFIGCACHE];
                string installPath      = customActionData[INSTALLLOCATION];
                string[] configs = customActionData[CONFIGS].Split(',');
                // KCCONFIGS is split before KCEXEPATH is checked, so this key must exist even when
                // there is no second application path. Its absence throws and is logged by the
                // catch below.
                string[] configskc = customActionData[KCCONFIGS].Split(',');

                foreach (string config in configs)
                {
                    RevertConfigsOnPatchUninstall(session, installPath, cachePath, config, installedVersion, backToVersion);
                }

                string kcExePath = string.Empty;
                if (customActionData.ContainsKey(KCEXEPATH))
                {
                    kcExePath = customActionData[KCEXEPATH];
                }

                if (!string.IsNullOrEmpty(kcExePath))
                {
                    foreach (string config in configskc)
                    {
                        RevertConfigsOnPatchUninstall(session, kcExePath, cachePath, config, installedVersion, backToVersion);
                    }
                }

                //KTSBUG-3455 UPDATE1 VRN fails when web.config exists in all folders 
                DeleteGeneratedTempDirs();
            }
            catch (Exception e)
            {
                session.Log("MergeConfigCustomAction.RevertConfigsOnPatchUninstall(ISession) EXCEPTION: " + e.ToString());
            }
            finally
            {
                session.Log("END MergeConfigCustomAction.RevertConfigsOnPatchUninstall");
            }
        }

        /// <summary>
        /// Restores the customized copy saved for the version being returned to, then removes the
        /// files tied to the version being removed. For example, removing a 12.1 patch over 12.0
        /// restores Web.config.12.0.backup and deletes Web.config.12.1.installer from the cache. It
        /// also deletes Web.config.12.1.merge.log from the config folder, which is the log the
        /// merge step created.
        /// </summary>
        private static void RevertConfigsOnPatchUninstall(ISession session, string configDirPath, string cachePath, string configName,
                                                  string installedVersion, string backToVersion)
        {
            const string METHOD_PREFIX = "MergeConfigCustomAction.RevertConfigsOnPatchUninstall: ";

            string backupConfigFile = GetBackupConfigFilename(configName, backToVersion);

            string cacheBackupConfigFilePath = Path.Combine(cachePath, backupConfigFile);
            if (!File.Exists(cacheBackupConfigFilePath))
            {
                //Might have been uninstalled from cache w/o config - Something is not right.
                session.Log(METHOD_PREFIX + "Failed to restore the cached config file, file does not exist: " + cacheBackupConfigFilePath);
                return;
            }

            string configDirFilePath = Path.Combine(configDirPath, configName);
            session.Log(METHOD_PREFIX + "Reverting " + configDirFilePath + " to " + cacheBackupConfigFilePath);
            // The live config is overwritten only when the cached backup exists. Without it, the
            // merged file stays in place.
            File.Copy(cacheBackupConfigFilePath, configDirFilePath, true);

            // These deletions run only after the copy succeeds. File.Delete ignores files that do
            // not exist, so a missing local backup or merge log does not stop the rest.
            File.Delete(cacheBackupConfigFilePath);
            File.Delete(Path.Combine(configDirPath, backupConfigFile));
            File.Delete(Path.Combine(cachePath, GetInstallerConfigFilename(configName, installedVersion)));
            File.Delete(Path.Combine(configDirPath, GetMergeLogFilename(configName, installedVersion)));
        }

        [CustomAction]
        public static ActionResult RemoveAllConfigs(Session session)
        {
            const string METHOD_PREFIX = "MergeConfigCustomAction.RemoveAllConfigs: ";

            session.Log("START MergeConfigCustomAction.RemoveAllConfigs");

            try
            {
                InstallerSession installerSession = new InstallerSession(session);
                PrintCustomActionData(installerSession);
                IDictionary<string, string> customActionData = installerSession.GetCustomActionData();
                string installPath = customActionData[INSTALLLOCATION];
                //Files in the install location should be deleted if they have the same filename as the galtarix will not overwrite them
                if (Directory.Exists(installPath))
                {
                    string[] configs = customActionData[CONFIGS].Split(',');
                    foreach (string config in configs)
                    {
                        // The pattern catches the live file and its version-tagged companions,
                        // such as Web.config, Web.config.12.1.backup, Web.config.12.1.installer
                        // and Web.config.12.1.merge.log.
                        var files = Directory.GetFiles(installPath, config + "*");
                        foreach (string file in files)
                        {
                            // GetFiles already returns full paths, and Path.Combine returns its
                            // second argument unchanged when that argument is rooted. The path
                            // logged and deleted is therefore the file as found.
                            var path = Path.Combine(installPath, file);

                            session.Log("MergeConfigCustomAction.RemoveAllConfigs: Deleting " + path);
                            File.Delete(path);
                        }

                        //KTSBUG-3368 RVATA migration and update issues
                        //KTSBUG-3791 UPGRADETO51TO50 Web.Config encrypted when upgrading to new MAJOR VERSION
                        var backupfiles = Directory.GetFiles(installPath, MAJORUPDATE_BACKUP_PREFIX + "*" + config);

                        foreach (string file in backupfiles)
                        {
                            session.Log("MergeConfigCustomAction.RemoveAllConfigs: Deleting " + file);
                            File.Delete(file);
                        }
                    }
                }

                //KTSBUG-3757 MAJORUPDATE KCThinClientModule.exe.config Viewer AM and SE work properly VKVKPS
                string kcExePath = string.Empty;
                if (customActionData.ContainsKey(KCEXEPATH))
                {
                    kcExePath = customActionData[KCEXEPATH];
                }

                if (!string.IsNullOrEmpty(kcExePath) && Directory.Exists(kcExePath))
                {
                    string[] kcconfigs = customActionData[KCCONFIGS].Split(',');
                    foreach (string config in kcconfigs)
                    {
                        var files = Directory.GetFiles(kcExePath, config + "*");
                        foreach (string file in files)
                        {
                            var path = Path.Combine(kcExePath, file);

                            session.Log("MergeConfigCustomAction.RemoveAllConfigs: Deleting " + path);
                            File.Delete(path);
                        }

                        var backupfiles = Directory.GetFiles(kcExePath, MAJORUPDATE_BACKUP_PREFIX + "*" + config);
                        foreach (string file in backupfiles)
                        {
                            session.Log("MergeConfigCustomAction.RemoveAllConfigs: Deleting " + file);
                            File.Delete(file);
                        }
                    }
                }

                //Remove empty folder
                if (Directory.Exists(installPath) && !Directory.GetFileSystemEntries(installPath).Any<string>())
                {
                    session.Log("MergeConfigCustomAction.RemoveAllConfigs: Deleting install folder " + installPath);
                    try
                    {
                        // Non-recursive delete, attempted only when the folder has no entries. A
                        // failure is logged and does not fail the action.
                        Directory.Delete(installPath);
                    }
                    catch (Exception ex)
                    {
                        session.Log("MergeConfigCustomAction.RemoveAllConfigs: Could not delete " + installPath + ": " + ex.Message);
                    }
                }

                string cachePath = customActionData[CONFIGCACHE];
                // This logs whether the cache folder exists.
                session.Log("MergeConfigCustomAction.RemoveAllConfigs: " + cachePath + " exists = " +
                  Directory.Exists(cachePath));

                //Remove all the cached config files:
                session.Log(METHOD_PREFIX + "Remove all cached config files.");

                // CONFIGCACHE is read with the indexer, so it must be present. The cache is
                // removed after the install-folder cleanup, so a failure above leaves the cache in
                // place.
                DeleteCacheDir(installerSession, cachePath);
                DeleteGeneratedTempDirs();
            }
            catch (Exception e)
            {
                session.Log("MergeConfigCustomAction.RemoveAllConfigs(Session) EXCEPTION: " + e.ToString());
                return ActionResult.Failure;
            }
            finally
            {
                session.Log("END MergeConfigCustomAction.RemoveAllConfigs");
            }

            return ActionResult.Success;
        }
        #endregion

        #region --- TRANSACTION ---

        [CustomAction]
        public static ActionResult MergeConfigsCommit(Session session)
        {
            try
            {
                session.Log("START MergeConfigCustomAction.MergeConfigsCommit");
                PrintCustomActionData(new InstallerSession(session));

                //KTSBUG-3455 UPDATE1 VRN fails when web.config exists in all folders 
                DeleteGeneratedTempDirs();
            }
            catch (Exception e)
            {
                session.Log("MergeConfigCustomAction.MergeConfigsCommit(ISession) EXCEPTION: " + e.ToString());
                return ActionResult.Failure;
            }
            finally
            {
                session.Log("END MergeConfigCustomAction.MergeConfigsCommit");
            }

            return ActionResult.Success;
        }
        #endregion
        #endregion

        #region ---- PRIVATE ----

        #region --- MERGE ---

        /// <summary>
        /// Compares only the first two dot-separated numbers and returns -1, 0 or 1. For example,
        /// "12.1" against "12.3" gives 1 - 3 = -2, and -2 / 2 = -1. "13.0" against "12.9" gives 1.
        /// "12.1.5" against "12.1.9" gives 0, because further parts are ignored. A version with one
        /// part, or a non-numeric part, throws.
        /// </summary>
        public static int CompareMajorMinorVersion(string version1, string version2)
        {
            string[] parts1 = version1.Split(new Char[] { '.' });
            int version1Major = int.Parse(parts1[0]);
            int version1Minor = int.Parse(parts1[1]);

            string[] parts2 = version2.Split(new Char[] { '.' });
            int version2Major = int.Parse(parts2[0]);
            int version2Minor = int.Parse(parts2[1]);

            int compareMajor;
            if (version1Major == version2Major)
            {
                if (version1Minor == version2Minor)
                {
                    return 0;
                }

                compareMajor = version1Minor - version2Minor;
                // Dividing the difference by its absolute value reduces any non-zero gap to its
                // sign. The difference cannot be zero here, because equal minors have already
                // returned 0.
                compareMajor = compareMajor / Math.Abs(compareMajor);

                return compareMajor;
            }

            compareMajor = version1Major - version2Major;
            compareMajor = compareMajor / Math.Abs(compareMajor);

            return compareMajor;
        }
        #endregion

        #region --- GENERAL ---
        /// <summary>
        /// Deletes the cache folder recursively, then its parent only when the parent is left with
        /// no entries, so sibling caches in the same parent survive. Delete failures are logged and
        /// not rethrown.
        /// </summary>
        private static void DeleteCacheDir(ISession session, string cachePath)
        {
            session.Log(cachePath + " exists = " + Directory.Exists(cachePath));
            if (Directory.Exists(cachePath))
            {
                try
                {
                    session.Log("deleting cache folder " + cachePath);
                    Directory.Delete(cachePath, true);
                }
                catch (Exception ex)
                {
                    session.Log("Could not delete " + cachePath + ": " + ex.Message);
                }
            }

            var parentDirPath = Path.GetDirectoryName(cachePath);
            // Entries of the parent are counted only when the parent exists.
            session.Log(parentDirPath + " exists = " + Directory.Exists(parentDirPath) + " : numEntries = "
                + (Directory.Exists(parentDirPath) ? Directory.GetFileSystemEntries(parentDirPath).Count() : 0));

            if (Directory.Exists(parentDirPath) && Directory.GetFileSystemEntries(parentDirPath).Count() == 0)
            {
                try
                {
                    session.Log("deleting cache folder " + parentDirPath);
                    Directory.Delete(parentDirPath, true);
                }
                catch (Exception ex)
                {
                    session.Log("Could not delete " + parentDirPath + ": " + ex.Message);
                }
            }
        }
        /// <summary>
        /// Removes only empty folders in the Installer directory whose names end in ".tmp-". The
        /// delete is non-recursive, and failures for one folder are ignored so the loop continues.
        /// An exception from listing the Installer directory itself still reaches the caller.
        /// </summary>
        private static void DeleteGeneratedTempDirs()
        {
            //%WINDIR%\Installer\{GUID}.tmp-
            //KTSBUG-3455 UPDATE1 VRN fails when web.config exists in all folders 
            foreach (string tempDirFullPath in Directory.GetDirectories(_winInstallerDir,"*.tmp-"))
            {
                if (!Directory.GetFileSystemEntries(tempDirFullPath).Any<string>())
                {
                    try
                    {
                        Directory.Delete(tempDirFullPath);
                    }
                    catch (Exception ex)
                    {
                    }
                }
            }
        }
        /// <summary>
        /// Writes every key and value in one line as [key = 'value']. It goes through
        /// ISession.Message rather than Log.
        /// </summary>
        private static void PrintCustomActionData(ISession session)
        {
            StringBuilder message = new StringBuilder("CustomActionData: ");

            foreach (var v in session.GetCustomActionData())
            {
                message.Append("[").Append(v.Key).Append(" = '").Append(v.Value).Append("'] ");
            }

            session.Message(message.ToString());
        }
        #endregion
        #endregion
    }

    /// <summary>
    /// Abstracts the installer session so the merge and revert logic depends only on
    /// CustomActionData, Log and Message. The Session entry points adapt the real session through
    /// InstallerSession before calling the ISession overloads.
    /// </summary>
    public interface ISession
    {
        IDictionary<string, string> GetCustomActionData();
        void Log(string message);
        void Message(string message);
    }
}
