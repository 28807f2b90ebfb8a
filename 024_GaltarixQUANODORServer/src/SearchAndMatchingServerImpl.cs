/*
 * Serves search queries, database configuration, file streaming and cluster replication as one
 * multi-threaded WCF service instance. The constructor copies settings into GlobalSettings, starts
 * logging, statistics and counters, reads the role from the XML settings file, and lets
 * DatabaseManager events update _serverStatus. Most configuration calls check group membership,
 * change a local Database and, on the cluster master, repeat the call on each slave through its
 * proxy. Replication zips databases, streams the file to each slave on its own thread, then sends
 * relational passwords; cluster state shared between threads is read under _clusterMasterMutex.
 */
using System;
using System.Collections.Generic;
using System.ServiceModel;
using Galtarix.QUANODOR.ClientInterface;
using Galtarix.QUANODOR.Shared;
using Galtarix.QUANODOR.Global;
using System.IO;
using System.Diagnostics;
using Galtarix.Version.QUANODOR;
using System.Linq;
using Galtarix.QUANODOR.ConfigInterface;
using System.Xml;
using System.Threading;
using Galtarix.Care2;
using Galtarix.QUANODOR.Shared.FileOperations;
using Galtarix.QUANODOR.Shared.Statistics;
using Galtarix.QUANODOR.Server.RelationalDB;
using Galtarix.QUANODOR.Server.Helper;

namespace Galtarix.QUANODOR.Server.InterfaceImpl
{
    /// <summary>
    /// The server
    /// </summary>
    [ServiceBehavior
        (
            IncludeExceptionDetailInFaults = false,
            ConcurrencyMode = ConcurrencyMode.Multiple,
            InstanceContextMode = InstanceContextMode.Single,
            MaxItemsInObjectGraph = Int32.MaxValue
        )]
    public class SearchAndMatchingServerImpl : IKSMSQuery, IKSMSConfiguration, IDisposable, IKSMSStreaming, IQuanodorConfiguration, IQuanodorStreaming
    {
        /// <summary>
        /// Version of the server settings file
        /// </summary>
        private const int Version = 1;

        /// <summary>
        /// Configuration file name.
        /// </summary>
        private const string ConfigurationFileName = "QUANODOR.xml";

        /// <summary>
        /// Log filename
        /// </summary>
        private const string ServerLogFilename = "QUANODOR.log";

        /// <summary>
        /// Number of attempts to stream the databases to a node
        /// </summary>
        private const uint ReplicationRetryCountLimit = 2u;

        /// <summary>
        /// Interval of the performance counter timer in milliseconds
        /// </summary>
        private const int ElapsedTime = 1000;

        /// <summary>
        /// The database manager
        /// </summary>
        private readonly DatabaseManager _databaseManager;

#region member used in server (QUANODOR_Procsvc) which don't exist in config service QUANODORConfig

        /// <summary>
        /// The relational manager
        /// </summary>
        private readonly RelationalManager _relationalManager;

        /// <summary>
        /// The logging object
        /// </summary>
        private readonly ServerLogging _log;

        /// <summary>
        /// Times the operations of the query interface and writes the statistics log
        /// </summary>
        private readonly StatisticsManager _statisticsManager;

        /// <summary>
        /// Store the current search- and matchingServer status
        /// </summary>
        private eKSSStatus _serverStatus;

#endregion

#region member used in server (QUANODOR_Procsvc) which exist in config service QUANODORConfig or not implemnted yet because of smaller priority...

        /// <summary>
        /// Store the information if the master currently replicates databases to the nodes.
        /// </summary>
        private bool _masterDoesDatabasesReplication;

        /// <summary>
        /// Contains the type of the server (standalone, cluster, ...)
        /// </summary>
        private static eServerType _serverType;

#endregion

#region keep and use these variables also for the extended server in cluster improvement

        /// <summary>
        /// Contains this node informations
        /// </summary>
        private ClusterNode _clusterNodeInformation;

        /// <summary>
        /// Contains a list with all slave nodes for this master.
        /// </summary>
        private List<ClusterNode> _clusterNodeListForMaster;

        /// <summary>
        /// Master mutex:
        /// mutex for _clusterNodeInformation and _clusterNodeListForMaster to share them safly around threads.
        /// </summary>
        private readonly Mutex _clusterMasterMutex;

#endregion

        /// <summary>
        /// Timer recalculating the averaging performance counters
        /// </summary>
        private static System.Timers.Timer _timerPc;

        /// <summary>
        /// Start time of the server
        /// </summary>
        private static DateTime _serverStartTime;

        private static object m_LockObject = new object();

        /// <summary>
        /// Initializes the server: logging, performance counters, configuration and databases
        /// </summary>
        public SearchAndMatchingServerImpl(ConfigSettings configSettings)
        {
            // Everything runs inside one try. Any failure is written to the Windows event log with
            // event id 225 and the constructor still returns, so the instance exists and every
            // readonly field assigned after the failing step keeps its default null; later calls
            // that touch such a field then end in a FaultException.
            try
            {
                // The instance's settings are the service's global settings from here on.
                GlobalSettings.CurrentInstanceName = configSettings.InstanceName;
                GlobalSettings.CurrentDatabaseRootFolder = configSettings.DataRootFolder;
                GlobalSettings.QuanodorPort = configSettings.Port;
                GlobalSettings.LogLevel = configSettings.LogLevel;
                GlobalSettings.LogFilePath = configSettings.LogFilePath;
                GlobalSettings.Language = configSettings.Language;
                // Only RunningMode.SingleNodeMode maps to ServiceMode.Restricted; every other mode
                // runs Normal. Restricted mode later skips the load balancer check and the
                // database cleanup in AddNewNode, and the porting in DeleteNode.
                GlobalSettings.ServiceRunningMode = configSettings.RunningMode == RunningMode.SingleNodeMode ? ServiceMode.Restricted : ServiceMode.Normal;
                GlobalSettings.QuanodorGroupName = configSettings.QuanodorGroupName;
                GlobalSettings.QuanodorMaximumResultCountThreshold = configSettings.QuanodorMaximumResultCountThreshold;
                // _serverStatus stays OnLoad until DatabaseManager raises OnServerStatusChanged;
                // both status methods return this field as it stands.
                _serverStatus = eKSSStatus.OnLoad;
                // A null slave list is what IsMaster(out) and
                // SetDatabaseStatusInAllNodesToErrorState treat as having no slaves;
                // ShareClusterNodes fills it on the master.
                _clusterNodeListForMaster = null;
                // Read before the database manager exists and handed to it below as
                // AutomaticUpdateThreadTiming; a missing or unreadable registry value yields 60.
                int automaticUpdateThreadTiming = GetRegistryAutomaticUpdateThreadTiming();
                // Created without initial ownership. A Mutex belongs to the thread that acquired
                // it and that thread may enter it again, so each WaitOne below is released on the
                // same thread, mostly in a finally block.
                _clusterMasterMutex = new Mutex(false);
                // May replace the language copied from configSettings with the registry value, and
                // sets this thread's culture before the startup messages are formatted.
                SetServerLanguage();
                // Created with eServerType.StandaloneServer whatever type Load reads later;
                // Dispose creates a second logger with the same arguments for the stop message.
                _log = new ServerLogging(ServerLogFilename, eServerType.StandaloneServer, false);
                // StatisticsManager receives the file reporter's Report method as its output
                // delegate; ReportStatistics feeds it after each query operation and Dispose stops
                // its background threads.
                _statisticsManager = new StatisticsManager(new StatisticsFileReporter(configSettings.StatisticsManagerSettings, _log).Report, configSettings.StatisticsManagerSettings);

                var versionInfo = new VersionInfo();
                // The current level is saved and the level raised to All so the version lines
                // below pass any configured filter, then restored afterwards.
                log4net.Core.Level previousLogLevel = _log.GetLogLevel();
                _log.SetLogLevel(log4net.Core.Level.All);
                ServerLogging.LogInfo(String.Format(ServerLog_lng.LogStartTime, versionInfo.GaltarixVersion), _log);
                ServerLogging.LogInfo(String.Format(ServerLog_lng.ClientInterfaceVersion, GetServerClientInterfaceVersion().Major, GetServerClientInterfaceVersion().Minor), _log);
                ServerLogging.LogInfo(String.Format(ServerLog_lng.ConfigurationInterfaceVersion, GetServerConfigurationInterfaceVersion().Major, GetServerConfigurationInterfaceVersion().Minor), _log);
                if (ServiceIsRunningInRestrictedMode())
                {
                    ServerLogging.LogInfo(ServerMessages_lng.ServiceIsRunningInRestrictedMode, _log);
                }
                _log.SetLogLevel(previousLogLevel);

                // Counter setup may fail, for example when performance counters are disabled; the
                // failure is only logged as a warning, and every later counter update in this
                // class sits in its own try/catch, so searches keep working without counters.
                try
                {
                    ServerLogging.LogDebug("InitPerfromanceCounter Start", _log);
                    QUANODORPerformanceCounter.InitPerformanceCounter();
                    ServerLogging.LogDebug("InitPerfromanceCounter End", _log);
                }
                catch (Exception e)
                {
                    string message = "Creating Performance Counter failed. Performance counters might be disabled. " + e.Message;
                    ServerLogging.LogWarn(message, _log);
                }

                // The timer starts here, before databases load, so the server runtime counter
                // counts from this point.
                InitTimer();
                // Default before Load, which replaces it when QUANODOR.xml has a ServerType entry.
                _serverType = eServerType.StandaloneServer;

                // Resolved through Utilities with the log; DatabaseManager gets this path, a back
                // reference to this instance and the update timing read earlier.
                string databaseDirectory = Utilities.GetDatabaseDirectory(_log);
                // AutomaticUpdateThreadTiming is set in the object initializer, so it is in place
                // before InitializeDatabaseManager runs at the end of the constructor.
                _databaseManager = new DatabaseManager(_log, this, databaseDirectory) { AutomaticUpdateThreadTiming = automaticUpdateThreadTiming };
                _relationalManager = new RelationalManager();

                // Load must run after DatabaseManager is created, because it reads the settings
                // file from _databaseManager.GlobalDirectoryPath; it may replace _serverType and
                // set _clusterNodeInformation.
                Load();
                // Starts a background deletion thread and returns at once, so startup does not
                // wait for old upload files to be removed.
                CleanUploadFolderContentAsynch();

                // Subscribed before InitializeDatabaseManager so that a status change raised
                // during initialization already reaches OnServerStatusChanged.
                _databaseManager.OnServerStatusChanged += new ChangeServerStatusEventHandler(OnServerStatusChanged);
                // Initialization comes last, after Load has set the server type and node
                // information that the import handlers and IsMaster rely on.
                _databaseManager.InitializeDatabaseManager();
            }
            catch (Exception e)
            {
                // Uses ServerLogging.GetLoggingSource as event source because _log itself may not
                // exist when the failure happened.
                EventLog.WriteEntry(ServerLogging.GetLoggingSource, e.Message, EventLogEntryType.Error, 225);
            }
        }

        /// <summary>
        /// Stores the new server status; when the server is running, the import events of all databases are registered.
        /// </summary>
        /// <param name="newStatus"></param>
        private void OnServerStatusChanged(eKSSStatus newStatus)
        { 
            // Stored first, so status queries see the new value even when the handler registration
            // below fails.
            _serverStatus = newStatus;

            // Only Ready triggers registration: each database name returned by GetListDBs(true)
            // gets the two import handlers that replicate or spread error states when this node is
            // master.
            if (newStatus == eKSSStatus.Ready)
            {
                try
                {
                    // GetListDBs or GetDB may throw; the empty catch then ends the loop without
                    // logging, and databases after the failing one get no handlers here.
                    List<string> dbs = _databaseManager.GetListDBs(true);
                    foreach (var s in dbs)
                    {
                        Database db = _databaseManager.GetDB(s);
                        db.OnDatabaseImportSucess += Database_OnDatabaseImportSucess;
                        db.OnDatabaseImportFailesAndNodesMustGoInErrorState += db_OnDatabaseImportFailesAndNodesMustGoInErrorState;
                    }
    
                }
                catch { }
                
            }
        }

        /// <summary>
        /// Retrieve the update thread number from the registry
        /// </summary>
        /// <returns></returns>
        private int GetRegistryAutomaticUpdateThreadTiming()
        {
            int registryUpdateTime;

            try
            {
                // The registry value is looked up per instance name, which the constructor put
                // into GlobalSettings just before.
                registryUpdateTime = QuanodorRegistryKeyReader.AutoUpdateThreadTiming(GlobalSettings.CurrentInstanceName);
            }
            catch (Exception e)
            {
                var message = String.Format(ServerMessages_lng.FailToAccessOrReadRegistryKey, e.Message);
                ServerLogging.LogWarn(message, _log);

                // -1 marks a failed read and is turned into the default below.
                registryUpdateTime = -1;
            }

            // Both a failed read and a stored -1 become 60; any other value, including 0, is kept.
            // Example: a stored 30 returns 30, an unreadable key returns 60.
            registryUpdateTime = registryUpdateTime == -1 ? 60 : registryUpdateTime;

            return registryUpdateTime;
        }

        /// <summary>
        /// Set the server language
        /// </summary>
        private void SetServerLanguage()
        {

            try
            { 
                // The registry value overrides the language copied from configSettings; if the
                // read throws, that copied language stays.
                GlobalSettings.Language = QuanodorRegistryKeyReader.ServerLanguage(GlobalSettings.CurrentInstanceName);
            }
            catch (Exception e)
            { 
                var message = String.Format(ServerMessages_lng.FailToAccessOrReadRegistryKey, e.Message);
                ServerLogging.LogWarn(message, _log);
            }

            try
            {
                // Applies the language to the constructor thread; CultureInfo throws for an
                // unknown culture name.
                SetCurrentThreadCulture();
            }
            catch 
            { 
                // On an invalid language name, Language falls back to this thread's UI culture
                // name, so the SetCurrentThreadCulture calls at the start of the service methods
                // do not fail for the same reason again.
                GlobalSettings.Language = System.Threading.Thread.CurrentThread.CurrentUICulture.Name;
            }

            
        }

        /// <summary>
        /// set the current thread culture
        /// </summary>
        private void SetCurrentThreadCulture()
        {
            // Culture is per thread and WCF runs each call on a pool thread, so service methods
            // call this first; with an empty Language the thread keeps whatever culture it has.
            if (!string.IsNullOrEmpty(GlobalSettings.Language))
            { 
                // CreateSpecificCulture turns a neutral name into a specific one, for example de
                // into de-DE, so number and date formatting get a full culture; the UI culture
                // below takes the name as given with user overrides enabled.
                System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture(GlobalSettings.Language);
                System.Threading.Thread.CurrentThread.CurrentUICulture = new System.Globalization.CultureInfo(GlobalSettings.Language, true);
            }
        }

        /// <summary>
        /// Inits all required counters and starts the timer
        /// </summary>
        private void InitTimer()
        {
            // every 1 second: Recalculate the Averaging Performance Counters 
            _timerPc = new System.Timers.Timer(ElapsedTime);

            // Stored statically for the ServerRuntime counter computed in OnTimedEvent.
            _serverStartTime = DateTime.Now;

            // System.Timers.Timer raises Elapsed on a thread-pool thread, so OnTimedEvent runs
            // alongside the service calls.
            _timerPc.Elapsed += new System.Timers.ElapsedEventHandler(OnTimedEvent);
            // Enabled starts the repeating one-second timer.
            _timerPc.Enabled = true;
        }

        /// <summary>
        /// Every tick copies the floating averages into the raw values of the plain counters and
        /// writes the whole hours since start into ServerRuntime.
        /// </summary>
        private void OnTimedEvent(object source, System.Timers.ElapsedEventArgs e)
        {
            // The timer is stopped while the counters are computed, so a slow run cannot overlap
            // the next tick; it is re-enabled after the catch, so a counter failure does not stop
            // it.
            _timerPc.Enabled = false;
            try
            {
                // calculate the Averaging Performance Counters
                double dHitsPerHour = QUANODORPerformanceCounter.FloatAvgNumberOfSearchRequests.GetFloatingAverageCounterPerHour();
                // Math.Round uses banker's rounding before the int conversion: 12.6 hits per hour
                // becomes 13, 12.5 becomes 12.
                QUANODORPerformanceCounter.AvgNumberOfSearchRequests.RawValue = Convert.ToInt32(Math.Round(dHitsPerHour));

                double dRecordRetrievalTime = QUANODORPerformanceCounter.FloatAvgRecordRetrievalTime.GetFloatingAverageCounter();
                QUANODORPerformanceCounter.AvgRecordRetrievalTime.RawValue = Convert.ToInt32(Math.Round(dRecordRetrievalTime));

                double dSearchDuration = QUANODORPerformanceCounter.FloatAvgSearchDuration.GetFloatingAverageCounter();
                QUANODORPerformanceCounter.AvgSearchDuration.RawValue = Convert.ToInt32(Math.Round(dSearchDuration));

                // The cast truncates: 90 minutes of runtime report 1 hour.
                QUANODORPerformanceCounter.ServerRuntime.RawValue = (int)(DateTime.Now - _serverStartTime).TotalHours;
            }
            catch { }
            _timerPc.Enabled = true;
        }

        /// <summary>
        /// This method is used to check if the current instance is the cluster master.
        /// </summary>
        /// <returns>True, if the current instance is the cluster master.</returns>
        private bool IsMaster(out List<ClusterNode> nodes)
        {
            // Callers use nodes only when the method returns true; on false it stays null.
            nodes = null;

            ServerLogging.LogGetMutex("Master Mutex", _log, "IsMaster()");
            // The master check and the list copy happen under the mutex, so a concurrent
            // ShareClusterNodes cannot swap the list halfway.
            _clusterMasterMutex.WaitOne();

            try
            {
                // The node is slave or stand alone
                if(!IsMaster())
                    return false;

                // The node is the master
                ServerLogging.LogDebug("IsMaster() -> Master node get the list from the slave nodes", _log);
                // Copies the list, not the nodes: the ClusterNode objects are shared with
                // _clusterNodeListForMaster, so proxies created below are stored on the master's
                // own node objects.
                nodes = _clusterNodeListForMaster != null ? new List<ClusterNode>(_clusterNodeListForMaster) : null;
            }
            finally
            {
                ServerLogging.LogReleaseMutex("Master Mutex", _log, "IsMaster()");
                _clusterMasterMutex.ReleaseMutex();
            }

            if (nodes == null)
            {
                // A master without a known slave list gets an empty list, so callers can run
                // ForEach without a null check.
                nodes = new List<ClusterNode>();
            }
            // Proxies are created outside the mutex; an exception from creating one leaves this
            // method and reaches the caller's catch block, which turns it into a FaultException.
            nodes.ForEach(node => CreateProxyIfNotExist(ref node, _log));
            
            return true;
        }

        /// <summary>
        /// Saves the server configuration.
        /// </summary>
        /// <exception cref="DirectoryNotFoundException"/>
        /// <exception cref="UnauthorizedAccessException"/>
        /// <exception cref="FileNotFoundException"/>
        /// <exception cref="IOException"/>
        private void Save()
        {
            // Make sure the global directory is present.

            string globalDirectory = _databaseManager.GlobalDirectoryPath;
            // Creates the global directory first, because XmlWriter.Create does not create missing
            // folders.
            if (!Directory.Exists(globalDirectory))
            {
                Directory.CreateDirectory(globalDirectory);
            }

            // Construct the full file name for the configuration file

            string path = Path.Combine(globalDirectory, ConfigurationFileName);

            // Create the XML writer.

            XmlWriter xmlWriter = null;
            try
            {
                // UTF-8 output with two-space indentation; OmitXmlDeclaration makes
                // WriteStartDocument below write no XML declaration.
                XmlWriterSettings settings = new XmlWriterSettings
                {
                    Encoding = System.Text.Encoding.UTF8,
                    Indent = true,
                    IndentChars = ("  "),
                    OmitXmlDeclaration = true
                };

                // XmlWriter.Create with a path replaces any existing file, so each Save rewrites
                // the whole configuration rather than merging into it.
                xmlWriter = XmlWriter.Create(path, settings);

                // Write the configuration data.

                xmlWriter.WriteStartDocument();
                // Under the root come, in this order, Version, ServerType and the node's own
                // element when one is set; Load matches them by element name, so both methods must
                // change together.
                xmlWriter.WriteStartElement("GaltarixSearchAndMatchingServerSettings");

                // Write version

                xmlWriter.WriteStartElement("Version");
                xmlWriter.WriteValue(Version);
                xmlWriter.WriteEndElement();

                // Write type of server    

                xmlWriter.WriteStartElement("ServerType");
                // Stored as the enum's integer value, so renumbering eServerType would change how
                // existing files are read back.
                xmlWriter.WriteValue((int)_serverType);
                xmlWriter.WriteEndElement();

                // Write LoadBalancerInformation

                if (_clusterNodeInformation != null)
                {
                    // Without node information, for example after PortToStandalone, no node
                    // element is written and the next Load leaves _clusterNodeInformation null.
                    _clusterNodeInformation.Save(ref xmlWriter);
                }

                // Finish the XML write process.

                xmlWriter.WriteEndElement();
                xmlWriter.WriteEndDocument();
            }
            finally
            {
                if (xmlWriter != null)
                {
                    // Close writes the buffered output and releases the file; without it QUANODOR.xml
                    // could stay incomplete and locked.
                    xmlWriter.Close();
                }
            }
        }

        /// <summary>
        /// Load the server configuration from xml file
        /// </summary>
        private void Load()
        {
            // Uses the same directory and file name as Save.
            string fileName = Path.Combine(_databaseManager.GlobalDirectoryPath, ConfigurationFileName);

            XmlReader xmlReader = null;
            try
            {
                // No file means the constructor defaults stay: StandaloneServer and no node
                // information.
                if (!File.Exists(fileName))
                    return;
                // Reading walks every node in document order and reacts only to the three element
                // names Save writes; other names are passed over.
                xmlReader = new XmlTextReader(fileName);

                int version = 0;

                while (xmlReader.Read())
                {
                    switch (xmlReader.Name)
                    {
                        case "Version":
                            version = xmlReader.ReadElementContentAsInt();
                            break;
                        case "ServerType":
                            // The integer is cast without a range check; an unknown value makes
                            // GetServerRole and GetSearchServerType throw in their default
                            // branches.
                            _serverType = (eServerType)xmlReader.ReadElementContentAsInt();
                            break;
                        case "ClusterNode":
                            try
                            {
                                var clusterNode = new ClusterNode();
                                // ClusterNode.Load consumes its element through the ref reader;
                                // only a successful load replaces _clusterNodeInformation.
                                clusterNode.Load(ref xmlReader);
                                _clusterNodeInformation = clusterNode;
                            }
                            catch (Exception e)
                            {
                                var message = e.Message;
                                ServerLogging.LogWarn(message, _log);
                                // After a failed node load the reader moves on by one node and
                                // scanning continues, so the other settings still load.
                                xmlReader.Read();
                            }
                            break;
                    }
                }

            }
            finally
            {
                if (xmlReader != null)
                {
                    // Closing in finally releases the file even after a parse exception; that
                    // exception still leaves Load and is caught by the constructor.
                    xmlReader.Close();
                }
            }
        }

        /// <summary>
        /// Clean up the Import folder, where all uploaded files will be copied
        /// Upload Files in the Org folder should be cleaned ( deleted ) by the ProcController, because these files are temporary ( can be huge filesizes)
        /// </summary>
        private void CleanUploadFolderContentAsynch()
        {
             // If the upload directory cannot be resolved there is nothing to clean, and the
             // method returns without logging.
             string importFolder;
            try
            {
                importFolder = Utilities.GetTempUploadDirectory(_log);
            }
            catch
            {
                return;
            }
            try
            {                
                // ThreadDeleteFolderAfterSynch.Func takes an object, so its arguments travel in a
                // ThreadParameterDeleteFolder; no thread list is passed here, unlike the
                // replication cleanup in ImportDatabasesFromStream.
                var deleteThread = new ParameterizedThreadStart(ThreadDeleteFolderAfterSynch.Func);
                var thread = new Thread(deleteThread) {Name = "Thread managing the upload folder deletion on start"};
                var parameter = new ThreadParameterDeleteFolder(importFolder, null, _log, true);
                // A new Thread is a foreground thread unless IsBackground is set, so the process
                // does not end before this cleanup thread finishes.
                thread.Start(parameter);
            
            }
            catch (Exception e)
            {
                // Only a failure to create or start the thread is logged here; errors inside the
                // thread are handled there.
                ServerLogging.LogError(String.Format("Failed to clean the Upload folder: {0}\nError: {1}", importFolder, e.Message), _log);
            }
        }

        /// <summary>
        /// Instance view of the static _serverType, so every instance in the process reports the
        /// same value.
        /// </summary>
        public eServerType ServerType { get { return _serverType; } }

        /// <summary>
        /// Flag if the master currently replicates databases; access is synchronized with the master mutex
        /// </summary>
        internal bool MasterDoesDatabasesReplication
        {
            get
            {
                // Each access takes the master mutex; ReplicateDatabasesToNodes sets the flag and
                // ShareClusterNodes reads it to return early.
                ServerLogging.LogGetMutex("Master Mutex", _log, "MasterDoesDatabasesReplication-get");
                _clusterMasterMutex.WaitOne();
                bool result = _masterDoesDatabasesReplication;
                ServerLogging.LogReleaseMutex("Master Mutex", _log, "MasterDoesDatabasesReplication-get");
                _clusterMasterMutex.ReleaseMutex();
                return result;
            }
            set
            {
                ServerLogging.LogGetMutex("Master Mutex", _log, "MasterDoesDatabasesReplication-set");
                _clusterMasterMutex.WaitOne();
                // Set to true when replication starts and back to false when its setup throws; the
                // end-of-replication thread receives this instance.
                _masterDoesDatabasesReplication = value;
                ServerLogging.LogReleaseMutex("Master Mutex", _log, "MasterDoesDatabasesReplication-set");
                _clusterMasterMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Returns the current server type
        /// </summary>
        /// <returns></returns>
        internal static eServerType GetCurrentServerType()
        {
            // Static access for code that has no reference to this instance; returns
            // StandaloneServer until Load or AddNewNode changes it.
            return _serverType;
        }

        /// <summary>
        /// Checks if the node is the master node in a cluster
        /// </summary>
        /// <returns></returns>
        public bool IsMaster()
        {
            // The type check short-circuits first, so _clusterNodeInformation is only read for
            // ClusterNode. Example: a StandaloneServer returns false without touching node
            // information; a ClusterNode whose node reports master returns true. No mutex is taken
            // here.
            return _serverType == eServerType.ClusterNode && _clusterNodeInformation.IsMaster();
        }

        /// <summary>
        /// Checks if the service is running in restricted mode
        /// </summary>
        /// <returns></returns>
        private static bool ServiceIsRunningInRestrictedMode()
        {
            // Restricted comes only from RunningMode.SingleNodeMode in the constructor.
            return GlobalSettings.ServiceRunningMode == ServiceMode.Restricted;
        }
        
        #region IDisposable implementation
        
        public void Dispose()
        {
            try
            {              
                // Save runs first, while _databaseManager still provides GlobalDirectoryPath; all
                // steps share one try, so a Save failure skips disposing the manager and stopping
                // the statistics threads.
                Save();
                _databaseManager.Dispose();
                _statisticsManager.StopBackgroundThreads();
                // A fresh logger at level All writes the stop message, so it appears whatever
                // level _log was set to.
                var tmplog = new ServerLogging(ServerLogFilename, eServerType.StandaloneServer, false);
                tmplog.SetLogLevel(log4net.Core.Level.All);
                String message = String.Format(ServerLog_lng.LogStopTime);
                ServerLogging.LogInfo(message, tmplog);
                
            }
            catch
            {
            }
        }
        
        #endregion
        
        /// <summary>
        /// GetServerRole is used to query the configured role of a QUANODOR-Server
        /// </summary>
        /// <returns></returns>
        public ServerRole GetServerRole()
        {
            try
            {
                // Culture is set inside the try here, so a culture failure also becomes a
                // FaultException; several methods set it before their try instead.
                SetCurrentThreadCulture();

                // StandaloneServer maps to StandAlone, ClusterNode to ClusterMaster or
                // ClusterSlave by the node's master flag, LoadBalancer to LoadBalancer; any other
                // stored integer throws and becomes a fault.
                switch (_serverType)
                {
                    case eServerType.StandaloneServer:
                        return ServerRole.StandAlone;
                    case eServerType.ClusterNode:
                        return IsMaster() ? ServerRole.ClusterMaster : ServerRole.ClusterSlave;
                    case eServerType.LoadBalancer:
                        return ServerRole.LoadBalancer;
                    default :
                        throw new Exception(String.Format(ServerMessages_lng.UnexpectedEnumValue, "ServerType", _serverType));
                }

            }
            catch (Exception e)
            {
                // Shared error handling of the service methods: only exceptions of exactly type
                // QUANODORInternalPurposeException skip logging, derived types are logged. The client
                // receives only the message in a FaultException, since
                // IncludeExceptionDetailInFaults is false.
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
        }
        
        /// <summary>
        /// Get the server version
        /// </summary>
        /// <returns></returns>
        public System.Version GetServerConfigurationInterfaceVersion()
        {
            // Also written to the log by the constructor at startup.
            return ConfigurationInterfaceVersion.Value;
        }

        /// <summary>
        /// Get the server version
        /// </summary>
        /// <returns></returns>
        public System.Version GetServerClientInterfaceVersion()
        {
            return ClientInterfaceVersion.Value;
        }

#region implemention of IKSMSQuery

        /// <summary>
        /// Hands the time and the result (null: succeeded) of a query interface operation to the statistics
        /// </summary>
        private void ReportStatistics(QueryInterfaceOperation operation, string databaseName, Stopwatch timer, string result)
        {
            // Elapsed is read at call time and callers call this from finally, so the time covers
            // the whole operation including the failure path. A null databaseName is recorded as
            // an empty name; a null result means success, otherwise the text is the exception
            // message or, for Search, the hit count.
            _statisticsManager.AggregateStatisticReport(new DatabaseOperationReport
            {
                DatabaseName = databaseName ?? "",
                Operation = operation,
                OperationResult = result,
                OperationTime = timer.Elapsed
            });
        }

        /// <summary>
        /// This method is used by the clients to test the connection.
        /// </summary>
        /// <returns></returns>
        bool IKSMSQuery.Ping()
        {
            // No permission check and no culture setting here, unlike the configuration calls.
            var statisticsTimer = Stopwatch.StartNew();
            // Each ping blocks its call thread for half a second, so its statistics entry shows at
            // least 500 ms.
            Thread.Sleep(500);
            ReportStatistics(QueryInterfaceOperation.Ping, "", statisticsTimer, null);
            return true;
        }

        eKSSStatus IKSMSConfiguration.GetSearchServerStatus()
        {
            // Culture is set outside the try and no permission is checked; returning the field
            // cannot throw, so the catch only keeps the shared error shape.
            SetCurrentThreadCulture();
            try
            {
                return _serverStatus;
            }
            catch (Exception e)
            {
               if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
        }
        
        /// <summary>
        /// GetServerType is used to query the configured role of a QUANODOR-Server
        /// </summary>
        /// <returns></returns>
        eInstanceType IKSMSConfiguration.GetSearchServerType()
        {
            SetCurrentThreadCulture();
            try
            {
                // Same decision as GetServerRole but into eInstanceType: master or slave comes
                // from IsMaster, and an unknown stored value throws.
                switch (_serverType)
                {
                    case eServerType.StandaloneServer:
                        return eInstanceType.StandaloneServer;
                    case eServerType.ClusterNode:
                        return IsMaster() ? eInstanceType.MasterNode : eInstanceType.SlaveNode;
                    case eServerType.LoadBalancer:
                        return eInstanceType.LoadBalancer;
                    default :
                        throw new Exception("invalid server type (load balancer) set in QUANODOR server");
                      
                }

            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
        }

        /// <summary>
        /// This method is used to validate the current user authentification.
        /// </summary>
        /// <returns></returns>
        bool IKSMSConfiguration.PingWithCredentials()
        {
            try
            {
                SetCurrentThreadCulture();
                // The call succeeds only if CheckPrincipalPermission returns for the configured
                // group; its exception message becomes the fault message.
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
                return true;
            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
        }

        /// <summary>
        /// Return the available database list.
        /// </summary>
        /// <returns>the available database list</returns>
        List<string> IKSMSConfiguration.GetAvailableDatabases()
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
                // Passes true, while the query interface's GetAvailableDatabases passes false, so
                // the two interfaces can list different sets.
                return _databaseManager.GetListDBs(true);
            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                // Here the client receives a typed FaultException<ServerExceptions> marked
                // eExceptionType.expected for any failure.
                throw new FaultException<ServerExceptions>(new ServerExceptions(eExceptionType.expected), e.Message);
            }
        }

        /// <summary>
        /// Try to connect to the rel db with the settings in RelationalConnectionObject
        /// </summary>
        /// <param name="connectionObject"></param>
        /// <returns></returns>
        bool IKSMSConfiguration.TestDatabaseConnection(RelationalConnectionObject connectionObject)
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
                // The connection object is passed by ref so Utilities may encrypt its password
                // before any tester receives it.
                Utilities.EncryptSqlPasswordIfRequired(ref connectionObject);

                // MSSql, Oracle and ODBC have their own testers; every other relational type goes
                // to RelationalCommunicationOthers.
                switch (connectionObject.Type)
                {
                    case eRelationalServerType.MSSql:
                        return RelationalCommunicationMsSql.TestDatabaseConnection(connectionObject);
                    case eRelationalServerType.Oracle:
                        return RelationalCommunicationOracle.TestDatabaseConnection(connectionObject);
                    case eRelationalServerType.ODBC:
                        return RelationalCommunicationOdbc.TestDatabaseConnection(connectionObject);
                    default:
                        return RelationalCommunicationOthers.TestDatabaseConnection(connectionObject);
                }
            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException<ServerExceptions>(new ServerExceptions(eExceptionType.expected), e.Message);
            }
        }

#endregion

        /// <summary>
        /// Creates a new database and registers its import events
        /// </summary>
        /// <param name="databaseName"></param>
        /// <param name="databaseType"></param>
        /// <returns></returns>
        bool IKSMSConfiguration.AddDatabase(string databaseName, eDatabaseType databaseType)
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
                // CreateDB failures reach the catch and become a fault; on success the new
                // database gets the same two import handlers that OnServerStatusChanged registers,
                // so its imports replicate or spread errors when this node is master.
                Database db = _databaseManager.CreateDB(databaseName, databaseType);
                db.OnDatabaseImportSucess += new Database.DatabaseImportSuccessfulEventHandler(Database_OnDatabaseImportSucess);
                db.OnDatabaseImportFailesAndNodesMustGoInErrorState += new Database.DatabaseImportFailedAndGoInErrorStateIsEnabledEventHandler(db_OnDatabaseImportFailesAndNodesMustGoInErrorState);
                return true;
            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
        }

        /// <summary>
        /// Returns the first lines of the database
        /// </summary>
        /// <param name="databaseName"></param>
        /// <param name="numberOfLines"></param>
        /// <param name="databaseProperties"></param>
        /// <returns></returns>
        List<List<string>> IKSMSConfiguration.GetFirstLines(string databaseName, int numberOfLines, DatabaseProperties databaseProperties)
        {  
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
                Database db = _databaseManager.GetDB(databaseName);

                // The preview reads the source named in the passed properties, not the database's
                // saved source, so unsaved settings can be previewed.
                string sourceFilePath = db.GetSourceFileForPreview(databaseProperties.DatabaseSource);
                //Create a temporary filter for the gui
                var filter = new RecordFilterSettings
                                 {
                                     bConvertToLowerCase = databaseProperties.IgnoreCase,
                                     FieldsDelimiterChars = databaseProperties.FieldDelimiter,
                                     IgnoreChars = databaseProperties.IgnoreCharacters,
                                     SubFieldsDelimiterChars = databaseProperties.SubfieldDelimiter,
                                     SubstitutionStrings = databaseProperties.SubstitutionPairs
                                 };

                // Passes false as the last argument, where GetOriginalFirstLines passes true with
                // a filter from Database.CreateRecordSettingsFromDatabaseProperties; the filter
                // here copies only the case, delimiter, ignore and substitution settings.
                return Database.GetFirstLinesOfDatabase(numberOfLines, filter, databaseProperties.FirstLineContainsCaption, _log, sourceFilePath, false);
            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }

        }

        /// <summary>
        /// Returns the first lines of the database
        /// </summary>
        /// <param name="databaseName"></param>
        /// <param name="count"></param>
        /// <param name="databaseProperties"></param>
        /// <returns></returns>
        List<List<string>> IKSMSConfiguration.GetOriginalFirstLines(string databaseName, int count, DatabaseProperties databaseProperties)
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
                Database db = _databaseManager.GetDB(databaseName);

                // Same source lookup as GetFirstLines; only the filter construction and the final
                // flag differ.
                string sourceFilePath = db.GetSourceFileForPreview(databaseProperties.DatabaseSource);
                //Create a temporary filter for the gui
                var filter = Database.CreateRecordSettingsFromDatabaseProperties(databaseProperties);

                return Database.GetFirstLinesOfDatabase(count, filter, databaseProperties.FirstLineContainsCaption, _log, sourceFilePath, true);
            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
        }

        /// <summary>
        /// Retrieves the database properties
        /// </summary>
        /// <param name="databaseName">Database name.</param>
        /// <returns>Database properties.</returns>
        DatabaseProperties IKSMSConfiguration.GetDatabaseProperties(string databaseName)
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
                Database db = _databaseManager.GetDB(databaseName);
                // Both interfaces return db.GetDatabaseProperties; this one checks the group, the
                // query one records statistics instead.
                var properties = db.GetDatabaseProperties();
                return properties;
            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
        }

        /// <summary>
        /// set the number of already imported records
        /// </summary>
        /// <param name="databaseName"></param>
        /// <param name="currentlyImportedRecords"></param>
        /// <param name="totalNumberRecords"></param>
        void IKSMSConfiguration.RecordsOnImport(string databaseName, out long currentlyImportedRecords, out long totalNumberRecords)
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
                Database db = _databaseManager.GetDB(databaseName);
                // Both counts come from one call: the return value is the number imported so far
                // and totalNumberRecords the out value, so a client can poll an import started by
                // ImportDatabase.
                currentlyImportedRecords = db.GetRecordsOnImport(out totalNumberRecords);
            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
        }

        /// <summary>
        /// Return the database status
        /// </summary>
        /// <param name="databaseName"></param>
        /// <returns></returns>
        eDatabaseConfigurationStatus IKSMSConfiguration.GetDatabaseStatus(string databaseName)
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
                Database db = _databaseManager.GetDB(databaseName);
                // DatabaseIsActive reads the same status to refuse changes while Importing.
                return db.GetStatus();
            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
        }

        /// <summary>
        /// Retrieve the database type
        /// </summary>
        /// <param name="databaseName"></param>
        /// <returns></returns>
        eDatabaseType IKSMSConfiguration.GetDatabaseType(string databaseName)
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
                Database db = _databaseManager.GetDB(databaseName);
                return db.GetDBType();
            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
        }

        /// <summary>
        /// Cancel the import of the database
        /// </summary>
        /// <param name="databaseName"></param>
        void IKSMSConfiguration.CancelImport(string databaseName)
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
                Database db = _databaseManager.GetDB(databaseName);
                // Only the local import is cancelled; nothing is forwarded to slaves.
                db.CancelImport();      
            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
        }

        /// <summary>
        /// Activates or deactivates a database; clients see only active databases
        /// </summary>
        /// <param name="databaseName"></param>
        /// <param name="isActive"></param>
        void IKSMSConfiguration.DatabaseIsActive(string databaseName, bool isActive)
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
                Database db = _databaseManager.GetDB(databaseName);

                // A database that is importing cannot change activation; the plain exception text
                // reaches the client as the fault message.
                if (db.GetStatus() == eDatabaseConfigurationStatus.Importing)
                    throw new Exception("not allowed");

                // The local database changes first and slaves afterwards, so a slave failure never
                // undoes the local change.
                if (isActive) db.ActivateDatabase(); else db.DeactivateDatabase();

                List<ClusterNode> nodes;
                // IsMaster(out) returns false on standalone and slave nodes, so a slave receiving
                // this forwarded call changes only itself and forwards nothing further.
                if (IsMaster(out nodes))
                {
                    nodes.ForEach(node =>
                                      {
                                          try
                                          {
                                              // Nodes are called one after another on this thread;
                                              // a slow node delays the reply to the client.
                                              node.ConfigProxy.DatabaseIsActive(databaseName, isActive);
                                          }
                                          catch (EndpointNotFoundException)
                                          {
                                              // An unreachable endpoint is logged as a warning and
                                              // any other error as an error entry; neither stops
                                              // the loop nor reaches the client.
                                              var message = string.Format(ServerLog_lng.NodeNotReachable, node, ServerLog_lng.DatabaseIsActive);
                                              ServerLogging.LogWarn(message, _log);
                                          }
                                          catch (Exception e)
                                          {
                                              ServerLogging.LogError(e.Message, _log);
                                          }
                                      });
                }

                

            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
        }

        /// <summary>
        /// Unloads a database completely from the search engine, such that searches will not find records from this database
        /// </summary>
        /// <param name="databaseName"></param>
        void IKSMSConfiguration.UnloadDatabae(string databaseName)
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
                Database db = _databaseManager.GetDB(databaseName);
                // Unloads locally before forwarding, with the same per-node handling as
                // DatabaseIsActive but without the Importing check.
                db.UnloadDatabase();

                List<ClusterNode> nodes;
                if (IsMaster(out nodes))
                {
                    nodes.ForEach(node =>
                    {
                        try
                        {
                            node.ConfigProxy.UnloadDatabae(databaseName);
                        }
                        catch (EndpointNotFoundException)
                        {
                            var message = string.Format(ServerLog_lng.NodeNotReachable, node, ServerLog_lng.UnloadDatabase);
                            ServerLogging.LogWarn(message, _log);
                        }
                        catch (Exception e)
                        {
                            ServerLogging.LogError(e.Message, _log);
                        }
                    });
                }

            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
        }

        /// <summary>
        /// True if when the import fails the database should go in the error state
        /// </summary>
        /// <param name="databaseName"></param>
        /// <param name="goInErrorState"></param>
        void IKSMSConfiguration.GoInErrorStateWhenImportFails(string databaseName, bool goInErrorState)
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
                Database db = _databaseManager.GetDB(databaseName);
                // The flag is set locally and repeated on each slave, so every node holds the same
                // setting for a failed import.
                db.GoInErrorStateIfImportFails(goInErrorState);

                List<ClusterNode> nodes;
                if (IsMaster(out nodes))
                {
                    nodes.ForEach(node =>
                    {
                        try
                        {
                            node.ConfigProxy.GoInErrorStateWhenImportFails(databaseName, goInErrorState);
                        }
                        catch (EndpointNotFoundException)
                        {
                            var message = string.Format(ServerLog_lng.NodeNotReachable, node, ServerLog_lng.GoInErrorState);
                            ServerLogging.LogWarn(message, _log);
                        }
                        catch (Exception e)
                        {
                            ServerLogging.LogError(e.Message, _log);
                        }
                    });
                }

            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
        }

        /// <summary>
        /// Controls if the database should be updated automatically after X time
        /// </summary>
        /// <param name="databaseName"></param>
        /// <param name="automaticUpdate"></param>
        /// <param name="storedProcedureUsed"></param>
        void IKSMSConfiguration.AutomaticUpdate(string databaseName, AutomaticUpdate automaticUpdate, string storedProcedureUsed)
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
                Database db = _databaseManager.GetDB(databaseName);
                // storedProcedureUsed travels unchanged with the schedule to each slave, so all
                // nodes use the same procedure name.
                db.SetAutomaticUpdate(automaticUpdate, storedProcedureUsed);

                List<ClusterNode> nodes;
                if (IsMaster(out nodes))
                {
                    nodes.ForEach(node =>
                    {
                        try
                        {
                            node.ConfigProxy.AutomaticUpdate(databaseName, automaticUpdate, storedProcedureUsed);
                        }
                        catch (EndpointNotFoundException)
                        {
                            var message = string.Format(ServerLog_lng.NodeNotReachable, node, ServerLog_lng.AutomaticUpdate);
                            ServerLogging.LogWarn(message, _log);
                        }
                        catch (Exception e)
                        {
                            ServerLogging.LogError(e.Message, _log);
                        }
                    });
                }

            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
        }

        /// <summary>
        /// Controls if the database should be loaded only on search time
        /// </summary>
        /// <param name="databaseName"></param>
        /// <param name="bLoad"></param>
        /// <param name="time"></param>
        void IKSMSConfiguration.LoadOnDemand(string databaseName, bool bLoad, TimeSpan time)
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
                Database db = _databaseManager.GetDB(databaseName);
                // bLoad and time are applied locally and repeated on each slave; a slave that
                // cannot be reached keeps its previous setting.
                db.LoadOnDemand(bLoad, time);

                List<ClusterNode> nodes;
                if (IsMaster(out nodes))
                {
                    nodes.ForEach(node =>
                    {
                        try
                        {
                            node.ConfigProxy.LoadOnDemand(databaseName, bLoad, time);
                        }
                        catch (EndpointNotFoundException)
                        {
                            var message = string.Format(ServerLog_lng.NodeNotReachable, node, ServerLog_lng.LoadOnDemand);
                            ServerLogging.LogWarn(message, _log);
                        }
                        catch (Exception e)
                        {
                            ServerLogging.LogError(e.Message, _log);
                        }
                    });
                }

            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
        }

        /// <summary>
        /// Start the database import with the given settings
        /// </summary>
        /// <param name="databaseProperties"></param>
        void IKSMSConfiguration.ImportDatabase(DatabaseProperties databaseProperties)
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

                // A null properties object is accepted and nothing happens.
                if (databaseProperties != null)
                {

                    RelationalConnectionObject connectionObject = databaseProperties.RelationalDatabaseSettings;
                    // The password is encrypted through a local reference to
                    // RelationalDatabaseSettings before the import thread receives
                    // databaseProperties.
                    Utilities.EncryptSqlPasswordIfRequired(ref connectionObject); // rel pw can be set or not, dependig on desired database type in the future....
                    
                    var databaseName = databaseProperties.DatabaseName;

                    // check whether the source file is present or not - but only for file read databases .... other are controlled when deceting recordStart .....
                    if (databaseProperties.DatabaseType == eDatabaseType.TextFile && !databaseProperties.UseUploadedFile)
                    {
                        // These checks run before the thread starts, so a missing or unreadable
                        // text file is reported to the caller as a fault instead of failing later
                        // in the background.
                        if (File.Exists(databaseProperties.DatabaseSource) == false)
                        {
                            string msg = string.Format(ServerMessages_lng.AccessDBSourceFailed, databaseProperties.DatabaseSource);
                            throw new Exception(msg);
                        }
                        try
                        {
                            // The attributes are read only to prove the file is accessible; both
                            // failures report the same AccessDBSourceFailed text.
                            var attr = File.GetAttributes(databaseProperties.DatabaseSource);
                        }
                        catch (Exception)
                        {
                            string msg = string.Format(ServerMessages_lng.AccessDBSourceFailed, databaseProperties.DatabaseSource);
                            throw new Exception(msg);
                        }
                    }

                    
                    // GetDB throws for an unknown name, so the database must already exist, for
                    // example from AddDatabase.
                    Database db = _databaseManager.GetDB(databaseName);

                    // The caller's ImportType is overwritten: every import started through this
                    // method counts as manual.
                    databaseProperties.ImportType = eImportType.ManualImport;

                    ParameterizedThreadStart importDatabaseThread = new ParameterizedThreadStart(db.ImportThread);
                    System.Threading.Thread thread = new System.Threading.Thread(importDatabaseThread) { Name = "ImportDatabaseThread" };                                                   
                    // The import runs on its own thread and this call returns at once; errors
                    // inside it do not reach this caller, who follows progress through
                    // RecordsOnImport and GetDatabaseStatus.
                    thread.Start(databaseProperties);

                }
            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
        }

        /// <summary>
        /// Removes a database. Delete's the index data as well.
        /// </summary>
        /// <param name="databaseName"></param>
        /// <returns></returns>
        bool IKSMSConfiguration.RemoveDatabase(string databaseName)
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

                Database db;
                // A failed lookup or unsubscription is ignored so the deletion below is still
                // attempted.
                try
                {
                    db = _databaseManager.GetDB(databaseName);
                    // -= with a new delegate removes the earlier subscription because delegates
                    // compare equal by target and method.
                    db.OnDatabaseImportSucess -= new Database.DatabaseImportSuccessfulEventHandler(Database_OnDatabaseImportSucess);
                    db.OnDatabaseImportFailesAndNodesMustGoInErrorState -= new Database.DatabaseImportFailedAndGoInErrorStateIsEnabledEventHandler(db_OnDatabaseImportFailesAndNodesMustGoInErrorState);
                }
                catch { }
                // false is passed as DeleteDB's second argument; its result decides the forwarding
                // below.
                bool result = _databaseManager.DeleteDB(databaseName, false);

                List<ClusterNode> nodes;
                // Slaves are asked to remove the database only when DeleteDB returned false; the
                // client receives true whenever no exception occurred.
                if (IsMaster(out nodes) && !result)
                {
                    nodes.ForEach(node =>
                    {
                        try
                        {
                            node.ConfigProxy.RemoveDatabase(databaseName);
                        }
                        catch (EndpointNotFoundException)
                        {
                            var message = string.Format(ServerLog_lng.NodeNotReachable, node, ServerLog_lng.RemoveDB);
                            ServerLogging.LogWarn(message, _log);
                        }
                        catch (Exception e)
                        {
                            ServerLogging.LogError(e.Message, _log);
                        }
                    });
                }
                return true;

            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
        }

        /// <summary>
        /// Removes all databases. Deletes the index data as well.
        /// </summary>
        /// <returns></returns>
        bool IKSMSConfiguration.RemoveAllDatabases()
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

                // Unlike RemoveDatabase, handlers are not unsubscribed and forwarding does not
                // depend on a result.
                _databaseManager.DeleteAllDBs();

                List<ClusterNode> nodes;
                if (IsMaster(out nodes))
                {
                    nodes.ForEach(node =>
                    {
                        try
                        {
                            node.ConfigProxy.RemoveAllDatabases();
                        }
                        catch (EndpointNotFoundException)
                        {
                            var message = string.Format(ServerLog_lng.NodeNotReachable, node, ServerLog_lng.RemoveAllDb);
                            ServerLogging.LogWarn(message, _log);
                        }
                        catch (Exception e)
                        {
                            ServerLogging.LogError(e.Message, _log);
                        }
                    });
                }

                return true;
            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
        }

        /// <summary>
        /// Renames a database.
        /// </summary>
        /// <param name="oldName"></param>
        /// <param name="newName"></param>
        /// <returns></returns>
        bool IKSMSConfiguration.RenameDatabase(string oldName, string newName)
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

                // As in RemoveDatabase, slaves rename only when the local call returned false, and
                // the client gets true whenever no exception occurred.
                var result = _databaseManager.RenameDB(oldName, newName);

                List<ClusterNode> nodes;
                if (IsMaster(out nodes) && !result)
                {
                    nodes.ForEach(node =>
                    {
                        try
                        {
                            node.ConfigProxy.RenameDatabase(oldName, newName);
                        }
                        catch (EndpointNotFoundException)
                        {
                            var message = string.Format(ServerLog_lng.NodeNotReachable, node, ServerLog_lng.RenameDb);
                            ServerLogging.LogWarn(message, _log);
                        }
                        catch (Exception e)
                        {
                            ServerLogging.LogError(e.Message, _log);
                        }
                    });
                }
                return true;
            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
        }

#region NetTCP Streaming methods

        /// <summary>
        /// Method called by the streaming interface to upload the files
        /// </summary>
        /// <param name="message">Message containing the stream</param>
        void IKSMSStreaming.UploadFileToServer(FileUploadMessage message)
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
                var stream = message.FileStream;
                var dbname = message.DatabaseName;
                var filename = message.Filename;

                // Both names are checked before any path is built, so neither can carry directory
                // parts; IsPlainFileName lists examples.
                if (!IsPlainFileName(dbname))
                {
                    throw new ArgumentException(ServerMessages_lng.BadParameter + " 'DatabaseName' -> UploadFileToServer(FileUploadMessage message)");
                }
                if (!IsPlainFileName(filename))
                {
                    throw new ArgumentException(ServerMessages_lng.BadParameter + " 'Filename' -> UploadFileToServer(FileUploadMessage message)");
                }

                // The target path comes from Database.GetUploadedFilePath; FileMode.Create below
                // overwrites a file of the same name and FileShare.None keeps other openers out
                // while writing.
                string filepath = Database.GetUploadedFilePath(dbname, filename, _log);

                using (var fs = new FileStream(filepath, FileMode.Create, FileAccess.Write, FileShare.None))
                {
                    // Copies in 4 KiB pieces until Read returns 0, the end of the streamed upload;
                    // each Write uses readBytes because pieces can be shorter. Example: a 10,000
                    // byte upload writes 4096, 4096 and 1808 bytes.
                    var buffer = new byte[4 * 1024]; // Fixed size buffer
                    int readBytes;
                    while ((readBytes = stream.Read(buffer, 0, buffer.Length)) > 0)
                    {
                        fs.Write(buffer, 0, readBytes);
                    }
                    fs.Close();
                    // The message stream is closed once fully copied.
                    stream.Close();
                }


                var successfull = string.Format(ServerLog_lng.FileSuccessfullyUploaded, message.Filename);
                ServerLogging.LogInfo(successfull, _log);
            }
            catch (Exception e)
            {
                // Upload failures are logged as a warning naming the file, not as an error with
                // stack trace.
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    var warnMessage = string.Format(ServerLog_lng.FileUploadFailed, message.Filename, e.Message);
                    ServerLogging.LogWarn(warnMessage, _log);
                }
                throw new FaultException(e.Message);
            }
        }

        /// <summary>
        /// Checks that the name is a single file or folder name without any directory part
        /// </summary>
        /// <param name="name">The name to check</param>
        /// <returns>True, if the name contains no path information</returns>
        private static bool IsPlainFileName(string name)
        {
            // Accepts one file or folder name only. Examples: data.csv passes; an empty name, a
            // name with a slash or backslash (invalid file name characters on Windows), ..\x.csv,
            // and . or .. even with surrounding spaces all fail. The GetFileName comparison
            // rejects anything Path would split into folder and name.
            return !string.IsNullOrEmpty(name)
                   && name.IndexOfAny(Path.GetInvalidFileNameChars()) < 0
                   && name == Path.GetFileName(name)
                   && name.Trim() != "."
                   && name.Trim() != "..";
        }

        /// <summary>
        /// Method used by the streaming interface to test the password
        /// </summary>
        /// <returns>Returns true</returns>
        bool IKSMSStreaming.Ping()
        {
            try
            {
                SetCurrentThreadCulture();
                // Only checks the caller's group, without logging or statistics; a refused caller
                // gets the permission message as fault.
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
                return true;
            }
            catch (Exception e)
            {
                throw new FaultException(e.Message);
            }
        }

        /// <summary>
        /// Export the databases in the setting to a zip file.
        /// The zip file is created with a unique name in the temporary upload directory and deleted after the stream is sent.
        /// </summary>
        /// <param name="settings"></param>
        /// <param name="password">The password; can be null or empty</param>
        /// <returns>The stream of the zip file.</returns>
        public System.IO.Stream ExportDatabases(List<ExportDatabaseOptions> settings, string password)
        {
            {
                FileStream zipFileStream = null;    
                // Computed before the try, so a failure resolving the upload directory leaves the
                // method as its own exception rather than a FaultException and is not logged here.
                // The Guid name keeps concurrent exports apart.
                string exportFilePath = Path.Combine(Utilities.GetTempUploadDirectory(_log),Guid.NewGuid()+ ".zip");

                try
                {
                    SetCurrentThreadCulture();
                    WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
                    // ReadWrite because the manager writes the zip through this stream and WCF
                    // later reads it back through the same stream.
                    zipFileStream = new FileStream(exportFilePath, FileMode.Create, FileAccess.ReadWrite, FileShare.None);
                    // The whole zip is written to disk before the method returns; password may be
                    // null or empty.
                    _databaseManager.ExportDatabases(settings, password, zipFileStream);

                    //Dispose of all connections and files after the stream is sent
                    var context = OperationContext.Current;
                    // OperationCompleted fires after WCF has finished sending the reply, which for
                    // a returned stream means after it was read out; only then can the stream be
                    // disposed and the file deleted, since disposing before return would cut off
                    // the transfer.
                    context.OperationCompleted += new EventHandler((object e, EventArgs a) =>
                                                       {
                                                           // Do cleanup
                                                           zipFileStream.Dispose();
                                                           FileOperation.DeleteFile(exportFilePath, new HighAvailabilitySettings(true, new TimeSpan(0, 0, 1)));
                                                           string ms = ServerLog_lng.DEBUG_ExportZipFileCreationFinished;
                                                           ServerLogging.LogDebug(ms, _log);
                                                       });

                    // Flush and rewind so the client reads the zip from its first byte; without
                    // Position = 0 the stream would stand at its end and the client would receive
                    // nothing.
                    zipFileStream.Flush();
                    zipFileStream.Position = 0;
                    return zipFileStream;
                }
                catch (Exception e)
                {
                    // On failure the partly written zip is closed and deleted before the fault is
                    // thrown.
                    if(zipFileStream!=null)
                        zipFileStream.Close();
                    FileOperation.DeleteFile(exportFilePath, new HighAvailabilitySettings(true, new TimeSpan(0, 0, 1)));
                    
                    if (e.GetType() != typeof(QUANODORInternalPurposeException))
                    {
                        var warnMessage = string.Format(ServerLog_lng.ExportFailed, e.Message);
                        ServerLogging.LogWarn(warnMessage, _log);
                    }
                    throw new FaultException(e.Message);
                }
            }
        }

        /// <summary>
        /// Uploads the file and start the import for the databases 
        /// </summary>
        /// <param name="message"></param>
        public void ImportDatabasesFromStream(FileImportDatabaseMessage message)
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

                ServerLogging.LogGetMutex("Master Mutex", _log, "ImportDatabasesFromStream()");
                // Receiving end of replication: a cluster node refuses a stream from any master
                // other than its stored one, checked under the mutex. Standalone servers and nodes
                // without node information accept any sender.
                _clusterMasterMutex.WaitOne();
                try
                {
                    if (_serverType == eServerType.ClusterNode && _clusterNodeInformation != null && _clusterNodeInformation.MasterIdentifier != message.MasterIdentifier)
                    {
                        // This FaultException is caught by the outer catch, logged as a warning
                        // and rethrown with the same message; the sending replication thread
                        // treats a FaultException as final and does not retry.
                        throw new FaultException(String.Format(ServerMessages_lng.DifferentMaster, _clusterNodeInformation));
                    }
                }
                finally
                {
                    ServerLogging.LogReleaseMutex("Master Mutex", _log, "ImportDatabasesFromStream()");
                    _clusterMasterMutex.ReleaseMutex();
                }

                // Zip a uniq name file for each connection
                string exportFilePath = Guid.NewGuid().ToString();
                // One Guid names both the received zip and the folder it is unzipped into, so
                // concurrent imports do not share files. Example: abc.zip unzips into the folder
                // abc.
                string exportZipPath = exportFilePath + ".zip";
                
                // The source file to be extracted
                var importDir = Utilities.GetTempUploadDirectory(_log);
                string zipFullPath = Path.Combine(importDir, exportZipPath);

                // The current import folder 
                string unzipFullPath = Path.Combine(importDir, exportFilePath);

                // The database import setting
                List<ImportDatabaseSettings> importDbsSettings = message.DatabaseSettings;

                // Only cluster nodes may skip; a standalone server imports whatever it receives.
                if (_serverType == eServerType.ClusterNode)
                {
                    // check the right to continue the import
                    if (!DoesImportDatabaseSettingsContainsDatabasesToUpdate(importDbsSettings)) // at least one db will be updated
                    {
                        ServerLogging.LogDebug("The node:" + _clusterNodeInformation + " will skip the databases import since the current databases are up to date.", _log);
                        // Returning here leaves the incoming stream unread; the sender's finally
                        // block closes its side.
                        return;
                    }
                }

                var node = _clusterNodeInformation != null ? _clusterNodeInformation.ToString() : String.Empty;
                ServerLogging.LogDebug("Start replication zip file streaming to node:" + node, _log);
                // The stream is saved to disk completely first, because Zip.UnzipDirectory works
                // on a file path.
                FileOperation.StreamFile(message.FileStream, zipFullPath);
                ServerLogging.LogDebug("Finished replication zip file streaming to node:" + node, _log);

                // unzip to the current import folder
                var password = message.Password;
                // Unzips into the Guid folder; the zip is no longer needed afterwards and is
                // deleted on another thread.
                Zip.UnzipDirectory(zipFullPath, unzipFullPath, password);
                ServerLogging.LogDebug("Zip file from the replication is now unzipped on node:" + _clusterNodeInformation, _log);                

                // the zip file not needed anymore , delete the file asynchron
                var fileOperationSetting = new HighAvailabilitySettings(true, new TimeSpan(0, 0, 5));
                FileOperation.DeleteFileAsynch(zipFullPath, _log, fileOperationSetting);
                ServerLogging.LogDebug("Start to load exported databases on node:" + _clusterNodeInformation, _log);

                // Imports run asynchronously; the returned state holds the import threads and the
                // names of the databases being imported.
                ImportExportedDatabasesState importState = _databaseManager.ImportExportedDatabasesAsynch(unzipFullPath, importDbsSettings);
                
                //tread to clean the replication folder when the import is finished 
                var parameterizedThreadStart = new ParameterizedThreadStart(ThreadDeleteFolderAfterSynch.Func);
                var thread = new Thread(parameterizedThreadStart)
                {
                    Name = "Thread managing the replication folder deletion after replication"
                };
                // The folder cleanup thread receives the import threads from importState, unlike
                // the startup cleanup, which passes none.
                var threadParameter = new ThreadParameterDeleteFolder(unzipFullPath, importState.ImportThreads, _log, false);
                thread.Start(threadParameter);

                // register import sucess/fail event for all databases
                importState.ImportedDatabaseNames.ForEach(delegate(string databaseName)
                                                      {
                                                          try
                                                          {
                                                              // Both handlers check IsMaster when raised, so on a
                                                              // slave they do nothing; lookup failures for a name
                                                              // are ignored.
                                                              Database db = _databaseManager.GetDB(databaseName);
                                                              db.OnDatabaseImportSucess += new Database.DatabaseImportSuccessfulEventHandler(Database_OnDatabaseImportSucess);
                                                              db.OnDatabaseImportFailesAndNodesMustGoInErrorState += new Database.DatabaseImportFailedAndGoInErrorStateIsEnabledEventHandler(db_OnDatabaseImportFailesAndNodesMustGoInErrorState);
                                                              
                                                             
                                                          }
                                                          catch { }
                                                      });

                // Logged once the imports have started, not when they end.
                ServerLogging.LogInfo(String.Format(ServerLog_lng.ImportExportedSuccessfull), _log); 
            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    var warnMessage = String.Format(ServerLog_lng.ImportExportFailed, e.Message); 
                    ServerLogging.LogWarn(warnMessage, _log);
                }
                throw new FaultException(e.Message);
            }
        }

        /// <summary>
        /// This method searches for at least one database to update in the given settings of databases.
        /// The method takes care of matching missing databases in a given settings or a wrong database revision in settings.
        /// </summary>
        /// <param name="settings">List with settings to databases.</param>
        /// <returns>True, if a import can continue to is neccessary. Otherwise false.</returns>
        private bool DoesImportDatabaseSettingsContainsDatabasesToUpdate(IEnumerable<ImportDatabaseSettings> settings)
        {
            // Returns true at the first database that needs an import and false when none does,
            // including for an empty list.
            foreach (var db in settings)
            {
                Database internalDb;

                try
                {
                    // GetDB throws for a name this node does not have, which counts as needing an
                    // import.
                    internalDb = _databaseManager.GetDB(db.DatabaseName);
                }
                catch
                {
                    // Currently this node does not know the database ( sync needed! old version of the current node installed )
                    // In this case the database will be imported from replication
                   return true;
                }

                // Example: local revision 4 against incoming 5 needs the import; 5 against 5, or 6
                // against 5, moves on to the ForceImport check.
                if (internalDb.GetCurrentRevisionNumber() < db.DatabaseRevisionNumber)
                {
                    // Currently the database is older than the database to import.
                    // Import is neccessary
                    return true;
                }

                if (db.ForceImport)
                {
                    // The import to the current database is forced.
                    // Import is neccessary
                    return true;
                }
            }

            return false;
        }

#endregion


        /// <summary>
        /// GetDatabaseHash is used to query the actual database hash
        /// </summary>
        /// <param name="DatabaseName"></param>
        /// <returns></returns>
        string IKSMSQuery.GetDatabaseHash(string DatabaseName)
        {
            // Query calls share this shape: no permission check, a stopwatch started before any
            // work, and a finally block reporting the time with a null result on success or the
            // exception message on failure.
            SetCurrentThreadCulture();
            var statisticsTimer = Stopwatch.StartNew();
            string statisticsResult = null;
            try
            {
                Database db = _databaseManager.GetDB(DatabaseName);
                return db.GetDatabaseHash();
            }
            catch (Exception e)
            {
                statisticsResult = e.Message;
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
            finally
            {
                ReportStatistics(QueryInterfaceOperation.GetDatabaseHash, DatabaseName, statisticsTimer, statisticsResult);
            }
        }


        /// <summary>
        /// the client can send any string message to the server in order to have it logged 
        /// as debug output. uses for client startups
        /// </summary>
        /// <param name="Message"></param>
        void IKSMSQuery.LogMessage(string Message)
        {
            SetCurrentThreadCulture();
            var statisticsTimer = Stopwatch.StartNew();
            string statisticsResult = null;
            try
            {
                // The client's text is written at info level as given.
                ServerLogging.LogInfo(Message, _log);
            }
            catch (Exception e)
            {
                statisticsResult = e.Message;
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
            finally
            {
                ReportStatistics(QueryInterfaceOperation.LogMessage, "", statisticsTimer, statisticsResult);
            }
        }


        /// <summary>
        /// GetFirstLines is used to query the first lines of a database
        /// </summary>
        /// <returns></returns>
        
        List<List<string>> IKSMSQuery.GetFirstLines(string databaseName, int numberOfLines)
        {
            SetCurrentThreadCulture();
            var statisticsTimer = Stopwatch.StartNew();
            string statisticsResult = null;
            try
            {
                Database db = _databaseManager.GetDB(databaseName);
                // Uses the database's stored parsing settings, unlike the configuration
                // interface's GetFirstLines, which takes them from the caller.
                var result = db.GetFirstLinesOfDB(numberOfLines);

                return result;
            }
            catch (Exception e)
            {
                statisticsResult = e.Message;
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
            finally
            {
                ReportStatistics(QueryInterfaceOperation.GetFirstRecordLines, databaseName, statisticsTimer, statisticsResult);
            }
        }
         
        /// <summary>
        /// GetLineToRecordID is used to query the raw database record
        /// </summary>
        /// <returns></returns>
         string IKSMSQuery.GetLineToRecordID(String DatabaseName, UInt64 RecordID, int RevisionNumber)
        {
            SetCurrentThreadCulture();
            var statisticsTimer = Stopwatch.StartNew();
            string statisticsResult = null;
            try
            {
                Database db = _databaseManager.GetDB(DatabaseName);

                try
                {
                    // The retrieved-records counter rises before the lookup, so a failed lookup
                    // still counts; a counter failure is ignored.
                    QUANODORPerformanceCounter.NumberOfRetrievedRecords.Increment();
                }
                catch (Exception) { }

                // Search returns the revision it used in SearchResult.RevisionNumber and reads its
                // piggyback lines with it, so a caller can pass that value here.
                return db.GetLineToRecordId(RecordID, RevisionNumber);
            }
            catch (Exception e)
            {
                statisticsResult = e.Message;
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
            finally
            {
                ReportStatistics(QueryInterfaceOperation.GetRecordLine, DatabaseName, statisticsTimer, statisticsResult);
            }
        }
        /// <summary>
        ///return all searchable fields & all data
        /// </summary>
        public List<string> GetLinesToRecordIDs(String DatabaseName, List<UInt64> RecordIDs, int RevisionNumber)
        {
            // Public rather than explicit, and unlike the single-record variant it does not set
            // the thread culture.
            var statisticsTimer = Stopwatch.StartNew();
            string statisticsResult = null;
             try
            {
                Database db = _databaseManager.GetDB(DatabaseName);

                try
                {
                    // Adds the number of requested IDs, for example 25 for 25 IDs, before any
                    // record is read.
                    QUANODORPerformanceCounter.NumberOfRetrievedRecords.IncrementBy(RecordIDs.Count);
                }
                catch (Exception) { }

                return db.GetLinesToRecordIDs( RecordIDs,  RevisionNumber); 
            }
            catch (Exception e)
            {
                statisticsResult = e.Message;
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
            finally
            {
                ReportStatistics(QueryInterfaceOperation.GetRecordLines, DatabaseName, statisticsTimer, statisticsResult);
            }
        }

        /// <summary>
        /// GetSplitLineToRecordID is used to query the splitted database record
        /// </summary>
        /// <returns></returns>
        List<string> IKSMSQuery.GetSplitLineToRecordID(String DatabaseName, UInt64 RecordID, int RevisionNumber)
        {
            SetCurrentThreadCulture();
            var statisticsTimer = Stopwatch.StartNew();
            string statisticsResult = null;
            try
            {
                Database db = _databaseManager.GetDB(DatabaseName);

                try
                {
                    QUANODORPerformanceCounter.NumberOfRetrievedRecords.Increment();
                }
                catch (Exception) { }

                return db.GetSplitLineToRecordId(RecordID, RevisionNumber);
            }
            catch (Exception e)
            {
                statisticsResult = e.Message;
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
            finally
            {
                ReportStatistics(QueryInterfaceOperation.GetRecordSplitLine, DatabaseName, statisticsTimer, statisticsResult);
            }
        }

        /// <summary>
        /// GetDatabaseProperties is used to query the database parser configuration
        /// </summary>
        /// <returns></returns>
        DatabaseProperties IKSMSQuery.GetDatabaseProperties(String DatabaseName)
        {
            SetCurrentThreadCulture();
            var statisticsTimer = Stopwatch.StartNew();
            string statisticsResult = null;
            try
            {
                Database db = _databaseManager.GetDB(DatabaseName);
                var result = db.GetDatabaseProperties();

                return result;
            }
            catch (Exception e)
            {
                statisticsResult = e.Message;
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
            finally
            {
                ReportStatistics(QueryInterfaceOperation.GetDatabaseProperties, DatabaseName, statisticsTimer, statisticsResult);
            }
        }

        /// <summary>
        /// GetServerType is used to query the server type
        /// </summary>
        /// <returns></returns>
        public eServerType GetServerType()
        {
            // The stopwatch starts in the same expression that reports it, so the recorded time is
            // close to zero; no culture is set.
            ReportStatistics(QueryInterfaceOperation.GetServerType, "", Stopwatch.StartNew(), null);
            return _serverType;
        }

        /// <summary>
        /// GetServerStatus is used to query the available server status
        /// </summary>
        /// <returns></returns>
        eKSSStatus IKSMSQuery.GetSearchServerStatus()
        {
            SetCurrentThreadCulture();
            var statisticsTimer = Stopwatch.StartNew();
            string statisticsResult = null;
            try
            {
                // Same field as the configuration variant, here with a statistics entry per call.
                return _serverStatus;
            }
            catch (Exception e)
            {
                statisticsResult = e.Message;
               if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
            finally
            {
                ReportStatistics(QueryInterfaceOperation.GetSearchServerStatus, "", statisticsTimer, statisticsResult);
            }
        }

        /// <summary>
        /// GetAvailableDatabases is used to query the list of available databases
        /// </summary>
        /// <returns></returns>
        List<string> IKSMSQuery.GetAvailableDatabases()
        {
            SetCurrentThreadCulture();
            var statisticsTimer = Stopwatch.StartNew();
            string statisticsResult = null;
            try
            {
                return _databaseManager.GetListDBs(false);
            }
            catch (Exception e)
            {
                statisticsResult = e.Message;
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
            finally
            {
                ReportStatistics(QueryInterfaceOperation.GetAvailableDatabases, "", statisticsTimer, statisticsResult);
            }
        }

        /// <summary>
        /// Search is used to start search
        /// </summary>
        /// <param name="databaseName"></param>
        /// <param name="query"></param>
        /// <returns></returns>
        SearchResult IKSMSQuery.Search(string databaseName, SearchQuery query)
        {
            SetCurrentThreadCulture();
            var statisticsTimer = Stopwatch.StartNew();
            string statisticsResult = null;
            // Set when the thread's priority is raised below, so finally knows to restore it.
            bool isLowPriorityThread = false;
            int piggybackedRecords = 0;

            // Parameter checks run before the try: these faults are neither logged nor counted in
            // statistics, because the finally block is not yet entered.
            if (string.IsNullOrEmpty(databaseName))
            {
                throw new FaultException(ServerMessages_lng.BadParameter + " 'databaseName' -> Search(string databaseName, SearchQuery query)");
            }

            if (query == null)
            {
                throw new FaultException(ServerMessages_lng.BadParameter + " 'query' -> Search(string databaseName, SearchQuery query)");
            }

            try
            {
                if (query.HighPriorityRequest)
                {
                    // WCF reuses pool threads, so finally resets the raised priority to Normal;
                    // otherwise later calls on the same thread would inherit it.
                    Thread.CurrentThread.Priority = ThreadPriority.AboveNormal;
                    isLowPriorityThread = true;
                }

                try // increment hits per hour counter measurement
                {
                    QUANODORPerformanceCounter.NumberOfSearchRequests.Increment();
                }
                catch (Exception) { }


                int revisionNumber; // dreaded output parameter...

                //Perform the search
                Database db = _databaseManager.GetDB(databaseName);
                // The client query is converted to the search engine's query type before
                // searching.
                Query careQuery = ConvertQuery.SearchQueryToCareQuery(query);
                DateTime dtSearchStart = DateTime.Now;
                // DateTime.Now around this call alone gives the search duration for the counters,
                // separate from the stopwatch that times the whole operation for statistics.
                ResultsStore careResult = db.Search(careQuery, out revisionNumber);
                DateTime dtSearchEnd = DateTime.Now;


                // The hit count comes from the raw result store, before CareResultToSearchResult
                // applies QuanodorMaximumResultCountThreshold, so the counter can exceed the number of
                // results returned.
                int numberOfSearchHits = (int)careResult.GetResultsCount();
                // On success the statistics result holds the hit count as text, for example 42
                // hits, instead of null.
                statisticsResult = numberOfSearchHits + " hits";
                int maximumResultCount = GlobalSettings.QuanodorMaximumResultCountThreshold;

                //Convert the results
                SearchResult result = ConvertQuery.CareResultToSearchResult(careResult, query.MapType, maximumResultCount);
                // The searched revision is returned so later record lookups can pass it back.
                result.RevisionNumber = revisionNumber;

                //Retrieve piggyback records, if requested
                DateTime dtRecordRetrievalStart = DateTime.Now;
                // The first N results' raw lines come back with the result, N being the smaller of
                // the requested count and the results returned. Example: 10 requested and 3
                // results fetch 3 lines, all from the searched revision.
                if (query.NumberOfPiggybackRecords > 0)
                {
                    var actualNumberOfPiggyBacked = Math.Min(query.NumberOfPiggybackRecords, result.Results.Count);
                    result.PiggybackRecords = new List<string>(actualNumberOfPiggyBacked);
                    for (int i = 0; i < actualNumberOfPiggyBacked; i++)
                    {
                        UInt64 currentID = result.Results[i].RecordId;
                        result.PiggybackRecords.Add(db.GetLineToRecordId(currentID, revisionNumber));
                        piggybackedRecords++;
                    }
                }
                // Taken even when no records were requested, so the retrieval average also
                // receives near-zero samples.
                DateTime dtRecordRetrievalEnd = DateTime.Now;

                try
                {
                    TimeSpan searchDuration = dtSearchEnd - dtSearchStart;
                    TimeSpan recordRetrievalTime = dtRecordRetrievalEnd - dtRecordRetrievalStart;

                    // These feed the floating averages that OnTimedEvent copies into the plain
                    // counters every second.
                    QUANODORPerformanceCounter.FloatAvgNumberOfSearchRequests.Increment(); // prerequisite to calculate hits per hour counter measurement
                    QUANODORPerformanceCounter.FloatAvgSearchDuration.InsertItem((int)searchDuration.TotalMilliseconds);
                    QUANODORPerformanceCounter.FloatAvgRecordRetrievalTime.InsertItem((int)recordRetrievalTime.TotalMilliseconds);

                    // Hits are added from the raw result count, retrieved records by the number
                    // actually fetched.
                    QUANODORPerformanceCounter.NumberOfSearchHits.IncrementBy(numberOfSearchHits);
                    QUANODORPerformanceCounter.NumberOfRetrievedRecords.IncrementBy(piggybackedRecords);
                }
                catch (Exception) { }

                // Machine name and QUANODOR port joined by a colon, telling the client which instance
                // answered.
                result.ProcessedBy = string.Concat(Environment.MachineName, ":", GlobalSettings.QuanodorPort);

                return result;
            }
            catch (Exception e)
            {
                statisticsResult = e.Message;
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
            finally
            {
                // Runs on every path that passed the parameter checks, reporting the hit text on
                // success or the exception message on failure.
                ReportStatistics(QueryInterfaceOperation.Search, databaseName, statisticsTimer, statisticsResult);
                if (isLowPriorityThread)
                {
                    Thread.CurrentThread.Priority = ThreadPriority.Normal;
                }
            }
        }

        #region Load Balancer implementation

        /// <summary>
        /// This method should add a new node to the load balancer
        /// </summary>
        /// <param name="node"></param>
        Guid IKSMSConfiguration.AddNewNode(ClusterNode node)
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

                // security: Do not allow cluster changes when the server is running in restricted mode.
                // In restricted mode every user can connect to the configuration interface of
                // the search and matching server without the authentication through active directory groups.
                // Therefore the configuration of the cluster is not allowed in this mode

                if (node == null)
                {
                    // Checked after the permission check, so an unauthorized caller sees the
                    // permission fault first.
                    throw new ArgumentNullException("node");
                }

                //One Node can only be ported to one load balancer instance
                if (!ServiceIsRunningInRestrictedMode() && _clusterNodeInformation != null && _clusterNodeInformation.LoadBalancerIdentifier != node.LoadBalancerIdentifier)
                {
                    // Outside restricted mode, a node already bound to one load balancer refuses a
                    // node description from another; a first-time node or the same load balancer
                    // passes.
                    throw new Exception(ServerMessages_lng.NodeIsUsedByADifferentCluster);
                }
                
                //Cleanup databases before porting
                if (!ServiceIsRunningInRestrictedMode() && !node.IsMaster()) // on master no databases are created therefore no cleanup is necessary
                {
                    // Outside restricted mode, joining as a slave deletes every local database
                    // before the role changes; a master keeps its databases.
                    _databaseManager.DeleteAllDBs();
                }
                
                //Save everything
                _serverType = eServerType.ClusterNode;
                // Role and node information change in memory before Save, so a Save failure leaves
                // memory changed while the client receives a fault.
                _clusterNodeInformation = node;
                Save();
                // _serverType was just set to ClusterNode, so the description is master or slave
                // as IsMaster decides.
                String type = _serverType == eServerType.StandaloneServer
                                  ? eInstanceTypeToString.GetInstanceTypeDescription(eInstanceType.StandaloneServer)
                                  : eInstanceTypeToString.GetInstanceTypeDescription(IsMaster()
                                                                                         ? eInstanceType.MasterNode
                                                                                         : eInstanceType.SlaveNode);
                String message = String.Format(ServerLog_lng.LogPortingNode, type);
                ServerLogging.LogInfo(message, _log );
                
                // The returned Guid is a default-constructed value, not taken from the node.
                return new Guid();
            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
        }

        /// <summary>
        /// This method should remove the node from the load balancer and clean up all dbs
        /// </summary>
        /// <param name="identifier"></param>
        void IKSMSConfiguration.DeleteNode(System.Guid identifier)
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

                // security: Do not allow cluster changes when the server is running in restricted mode.
                // In restricted mode every user can connect to the configuration interface of
                // the search and matching server without the authentication through active directory groups.
                // Therefore the configuration of the cluster is not allowed in this mode
                if (!ServiceIsRunningInRestrictedMode())
                {
                    // Outside restricted mode the node becomes standalone; in restricted mode the
                    // call returns without any change.
                    PortToStandalone();
                }
            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
        }

        /// <summary>
        /// Returns the current revision number for the requested database.
        /// If the database is not imported, returns -1.
        /// </summary>
        /// <param name="database">The database identifier.</param>
        /// <returns>Revision number for database.</returns>
        int IKSMSConfiguration.GetRevisionToDatabase(string database)
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
                Database db = _databaseManager.GetDB(database);
                
                // Errors become faults without being logged, unlike most configuration calls.
                return db.GetCurrentRevisionNumber();
            }
            catch (Exception e)
            {
                throw new FaultException(e.Message);
            }
        }

        /// <summary>
        /// This method should return a list with all configured nodes from the load balancer
        /// </summary>
        /// <returns></returns>
        List<ClusterNode> IKSMSConfiguration.GetClusterNodes()
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

                // After the permission check this method always throws, reporting
                // NotALoadBalancer.
                throw new Exception(ServerMessages_lng.NotALoadBalancer);
            }
            catch (Exception e)
            {
                throw new FaultException(e.Message);
            }
        }

        /// <summary>
        /// This method clears all LoadBalancer informations on this node and delete the whole databases in standalone mode.
        /// </summary>
        void IKSMSConfiguration.PortClusterNodeToStandalone()
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
                // Unlike DeleteNode, this also runs in restricted mode.
                PortToStandalone();
            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
        }

        /// <summary>
        /// Helper to reset the cluster configuration and switch the node to standalone mode
        /// </summary>
        private void PortToStandalone()
        {
            // Local databases are kept; only role and cluster information are reset.
            _serverType = eServerType.StandaloneServer;
            _clusterNodeInformation = null;
            // An empty list rather than null, so master code that copies it finds no slaves.
            _clusterNodeListForMaster = new List<ClusterNode>();
            String type = eInstanceTypeToString.GetInstanceTypeDescription(_serverType);
            String message = String.Format(ServerLog_lng.LogPortingNode, type);
            ServerLogging.LogInfo(message, _log);
            // Save runs last, writing the file without a node element.
            Save();
        }

        /// <summary>
        /// New cluster sql interaction.
        /// </summary>
        /// <param name="masterGuid">Identifier of the master node.</param>
        /// <param name="databaseName">Givsen database name.</param>
        /// <param name="cleartextPassword">The sql password.</param>
        void IKSMSConfiguration.ForceOverwriteSQLPasswortToGivenDatabase(Guid masterGuid, String databaseName, String cleartextPassword)
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

                //Validate Master-Identifier
                if (_clusterNodeInformation != null && _clusterNodeInformation.MasterIdentifier != masterGuid)
                {
                    // A cluster node accepts the password only from its stored master; a
                    // standalone server has no node information and accepts any caller in the
                    // group.
                    throw new Exception(ServerMessages_lng.NodeIsUsedByADifferentMaster);
                }

                // The clear text is turned into bytes and encrypted in place before the database
                // stores it; the master's UpdateSqlDatabasesPassword calls this after each
                // replication.
                byte[] encryptedPassword = Encrypter.GetEncryptableByteArrayFromString(ref cleartextPassword); //hack to make sure the binary password is in the same memory block as the cleartext version
                Encrypter.EncryptMemoryString(ref encryptedPassword);
                var db = _databaseManager.GetDB(databaseName);
                db.OverwriteSQLPassword(encryptedPassword);
                Save();
            }
            catch (Exception e)
            {
                // Errors are passed on as faults without logging.
                throw new FaultException(e.Message);
            }
        }

        /// <summary>
        /// Sets the master node for a cluster. It will be returned from the load balancer for clients...
        /// </summary>
        /// <param name="newMasterGuid">Guid of the new master node.</param>
        void IKSMSConfiguration.SetMasterNode(Guid newMasterGuid)
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
                try
                {
                    ServerLogging.LogGetMutex("Master Mutex", _log, "SetMasterNode()");
                    _clusterMasterMutex.WaitOne();

                    // Only a node with cluster information is updated; a standalone server ignores
                    // the call. Save runs while the mutex is held, so no code taking the mutex
                    // sees the new identifier before it is written.
                    if (_clusterNodeInformation != null)
                    {
                        _clusterNodeInformation.MasterIdentifier = newMasterGuid;
                        Save();
                    }
                }
                finally
                {
                    ServerLogging.LogReleaseMutex("Master Mutex", _log, "SetMasterNode()");
                    _clusterMasterMutex.ReleaseMutex();
                }
            }
            catch (Exception e)
            {
                throw new FaultException(e.Message);
            }
        }

        /// <summary>
        /// In both execution paths databases will most likely be replicated to slave nodes in cluster environment.
        /// Therefore this important method checks for up-to-date lists from the LoadBalancer
        /// </summary>
        void IKSMSConfiguration.ShareClusterNodes(List<ClusterNode> refreshNodesList)
        {
            try
            {
                SetCurrentThreadCulture();

                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

                // The new nodes reported by the load balancer, a working copy of the current
                // slaves, and the nodes that will receive a full replication.
                List<ClusterNode> newNodesFromLoadBalancer = null;
                List<ClusterNode> currentNodesList = null;
                List<ClusterNode> nodesToReplicate = null;

                // Dieser Knoten ist kein Master.
                if (!IsMaster()) return;

                //master already does a replication - don't start another one....not necessary, because db creation must be triggered by different control or manual....
                if (MasterDoesDatabasesReplication) return; 
                
                // Phase one copies the current slave list under the mutex; the comparison below
                // works on the copy without holding the lock.
                ServerLogging.LogGetMutex("Master Mutex", _log, "ShareClusterNodes() - 1");
                _clusterMasterMutex.WaitOne();

                try // In den kritischen Bereich: Liste der Slave-Knoten lesen:
                {
                    if (_clusterNodeListForMaster != null)
                    {
                        currentNodesList = new List<ClusterNode>(_clusterNodeListForMaster);
                    }
                }
                finally
                {
                    ServerLogging.LogReleaseMutex("Master Mutex", _log, "ShareClusterNodes() - 1");
                    _clusterMasterMutex.ReleaseMutex();
                }

                //refreshNodesList != null means that we want to consider the node changes from the load balancer
                if (refreshNodesList != null)
                {

                    // Wenn alter eine neue Liste vorhanden ist, dann wir es verarbeiten
                    if (currentNodesList != null)
                    {
                        // Each reported node is matched by NodeIdentifier: unknown ones are
                        // flagged ForceReplication and collected as new; known ones take over the
                        // existing proxies and are struck from the working copy, which should then
                        // hold the nodes no longer reported.
                        newNodesFromLoadBalancer = new List<ClusterNode>();
                        refreshNodesList.ForEach(nodeFromLoadBalancer =>
                        {
                            var node = currentNodesList.Find(existingNode => nodeFromLoadBalancer.NodeIdentifier == existingNode.NodeIdentifier);
                            if (node == null)
                            {
                                nodeFromLoadBalancer.ForceReplication = true;
                                newNodesFromLoadBalancer.Add(nodeFromLoadBalancer);
                            }
                            else
                            {
                                nodeFromLoadBalancer.ConfigProxy = node.ConfigProxy;
                                nodeFromLoadBalancer.StreamingProxy = node.StreamingProxy;
                                currentNodesList.Remove(nodeFromLoadBalancer);
                            }
                        });

                        // nun haben wir 2 Teil-Listen: newNodesFromLoadBalancer und currentNodesList
                        // wenn ein Knoten nicht mehr verwendet wird, wird er aus config entfernt
                        ServerLogging.LogGetMutex("Master Mutex", _log, "ShareClusterNodes() - 2");
                        // Phase two takes the mutex again to edit the master list.
                        _clusterMasterMutex.WaitOne();

                        try
                        {
                            // Whatever remains in the working copy is removed from the master
                            // list, and the new nodes are appended.
                            currentNodesList.ForEach(removeNode => _clusterNodeListForMaster.Remove(removeNode));
                            _clusterNodeListForMaster.AddRange(newNodesFromLoadBalancer);
                        }
                        finally
                        {
                            ServerLogging.LogReleaseMutex("Master Mutex", _log, "ShareClusterNodes() - 2");
                            _clusterMasterMutex.ReleaseMutex();
                        }
                    }
                    else
                    {
                        // Without a current list every reported node counts as new and is
                        // replicated, though ForceReplication is not set on them.
                        newNodesFromLoadBalancer = refreshNodesList;
                    }
                }

                ServerLogging.LogGetMutex("Master Mutex", _log, "ShareClusterNodes() - 3");
                // Phase three: a reported list becomes the master list, proxies are created for
                // every slave and the nodes to replicate are gathered.
                _clusterMasterMutex.WaitOne();
                try // In den kritischen Bereich: neue Slave-Liste übernehmen
                {
                    if (refreshNodesList != null)
                    {
                        // The incoming list object itself becomes the master list, carrying the
                        // proxies copied above. Example: master list {A, B}, reported {B, C}: the
                        // list becomes the reported B, holding A's old proxies for B, and C, which
                        // is flagged new and replicated.
                        _clusterNodeListForMaster = refreshNodesList;
                    }

                    try
                    {
                        // A proxy failure jumps to the warning below and leaves nodesToReplicate
                        // null, for which ReplicateDatabasesToNodes returns at once; with
                        // refreshNodesList null and no list yet, the null list ends in the same
                        // warning.
                        _clusterNodeListForMaster.ForEach(node => CreateProxyIfNotExist(ref node, _log));

                        // Collects flagged slaves, then adds each new node not already among them
                        // by Equals; the flags are cleared afterwards so the next call replicates
                        // only newly flagged nodes.
                        nodesToReplicate = _clusterNodeListForMaster.FindAll(node => node.ForceReplication);

                        if (newNodesFromLoadBalancer != null)
                        {
                            newNodesFromLoadBalancer.ForEach(node =>
                            {
                                if (nodesToReplicate.Find(existingNode => existingNode.Equals(node)) == null)
                                {
                                    nodesToReplicate.Add(node);
                                }
                            });
                        }

                        // reset replication force flags
                        _clusterNodeListForMaster.ForEach(node => node.ForceReplication = false);
                    
                    }
                    catch (Exception e)
                    {
                        var message = string.Format(ServerLog_lng.ErrorCreateProxy, e.Message);
                        ServerLogging.LogWarn(message, _log);
                    }

                }
                finally
                {
                    ServerLogging.LogReleaseMutex("Master Mutex", _log, "ShareClusterNodes() - 3");
                    _clusterMasterMutex.ReleaseMutex();
                }

                // Replication covers the import settings of every database, read after the mutex
                // is released.
                var importDbsSettings = _databaseManager.GetListImportDatabaseSettings();
                
                // Runs outside the mutex; ReplicateDatabasesToNodes takes it itself and sets the
                // replication flag.
                ReplicateDatabasesToNodes(importDbsSettings, nodesToReplicate);

            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
        }

        /// <summary>
        /// Start the databases replication to the slave nodes
        /// </summary>
        /// <param name="importDbsSettings"></param>
        /// <param name="nodesToReplicate"></param>
        private void ReplicateDatabasesToNodes(List<ImportDatabaseSettings> importDbsSettings, List<ClusterNode> nodesToReplicate)
        {
            // Nothing to send or nobody to send to returns before the replication flag is set.
            if ((nodesToReplicate == null) || (nodesToReplicate.Count == 0) ||
                (importDbsSettings == null) || (importDbsSettings.Count == 0))
            {
                return;
            }

            try
            {
                // Set before any work, so a concurrent ShareClusterNodes returns early; the catch
                // below clears it when setup throws.
                MasterDoesDatabasesReplication = true;

                var dbnames = importDbsSettings.Select(dbSettings => dbSettings.DatabaseName).ToList();
                var nodenames = nodesToReplicate.Select(node => node.ToString()).ToList();

                ServerLogging.LogDebug(string.Concat("Replicate databases {", string.Join(", ", dbnames), "} to nodes: {", string.Join(", ", nodenames), "}"), _log);

                Guid masterGuid;
                ServerLogging.LogGetMutex("Master Mutex", _log, "ReplicateDatabasesToNodes()-1");
                _clusterMasterMutex.WaitOne();
                try
                {
                    // The master identifier travels with the data; each slave's
                    // ImportDatabasesFromStream compares it and refuses a foreign master.
                    if (_clusterNodeInformation != null)
                    {
                        masterGuid = _clusterNodeInformation.MasterIdentifier;
                    }
                    else
                    {
                        throw new Exception(ServerMessages_lng.FailMasterConfiguration);
                    }
                }
                finally
                {
                     ServerLogging.LogReleaseMutex("Master Mutex", _log, "ReplicateDatabasesToNodes()-2");
                     _clusterMasterMutex.ReleaseMutex();
                }

                var exportDatabaseOptions = new List<ExportDatabaseOptions>();
                // One zip holds all listed databases, each exported fully, and is shared by all
                // node threads.
                dbnames.ForEach(databaseName => exportDatabaseOptions.Add(new ExportDatabaseOptions { DatabaseName = databaseName, FullExport = true }));
                string exportFilePath = CreateExportFileWithFollowingDatabases(exportDatabaseOptions);

                //an export file must exist - otherwise continue...
                if (string.IsNullOrEmpty(exportFilePath) || !File.Exists(exportFilePath))
                {
                    // Without an export file nothing is streamed and no helper threads start.
                    return;
                }

                //create threads for all nodes
                var replicationsThread = new List<Thread>();
                // Each node gets its own thread, message and ReplicationSettings; the message is
                // per node because each thread sets its own FileStream on it.
                nodesToReplicate.ForEach(node =>
                {
                    try
                    {
                        var fileImportDatabaseMessage = new FileImportDatabaseMessage { DatabaseSettings = importDbsSettings, MasterIdentifier = masterGuid };
                        
                        var replicationSettings = new ReplicationSettings(node, fileImportDatabaseMessage, _log, dbnames, _databaseManager, exportFilePath);
                        var thread = new Thread(ThreadReplicateDatabasesToNode) 
                        { 
                            Name = "Thread Replicate Databases for node " + node 
                        };
                        ServerLogging.LogDebug("Start replication thread for node: " + node, _log);
                        thread.Start(replicationSettings);
                        // Only started threads are collected; a node whose thread could not start
                        // is logged and skipped.
                        replicationsThread.Add(thread);
                       
                    }
                    catch (Exception e)
                    {
                        var message = string.Format(ServerLog_lng.LogErrorDuringReplication, node, e.Message);
                        ServerLogging.LogWarn(message, _log);
                    }
                });

                //threads to clean the zip file
                var deleteThread = new ParameterizedThreadStart(ThreadDeleteFileAfterSynch.Func);
                // ForEach above runs synchronously, so the thread list is complete before the
                // cleanup and wait threads receive it; both get the same list object.
                var thread2 = new Thread(deleteThread) 
                {
                    Name = "Thread Cleanup Zip for replication"
                };
                // The zip goes to a cleanup thread together with the node threads instead of being
                // deleted here while they may still read it.
                var parameter = new ThreadParameterDeleteFile(exportFilePath, replicationsThread, _log);
                thread2.Start(parameter);
           
                //threads to await the end of the replication
                var threadStart = new ParameterizedThreadStart(ThreadWaitEndOfReplication.Func);
                var thread3 = new Thread(threadStart)
                {
                    Name = "Thread managing the replication end"
                };
                var threadParameter = new ThreadWaitEndOfReplicationParameter(replicationsThread, this, _log);
                thread3.Start(threadParameter);

            }
            catch
            {
                // Clears the flag only when setup throws, then rethrows to the caller, whose catch
                // logs it.
                MasterDoesDatabasesReplication = false;
                throw;
            }
        }

        /// <summary>
        /// Thread method to replicate databases to one node
        /// </summary>
        /// <param name="threadParameter"></param>
        private static void ThreadReplicateDatabasesToNode(object threadParameter)
        {
            // Runs on its own thread per node; it is static and works only on what
            // ReplicationSettings carries.
            var replicationSettings = threadParameter as ReplicationSettings;

            if (replicationSettings == null)
            {
                throw new ArgumentNullException("threadParameter", "ThreadReplicateDatabasesToNode()");
            }

            var message = replicationSettings.Message;
            var log = replicationSettings.Log;
            var databases = replicationSettings.Databases;
            var manager = replicationSettings.DBManager;
            var node = replicationSettings.Node;
            var sourcePath = replicationSettings.SourcePath;
            // Counts failed transport attempts; with ReplicationRetryCountLimit at 2 the file is
            // sent at most twice.
            var retry = 0u;
            do
            {
                try
                {
                    ServerLogging.LogDebug("CreateProxy for replication: Node = " + node, log);
                    CreateProxyIfNotExist(ref node, log);
                    ServerLogging.LogDebug("CreateProxy for replication done: Node = " + node, log);
                    // Each attempt opens the zip anew, because the finally block closes the
                    // previous attempt's stream.
                    var sr = new StreamReader(sourcePath);
                    message.FileStream = sr.BaseStream;
                    ServerLogging.LogDebug("Start streaming the databases to node:" + node, log);
                    // Blocks until the slave's ImportDatabasesFromStream returns, which is after
                    // it saved and unzipped the file and started its imports, or after it decided
                    // to skip.
                    node.StreamingProxy.ImportDatabasesFromStream(message);
                    ServerLogging.LogDebug("Finishing streaming the databases to node:" + node, log);
                    break;
                }
                catch (FaultException e)
                {
                    // FaultException derives from CommunicationException, so this clause must stay
                    // first: a fault means the slave's method threw, for example for a different
                    // master, and is not retried.
                    var warnMessage = string.Format(ServerLog_lng.LogErrorDuringReplication, node, e.Message);
                    ServerLogging.LogWarn(warnMessage, log);
                    return;
                }
                catch (CommunicationException e)
                {
                    // Transport failures are retried: a first failure sets retry to 1 and loops; a
                    // second sets 2 and the thread ends without updating passwords.
                    retry++;
                    var tryMessage = string.Format(ServerLog_lng.Try, retry);
                    var warnMessage = string.Format(ServerLog_lng.LogErrorDuringReplication + " - " + tryMessage, node, e.Message);
                    ServerLogging.LogWarn(warnMessage, log);
                    if (retry >= ReplicationRetryCountLimit) return;
                }
                catch (Exception e)
                {
                    // Any other exception ends the thread after a warning.
                    var warnMessage = string.Format(ServerLog_lng.LogErrorDuringReplication, node, e.Message);
                    ServerLogging.LogWarn(warnMessage, log);
                    return;
                }
                finally
                {
                    // Closes this attempt's stream whether the send succeeded, failed or will be
                    // retried.
                    if (message.FileStream != null)
                    {
                        message.FileStream.Close();
                    }
                }
            } while (retry < ReplicationRetryCountLimit);            
            // Reached only through break after a successful send, since every failure path
            // returns.
            try
            {
                if (manager != null )
                {
                    // Passwords follow the data as separate calls, so the slave's replicated
                    // databases receive the master's relational credentials.
                    UpdateSqlDatabasesPassword(databases, manager, node);
                }

                // Example: one database logs its name; three databases log the count 3.
                string infoMessage = databases.Count == 1
                                         ? string.Format(ServerLog_lng.LogReplicationSingleDbSuccessful, databases[0], node)
                                         : string.Format(ServerLog_lng.LogReplicationManyDbSuccessful, databases.Count, node);
                ServerLogging.LogInfo(infoMessage, log);
            }
            catch (Exception e)
            {
                 ServerLogging.LogWarn(string.Format(ServerLog_lng.LogErrorDuringReplication + "(2)", node, e.Message), log);
            }
        }

        /// <summary>
        /// Update the database server password
        /// </summary>
        /// <param name="databases"></param>
        /// <param name="manager"></param>
        /// <param name="targetNode"></param>
        private static void UpdateSqlDatabasesPassword(List<string> databases, DatabaseManager manager, ClusterNode targetNode)
        { 
            // All three arguments are required; a missing one ends in the caller's (2) warning.
            if ((databases==null) || ( manager == null) || (targetNode==null))
            {
                throw new Exception("Bad parmeter -UpdateSqlDatabasesPassword()");
            }

            // Stops at the first database that fails, leaving later ones without an update; the
            // caller logs the failure.
            databases.ForEach(dbname =>
                                  {                      
                                      var db = manager.GetDB(dbname);
                                      var dbProps = db.GetDatabaseProperties();

                                      // Only databases with relational settings have a password to
                                      // send; others are skipped.
                                      if ((dbProps != null) && (dbProps.RelationalDatabaseSettings != null))
                                      {
                                          var pw = dbProps.RelationalDatabaseSettings.Password;
                                          //no need to overead grabbed password!!!
                                          Encrypter.DecryptMemoryString(ref pw);
                                          // The stored password is decrypted in place only long
                                          // enough to read the clear text, then encrypted again,
                                          // so the database's copy stays encrypted.
                                          var clearPasswort = Encrypter.GetStringFromByteArray(pw);
                                          Encrypter.EncryptMemoryString(ref pw);

                                          // Sent with the node's MasterIdentifier, which
                                          // ForceOverwriteSQLPasswortToGivenDatabase on the slave
                                          // compares against its stored master.
                                          targetNode.ConfigProxy.ForceOverwriteSQLPasswortToGivenDatabase(targetNode.MasterIdentifier, dbname, clearPasswort);
                                      }

                                  });

        }

        /// <summary>
        /// Database import finished sucessfully, inform all other cluster instances about that
        /// </summary>
        /// <param name="dbSettings"></param>
        private void Database_OnDatabaseImportSucess(ImportDatabaseSettings dbSettings)
        {
            try
            {
                // Raised after a database's import succeeds; only a master reacts, replicating
                // just that database to the nodes in its slave list.
                if (IsMaster())
                {
                    List<ImportDatabaseSettings> settings = new List<ImportDatabaseSettings> { dbSettings };
                    // Replication failures end here as a warning; the import itself stays
                    // successful on the master.
                    ReplicateDatabasesToNodes(settings, _clusterNodeListForMaster);
                }

            }
            catch (Exception e)
            {
                var message = string.Format(ServerLog_lng.LogErrorDuringReplicationForAllNodes, e.Message);
                ServerLogging.LogWarn(message, _log);
            }
        }

        /// <summary>
        /// This command should set in the master and all other nodes from the cluster the status to error state, if the master node fails.
        /// Because it is hard to find out what happen during the database import on the master, and because the master can be corrupt.
        /// We postpone the handling to the gui; the gui will throw a exception -> see IKSMSConfiguration.ForceChangeDatabaseStatus(databaseName, type) ...
        /// </summary>
        /// <param name="databaseName"></param>
        private void db_OnDatabaseImportFailesAndNodesMustGoInErrorState(string databaseName)
        {
            try
            {
                // Only a master spreads the error state; on a slave the handler does nothing.
                if (IsMaster())
                {
                    SetDatabaseStatusInAllNodesToErrorState(databaseName);
                }
            }
            catch (Exception e)
            {
                string message = "setting error state failed: " + e.Message;
                ServerLogging.LogWarn(message, _log);
            }
        }

        /// <summary>
        /// The event "Database_OnDatabaseImportFailesAndNodesMustGoInErrorState" was raised:
        ///  - just publish the error state in all cluster nodes
        /// </summary>
        /// <param name="databaseName">current database</param>
        private void SetDatabaseStatusInAllNodesToErrorState(string databaseName)
        {
            ServerLogging.LogGetMutex("Master Mutex", _log, "SetDatabaseStatusInAllNodesToErrorState()");
            // Copying the list and the master check happen under the mutex, the network calls
            // after its release.
            _clusterMasterMutex.WaitOne();

            List<ClusterNode> nodes;
            Guid masterGuid;

            // get the configuration for the cluster
            try
            {
                // Copies the list so the calls below do not hold the mutex while a slave is slow.
                nodes = _clusterNodeListForMaster != null ? new List<ClusterNode>(_clusterNodeListForMaster) : null;

                // if the intance is not a master -> must stop (not possible because import runs in separate thread)
                if (_clusterNodeInformation != null && _clusterNodeInformation.IsMaster())
                {
                    masterGuid = _clusterNodeInformation.MasterIdentifier;
                }
                else
                {
                    // Not a master: the exception leaves this method and the event handler logs it
                    // as a warning.
                    throw new Exception(ServerMessages_lng.FailMasterConfiguration);
                }
            }
            finally
            {

                ServerLogging.LogReleaseMutex("Master Mutex", _log, "SetDatabaseStatusInAllNodesToErrorState()");
                _clusterMasterMutex.ReleaseMutex();
            }

            // publish the error state to all active nodes 
            if (nodes != null && nodes.Count > 0)
            {
                // Nodes are called one after another; a failing node is logged and the rest still
                // receive the status.
                nodes.ForEach(node =>
                                  {
                                      try
                                      {
                                          // ensure that the node is configured ( active node )

                                          CreateProxyIfNotExist(ref node, _log);
                                          // must send a masterid , gui will not accept a error of another master ......
                                          node.ConfigProxy.ForceChangeDatabaseStatus(masterGuid, databaseName, eDatabaseConfigurationStatus.Error);
                                      }
                                      catch (Exception e)
                                      {
                                          ServerLogging.LogError(e.Message, _log);
                                      }

                                  });

            }
        }
      
        /// <summary>
        /// Create the proxies for the given nodes
        /// </summary>
        /// <param name="node">Node to create the proxies for.</param>
        /// <param name="log">The log to log to.</param>
        private static void CreateProxyIfNotExist(ref ClusterNode node, ServerLogging log)
        {
            // Works on the node object itself: proxies set here are visible to every list that
            // holds it.
            if (node == null)
                throw new ArgumentNullException("node", "Function: CreateProxyIfNotExist()");

            // After the server is restarted, the node config proxy can be not initialized and delete state exist
            if (node.ConfigProxy != null && (node.ConfigProxy.State != CommunicationState.Opened && node.ConfigProxy.State != CommunicationState.Opening && node.ConfigProxy.State != CommunicationState.Created))
            {
                // Of the WCF states, Created, Opening and Opened are kept; Closing, Closed and
                // Faulted are reset. Abort is used because a faulted channel cannot be closed
                // gracefully, and the proxy is set to null so the code below rebuilds it.
                var stateString = node.ConfigProxy.State.ToString();
                node.ConfigProxy.Abort();
                node.ConfigProxy = null;
                ServerLogging.LogDebug(node + " - Reset, the config proxy since it is in fault or closed state: " + stateString, log);
            }

            // After the server is restarted, the node streaming proxy can be not initialized and delete state exist
            if (node.StreamingProxy != null && (node.StreamingProxy.State != CommunicationState.Opened && node.StreamingProxy.State != CommunicationState.Opening && node.StreamingProxy.State != CommunicationState.Created))
            {
                // The streaming proxy is checked independently, so one proxy can be rebuilt while
                // the other is kept.
                var stateString = node.StreamingProxy.State.ToString();
                node.StreamingProxy.Abort();
                node.StreamingProxy = null;
                ServerLogging.LogDebug(node + " - Reset, the streaming proxy since it is in fault or closed state: " + stateString, log);
            }
            
            string password = string.Empty;

            // Credentials are rebuilt on each call; a missing password, user name or domain
            // becomes an empty string.
            if (node.ConfigUserPassword != null)
            {
                byte[] byteArray = node.ConfigUserPassword;
                password = Encrypter.GetStringFromByteArray(byteArray);
            }

            var userName = node.ConfigUserName ?? string.Empty;
            var domain = node.Domain ?? string.Empty;
            
            if (node.ConfigProxy == null)
            {
                ServerLogging.LogDebug(node + " - Create configuration proxy.", log);
                // ConnectionHelper builds the configuration proxy from the node's server,
                // instance, port and single sign-on choice.
                node.ConfigProxy = ConfigInterface.ConnectionHelper.Connect(node.ServerName, node.InstanceName, node.Port, node.UseSingleSignOn, domain, userName, password, true);
            }

            if (node.StreamingProxy == null)
            {
                ServerLogging.LogDebug(node + " - Create streaming proxy.", log);
                // The streaming proxy uses the same credentials; replication sends the zip through
                // it.
                node.StreamingProxy = ConfigInterface.ConnectionHelper.ConnectToStream(node.ServerName, node.InstanceName, node.Port, node.UseSingleSignOn, domain, userName, password);
            }
        }

        /// <summary>
        /// Create an export file with the provided database settings
        /// </summary>
        /// <param name="exportSettings">The settings which databases are exported.</param>
        /// <returns>The full path of the export file.</returns>
        private string CreateExportFileWithFollowingDatabases(List<ExportDatabaseOptions> exportSettings)
        {
            //Zip a uniq name file for each connection
            ServerLogging.LogDebug("Start creating the replication zip file on the node: " + _clusterNodeInformation, _log);

            // A Guid name in the upload directory keeps parallel replications apart.
            string exportFullPath = Path.Combine(Utilities.GetTempUploadDirectory(_log), Guid.NewGuid() + ".zip");
            
            // The using block closes the file before the path is returned, so node threads can
            // open it for reading.
            using (var fileStream = new FileStream(exportFullPath, FileMode.Create, FileAccess.Write, FileShare.None))
            {
                // Exported with an empty password.
                _databaseManager.ExportDatabases(exportSettings, string.Empty, fileStream);
            }

            ServerLogging.LogDebug("Replication zip file creation is finished on the node: " + _clusterNodeInformation, _log);
            return exportFullPath;
        }

#endregion

#region Log messages

        System.Collections.Generic.List<string> IKSMSConfiguration.GetRecentLogMessages()
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
                return _log.GetRecentLogMessages();
            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
        }

        System.Collections.Generic.List<string> IKSMSConfiguration.GetRecentErrorLogMessages()
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
                return _log.GetRecentErrorLogMessages();
            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
        }


        void IKSMSConfiguration.GetErrorCounters(out int warningCounter, out int errorCounter)
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
                // Both counters come from one report object, so they describe the same moment.
                CounterReport counterReport = _log.GetCounterReport();
                warningCounter = counterReport.WarningCounter;
                errorCounter = counterReport.ErrorCounter;
                return;
            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
        }


        void IKSMSConfiguration.ResetErrorCounters()
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
                // Resets the counters that GetErrorCounters reports.
                _log.ResetCounterReport();
                return;
            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
        } 

#endregion

#region Database status

        /// <summary>
        /// Forces the database state - no replication , just force to the given state . may cause corrupt database, but used by ourself only
        /// </summary>
        /// <param name="masterGuid">Identifier of the master node</param>
        /// <param name="databaseName">Given dbs name</param>
        /// <param name="type">Database status</param>
        void IKSMSConfiguration.ForceChangeDatabaseStatus(Guid masterGuid, string databaseName, eDatabaseConfigurationStatus type)
        {

            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);

                // Stays false on a standalone server, so only a cluster node whose stored master
                // matches applies the status.
                bool chkMasterId = false;

                ServerLogging.LogGetMutex("Master Mutex", _log, "ForceChangeDatabaseStatus()");
                _clusterMasterMutex.WaitOne();

                try
                {
                    if (_clusterNodeInformation != null)
                    {
                        chkMasterId = _clusterNodeInformation.MasterIdentifier == masterGuid;
                    }
                }
                finally
                {
                    ServerLogging.LogReleaseMutex("Master Mutex", _log, "ForceChangeDatabaseStatus()");
                    _clusterMasterMutex.ReleaseMutex();
                }

                // only if the master guid matches !!!
                if (chkMasterId)  //2013.01.09: corrupt readfromfile-db may lead to wrong status on gui because master of cluster throws error.
                {
                    // A mismatch ends the call with success and no change; the caller cannot tell
                    // whether the status was applied.
                    Database db = _databaseManager.GetDB(databaseName);
                    // force , but do not propagate to cluster nodes !!
                    db.ChangeDatabaseStatus(type, true);
                    // The info message names the database whatever status was forced.
                    String message = String.Format(ServerLog_lng.ErrorOccuredInMasterNode, databaseName);
                    ServerLogging.LogInfo(message, _log);
                
                }
            }
            catch (Exception e)
            {
                // Errors are returned as faults without logging.
                throw new FaultException(e.Message);
            }

        } 

#endregion

        #region Relational databases

        /// <summary>
        /// Return the available rel db servers.
        /// </summary>
        /// <param name="RelationalDatabaseType"></param>
        /// <returns>List of server names</returns>
        public List<string> GetRelationalDatabaseServersInNetwork(eRelationalServerType RelationalDatabaseType)
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
                // Searches the network through RelationalManager for servers of the given type; no
                // connection object is involved, so nothing is encrypted.
                return _relationalManager.SearchServerInNetwork(RelationalDatabaseType);
            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
        }

        /// <summary>
        /// Return the available rel databases from given relational server
        /// </summary>
        /// <param name="connectionObject"></param>
        /// <returns>List of database names</returns>
        public List<string> GetListOfDatabasesFromRelationalDatabaseServer(RelationalConnectionObject connectionObject)
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
                // The password is encrypted in place before the connection object reaches
                // RelationalManager.
                Utilities.EncryptSqlPasswordIfRequired(ref connectionObject); // not used on this method but nice to do...

                return _relationalManager.GetDatabases(connectionObject);
            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
        }

        /// <summary>
        /// Test if the drivers are installed.
        /// </summary>
        /// <param name="connectionObject">Object is not used and only for furure use.</param>
        /// <returns></returns>
        public bool AreDriversInstalled(RelationalConnectionObject connectionObject)
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
                // The connection object is passed on without encrypting its password.
                return _relationalManager.AreDriversInstalled(connectionObject);
            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }        
        }
        /// <summary>
        /// Gets a list of tables and views and stored procedures from relational database.
        /// </summary>
        /// <param name="connectionObject">The connection object.</param>
        /// <returns></returns>
        public List<string> GetTablesAndViewsAndStoredProcedureFromRelationalDatabase(RelationalConnectionObject connectionObject)
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
                // Encrypted in place first, like the other methods that connect to the relational
                // server.
                Utilities.EncryptSqlPasswordIfRequired(ref connectionObject); // used on this method...

                return _relationalManager.GetTablesAndViewsAndStoredProcedure(connectionObject);
            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
        }

        /// <summary>
        /// Gets a list of stored procedure from relational database.
        /// </summary>
        /// <param name="connectionObject">The connection object.</param>
        /// <returns></returns>
        public List<string> GetOnlyStoredProcedureFromRelationalDatabase(RelationalConnectionObject connectionObject)
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
                Utilities.EncryptSqlPasswordIfRequired(ref connectionObject);// used on this method...

                // Returns only stored procedures, where the method above also returns tables and
                // views.
                return _relationalManager.GetStoredProcedure(connectionObject);
            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
        }

        
        /// <summary>
        /// Gets a preview from relational database.
        /// </summary>
        /// <param name="connectionObject">The connection object.</param>
        /// <returns></returns>
        public List<List<string>> GetPreviewFromRelationalDatabase(RelationalConnectionObject connectionObject)
        {
            try
            {
                SetCurrentThreadCulture();
                WindowsRole.CheckPrincipalPermission(GlobalSettings.QuanodorGroupName);
                Utilities.EncryptSqlPasswordIfRequired(ref connectionObject);// used on this method...

                // Same password handling as the listing methods above before the preview is read.
                return _relationalManager.GetPreview(connectionObject);
            }
            catch (Exception e)
            {
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(e, _log);
                }
                throw new FaultException(e.Message);
            }
        }

        #endregion

        
    }
}
