using System;
using System.IO;
using Microsoft.Win32;
using System.Reflection;

namespace Galtarix.Reporting.ETLAgent.Config
{
    /// <summary>
    /// Provides access to paths in registry.
    /// </summary>
    internal class PathInfo
    {
        #region fields

        private RegistryUtil _regReader;
        private string _commonAppRoot;
        private string _logFilePrefix;
        private string _configFileName;
        #endregion fields

        #region constructor

        public PathInfo(RegistryUtil regReader, string commonAppRoot, string logFilePrefix, string configFileName)
        {
            _regReader = regReader;
            _commonAppRoot = commonAppRoot;
            _logFilePrefix = logFilePrefix;
            _configFileName = configFileName;

        }

        #endregion constructor

        #region public methods

        /// <summary>
        /// Gets the exec path.
        /// </summary>
        /// <returns>Returns the path where the application is started without the file system notation prefix("file://").</returns>
        public string GetExecPath()
        {
            return Path.GetDirectoryName(Assembly.GetExecutingAssembly().GetName().CodeBase).Substring(6);
        }

        /// <summary>
        /// Gets the common app path.
        /// </summary>
        /// <returns>
        /// Returns the common app path: "%CommonAppData%\&lt;common app root&gt;".
        /// </returns>
        public string GetCommonAppPath()
        {
            string commonAppPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), this._commonAppRoot);
            if (!Directory.Exists(commonAppPath))
            {
                Directory.CreateDirectory(commonAppPath);
            }
            return commonAppPath;
        }

        /// <summary>
        /// Retrieves the log files destination path.
        /// </summary>
        /// <returns>
        /// The returned value is: "&lt;common app path&gt;\Log\&lt;prefix&gt;_ETL_Agent.log".
        /// </returns>
        public string GetLogFilePath()
        {
            // Only the common folder is created here. The Log subfolder is not created, so the
            // logging setup must create it.
            return Path.Combine(this.GetCommonAppPath(), string.Format(@"Log\{0}_ETL_Agent.log", this._logFilePrefix));
        }

        /// <summary>
        /// Gets the log4net config file path.
        /// </summary>
        /// <returns>
        /// The return value is: "&lt;common app path&gt;\LogConfig\log4net.config"
        /// </returns>
        public string GetLog4NetFilePath()
        {
            // The first call only makes sure the directory exists, and the path it returns is not
            // used.
            this.GetCommonAppPath();
            string logConfigPath = Path.Combine(this.GetCommonAppPath(), @"LogConfig");
            if (!Directory.Exists(logConfigPath))
            {
                Directory.CreateDirectory(logConfigPath);
            }
            return Path.Combine(logConfigPath, @"log4net.config");
        }

        /// <summary>
        /// Retrieves the path to the configuration file.
        /// </summary>
        /// <returns>
        /// The returned value is: "&lt;common app path&gt;\Config\&lt;config file name&gt;".
        /// </returns>
        public string GetConfigFilePath()
        {
            // Here "@" is only the verbatim identifier prefix on the method name. GetConfigPath
            // already creates the folder.
            string configPath = @GetConfigPath();
            if (!Directory.Exists(configPath))
            {
                Directory.CreateDirectory(configPath);
            }
            return Path.Combine(configPath, this._configFileName);
        }

        public string GetConfigPath()
        {
            string commonAppPath = Path.Combine(this.GetCommonAppPath(), @"Config");
            if (!Directory.Exists(commonAppPath))
            {
                Directory.CreateDirectory(commonAppPath);
            }
            return commonAppPath;
        }

        /// <summary>
        /// Retrieves the custom help file path.
        /// </summary>
        /// <returns>The path returned by <see cref="GetExecPath"/>.</returns>
        public string GetHelpPath()
        {
            return this.GetExecPath();
        }

        #endregion public methods
    }
}
