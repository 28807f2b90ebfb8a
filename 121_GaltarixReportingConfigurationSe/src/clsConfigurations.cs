/*
 * Keeps the in-memory list of configurations the tool has open, and the tree node currently
 * selected, so that the selected configuration can be removed. Entries arrive in three ways:
 * OpenConfiguration parses a folder's Configuration.xml into a new clsConfiguration marked Loaded;
 * CreateConfiguration builds one with a unique numbered name and a free agent folder, marked
 * Modified; AddConfiguration appends a given instance. DeleteConfiguration removes an entry and
 * its Configuration.xml on disk. RemoveCurrentConfiguration acts only after CurrentRootNode has
 * been set.
 */
using System;
using System.Collections.Generic;
using System.Xml;
using System.IO;
using System.Data.SqlClient;
using Microsoft.Win32;
using System.Security.Principal;
using System.ServiceProcess;


namespace Galtarix.Reporting.Configuration.Server
{
    public class clsConfigurations
    {
        private string _name;
        private List<clsConfiguration> _configurations;

        /// <summary>
        /// Whatever node object the caller selected; it may or may not be a configuration.
        /// </summary>
        private object _currentRootNode;
        /// <summary>
        /// The selected node cast to clsConfiguration, or null when the node is of another type.
        /// </summary>
        private clsConfiguration _currentConfiguration;

        public clsConfigurations()
        {
            // Default display text taken from resources; ToString returns it.
            _name = AppResources.DisplayNameConfigurations;
            _configurations = new List<clsConfiguration>();


        } // clsConfigurations



        public string Name { get { return _name; } set { _name = value; } }
        public List<clsConfiguration> Configurations { get { return _configurations; } set { _configurations = value; } }

        /// <summary>
        /// Appends without any duplicate check and returns the same instance so callers can use it
        /// inline.
        /// </summary>
        public clsConfiguration AddConfiguration(clsConfiguration Configuration)
        {
            _configurations.Add(Configuration);
            return Configuration;
        }

        public object CurrentRootNode 
        { 
            get { return _currentRootNode;}
            set
            { 
                _currentRootNode = value;

                // The "as" cast gives null for non-configuration nodes, so CurrentConfiguration is
                // null whenever something else is selected.
                _currentConfiguration = _currentRootNode as clsConfiguration;
            }
        }

        public clsConfiguration CurrentConfiguration { get { return _currentConfiguration; } }


        public void RemoveCurrentConfiguration()
        {
            // The guard tests the node, not the configuration; if the node is not a configuration,
            // Remove is given null and finds nothing, but the selection is still cleared.
            if (_currentRootNode != null)
            {
                _configurations.Remove(_currentConfiguration);
                // Only the node is cleared; CurrentConfiguration changes solely through the
                // CurrentRootNode setter.
                _currentRootNode = null;
            }
        }

        public void DeleteConfiguration(clsConfiguration Configuration)
        {
            clsConfiguration lConfiguration = null;
            // Finds the matching entry with ==; an instance not in the list leaves lConfiguration
            // null and the method does nothing.
            foreach (clsConfiguration lConf in _configurations)
                if (Configuration == lConf)
                {
                    lConfiguration = lConf;
                    break;
                }
            if (lConfiguration != null)
            {


                try
                {
                    // With an empty SourceLocation, Path.Combine returns just "Configuration.xml";
                    // with "C:\Cfg" it returns "C:\Cfg\Configuration.xml".
                    string lConfigFile = Path.Combine(lConfiguration.SourceLocation, "Configuration.xml");

                    // The bare-file-name case is skipped, so no Configuration.xml in the working
                    // directory is deleted for a configuration without a source folder.
                    if (lConfigFile != "Configuration.xml")
                    {
                        File.Delete(lConfigFile);
                    }
                    // The list entry is removed only after the file deletion succeeded; if
                    // File.Delete throws, the configuration stays open.
                    _configurations.Remove(lConfiguration);

                }
                catch (Exception ex)
                {
                    // Passes any failure on to the caller.
                    throw ex;
                }

            }

        }

        /// <summary>
        /// Requires Location to hold Configuration.xml and not to match the SourceLocation of an
        /// open configuration; otherwise it throws before reading anything.
        /// </summary>
        public clsConfiguration OpenConfiguration(string Location)
        {
            string lConfigFileName = Path.Combine(Location, "Configuration.xml");
            if (!File.Exists(lConfigFileName))
            {
                throw new Exception(string.Format(AppResources.FolderWihoutXMLFile, Location, "Configuration.xml"));
            }

            foreach (clsConfiguration lExistingConfiguration in _configurations)
            {
                // Plain string comparison, so "C:\A" and "C:\A\" or different letter case count as
                // different folders.
                if (lExistingConfiguration.SourceLocation == Location)
                {
                    throw new Exception(string.Format(AppResources.ConfigurationAlreadyOpen, Location));
                }
            }


            clsConfiguration lConfiguration;

            // The name stays empty until the Configuration element supplies it.
            lConfiguration = new clsConfiguration("", Location);


            using (XmlReader reader = XmlReader.Create(lConfigFileName))
            {
                // These flags record which section is being read, so child elements with shared
                // names such as Server or Port go to the staging or warehouse database; elements
                // seen before any section are ignored.
                bool lInStaging = false;
                bool lInWarehouse = false;
                bool lInETLSettings = false;
                string lWSAUrl = "";

                while (reader.Read())
                {
                    if (reader.NodeType == XmlNodeType.Element) // The node is an element.
                    {
                        if (reader.Name == "Configuration")
                        {
                            // Takes the first attribute whatever its name; an element without
                            // attributes makes GetAttribute throw ArgumentOutOfRangeException.
                            lConfiguration.Name = reader.GetAttribute(0);
                        }

                        #region Staging Settings
                        if (reader.Name == "Staging")
                        {
                            // An attribute text that is not a ServerType name makes Enum.Parse
                            // throw, and because AddConfiguration is reached only after parsing,
                            // the list is left unchanged.
                            lConfiguration.StagingDB[0].DBServerType = (clsDatabase.ServerType)Enum.Parse(typeof(clsDatabase.ServerType), reader.GetAttribute(0));
                            lInStaging = true;
                            lInWarehouse = false;
                            lInETLSettings = false;
                        }
                        if (reader.Name == "Warehouse")
                        {
                            lConfiguration.WarehouseDB[0].DBServerType = (clsDatabase.ServerType)Enum.Parse(typeof(clsDatabase.ServerType), reader.GetAttribute(0));
                            lInStaging = false;
                            lInWarehouse = true;
                            lInETLSettings = false;
                        }
                        if (reader.Name == "ConnectionType")
                        {
                            if (lInStaging)
                            {
                                // ReadString returns the element's text content, which must be an
                                // enOracleConnectionType name.
                                lConfiguration.StagingDB[0].OracleConnectionType = (clsDatabase.enOracleConnectionType)Enum.Parse(typeof(clsDatabase.enOracleConnectionType), reader.ReadString());
                            }
                            else if(lInWarehouse)
                            {
                                lConfiguration.WarehouseDB[0].OracleConnectionType = (clsDatabase.enOracleConnectionType)Enum.Parse(typeof(clsDatabase.enOracleConnectionType), reader.ReadString());
                            }
                        }
                        if (reader.Name == "Server")
                        {
                            if (lInStaging)
                            {
                                lConfiguration.StagingDB[0].Server = reader.ReadString();

                            }
                            else if (lInWarehouse)
                            {
                                lConfiguration.WarehouseDB[0].Server = reader.ReadString();
                            }
                        }
                        if (reader.Name == "Port")
                        {
                            if (lInStaging)
                            {
                                lConfiguration.StagingDB[0].Port = reader.ReadString();
                            }
                            else if (lInWarehouse)
                            {
                                lConfiguration.WarehouseDB[0].Port = reader.ReadString();
                            }
                        }
                        if (reader.Name == "UseSQLServerUser")
                        {
                            if (lInStaging)
                            {
                                // The file stores whether a SQL Server user is used, the model
                                // stores the opposite: "true" gives WindowsAuthentication false.
                                lConfiguration.StagingDB[0].WindowsAuthentication = !Convert.ToBoolean(reader.ReadString());

                            }
                            else if (lInWarehouse)
                            {
                                lConfiguration.WarehouseDB[0].WindowsAuthentication = !Convert.ToBoolean(reader.ReadString());
                            }
                        }
                        if (reader.Name == "UserName")
                        {
                            if (lInStaging)
                            {
                                lConfiguration.StagingDB[0].UserName = reader.ReadString();
                            }
                            else if (lInWarehouse)
                            {
                                lConfiguration.WarehouseDB[0].UserName = reader.ReadString();
                            }
                        }
                        if (reader.Name == "Password")
                        {
                            if (lInStaging)
                            {
                                // Passwords are held encrypted in the file and decrypted with the
                                // shared pass phrase from clsConfiguration.
                                lConfiguration.StagingDB[0].Password = Encryption.DecryptString(reader.ReadString(), clsConfiguration.PASS_PHRASE);

                            }
                            else if (lInWarehouse)
                            {
                                lConfiguration.WarehouseDB[0].Password = Encryption.DecryptString(reader.ReadString(), clsConfiguration.PASS_PHRASE);
                            }
                        }
                        if (reader.Name == "Database")
                        {
                            if (lInStaging)
                            {
                                lConfiguration.StagingDB[0].DatabaseName = reader.ReadString();
                            }
                            else if (lInWarehouse)
                            {
                                lConfiguration.WarehouseDB[0].DatabaseName = reader.ReadString();
                            }
                        }
                        if (reader.Name == "ServiceName")
                        {
                            if (lInStaging)
                            {
                                // ServiceName fills the same DatabaseName property as Database, so
                                // whichever of the two comes later in a section wins.
                                lConfiguration.StagingDB[0].DatabaseName = reader.ReadString();
                            }
                            else if (lInWarehouse)
                            {
                                lConfiguration.WarehouseDB[0].DatabaseName = reader.ReadString();
                            }
                        }
                        if (reader.Name == "TargetSchema")
                        {
                            if (lInStaging)
                            {
                                lConfiguration.StagingDB[0].TargetShema = reader.ReadString();

                            }
                            else if (lInWarehouse)
                            {
                                lConfiguration.WarehouseDB[0].TargetShema = reader.ReadString();
                            }
                        }
                        #endregion

                        #region ETL Settings
                        // Entering ETLSettings clears both database flags, so later Server or Port
                        // elements are ignored until a Staging or Warehouse element appears.
                        if (reader.Name == "ETLSettings")
                        {
                            lInETLSettings = true;
                            lInStaging = false;
                            lInWarehouse = false;
                        }
                        if (reader.Name == "RunDailyFrom")
                        {
                            if (lInETLSettings)
                            {
                                // Convert.ToDateTime parses using the current culture and only the
                                // time part is kept: "22:00" gives a TimeFrom of 22:00:00.
                                lConfiguration.ETLSettings[0].TimeFrom = Convert.ToDateTime(reader.ReadString()).TimeOfDay;
                            }
                        }
                        if (reader.Name == "RunDailyTo")
                        {
                            if (lInETLSettings)
                            {
                                lConfiguration.ETLSettings[0].TimeTo = Convert.ToDateTime(reader.ReadString()).TimeOfDay;
                            }
                        }
                        if (reader.Name == "WaitTimeBetweenJobs")
                        {
                            if (lInETLSettings)
                            {
                                // Wait time and purge interval are stored as the raw text, without
                                // parsing.
                                lConfiguration.ETLSettings[0].WaitTime = reader.ReadString();
                            }
                        }
                        if (reader.Name == "PurgeInterval")
                        {
                            if (lInETLSettings)
                            {
                                lConfiguration.ETLSettings[0].PurgeInterval = reader.ReadString();
                            }
                        }

                        if (reader.Name == "URL")
                        {
                            if (lInETLSettings)
                            {
                                lWSAUrl = reader.ReadString();
                                // Every URL element in the ETL section appends to WSAUrls, so
                                // several URLs accumulate in file order.
                                lConfiguration.ETLSettings[0].WSAUrls.Add(lWSAUrl);
                            }
                        }
                        #endregion

                    }
                }
            }
            // Statuses are set after parsing, once every property has been assigned, so the new
            // objects end up marked Loaded.
            lConfiguration.Status = clsNotifyPropertyChangedBase.enStatus.Loaded;
            lConfiguration.StagingDB[0].Status = clsNotifyPropertyChangedBase.enStatus.Loaded;
            lConfiguration.WarehouseDB[0].Status = clsNotifyPropertyChangedBase.enStatus.Loaded;
            lConfiguration.ETLSettings[0].Status = clsNotifyPropertyChangedBase.enStatus.Loaded;

            // Added only after the whole file has been read without an exception.
            AddConfiguration(lConfiguration);

            return lConfiguration;
        }

        /// <summary>
        /// The new configuration is marked Modified because nothing has been written to disk for it
        /// yet.
        /// </summary>
        public clsConfiguration CreateConfiguration()
        {
            int lConfigCount = 1;
            string lMask = AppResources.DisplayNameNewConfigurationMask;

            string lName = getNewName(lMask, lConfigCount);
            // May be an empty string when no free agent folder exists.
            string lLocation = getNewLocation();

            clsConfiguration lConfig = new clsConfiguration(lName, lLocation);
            lConfig.Status = clsNotifyPropertyChangedBase.enStatus.Modified;
            
            Configurations.Add(lConfig);

            return lConfig;
        }

        /// <summary>
        /// Scans the GaltarixReportingETLAgent* folders under the common application data folder's
        /// Galtarix\Reporting directory and returns the first one's Config path that has no
        /// Configuration.xml and is not the Location of an open configuration; returns "" if the
        /// base folder is missing or none qualifies.
        /// </summary>
        private string getNewLocation()
        {
            string lMaskFolder = "GaltarixReportingETLAgent{0}";
            DirectoryInfo lBaseDir = new DirectoryInfo(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\\Galtarix\\Reporting\\");
            string lLocation = "";

            if (!lBaseDir.Exists)
            {
                return "";
            }

            // The wildcard matches names such as GaltarixReportingETLAgent1 and
            // GaltarixReportingETLAgent2, taken in the order GetDirectories returns them.
            DirectoryInfo[] lAgentDirs = lBaseDir.GetDirectories(string.Format(lMaskFolder, "*"), SearchOption.TopDirectoryOnly);
            foreach (DirectoryInfo lAgentDir in lAgentDirs)
            {
                string lConfigPath = Path.Combine(lAgentDir.FullName, "Config");
                // The Config subfolder itself need not exist; only a missing Configuration.xml
                // file makes the folder a candidate.
                if (!File.Exists(Path.Combine(lConfigPath, "Configuration.xml")))
                {
                    bool lInUse = false;
                    foreach (clsConfiguration lConfig in Configurations)
                    {
                        if (lConfig.Location == lConfigPath)
                        {
                            lInUse = true;
                            break;
                        }
                    }
                    if (!lInUse)
                    {
                        lLocation = lConfigPath;
                        break;
                    }
                }
            }

            return lLocation;
        }

        /// <summary>
        /// Builds a name from the mask and counter, trying again with the next number while any
        /// open configuration already uses it: with a mask "Config {0}" and open names "Config 1"
        /// and "Config 2", Count 1 and 2 are taken and "Config 3" is returned.
        /// </summary>
        private string getNewName(string Mask, int Count)
        {
            string lTestName = string.Format(Mask, Count.ToString());
            foreach (clsConfiguration lConfig in _configurations)
            {
                if (lConfig.Name == lTestName)
                {
                    Count++;
                    // Each recursive call rescans the whole list, so taken names in any order are
                    // found; the depth grows with the number of consecutive taken numbers.
                    lTestName = getNewName(Mask,Count);
                    break;
                }
            }

            return lTestName;
        }


        /// <summary>
        /// Returns the display name, which is what appears wherever the object is shown as text.
        /// </summary>
        public override string ToString()
        {
            return _name;
        }

    } // clsConfigurations

}
