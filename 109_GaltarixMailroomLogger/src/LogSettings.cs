/*
 * Process-wide log settings with defaults of the temp folder, 30 purge days and Info level.
 * LoadLogSettings overwrites them from Configuration.Instance for one module, so the most recent
 * call decides the values. Logger reads the path and purge days when it initializes.
 */
namespace Galtarix.Mailroom.Logger
{
    using System.IO;
    using Galtarix.Transformation.Shared.Configuration;

    public static class LogSettings
    {
        /// <summary>Log Path Location</summary>
        private static string _logPath = Path.GetTempPath();
        public static string LogPath
        {
            get { return _logPath; }
        }

        /// <summary>Purge days.</summary>
        private static int _purgeDays = 30;
        public static int PurgeDays
        {
            get { return _purgeDays; }
        }

        /// <summary>Default Log Level</summary>
        private static LogLevels _logLevel = LogLevels.Info;

        public static LogLevels LogLevel
        {
            get { return _logLevel; }
        }

        /// <summary>
        /// Load all Log settings from the configuration.
        /// </summary>
        /// <param name="moduleName">Module to load settings for</param>
        public static void LoadLogSettings(string moduleName)
        {
            var configuration = Configuration.Instance;
            string path = configuration.AppLogFilePath;
            // A blank path or one with invalid characters keeps the current path; GetFullPath can
            // still throw on other malformed paths, which also keeps it.
            if (!string.IsNullOrWhiteSpace(path) && path.IndexOfAny(Path.GetInvalidPathChars()) == -1)
            {
                try
                {
                    _logPath = Path.GetFullPath(path);
                }
                catch
                {
                }
            }
            // Copied unchecked; Logger starts a purge only when this is zero or more.
            _purgeDays = configuration.PurgeDays;

            // default log level (with success)
            LogLogLevel retLogLevelConfig = LogLogLevel.Info;
            ModuleNames module;
            // Only the text before the first '#' is parsed, ignoring case, e.g. "validation#2"
            // gives Validation; moduleName must not be null. On no match the method returns with
            // path and purge days already loaded and the level unchanged.
            if (!ModuleNames.TryParse(moduleName.Split('#')[0], true, out module))
            {
                return;
            }
            // ModuleNames.None and Runtime have no case and keep the Info default.
            switch (module)
            {
                case ModuleNames.Server:
                    retLogLevelConfig = configuration.LogLevelServer;
                    break;
                case ModuleNames.DocReview:
                    retLogLevelConfig = configuration.LogLevelDocReview;
                    break;
                case ModuleNames.Validation:
                    retLogLevelConfig = configuration.LogLevelValidation;
                    break;
                case ModuleNames.Verification:
                    retLogLevelConfig = configuration.LogLevelVerification;
                    break;
                case ModuleNames.Correction:
                    retLogLevelConfig = configuration.LogLevelCorrection;
                    break;
                case ModuleNames.KBLS:
                    retLogLevelConfig = configuration.LogLevelKBLS;
                    break;
            }

            // value for log level in the configuration has same term as enum value
            LogLevels readValue;
            // Maps by member name, so a LogLogLevel named Trace would parse to Debug through its
            // alias; a name with no LogLevels member leaves the level unchanged.
            if (LogLevels.TryParse(retLogLevelConfig.ToString(), true, out readValue))
            {
                _logLevel = readValue;
            }
        }
    }
}
