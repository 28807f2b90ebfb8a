namespace Galtarix.QUANODOR.Server.Helper
{
    using Galtarix.QUANODOR.ClientInterface;
    using Galtarix.QUANODOR.Global;
    using Galtarix.QUANODOR.Shared;
    using Galtarix.QUANODOR.Shared.Statistics;
    using System;
	using System.IO;
	using System.Security.Cryptography;
	using System.ServiceModel;
	using System.ServiceModel.Channels;
	using System.Text;
   
    /// <summary>
    /// Utilities  every needed functions 
    /// </summary>
    public static class Utilities
    {
        /// <summary>
        /// Directory name where to store all QUANODOR data
        /// </summary>
        private const string DatabaseDirectoryName = "Databases";

        /// <summary>
        /// topmost directory name underneath the program data path
        /// </summary>
        private const string ProductSubDirectoryName = @"QUANODOR";

        /// <summary>
        /// used to avoid multiple warnings and errors for default directories
        /// </summary>
        private static bool _warningForDisplayingErrorDirectoryPathAlreadyDisplayed;

        /// <summary>
        /// Simple Hash function to avoid double adding names to queued list
        /// </summary>
        /// <param name="input">string to hash</param>
        /// <returns>return hashed string</returns>
        internal static string GenerateHash(string input)
        {
            try
            {
                // Encoding.Unicode is UTF-16, so the same text always gives the same bytes and
                // hash; a null input throws and is rethrown as QUANODORInternalPurposeException.
                var inputBytes = Encoding.Unicode.GetBytes(input);
                byte[] hash;
                using (var sha1 = SHA1.Create())
                {
                    hash = sha1.ComputeHash(inputBytes);
                }
                var sb = new StringBuilder();
                foreach (var b in hash)
                {
                    // Each byte becomes two upper-case hex digits, so the SHA-1 result is always
                    // 40 characters, e.g. byte 10 gives "0A".
                    sb.Append(b.ToString("X2"));
                }

                var result = sb.ToString();
                return result;
            } 
            catch (Exception ex)
            {
                // Every failure, including a null input, leaves this method as
                // QUANODORInternalPurposeException, with the original kept as the inner exception.
                throw new QUANODORInternalPurposeException(ex.Message, ex);
            }
        }

		/// <summary>
		/// Retrieves the client address of the connected client.
		/// </summary>
		/// <returns>the client address</returns>
		public static string GetClientAddressAsString()
		{
			try
			{
				// OperationContext.Current is null outside a WCF operation; the dereference then
				// throws and is wrapped below rather than returning null.
				RemoteEndpointMessageProperty clientEndpoint =
						OperationContext.Current.IncomingMessageProperties[RemoteEndpointMessageProperty.Name] as RemoteEndpointMessageProperty;
				// Callers get null when the binding supplies no remote endpoint property, so they
				// must handle a missing address.
				if (clientEndpoint == null) { return null; }

				// Only the address is formatted; the port of the endpoint is dropped.
				string clientAddress = string.Format("{0}", clientEndpoint.Address);
				return clientAddress;
			}
			catch (Exception ex)
			{
				throw new QUANODORInternalPurposeException(ex.Message, ex);
			}
		}

        /// <summary>
        /// Calculates the number of lines in a file
        /// </summary>
        /// <param name="filename">the file's name</param>
        /// <returns>the number of lines</returns>
        internal static long CalculateTotalRecords(string filename)
        {
            try
            {
                // The count is an int even though the method returns long, so it wraps past
                // int.MaxValue lines.
                int totalRecords = 0;
                using (StreamReader sr = File.OpenText(filename))
                {
                    // ReadLine treats a final line without a line break as a line, and an empty
                    // file yields 0.
                    while (sr.ReadLine() != null)
                    {
                        ++totalRecords;
                    }
                    return totalRecords;
                }
            }
            catch (Exception ex)
            {
                throw new QUANODORInternalPurposeException(ex.Message, ex);
            }
        }

        /// <summary>
        /// Checks if the input file changed by comparing it size and modification date with those submitted
        /// </summary>
        /// <param name="filename">full path to the file to check</param>
        /// <param name="fileSize">the expected file Size</param>
        /// <param name="lastWriteTime">the expected modification date</param>
        /// <param name="fileHasChanged">out: if the actual size and modification date of the file do not match those submitted then true else false</param>
        /// <param name="fileExists">out: if input file exists then true else false</param>
        internal static void FileHasChanged(string filename, long fileSize, DateTime lastWriteTime, out bool fileHasChanged, out bool fileExists)
        {
            // Both outputs are set before the try so they hold defined values even when the call
            // below throws.
            fileHasChanged = false;
            fileExists = false;
            try
            {
                long fileLength;
                DateTime fileWriteTime;
                GetFileSizeAndModificationDate(filename, out fileLength, out fileWriteTime, out fileExists);
                // A missing file is reported as exists false and changed false, never as changed,
                // so callers must check fileExists separately.
                if (fileExists)
                {
                    // Either a different modification time or a different size counts as a change;
                    // the times compare exactly, including ticks and DateTimeKind.
                    if (lastWriteTime != fileWriteTime || fileSize != fileLength)
                    {
                        fileHasChanged = true;
                    }
                }
            }
            catch (Exception ex)
            {
                throw new QUANODORInternalPurposeException(ex.Message, ex);
            }
        }

        /// <summary>
        /// returns the file's size and modification date - if file does not exist then sets size = 0 , date = Now (physical maximum)  and 'exists' to false
        /// </summary>
        /// <param name="filename">full path to the file to check</param>
        /// <param name="size">out: Size of file in byte</param>
        /// <param name="date">out: modification date</param>
        /// <param name="exists">out: if input file exists then true else false</param>
        internal static void GetFileSizeAndModificationDate(string filename, out long size, out DateTime date, out bool exists)
        {
            try
            {
                // The outputs are set inside the try; the out parameters are assigned before any
                // statement that can throw, which satisfies definite assignment.
                size = 0;
                // For a missing file the date is the current local time, not a fixed sentinel, so
                // two calls never return the same date.
                date = DateTime.Now;
                exists = false;
                if (System.IO.File.Exists(filename))
                {
                    var fi = new System.IO.FileInfo(filename);
                    size = fi.Length;
                    // LastWriteTime is local time, matching the DateTime.Now default above.
                    date = fi.LastWriteTime;
                    exists = true;
                }
            }
            catch (Exception ex)
            {
                throw new QUANODORInternalPurposeException(ex.Message, ex);
            }
        }

        /// <summary>
        /// returns default database directory
        /// </summary>
        /// <param name="log">ServerLogging instance to output messages</param>
        /// <returns>default database directory</returns>
        internal static string GetDatabaseDirectory(ServerLogging log)
        {
            try
            {
                // GetRootDirectory already falls back to the default root, so this empty check
                // only guards an empty result.
                string directory = GetRootDirectory(log);
                if (string.IsNullOrEmpty(directory))
                {
                    directory = GetDefaultRootDirectory();
                }
                directory = Path.Combine(directory, DatabaseDirectoryName);

                // CreateDirectory also creates missing parent folders, and returns without error
                // if the folder already exists.
                if (!Directory.Exists(directory)) 
                {
                    Directory.CreateDirectory(directory);
                }
                
                return directory;
            }
            catch (Exception ex)
            {
                throw new QUANODORInternalPurposeException(ex.Message, ex);
            }
        }

        /// <summary>
        /// returns current temporary upload directory (w/out trailing backslash)
        /// </summary>
        /// <param name="log">For logging messages.</param>
        /// <returns>current temporary upload directory</returns>
        internal static string GetTempUploadDirectory(ServerLogging log)
        {
            try
            {
                string directory = GetRootDirectory(log);
                if (string.IsNullOrEmpty(directory))
                {
                    directory = GetDefaultRootDirectory();
                }
                // Path.Combine does not add a trailing separator, so the result has none as long
                // as the root has none.
                directory = Path.Combine(directory, "Upload");

                if (!Directory.Exists(directory))
                {
                    Directory.CreateDirectory(directory);
                }
                
                return directory;
            }
            catch (Exception ex)
            {
                throw new QUANODORInternalPurposeException(ex.Message, ex);
            }
        }

        /// <summary>
        /// when coming from Exchange or Server Console the string can have leading, trailing or double spaces
        /// this function removes them all
        /// </summary>
        /// <param name="databaseName">the name to clean up</param>
        /// <returns>cleaned, trimmed name</returns>
        internal static string TrimmDatabaseName(string databaseName)
        {
            try
            {
                string newDatabaseName = databaseName.TrimStart();
                newDatabaseName = newDatabaseName.TrimEnd();

                // Replace runs in a loop, though each pass already collapses a run of spaces, for
                // example five spaces become three, then two, then one.
                while (newDatabaseName.Contains("  "))
                {
                    newDatabaseName = newDatabaseName.Replace("  ", " ");
                }

                return newDatabaseName;
            }
            catch (Exception ex)
            {
                throw new QUANODORInternalPurposeException(ex.Message, ex);
            }
        }

        /// <summary>
        /// The instance settings from the config file's appSettings; a key that is missing gives the default.
        /// </summary>
        public static ConfigSettings CreateConfigSettingsFromConfigFile()
        {
            var defaults = new ConfigSettings();
            var statistics = new StatisticsManagerSettings();
            return new ConfigSettings
            {
                InstanceName = ConfigFile.GetInstanceNameIfExistsOrSetDefault(defaults.InstanceName),
                DataRootFolder = ConfigFile.GetDataRootFolderIfExistsOrSetDefault(defaults.DataRootFolder),
                Port = ConfigFile.GetPortIfExistsOrSetDefault(defaults.Port),
                // Without a LogLevel the level stays Undefined: the log takes the instance registry's, as without /ll.
                LogLevel = string.IsNullOrEmpty(System.Configuration.ConfigurationManager.AppSettings["LogLevel"]) ? LogLevel.Undefined
                    : ConfigFile.GetLogLevelIfExistsOrSetDefault(defaults.LogLevel),
                Language = ConfigFile.GetLanguageIfExistsOrSetDefault(defaults.Language),
                RunningMode = ConfigFile.GetRunningModeIfExistsOrSetDefault(defaults.RunningMode),
                QuanodorGroupName = ConfigFile.GetQuanodorAdministratorsGroupNameIfExistsOrSetDefault(defaults.QuanodorGroupName),
                LogFilePath = ConfigFile.GetLogFilePathIfExistsOrSetDefault(defaults.LogFilePath),
                UseSecureSearch = ConfigFile.GetUseSecureSearchIfExistsOrSetDefault(defaults.UseSecureSearch),
                QuanodorMaximumResultCountThreshold = ConfigFile.GetQuanodorMaximumResultCountThresholdIfExistsOrSetDefault(defaults.QuanodorMaximumResultCountThreshold),
                ThrottlingBehaviorMaxConcurrentCalls = ConfigFile.GetThrottlingBehaviorMaxConcurrentCallsIfExistsOrSetDefault(defaults.ThrottlingBehaviorMaxConcurrentCalls),
                ThrottlingBehaviorMaxConcurrentInstances = ConfigFile.GetThrottlingBehaviorMaxConcurrentInstancesIfExistsOrSetDefault(defaults.ThrottlingBehaviorMaxConcurrentInstances),
                ThrottlingBehaviorMaxConcurrentSessions = ConfigFile.GetThrottlingBehaviorMaxConcurrentSessionsIfExistsOrSetDefault(defaults.ThrottlingBehaviorMaxConcurrentSessions),
                ClientInterfaceTcpBindingReceiveTimeoutInSecs = TcpBindingConfigFileSettings.GetClientInterfaceTcpBindingReceiveTimeoutInSecsOrSetDefault(defaults.ClientInterfaceTcpBindingReceiveTimeoutInSecs),
                ClientInterfaceTcpBindingOpenTimeoutInSecs = TcpBindingConfigFileSettings.GetClientInterfaceTcpBindingOpenTimeoutInSecsOrSetDefault(defaults.ClientInterfaceTcpBindingOpenTimeoutInSecs),
                ClientInterfaceTcpBindingSendTimeoutInSecs = TcpBindingConfigFileSettings.GetClientInterfaceTcpBindingSendTimeoutInSecsOrSetDefault(defaults.ClientInterfaceTcpBindingSendTimeoutInSecs),
                ClientInterfaceTcpBindingCloseTimeoutInSecs = TcpBindingConfigFileSettings.GetClientInterfaceTcpBindingCloseTimeoutInSecsOrSetDefault(defaults.ClientInterfaceTcpBindingCloseTimeoutInSecs),
                StatisticsManagerSettings = new StatisticsManagerSettings
                {
                    CsvDelimiter = ConfigFile.GetStatisticsManagerCsvDelimiterIfExistsOrSetDefault(statistics.CsvDelimiter),
                    Enabled = ConfigFile.GetStatisticsManagerEnablementIfExistsOrSetDefault(statistics.Enabled),
                    Filename = ConfigFile.GetStatisticsManageFilenameIfExistsOrSetDefault(statistics.Filename),
                    ReportingFrequency = ConfigFile.GetStatisticsManagerReportingFrequencyIfExistsOrSetDefault(statistics.ReportingFrequency),
                    ProcessResourcesTrackingTime = ConfigFile.GetStatisticsManagerProcessResourcesTrackingTimeIfExistsOrSetDefault(statistics.ProcessResourcesTrackingTime),
                    DatabaseNamesFilter = ConfigFile.GetStatisticsManagerDatabaseNamesFilterIfExistsOrSetDefault(statistics.DatabaseNamesFilter),
                    FilterAllDatabasesStatistics = ConfigFile.GetStatisticsManagerFilterAllDatabasesIfExistsOrSetDefault(statistics.FilterAllDatabasesStatistics),
                    OperationsFiltered = ConfigFile.GetStatisticsManagerOperationsFilteredIfExistsOrSetDefault(statistics.OperationsFiltered),
                    LimitReportingPeriod = ConfigFile.GetStatisticsManagerLimitReportingPeriodIfExistsOrSetDefault(statistics.LimitReportingPeriod),
                    LoggingStartTime = ConfigFile.GetStatisticsManagerLoggingStartTimeIfExistsOrSetDefault(statistics.LoggingStartTime),
                    LoggingEndTime = ConfigFile.GetStatisticsManagerLoggingEndTimeIfExistsOrSetDefault(statistics.LoggingEndTime),
                    ShowTimingStatistics = ConfigFile.GetStatisticsManagerShowTimingStatisticsIfExistsOrSetDefault(statistics.ShowTimingStatistics),
                    ShowIoTimingStatistics = ConfigFile.GetStatisticsManagerShowIoTimingStatisticsIfExistsOrSetDefault(statistics.ShowIoTimingStatistics),
                    ShowSynchTimingStatistics = ConfigFile.GetStatisticsManagerShowSynchTimingStatisticsIfExistsOrSetDefault(statistics.ShowSynchTimingStatistics)
                },
                LogAllQueries = ConfigFile.GetLogAllQueriesIfExistsOrSetDefault(defaults.LogAllQueries),
                LogQueriesIfOverTimeThreshold = ConfigFile.GetLogQueriesIfOverTimeThresholdIfExistsOrSetDefault(defaults.LogQueriesIfOverTimeThreshold)
            };
        }

        /// <summary>
        /// Cleans up the sql statement
        /// </summary>
        /// <param name="statement">the statement</param>
        /// <returns>the cleaned statement</returns>
        internal static string ParseSqlStatement(string statement)
        {
            // Statement separators, comment markers and single quotes are replaced so that none of
            // them appear in the result; a null statement throws here and is not wrapped.
            string sqlStatement = statement.Replace(';', ' ');
            // Semicolons are already spaces here, so removing "--" cannot join two dashes across a
            // removed semicolon.
            sqlStatement = sqlStatement.Replace("--", string.Empty);
            sqlStatement = sqlStatement.Replace('\'', ' ');
            sqlStatement = sqlStatement.Replace(';', ' ');
            sqlStatement = sqlStatement.Trim();
            return sqlStatement;
        }

        /// <summary>
        /// Retrieves the current root directory 
        /// </summary>
        /// <param name="log">For logging messages.</param>
        /// <returns>the current root directory</returns>
        internal static string GetRootDirectory(ServerLogging log)
        {
            string directory;
            try
            {
                // The order of lookup is the configured folder, then the registry value for the
                // current instance, then the default folder under the program data path.
                directory = GlobalSettings.CurrentDatabaseRootFolder;
                if (string.IsNullOrEmpty(directory))
                {
                    try
                    {
                        directory = QuanodorRegistryKeyReader.QuanodorRootDirectoryPath(GlobalSettings.CurrentInstanceName);
                    }
                    catch (Exception ex)
                    {
                        // A failing registry read is logged as a warning and not thrown, so the
                        // default folder is used next.
                        if (log != null && !_warningForDisplayingErrorDirectoryPathAlreadyDisplayed)
                        {
                            string text = string.Format(ServerMessages_lng.FailToAccessOrReadRegistryKey, ex.Message);
                            ServerLogging.LogWarn(text, log);
                        }
                    }
                }

                if (string.IsNullOrEmpty(directory)) 
                {
                    directory = GetDefaultRootDirectory();
                    // The flag is shared by all callers and is only set on this path, so the
                    // registry warning above is repeated until a default is used once.
                    if (!_warningForDisplayingErrorDirectoryPathAlreadyDisplayed)
                    {
                        string text = string.Format(ServerMessages_lng.UseDefaultPathForDBManager, directory);
                        ServerLogging.LogInfo(text, log);
                        _warningForDisplayingErrorDirectoryPathAlreadyDisplayed = true;
                    }
                }

                if (!Directory.Exists(directory))
                {
                    Directory.CreateDirectory(directory);                    
                }
            }
            catch (Exception ex)
            {
                // Errors are logged here as well as wrapped, because GetDatabaseDirectory and
                // GetTempUploadDirectory rewrap without logging.
                ServerLogging.LogWarn(ex.Message, log);
                throw new QUANODORInternalPurposeException(ex.Message, ex);
            }
            return directory;
        }

		/// <summary>
		/// This runs at most once per object: after encrypting, PasswordIsClearText is false, so a
		/// repeated call leaves the password unchanged.
		/// </summary>
		internal static void EncryptSqlPasswordIfRequired(ref RelationalConnectionObject connectionObject)
		{
			if ((connectionObject != null) && (connectionObject.Password != null))
			{
				if (connectionObject.PasswordIsClearText)
				{
					byte[] passwordArray = connectionObject.Password;
					Encrypter.EncryptMemoryString(ref passwordArray);
					// The array is assigned back because EncryptMemoryString takes it by ref and
					// may replace it.
					connectionObject.Password = passwordArray;
					connectionObject.PasswordIsClearText = false;
				}
			}
		}

        // default directory for storing all kind of data
        // normal database, message logging, exchanges database, custom only database
        // example: "c:\programdata\Galtarix\QUANODOR"
		private static string GetDefaultRootDirectory()
		{
			try
			{
				// This path is not created here; callers create it when they need it.
				string defaultDirectory = Path.Combine(GlobalSettings.GetGaltarixProgramDataPath(), ProductSubDirectoryName);

				return defaultDirectory;
			}
			catch (Exception ex)
			{
				throw new QUANODORInternalPurposeException(ex.Message, ex);
			}
		}
	}
}
