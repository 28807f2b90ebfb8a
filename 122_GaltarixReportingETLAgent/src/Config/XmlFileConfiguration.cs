using System;
using System.Collections.Generic;
using System.Linq;
using System.IO;
using System.Xml.Serialization;
using Galtarix.Reporting.ETLAgent.Properties;
using Galtarix.Reporting.ETLAgent.Util;

namespace Galtarix.Reporting.ETLAgent.Config
{
    /// <summary>
    /// Reads settings from the XML configuration file, whose location comes from the service's
    /// registry key; some values come from application settings or are fixed in code.
    /// </summary>
    class XmlFileConfiguration : IConfiguration
    {
        /// <summary>
        /// Configuration credentials and settings.
        /// </summary>
        private Configuration _config;

        /// <summary>
        /// Encapsulates file path composition functionality.
        /// </summary>
        private PathInfo _pi;

        /// <summary>
        /// Encapsulates needed cryptographic routines.
        /// </summary>
        private Encryption _enc = new Encryption();

        public XmlFileConfiguration(String serviceName)
        {
            RegistryUtil ru = new RegistryUtil(@"SOFTWARE\Galtarix\Reporting\" + serviceName + @"\");

            //Starting with release 3 this registry key is not multi_sz, but a single string
            String configPath = (String)ru.ReadRegValue("ConfigPath", "");

            //fall back if registry key not set or empty. This is needed for ETL Agent customized together with
            //older ReportingService packages
            if (String.IsNullOrEmpty(configPath))
            {
                // Relative folder used when the registry value is missing or empty.
                configPath = @"Galtarix\Reporting\" + serviceName + @"\";
            }

            _pi = new PathInfo(ru, configPath, "DorvolinReporting", "Configuration.xml");
            // The file is read once here; later changes to it have no effect until a new instance
            // is made.
            ReadConfig(this.GetConfigurationFilePath());
        }

        // Read the config file, and convert the XML to a Configuration object graph
        private void ReadConfig(String filePath)
        {
            // The reader is closed as soon as the file has been read.
            using (TextReader tr = new StreamReader(filePath))
            {
                XmlSerializer s = new XmlSerializer(typeof(Configuration));
                _config = (Configuration)s.Deserialize(tr);
            }
        }

        // Helper method to turn null strings into empty strings.
        private String IsNull(String s)
        {
            return (String.IsNullOrEmpty(s)) ? String.Empty : s;
        }

        /// <summary>
        /// Get the database purge interval from the config file, returning a default if not specified.
        /// </summary>
        /// <returns>How many days to wait to purge field level data.</returns>
        public Int32 GetPurgeIntervalForFieldData()
        {
            // A missing or unparsable interval gives 0 days.
            String interval = IsNull(_config.ETLSettings[0].PurgeInterval);
            Int32 days = 0;
            Int32.TryParse(interval, out days);
            return days;
        }

        /// <summary>
        /// The list of locations of WSAs
        /// </summary>
        /// <returns></returns>
        public String[] GetWSAUrl()
        {
            System.Collections.Generic.List<String> lstWSAs = new System.Collections.Generic.List<string>();
            // Returns an empty array when no settings or URLs are configured, so callers do not
            // have to check for null.
            if (_config.ETLSettings != null && _config.ETLSettings[0] != null
                    && _config.ETLSettings[0].URLs != null)
            {
                foreach (String url in _config.ETLSettings[0].URLs)
                {
                    lstWSAs.Add(url);
                }
                
            }
            return lstWSAs.ToArray();
        }

        /// <summary>
        /// Retrieve the workspace service download action batch size from commonsettings
        /// </summary>
        /// <returns></returns>
        public Int32 GetWSABatchSize()
        {
            return Settings.Default.WSABatchSize;
        }

        /// <summary>
        /// Get the DB server, from our application's settings
        /// </summary>
        /// <returns></returns>
        public String GetStagingDbServer()
        {
            return IsNull(_config.Databases[0].Staging[0].Server);
        }

        /// <summary>
        /// Get the DB user, from our application's settings.
        /// </summary>
        /// <returns></returns>
        public String GetStagingDbUser()
        {
            return IsNull(_config.Databases[0].Staging[0].UserName);
        }

        /// <summary>
        /// Get the DB password, from our application's settings.
        /// </summary>
        /// <returns></returns>
        public String GetStagingDbPassword()
        {
            // Password is stored encrypted; an empty or missing value gives an empty string
            // without decrypting.
            return (!String.IsNullOrEmpty(_config.Databases[0].Staging[0].Password)) ?
                _enc.DecryptString(_config.Databases[0].Staging[0].Password) : "";
        }

        /// <summary>
        /// Get the database name or schema name, depending on database type.
        /// </summary>
        /// <returns></returns>
        public String GetStagingDbSchema()
        {
            // The server type check ignores case; any value other than oracle, including an empty
            // one, is treated as SQL Server.
            return (this.IsNull(_config.Databases[0].Staging[0].ServerType).ToLower() == "oracle") ?
            _config.Databases[0].Staging[0].TargetSchema : _config.Databases[0].Staging[0].Database;
        }

        /// <summary>
        /// Gets the database name for SQL server or the oracle service name
        /// </summary>
        /// <returns></returns>
        public String GetStagingDbSID()
        {
            return (this.IsNull(_config.Databases[0].Staging[0].ServerType).ToLower() == "oracle") ?
            _config.Databases[0].Staging[0].ServiceName : "";
        }

        /// <summary>
        /// Get the database port number, from our application's settings.
        /// </summary>
        /// <returns></returns>
        public Int32 GetStagingDbPort()
        {
            String port = IsNull(_config.Databases[0].Staging[0].Port);
            Int32 iPort = 0;
            // An unparsable or empty port gives 0.
            Int32.TryParse(port, out iPort);
            return iPort;
        }

        /// <summary>
        /// Get the type of database
        /// </summary>
        /// <returns></returns>
        public Int32 GetStagingDbType()
        {
            return (this.IsNull(_config.Databases[0].Staging[0].ServerType).ToLower() == "oracle") ?
                (Int32)DBMSItem.DBMSType.Oracle : (Int32)DBMSItem.DBMSType.SqlServer;
        }

        /// <summary>
        /// Determines whether to use trusted connection (integrated login) or not
        /// </summary>
        /// <returns></returns>
        public bool GetIsStagingTrustedConnection()
        {
            // The setting holds whether to use a SQL Server login, so a trusted connection is its
            // inverse; a missing value means no trusted connection, and a value that is not true
            // or false throws.
            return (_config.Databases[0].Staging[0].UseSQLServerUser != null) ? !Boolean.Parse(_config.Databases[0].Staging[0].UseSQLServerUser) : false;
        }

        /// <summary>
        /// Get the minimum time of day to start ETL activity.
        /// Akin to the time the import agent operated.
        /// </summary>
        /// <returns></returns>
        public DateTime GetOperatingTimeStart()
        {
            String fromTime = IsNull(_config.ETLSettings[0].RunDailyFrom);
            DateTime dt;
            if (!DateTime.TryParse(fromTime, out dt))
            {
                // Only the time of day is meant; the 1900 date part is a filler with midnight as
                // the start.
                dt = new DateTime(1900, 1, 1, 0, 0, 0); // represents 12:00AM, the beginning of the day.
            }
            return dt;
        }

        /// <summary>
        /// Get the maximum time of day to START any new ETL efforts.
        /// Can still be running after 'to' time.
        /// </summary>
        /// <returns></returns>
        public DateTime GetOperatingTimeEnd()
        {
            String toTime = IsNull(_config.ETLSettings[0].RunDailyTo);
            DateTime dt;
            if (!DateTime.TryParse(toTime, out dt))
            {
                // Default end is one second before midnight, so with both defaults new work may
                // start at any time of day.
                dt = new DateTime(1900, 1, 1, 23, 59, 59); //11:59:59PM, a second before the next day
            }
            return dt;
        }

        /// <summary>
        /// Get the number of seconds to sleep after invocation of each job.
        /// </summary>
        /// <returns></returns>
        public Int32 GetWaitTimeBetweenJobsSec()
        {
            // The setting is given in minutes and returned in seconds; an unparsable value gives
            // 10 minutes, so 600 seconds.
            String waitMinutes = IsNull(_config.ETLSettings[0].WaitTimeBetweenJobs);
            Int32 iWaitMinutes = 0;
            if (!Int32.TryParse(waitMinutes, out iWaitMinutes))
            {
                iWaitMinutes = 10; //default to 10 minutes wait time
            }

            //convert to seconds
            return iWaitMinutes * 60;
        }

        /// <summary>
        /// Get the number of seconds to sleep waiting for downloads to finish back up to mq2staging tables.
        /// </summary>
        /// <returns></returns>
        public Int32 GetMQ2StagingPollIntervalSec()
        {
            // this is not being read from config file at this time
            return 20;
        }

        /// <summary>
        /// Get the DB server, from our application's settings
        /// </summary>
        /// <returns></returns>
        public String GetWhDbServer()
        {
            return IsNull(_config.Databases[0].Warehouse[0].Server);
        }

        /// <summary>
        /// Get the DB user, from our application's settings.
        /// </summary>
        /// <returns></returns>
        public String GetWhDbUser()
        {
            return IsNull(_config.Databases[0].Warehouse[0].UserName);
        }

        /// <summary>
        /// Get the DB password, from our application's settings.
        /// </summary>
        /// <returns></returns>
        public String GetWhDbPassword()
        {
            return (!String.IsNullOrEmpty(_config.Databases[0].Warehouse[0].Password)) ?
                _enc.DecryptString(_config.Databases[0].Warehouse[0].Password) : "";
        }

        /// <summary>
        /// Get the database name or schema name, depending on database type.
        /// </summary>
        /// <returns></returns>
        public String GetWhDbSchema()
        {
            return (this.IsNull(_config.Databases[0].Warehouse[0].ServerType).ToLower() == "oracle") ? 
                    _config.Databases[0].Warehouse[0].TargetSchema : _config.Databases[0].Warehouse[0].Database;
        }

        /// <summary>
        /// Gets the database name for SQL server or the oracle service name
        /// </summary>
        /// <returns></returns>
        public String GetWhDbSID()
        {
            return (this.IsNull(_config.Databases[0].Warehouse[0].ServerType).ToLower() == "oracle") ? 
                    _config.Databases[0].Warehouse[0].ServiceName : "";
        }

        /// <summary>
        /// Get the database port number, from our application's settings.
        /// </summary>
        /// <returns></returns>
        public Int32 GetWhDbPort()
        {
            String port = IsNull(_config.Databases[0].Warehouse[0].Port);
            Int32 iPort = 0;
            Int32.TryParse(port, out iPort);
            return iPort;
        }

        /// <summary>
        /// Get the type of database
        /// </summary>
        /// <returns></returns>
        public Int32 GetWhDbType()
        {
            return (this.IsNull(_config.Databases[0].Warehouse[0].ServerType).ToLower() == "oracle") ? 
                    (Int32)DBMSItem.DBMSType.Oracle : (Int32)DBMSItem.DBMSType.SqlServer;
        }

        /// <summary>
        /// Determines whether to use trusted connection (integrated login) or not
        /// </summary>
        /// <returns></returns>
        public bool GetIsWhTrustedConnection()
        {
            return (_config.Databases[0].Warehouse[0].UseSQLServerUser != null) ? !Boolean.Parse(_config.Databases[0].Warehouse[0].UseSQLServerUser) : false;
        }

        /// <summary>
        /// Get the path to the Log File.
        /// </summary>
        /// <returns></returns>
        public String GetLogFilePath()
        {
            return _pi.GetLogFilePath();
        }

        public String GetLogConfigPath()
        {
            return _pi.GetLog4NetFilePath();
        }

        /// <summary>
        /// Get the path to the Configuration file.
        /// </summary>
        /// <returns></returns>
        public String GetConfigurationFilePath()
        {
            return _pi.GetConfigFilePath();
        }

        /// <summary>
        /// Get the path to the Configuration folder.
        /// </summary>
        /// <returns></returns>
        public String GetConfigurationPath()
        {
            return _pi.GetConfigPath();
        }


        /// <summary>
        /// Get how many days to delete from MQ2Staging tables
        /// </summary>
        public Int32 GetDeleteStagingDataOlderThanDays()
        {
            return Settings.Default.DeleteStagingDataOlderThanDays;
        }

        /// <summary>
        /// Get how often to check for process actions in the Confirmed or Downloaded state 
        /// </summary>
        public Int32 GetConfirmRetryIntervalMinutes()
        {
            // Value is in minutes, so 5 means 300 seconds.
            return 5; //reset to 5 minutes, use same for WSA and Db. Multiply by 60 to get seconds
        }

        /// <summary>
        /// Get how many times to try to process process actions in the Confirmed or Downloaded state 
        /// </summary>
        public Int32 GetMaxConfirmRetries()
        {
            return 5; //reset to 5 times, use same for WSA and Db
        }

        /// <summary>
        /// Get the command timeout value for our various database-related connections&commands
        /// </summary>
        public Int32 GetDatabaseCommandTimeoutSeconds()
        {
            return Settings.Default.DatabaseCmdTimeoutSec;
        }

        /// <summary>
        /// Get how many records at a time to delete when removing MQ2Staging data
        /// </summary>
        public Int32 GetDeleteStagingDataBatchSize()
        {
            return Settings.Default.DeleteStagingDataBatchSize;
        }

        /// <summary>
        /// Get how many records at a time to delete when purging field data
        /// </summary>
        public Int32 GetPurgeFieldDataBatchSize()
        {
            return Settings.Default.PurgeFieldDataBatchSize;
        }

        /// <summary>
        /// Get number of times to allow while loop to iterate before ending MQ2Staging ingestion job
        /// </summary>
        public Int32 GetMaxMQ2StagingIterationsNum()
        {
            return Settings.Default.MaxMQ2StagingIterationsNum;
        }
        
        /// <summary>
        /// Get the failover timeout in seconds
        /// </summary>
        public Int32 GetFailoverTimeoutSeconds()
        {
            // Also drives the failover check interval, which is a third of this value.
            return 300;  // 5 minutes
        }

        /// <summary>
        /// Get how many records of data to process at a time in the ETL stage
        /// </summary>
        public Int32 GetETLBatchSize()
        {
            return Settings.Default.ETLBatchSize;
        }

        /// <summary>
        /// Get connection type string for staging oracle
        /// </summary>
        public String GetStagingOraConnectionType()
        {
            return IsNull(_config.Databases[0].Staging[0].ConnectionType);
        }

        /// <summary>
        /// Get connection type string for warehouse oracle
        /// </summary>
        public String GetWhOraConnectionType()
        {
            return IsNull(_config.Databases[0].Warehouse[0].ConnectionType);
        }

        /// <summary>
        /// Get setting on if using staging db (e.g., WSA only, or staging)
        /// </summary>
        /// <returns></returns>
        public Boolean GetUseStagingDb()
        {
            return Settings.Default.UseStagingDatabase;
        }

        /// <summary>
        /// Get setting on if index drops are enabled
        /// </summary>
        /// <returns></returns>
        public Boolean GetDropIndexesOnMq2Staging()
        {
                // Index drops are only allowed when the staging database is in use.
                return Settings.Default.DropIndexesOnMq2Staging && GetUseStagingDb();
        }

        /// <summary>
        /// Get setting for if MQ2Staging service is enabled or not
        /// </summary>
        public Boolean GetMQ2StagingServiceEnabled()
        {
            // This service only runs when the staging database is in use.
            return Settings.Default.MQ2StagingServiceEnabled && GetUseStagingDb();
        }

        /// <summary>
        /// Retrieve the value controlling whether to run our ETL job or not.
        /// </summary>
        public Boolean GetETLServiceEnabled()
        {
            return Settings.Default.ETLServiceEnabled;
        }

    }
}
