/*
 * Keeps the server's in-memory registry of databases, keyed by trimmed name, and handles creating,
 * renaming, deleting, loading, importing and exporting them. Every read or write of the name map
 * happens while holding one Mutex owned by the instance. A Mutex can be re-entered by the thread
 * that owns it, so methods that hold it may call other locking methods such as GetListDBs,
 * CreateDB or DeleteDB. InitializeDatabaseManager scans the root directory to fill the map and
 * then raises OnServerStatusChanged with Ready, while a background thread started by the
 * constructor periodically asks active databases to run their automatic update. Imports register
 * the map entries first and then start one thread per database, and exports write the chosen
 * databases plus an XML content file into a zip stream. Dispose stops the update thread, cleans
 * and disposes every database, and closes the mutex, so the instance is unusable afterwards.
 */
namespace Galtarix.QUANODOR.Server
{
    using System;
    using System.Collections.Generic;
    using System.Diagnostics;
    using System.IO;
    using System.Linq;
    using System.Net.Sockets;
    using System.ServiceModel;
    using System.Text;
    using System.Threading;
    using System.Xml;

    using Galtarix.QUANODOR.ConfigInterface;
    using Galtarix.QUANODOR.Global;
    using Galtarix.QUANODOR.Shared;
    using Galtarix.QUANODOR.Shared.FileOperations;

    using ICSharpCode.SharpZipLib.Zip;
    using Galtarix.QUANODOR.Server.Helper;
    using Galtarix.QUANODOR.Server.InterfaceImpl;

    #region Class DatabaseManager

    /// <summary>
    /// Owns the Database objects in its map: Dispose disposes each of them and clears the map.
    /// </summary>
    internal class DatabaseManager : IDisposable
    {
        /// <summary>
        /// Directories are recognised by this marker: loading considers any subdirectory whose name
        /// contains it, and new directories are named with it followed by a counter, e.g. DB_0,
        /// DB_1.
        /// </summary>
        private const string DefaultDatabaseDirectoryStartName = "DB_";

        /// <summary>
        /// Dictionary which holds all known Databases.
        /// </summary>
        private readonly Dictionary<string, Database> _databasesMap;
        
        private readonly ServerLogging _log; 
        /// <summary>
        /// Guards _databasesMap. It must be released by the same thread that acquired it, once per
        /// WaitOne, which is why each acquisition here is paired with ReleaseMutex in a finally
        /// block.
        /// </summary>
        private readonly Mutex _databaseManagerResourceMutex;
        /// <summary>
        /// Runs ThreadAutomaticUpdate from construction until Dispose signals _stopAutoUpdateEvent
        /// or interrupts it.
        /// </summary>
        private readonly Thread _threadAutomaticUpdate;
        /// <summary>
        /// Set only by Dispose; as a manual-reset event it stays signalled, so the update loop's
        /// pending or next wait returns true and the loop ends.
        /// </summary>
        private readonly ManualResetEvent _stopAutoUpdateEvent;
        /// <summary>
        /// Queried on each update pass for ServerType and IsMaster to decide whether this node runs
        /// automatic updates.
        /// </summary>
        private readonly SearchAndMatchingServerImpl _server;
        
        /// <summary>
        /// The timing for the automatic update thread. The automatic update thread checks
        /// periodically, if a database update is pending.
        /// </summary>
        private int _automaticUpdateThreadTiming = 60;

        /// <summary>
        /// Interval in seconds between automatic update passes; the loop reads the field before
        /// each wait, so a change applies from the next pass on.
        /// </summary>
        public int AutomaticUpdateThreadTiming
        {
            get
            {
                return this._automaticUpdateThreadTiming;
            }
            set
            {
                // Values below 10 are ignored silently and the previous interval stays, e.g.
                // setting 5 keeps the default of 60.
                if (value >= 10)
                {
                    this._automaticUpdateThreadTiming = value;
                }
            }
        }

        /// <summary>
        /// Contains the path, which is defined in configuration file
        /// </summary>
        internal string GlobalDirectoryPath {get; private set;}

        /// <summary>
        /// Constructor
        /// </summary>
        internal DatabaseManager(ServerLogging logger, SearchAndMatchingServerImpl server, string databasesRootDirectory)
        {
            this._server = server;
            this._log = logger;

            // Exceptions during construction are logged, or dropped for the internal exception
            // type, and never rethrown, so the constructor always returns.
            try
            {
                this._databaseManagerResourceMutex = new Mutex();
                this._databasesMap = new Dictionary<string, Database>();
                this.GlobalDirectoryPath = databasesRootDirectory;
                this._stopAutoUpdateEvent = new ManualResetEvent(false);

                // The thread starts at once, but its first pass only runs after one full interval;
                // a pass over an empty map does nothing.
                this._threadAutomaticUpdate = new Thread(this.ThreadAutomaticUpdate) { Name = "Automatic Update" };
                this._threadAutomaticUpdate.Start();
            }
            catch (QUANODORInternalPurposeException)
            {
            }
            catch (Exception ex)
            {
                ServerLogging.LogError(ex.Message, this._log);
            }
        }

        /// <summary>
        /// Thread for automatic database update checks. Started in Constructor.
        /// </summary>
        private void ThreadAutomaticUpdate()
        {
            try
            {
                
                while (true)
                {
                    // The timed wait returns false after the interval (60 seconds by default, i.e.
                    // 60000 ms) and true as soon as Dispose sets the event.
                    if (this._stopAutoUpdateEvent.WaitOne(this._automaticUpdateThreadTiming * 1000))
                    {
                        // data base manager has been disposed!
                        break;
                    }

                    // Called before this thread takes the mutex; GetListDBs locks on its own and
                    // returns null if it cannot within 10 seconds, in which case this pass finds
                    // no databases.
                    var databaseNames = this.GetListDBs(false);
                    List<Database> activeDatabases = new List<Database>();

                    ServerLogging.LogGetMutex("DBManager Ressource Mutex", this._log, "ThreadAutomaticUpdate()", null);
                    this._databaseManagerResourceMutex.WaitOne();
                    try
                    {
                        // Only a standalone server or the master node of a cluster runs automatic
                        // updates; other cluster nodes skip the pass.
                        if (this._server.ServerType == eServerType.StandaloneServer ||
                            (this._server.ServerType == eServerType.ClusterNode && this._server.IsMaster()))
                        {
                            if (databaseNames != null)
                            {
                                // The names were listed under a separate lock and entries may have
                                // been removed since, so each is looked up again here and missing
                                // ones are dropped.
                                activeDatabases.AddRange(databaseNames.Where(databaseName => this._databasesMap.ContainsKey(databaseName)).Select(databaseName => this._databasesMap[databaseName]));
                            }
                        }
                    }
                    finally
                    {
                        ServerLogging.LogReleaseMutex("DBManager Ressource Mutex", this._log, "ThreadAutomaticUpdate()", null);
                        this._databaseManagerResourceMutex.ReleaseMutex();
                    }

                    // Updates run outside the mutex on the copied list, so a long update does not
                    // block other callers of the manager. A failing database is logged and the
                    // remaining ones still run.
                    foreach (Database activeDatabase in activeDatabases)
                    {
                        try
                        {
                            activeDatabase.CheckAndExecuteAutomaticUpdate();
                        }
                        catch (ThreadInterruptedException)
                        {
                            // Rethrown so that the Interrupt from Dispose ends the whole loop
                            // instead of being logged like an ordinary update failure.
                            throw;
                        }
                        catch (Exception ex)
                        {
                            ServerLogging.LogError(ex.Message, this._log);
                        }
                    }

                    // Force the garbage collection to clean up any unused native code resources.
                    GC.Collect();
                }
            }
            catch (ThreadInterruptedException)
            {
            }
            catch (QUANODORInternalPurposeException)
            {
            }
            catch (Exception ex)
            {
                // Any other exception ends the update thread for good after logging; nothing
                // restarts it.
                ServerLogging.LogError(ex.Message, this._log);
            }
        }

        /// <summary>
        /// start server and initialize databases
        /// </summary>
        internal void InitializeDatabaseManager()
        {
            // Fills the map from disk; until it has run, lookups find no databases and the server
            // status has not been reported as Ready.
            this.LoadDatabasesFromDir();
        }


        /// <summary>
        /// Returns a list with the names of all known databases, or only of the active ones if isConfig is false.
        /// Returns null if the database manager could not be locked in time.
        /// </summary>
        internal List<string> GetListDBs(bool isConfig)
        {
            ServerLogging.LogGetMutex("DBManager Ressource Mutex", this._log, "GetListDBs()", null);

            // Waits at most 10000 ms; on timeout nothing was acquired, so it returns before the
            // try block and releases nothing.
            bool isMutexSignaled = this._databaseManagerResourceMutex.WaitOne(10000);
            if (!isMutexSignaled)
            {
                return null;
            }

            List<string> dbNameList;
            try
            {
                dbNameList = new List<string>();

                foreach (KeyValuePair<string, Database> keyValue in this._databasesMap)
                {
                    // isConfig true lists every database; false lists only those whose
                    // ActiveDatabase is set.
                    if (isConfig || keyValue.Value.ActiveDatabase)
                    {
                        dbNameList.Add(keyValue.Key);
                    }
                }

            }
            catch (Exception ex)
            {
                // Any failure while listing reaches the caller as QUANODORInternalPurposeException
                // with the original as inner exception.
                throw new QUANODORInternalPurposeException(ex.Message, ex);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DBManager Ressource Mutex", this._log, "GetListDBs()", null);
                this._databaseManagerResourceMutex.ReleaseMutex();
            }
            return dbNameList;
        }

        /// <summary>
        /// Returns the reference to the database with name databaseName
        /// </summary>
        /// <param name="databaseName">Unique database name</param>
        /// <returns>Databas object or exception, if database not found</returns>
        internal Database GetDB(string databaseName)
        {
            Database db;
            string dbName = Utilities.TrimmDatabaseName(databaseName);
            
            ServerLogging.LogGetMutex("DBManager Ressource Mutex", this._log, "GetDB()", null);
            this._databaseManagerResourceMutex.WaitOne();
            try
            {
                // The lookup is exact and case-sensitive on the trimmed name, unlike the
                // case-insensitive duplicate check in CreateDB.
                this._databasesMap.TryGetValue(dbName, out db); 
                if (db == null)
                {
                    string error = string.Format(ServerMessages_lng.DatabaseNotFound, dbName);
                    // Thrown inside the try so the catch below rewraps it; the caller gets
                    // QUANODORInternalPurposeException carrying the DatabaseNotFound message.
                    throw new Exception(error);
                }
            }
            catch (Exception ex)
            {
                throw new QUANODORInternalPurposeException(ex.Message, ex);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DBManager Ressource Mutex", this._log, "GetDB()", null);
                this._databaseManagerResourceMutex.ReleaseMutex();
            }
            return db;
        }

        /// <summary>
        /// Checks, if the server know a database with the name databaseName. If not create a
        /// new database object and returns it
        /// </summary>
        /// <param name="databaseName">database name</param>
        /// <param name="databaseType">database type</param>
        /// <returns>an instance of Database</returns>
        internal Database CreateDB(string databaseName, eDatabaseType databaseType)
        {
            string dbName = Utilities.TrimmDatabaseName(databaseName);

            ServerLogging.LogGetMutex("DBManager Ressource Mutex", this._log, "CreateDB()", null);
            this._databaseManagerResourceMutex.WaitOne();

            Database db;
            try
            {
                // The duplicate check ignores case, so with 'Sales' registered, creating 'sales'
                // fails with DatabaseAlreadyExists although the dictionary itself would accept
                // both keys.
                if (!this.IsDatabaseAlreadyDefinedOnServer(dbName))
                {
                    // The directory comes from GetDirectoryForNewDB, which re-enters the mutex
                    // this thread holds and throws if the root directory is missing or no DB_ name
                    // is free; nothing is added to the map then.
                    db = new Database(this._log)
                             {
                                 DatabaseName = dbName,
                                 DatabaseDirectory = this.GetDirectoryForNewDB(),
                                 DBType = databaseType
                             };

                    // Once added, the database's DatabaseDirectory blocks that directory name for
                    // later calls to GetDirectoryForNewDB.
                    this._databasesMap.Add(dbName, db);
                }
                else
                {
                    string error = string.Format(ServerMessages_lng.DatabaseAlreadyExists, dbName);
                    throw new Exception(error);
                }
            }
            catch (Exception ex)
            {
                throw new QUANODORInternalPurposeException(ex.Message, ex);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DBManager Ressource Mutex", this._log, "CreateDB()", null);
                this._databaseManagerResourceMutex.ReleaseMutex();
            }

            return db;
        }

        /// <summary>
        /// Rename the database
        /// </summary>
        /// <param name="oldName">Old database name (can include namespace and database name)</param>
        /// <param name="newName">New database name (can include namespace and database name)</param>
        /// <returns>
        /// true if database renamed correctly and is in active state;
        /// false otherwhise
        /// </returns>
        internal bool RenameDB(string oldName, string newName)
        {
            string dbName = Utilities.TrimmDatabaseName(oldName);
            string renameDbName = Utilities.TrimmDatabaseName(newName);

            ServerLogging.LogGetMutex("DBManager Ressource Mutex", this._log, "RenameDB()", null);
            this._databaseManagerResourceMutex.WaitOne();
            bool result;
            try
            {
                Database db;
                if (this._databasesMap.TryGetValue(dbName, out db))
                {
                    Database existingDB;
                    // Unlike CreateDB, the clash check on the target name is exact and
                    // case-sensitive.
                    if (this._databasesMap.TryGetValue(renameDbName, out existingDB))
                    {
                        // target name does already exist
                        string error = string.Format(ServerMessages_lng.DatabaseAlreadyExists, renameDbName);
                        throw new Exception(error);
                    }
                    else
                    {
                        // The return value reflects the status before renaming: true only if the
                        // database was Ready.
                        result = (db.GetStatus() == eDatabaseConfigurationStatus.Ready);
                        // first rename database's name
                        db.Rename(renameDbName);
                        // Rename runs before any map change, so if it throws the map keeps the old
                        // entry; the new key is added before the old one is removed.
                        _databasesMap.Add(renameDbName, db);
                        // delete it from old name
                        _databasesMap.Remove(dbName);
                    }
                }
                else
                {
                    string error = string.Format(ServerMessages_lng.DatabaseNotFound, dbName);
                    throw new Exception(error);
                }
            }
            catch (Exception ex)
            {
                throw new QUANODORInternalPurposeException(ex.Message, ex);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DBManager Ressource Mutex", this._log, "RenameDB()", null);
                this._databaseManagerResourceMutex.ReleaseMutex();
            }

            return result;
        }

        /// <summary>
        /// Deletes the database with name databaseName. First it removes the database from
        /// the list in de Database Manager and than calls the Database function Delete.
        /// Returns true if the database is started.
        /// </summary>
        /// <param name="databaseName">database name</param>
        /// <returns>true, if the database was started</returns>
        internal bool DeleteDB(string databaseName, bool forceDeletion)
        {
            bool result = false;
            string dbName = Utilities.TrimmDatabaseName(databaseName);
            ServerLogging.LogGetMutex("DBManager Ressource Mutex", this._log, "DeleteDabase()", null);
            this._databaseManagerResourceMutex.WaitOne();
            try
            {
                Database db;
                if (this._databasesMap.TryGetValue(dbName, out db))
                {
                    // Captured before DeleteDabase runs, so it tells whether the database was
                    // Ready when deletion started.
                    result = db.GetStatus() == eDatabaseConfigurationStatus.Ready;
                    // The map entry is removed only after DeleteDabase returns; if deletion
                    // throws, the database stays registered and the error is rewrapped.
                    db.DeleteDabase(forceDeletion);
                    this._databasesMap.Remove(dbName);
                }
                else
                {
                    string error = string.Format(ServerMessages_lng.DatabaseNotFound, dbName);
                    throw new Exception(error);
                }
            }
            catch (Exception ex)
            {
                throw new QUANODORInternalPurposeException(ex.Message, ex);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DBManager Ressource Mutex", this._log, "DeleteDabase()", null);
                this._databaseManagerResourceMutex.ReleaseMutex();
            }
            return result;
        }

        /// <summary>
        /// Deletes all databases known by the database manager. 
        /// </summary>
        internal void DeleteAllDBs()
        {
            ServerLogging.LogGetMutex("DBManager Ressource Mutex", this._log, "DeleteAllDBs()", null);
            this._databaseManagerResourceMutex.WaitOne();
            try
            {
                // Both calls re-enter the mutex this thread already holds, so GetListDBs cannot
                // time out here. The names are copied into a separate list, so removing map
                // entries inside the loop does not disturb the enumeration. Every database, active
                // or not, is deleted with forceDeletion set; the first failure stops the loop and
                // leaves the rest registered.
                List<string> dbNames = this.GetListDBs(true);
                foreach (string dbName in dbNames)
                {
                    this.DeleteDB(dbName, true);
                }
            }
            catch (Exception ex)
            {
                throw new QUANODORInternalPurposeException(ex.Message, ex);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DBManager Ressource Mutex", this._log, "DeleteAllDBs()", null);
                this._databaseManagerResourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Loads all databases from the defined directory. Database directories without a
        /// configuration file are deleted. A database whose name is already in use gets
        /// renamed with a numeric suffix.
        /// </summary>
        private void LoadDatabasesFromDir()
        {
            string logTemp;
            // A missing root is only a warning: the server still reports Ready, with no databases
            // loaded.
            if (!Directory.Exists(this.GlobalDirectoryPath))
            {
                logTemp = string.Format(ServerMessages_lng.WrongFolderPath, this.GlobalDirectoryPath);
                ServerLogging.LogWarn(logTemp, this._log);
                if (this.OnServerStatusChanged != null)
                {
                    this.OnServerStatusChanged(eKSSStatus.Ready);
                }
                return;
            }

            var globalDirInfo = new DirectoryInfo(this.GlobalDirectoryPath);
            // An empty root also reports Ready right away; the performance counter is not
            // initialised on this path.
            if (globalDirInfo.GetDirectories().Length <= 0)
            {
                if (this.OnServerStatusChanged != null)
                {
                    this.OnServerStatusChanged(eKSSStatus.Ready);
                }
                return;
            }

            foreach (DirectoryInfo dbDir in globalDirInfo.GetDirectories())
            {
                // Contains matches the marker anywhere in the name, e.g. 'OLD_DB_3' qualifies as
                // well; other directories are left untouched.
                if (dbDir.Name.Contains(DefaultDatabaseDirectoryStartName))
                {
                    string databaseConfigurationFilePath = Path.Combine(this.GlobalDirectoryPath, dbDir.Name);
                    databaseConfigurationFilePath = Path.Combine(databaseConfigurationFilePath, Database.DefaultFilename);

                    // A marked directory without its configuration file is removed, with a 10000
                    // ms timeout; a failed delete is only logged and loading continues with the
                    // next directory.
                    if (!File.Exists(databaseConfigurationFilePath))
                    {
                        // Try to delete this directory
                        try
                        {
                            const int MillisecondsTimeoutDeleteFolder = 10000;
                            var highAvailabilitySettings = new HighAvailabilitySettings(true, new TimeSpan(0, 0, 0, 0, MillisecondsTimeoutDeleteFolder));
                            FileOperation.DeleteFolder(dbDir.FullName, highAvailabilitySettings);
                        }
                        catch (Exception ex)
                        {
                            var message = string.Format(ServerMessages_lng.FailDeleteDirectory, dbDir.FullName, ex.Message);
                            ServerLogging.LogWarn(message, this._log);
                        }

                        continue;
                    }

                    // Settings are read before taking the mutex, so file access does not block
                    // other callers of the manager.
                    var db = new Database(this._log);
                    string dbName;
                    try
                    {
                        // The name stored in the configuration file, not the directory name,
                        // becomes the map key after trimming.
                        db.LoadDatabaseSettings(databaseConfigurationFilePath, true, out dbName);
                        dbName = Utilities.TrimmDatabaseName(dbName);
                    }
                    catch (QUANODORInternalPurposeException)
                    {
                        // The internal exception type skips the directory without logging; other
                        // errors are logged before skipping.
                        continue;
                    }
                    catch (Exception ex)
                    {
                        ServerLogging.LogError(ex.Message, this._log);
                        continue;
                    }

                    // A configuration with an empty name is ignored and its directory stays on
                    // disk.
                    if (dbName.Length <= 0)
                    {
                        continue;
                    }

                    ServerLogging.LogGetMutex("DBManager Ressource Mutex", this._log, "LoadDatabasesFromDir()", null);
                    this._databaseManagerResourceMutex.WaitOne();

                    try
                    {
                        // check, if db name already defined for another database
                        Database existingDb;
                        if (!this._databasesMap.TryGetValue(dbName, out existingDb))
                        {
                            this._databasesMap.Add(dbName, db);
                        }
                        else
                        {
                            // rename existing database
                            bool hasFreeName = false;
                            string newDBName = string.Empty;
                            int counter = 1;
                            // Suffixes start at 1 and count up until free, e.g. with 'Sales' and
                            // 'Sales_1' registered, a second 'Sales' becomes 'Sales_2'. The check
                            // is case-sensitive.
                            while (!hasFreeName)
                            {
                                newDBName = dbName + "_" + counter;
                                if (!this._databasesMap.TryGetValue(newDBName, out existingDb))
                                {
                                    hasFreeName = true;
                                }
                                else
                                {
                                    // Reaching int.MaxValue without a free name throws, which the
                                    // catch below logs, skipping only this directory.
                                    if (counter == int.MaxValue)
                                    {
                                        string error = string.Format(ServerMessages_lng.FailRenameExistingOnLoad, dbName);
                                        throw new Exception(error);
                                    }
                                }
                                counter++;
                            }

                            string logMess = string.Format(ServerMessages_lng.FoundDatabaseNameTwice, dbName, newDBName);
                            ServerLogging.LogInfo(logMess, this._log);

                            // An active database is deactivated around Rename and reactivated
                            // afterwards, so it keeps its active state under the new name.
                            var isActiveDatabase = db.ActiveDatabase;
                            if (db.ActiveDatabase)
                            {
                                db.DeactivateDatabase();
                            }

                            db.Rename(newDBName);

                            if (isActiveDatabase)
                            {
                                db.ActivateDatabase();
                            }

                            // add new database
                            this._databasesMap.Add(newDBName, db);
                        }
                    }
                    catch (QUANODORInternalPurposeException)
                    {
                        // continue inside the try still runs the finally block, so the mutex is
                        // released for every directory.
                        continue;
                    }
                    catch (Exception ex)
                    {
                        ServerLogging.LogError(ex.Message, this._log);
                        continue;
                    }
                    finally
                    {
                        ServerLogging.LogReleaseMutex("DBManager Ressource Mutex", this._log, "LoadDatabasesFromDir()", null);
                        this._databaseManagerResourceMutex.ReleaseMutex();
                    }
                }
            }

            // Initialize Performance Counter
            InitializeCountOfPerformanceCounter();

            // change serverstatus
            if (this.OnServerStatusChanged != null)
            {
                // Ready is raised only after every directory was processed and the counter set.
                this.OnServerStatusChanged(eKSSStatus.Ready);
            }
        }

        /// <summary>
        /// Sets the active-database performance counter once after loading. Any failure, including
        /// a null list from GetListDBs after its 10-second timeout, is swallowed and leaves the
        /// counter as it was.
        /// </summary>
        private void InitializeCountOfPerformanceCounter()
        {
            try
            {
                QUANODORPerformanceCounter.NumberOfActiveDatabases.RawValue = GetListDBs(false).Count;
            }
            catch
            {
            }
        }

        /// <summary>
        /// Returns the import settings from all databases. The import settings can be used
        /// if the server starts on a client. The databases in a inactive state will be ignored.
        /// </summary>
        /// <returns> List with the importdatabase settings</returns>
        internal List<ImportDatabaseSettings> GetListImportDatabaseSettings()
        {
            List<ImportDatabaseSettings> result = new List<ImportDatabaseSettings>();
            
            // isConfig true includes inactive databases; the status filter below decides which are
            // returned.
            List<string> databaseNames = GetListDBs(true);
            foreach (string name in databaseNames)
            {
                // Each database is fetched again through GetDB, which locks on its own, and
                // contributes settings only in ReviewSettings, Ready or Importing status.
                Database tempDB = GetDB(name);
                if (tempDB.GetStatus() == eDatabaseConfigurationStatus.ReviewSettings ||
                    tempDB.GetStatus() == eDatabaseConfigurationStatus.Ready ||
                    tempDB.GetStatus() == eDatabaseConfigurationStatus.Importing)
                {
                    result.Add(tempDB.GetImportSettings());
                }
            }

            return result;
        }

        /// <summary>
        /// Searches in the defined global directory a new name for the database direcory.
        /// </summary>
        /// <returns>New directory name</returns>
        private string GetDirectoryForNewDB()
        {
            // Counting starts at 0, so the first candidate is DB_0 under the root directory.
            uint counter = 0;
            bool hasFoundDirName = false;
            string result = null;

            // A missing root is logged as a warning and thrown as
            // QUANODORInternalPurposeException, so CreateDB fails.
            if (Directory.Exists(this.GlobalDirectoryPath))
            {
                // The counter increments after each check, but the condition stops the loop once a
                // name is found, leaving result on the chosen full path.
                for (; counter < uint.MaxValue && !hasFoundDirName; counter++)
                {
                    string dbDir = DefaultDatabaseDirectoryStartName + counter;
                    result = Path.Combine(this.GlobalDirectoryPath, dbDir);
                    // A candidate must be absent on disk and not assigned to any registered
                    // database, e.g. with DB_0 on disk and DB_1 assigned to a database whose
                    // folder does not exist yet, the result is DB_2.
                    if (!Directory.Exists(result))
                    {
                        hasFoundDirName = true;

                        ServerLogging.LogGetMutex("DBManager Ressource Mutex", this._log, "GetDirectoryForNewDB()", null);
                        // Taken per candidate; callers such as CreateDB already hold the mutex, so
                        // this re-enters it.
                        this._databaseManagerResourceMutex.WaitOne();
                        try
                        {
                            foreach (KeyValuePair<string, Database> keyValue in this._databasesMap)
                            {
                                // Exact string comparison against the full path built above.
                                if (keyValue.Value.DatabaseDirectory == result)
                                {
                                    hasFoundDirName = false;
                                    break;
                                }
                            }
                        }
                        catch (Exception ex)
                        {
                            throw new QUANODORInternalPurposeException(ex.Message, ex);
                        }
                        finally
                        {
                            ServerLogging.LogReleaseMutex("DBManager Ressource Mutex", this._log, "GetDirectoryForNewDB()", null);
                            this._databaseManagerResourceMutex.ReleaseMutex();
                        }

                    }
                }
            }
            else
            {
                string message = string.Format(ServerMessages_lng.NoAccessToGlobalDirectory, this.GlobalDirectoryPath);
                ServerLogging.LogWarn(message, this._log);
                throw new QUANODORInternalPurposeException(message);
            }

            // Reached without a name only if every counter value up to uint.MaxValue was taken.
            if (!hasFoundDirName)
            {
                string message = string.Format(ServerMessages_lng.NoDirNameFoundForNewDB);
                ServerLogging.LogWarn(message, this._log);
                throw new QUANODORInternalPurposeException(message);
            }

            return result;
        }

        private bool IsDatabaseAlreadyDefinedOnServer(string databaseName)
        {
            // Compares lower-cased names, so it is case-insensitive while dictionary lookups
            // elsewhere in the class are not, and it scans the whole map. It reads the map without
            // locking and relies on its callers holding the mutex.
            return this._databasesMap != null && 
                   this._databasesMap.Any(item => item.Key.ToLower() == databaseName.ToLower());
        }

        /// <summary>
        /// Raised with Ready when directory loading ends, including when the root is missing or
        /// empty; handlers run synchronously on the thread that calls InitializeDatabaseManager.
        /// </summary>
        public event ChangeServerStatusEventHandler OnServerStatusChanged;

        /// <summary>
        /// Import the database from the folder specified in the database import settings
        /// </summary>
        /// <param name="tempExtractedFolderName">folder, where the databases were unziped</param>
        /// <param name="settings">import settings for the databases from client</param>
        /// <returns>names of the databases with conflicts and the list of started threads to import</returns>
        internal ImportExportedDatabasesState ImportExportedDatabasesAsynch(string tempExtractedFolderName, List<ImportDatabaseSettings> settings)
        {
            // Reads the content file from the extracted folder and merges it with the client's
            // settings; a failure here propagates unwrapped before the mutex is taken.
            List<DatabaseImportExportSettings> realImportSettings = DatabaseImportExportSettings.ReadContentFileAndSettings(tempExtractedFolderName, settings, DatabaseImportExportSettings.VersionNumber);

            List<string> listDatabaseName = new List<string>();
            ServerLogging.LogGetMutex("DBManager Ressource Mutex", this._log, "ImportExportedDatabasesAsynch()", null);
            this._databaseManagerResourceMutex.WaitOne();
            bool overwrite;
            string dbName;
            try
            {
                // Name resolution and creation happen in one locked section, so two entries of the
                // same import cannot pick the same free name.
                foreach (DatabaseImportExportSettings realImportSetting in realImportSettings)
                {
                    overwrite = false;
                    dbName = realImportSetting.DatabaseName;
                    // On a case-insensitive clash, overwrite keeps the existing database under its
                    // exact stored key; otherwise a new name is chosen, e.g. 'Sales' becomes
                    // 'Sales_0', or 'Sales_1' if that is taken.
                    if (IsDatabaseAlreadyDefinedOnServer(dbName))
                    {
                        overwrite = realImportSetting.OverwriteExisting;
                        if (!overwrite)
                        {
                            dbName = GetNextAvailableDatabaseNameStartingWith(dbName);
                        }
                        else
                        {
                            dbName = this._databasesMap.Keys.First(key => key.ToLower() == dbName.ToLower());
                        }
                    }

                    // The setting is updated in place, so the import thread later reads the
                    // resolved name and overwrite flag.
                    realImportSetting.DatabaseName = dbName;
                    listDatabaseName.Add(dbName);

                    // adapt import setting with 'OverwriteExisting' if there is an existing database on server
                    realImportSetting.OverwriteExisting = overwrite;

                    // New names are registered now so ImportDatabaseFromFolderAsynch can find
                    // them; an overwritten database is already in the map.
                    if (!overwrite)
                    {
                        CreateDB(dbName, realImportSetting.DatabaseType);
                    }
                }
            }
            catch (Exception ex)
            {
                // Any failure here aborts before a single import thread is started.
                throw new QUANODORInternalPurposeException(ex.Message, ex);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DBManager Ressource Mutex", this._log, "ImportExportedDatabasesAsynch()", null);
                this._databaseManagerResourceMutex.ReleaseMutex();
            }

            // Threads start outside the mutex, one per database whose import is not skipped. An
            // exception stops starting further imports; it is logged and the threads started so
            // far are still returned.
            List<Thread> threadlist = new List<Thread>();
            try
            {
                foreach (DatabaseImportExportSettings tempConvSetting in realImportSettings)
                {
                    Thread startedThread = this.ImportDatabaseFromFolderAsynch(tempConvSetting);

                    if (startedThread != null)
                    {
                        threadlist.Add(startedThread);
                    }
                }
            }
            catch (Exception ex)
            {
                ServerLogging.LogError(string.Format(ServerLog_lng.AutomaticUpdateErrorOccured, ex.Message) + "\nStacktrace: " + ex.StackTrace, this._log);
            }

            // The name list also contains databases whose import was skipped because of revision
            // numbers.
            return new ImportExportedDatabasesState(listDatabaseName, threadlist);
        }

        private string GetNextAvailableDatabaseNameStartingWith(string databaseNameProposition)
        {
            ServerLogging.LogGetMutex("DBManager Ressource Mutex", this._log, "GetNextAvailableDatabaseNameStartingWith()", null);
            this._databaseManagerResourceMutex.WaitOne();
            // Suffixes start at 0 here, unlike the load path which starts at 1; the check is exact
            // and case-sensitive.
            var counter = 0;
            var dbName = databaseNameProposition + "_" + counter;
            try
            {
                while (this._databasesMap.ContainsKey(dbName))
                {
                    counter++;
                    dbName = databaseNameProposition + "_" + counter;
                }
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DBManager Ressource Mutex", this._log, "GetNextAvailableDatabaseNameStartingWith()", null);
                this._databaseManagerResourceMutex.ReleaseMutex();
            }
            return dbName;
        }


        /// <summary>
        /// Start a thread to import the database
        /// </summary>
        /// <param name="databaseSetting">the internal database setting for this database</param>
        private Thread ImportDatabaseFromFolderAsynch(DatabaseImportExportSettings databaseSetting)
        {
            Database db;
            bool isDatabaseFound;
            // The map is read here under the lock. The entry is expected to have been created or
            // found just before.
            ServerLogging.LogGetMutex("DBManager Ressource Mutex", this._log, "ImportDatabaseFromFolderAsynch()", null);
            this._databaseManagerResourceMutex.WaitOne();
            try
            {
                // Exact, case-sensitive lookup of the name resolved by
                // ImportExportedDatabasesAsynch.
                isDatabaseFound = this._databasesMap.TryGetValue(databaseSetting.DatabaseName, out db);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DBManager Ressource Mutex", this._log, "ImportDatabaseFromFolderAsynch()", null);
                this._databaseManagerResourceMutex.ReleaseMutex();
            }

            if (!isDatabaseFound)
            {
                throw new QUANODORInternalPurposeException(string.Format(ServerMessages_lng.DatabaseNotFound, databaseSetting.DatabaseName));
            }

            // The import is skipped only when both revisions are non-zero and the existing one is
            // at least as high, e.g. existing 5 with incoming 5 or 4 skips, incoming 6 imports,
            // and an existing 0 always imports.
            int dbRevisionNumber = db.GetCurrentRevisionNumber();
        
            // check if database directory is empty or not. If empty, import anyway. If not, check revision number
            if (dbRevisionNumber != 0
                && databaseSetting.DatabaseRevisionNumber != 0
                && dbRevisionNumber >= databaseSetting.DatabaseRevisionNumber)
            {
                string skipLog = string.Format(ServerLog_lng.LogSkipImportCauseRevisionNumberIsEqualOrHigher, databaseSetting.DatabaseName, databaseSetting.DatabaseRevisionNumber);
                ServerLogging.LogInfo(skipLog, this._log);
                return null;
            }

            // The thread receives the whole setting object as its parameter; it is not joined
            // here, the caller gets it back to wait on.
            ParameterizedThreadStart importDatabaseThreadStart = new ParameterizedThreadStart(db.ImportExportedDatabaseThread);
            Thread importDatabaseThread = new Thread(importDatabaseThreadStart) { Name = "ImportDbThreadFromFolder - " + databaseSetting.DatabaseName };
            importDatabaseThread.Start(databaseSetting);

            return importDatabaseThread;
        }


        /// <summary>
        /// Export the selected databases asynchron into a zip stream. This creates a database config file,
        /// which contains the database name and a folder in the zip file and the underlay database folder.
        /// </summary>
        /// <param name="settings">Which databases should be exported</param>
        /// <param name="password"> password for the exported Databases</param>
        /// <param name="outStream">The result stream. The caller is responsible for closing the stream.</param>
        internal void ExportDatabases(List<ExportDatabaseOptions> settings, string password, Stream outStream)
        {
            List<ZipItem> zipItems = this.CreateZipItemsFromExportDatabaseOptions(settings);

            // In that case nothing at all is written to outStream, not even an empty archive.
            if (zipItems == null)
            {
                // No database is in the settings, that can be exported
                return;
            }

            using (ZipOutputStream zipStream = new ZipOutputStream(outStream))
            {
                // Zip64 is forced on so entries and archives beyond the classic 4 GiB limits can
                // be written.
                zipStream.UseZip64 = UseZip64.On;
                zipStream.Password = password;
                zipStream.IsStreamOwner = false;         // Don't close Stream when stream is closed
                zipStream.SetLevel(3); // set compression level

                try
                {
                    // Finish writes the central directory without closing outStream. A dropped
                    // connection while writing ends the export quietly, while any other exception
                    // reaches the caller.
                    Zip.AddZipItemsToZipStream(zipItems, zipStream);
                    zipStream.Flush();
                    zipStream.Finish();
                }
                catch (CommunicationObjectAbortedException)
                {
                    // This exception can happen if the connection is aborted
                }
                catch (SocketException)
                {
                    // Another exception that can happen if the sockets will be disconnected
                }
            } 
        }

        /// <summary>
        /// Convert the export database options into zip items
        /// </summary>
        /// <param name="settings">the should be exported databases</param>
        /// <returns>list of zip items</returns>
        internal List<ZipItem> CreateZipItemsFromExportDatabaseOptions(List<ExportDatabaseOptions> settings)
        {
            // Zip items are collected while the content file is written in step into a
            // MemoryStream; counter numbers both the zip folders and the exported databases.
            var result = new List<ZipItem>();

            var memoryStream = new MemoryStream();
            var xmlWriter = StartWriteContentFile(memoryStream);
            int counter = 0;

            ServerLogging.LogGetMutex("DBManager Ressource Mutex", this._log, "CreateZipItemsFromExportDatabaseOptions()", null);
            this._databaseManagerResourceMutex.WaitOne();
            try
            {
                foreach (ExportDatabaseOptions setting in settings)
                {
                    Database db;
                    // Unknown names are skipped without error; the lookup is exact and
                    // case-sensitive.
                    if (this._databasesMap.TryGetValue(setting.DatabaseName, out db))
                    {
                        // Folders are numbered in export order, e.g. options for A, an unknown X
                        // and C give Database_0 for A and Database_1 for C.
                        var newFolder = "Database_" + counter;
                        counter++;

                        // Add Database File to zip
                        var databaseFile = Path.Combine(db.DatabaseDirectory, Database.DefaultFilename);
                        result.Add(new ZipItem { SourceFilePath = databaseFile, FolderPathInZip = newFolder });
                        // A full export also adds the database's current subdirectory under the
                        // same numbered folder; otherwise only the configuration file is exported.
                        if (setting.FullExport)
                        {
                            var directoryName = Path.Combine(db.DatabaseDirectory, db.GetCurrentSubdirectory());
                            var sourceDir = Path.Combine(newFolder, db.GetCurrentSubdirectory());
                            result.Add(new ZipItem { SourceFolderPath = directoryName, FolderPathInZip = sourceDir });
                        }

                        // The content entry records the name and type so the import side can
                        // recreate the database under that name.
                        var databaseSettings = new DatabaseImportExportSettings()
                        {
                            DatabaseName = setting.DatabaseName,
                            Folder = newFolder,
                            FullExport = setting.FullExport,
                            DatabaseType = db.DBType
                        };

                        AddDatabaseToContentFile(databaseSettings, ref xmlWriter);
                    }
                }
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DBManager Ressource Mutex", this._log, "CreateZipItemsFromExportDatabaseOptions()", null);
                this._databaseManagerResourceMutex.ReleaseMutex();
            }

            // The writer is ended and flushed but not disposed, so memoryStream remains open for
            // the zip step.
            EndWriteContentFile(xmlWriter);
            // The content file goes to the zip root as the last item, taken from memoryStream
            // under the name ImportExportContentFilename.
            result.Add(new ZipItem { SourceStream = memoryStream, SourceFilePath = DatabaseImportExportSettings.ImportExportContentFilename, FolderPathInZip = null });

            // With no known database the stream is closed and null returned, which ExportDatabases
            // treats as nothing to export.
            if (counter == 0)
            {
                // No database is in the settings, that can be exported
                memoryStream.Close();
                return null;
            }

            return result;
        }

        private static XmlWriter StartWriteContentFile(Stream stream)
        {
            // OmitXmlDeclaration makes WriteStartDocument emit no XML declaration. The root
            // element DatabaseSettings starts with a Version element holding
            // DatabaseImportExportSettings.VersionNumber, the value import passes when reading the
            // file.
            XmlWriterSettings xmlSettings = new XmlWriterSettings() { Encoding = Encoding.UTF8, Indent = true, IndentChars = "  ", OmitXmlDeclaration = true };
            XmlWriter xmlWriter = XmlWriter.Create(stream, xmlSettings);
            xmlWriter.WriteStartDocument();
            xmlWriter.WriteStartElement("DatabaseSettings");

            xmlWriter.WriteStartElement("Version");
            xmlWriter.WriteValue(DatabaseImportExportSettings.VersionNumber);
            xmlWriter.WriteEndElement();

            return xmlWriter;
        }

        /// <summary>
        /// Writes one Database element with four children; the type is stored as its integer value,
        /// FullExport as an XML boolean, and DatabaseFolder holds the same Database_N folder used
        /// for that database's zip items.
        /// </summary>
        private static void AddDatabaseToContentFile(DatabaseImportExportSettings settings, ref XmlWriter xmlWriter)
        {
            // DatabaseName
            xmlWriter.WriteStartElement("Database");
            xmlWriter.WriteStartElement("DatabaseName");
            xmlWriter.WriteValue(settings.DatabaseName);
            xmlWriter.WriteEndElement();
            // DatabaseFolder
            xmlWriter.WriteStartElement("DatabaseFolder");
            xmlWriter.WriteValue(settings.Folder);
            xmlWriter.WriteEndElement();
            // Full Exported database
            xmlWriter.WriteStartElement("FullExport");
            xmlWriter.WriteValue(settings.FullExport);
            xmlWriter.WriteEndElement();
            // Database Type
            xmlWriter.WriteStartElement("DatabaseType");
            xmlWriter.WriteValue((int)settings.DatabaseType);
            xmlWriter.WriteEndElement();
            xmlWriter.WriteEndElement();
        }

        /// <summary>
        /// Closes the root element opened in StartWriteContentFile; Flush pushes the buffered XML
        /// into the underlying stream.
        /// </summary>
        private static void EndWriteContentFile(XmlWriter xmlWriter)
        {
            xmlWriter.WriteEndElement();
            xmlWriter.WriteEndDocument();
            xmlWriter.Flush();
        }

        #region IDisposable Members

        /// <summary>
        /// The update thread is stopped first so it no longer starts passes over the databases,
        /// then each database is cleaned and disposed under the mutex.
        /// </summary>
        public void Dispose()
        {
            // normally, this stops the thread (if not, it gets interrupted below)
            this._stopAutoUpdateEvent.Set();
            ServerLogging.LogDebug("Dispose() - Wait Automatic Update thread to finish", this._log);
            // Waits 2000 ms for a clean exit. Interrupt takes effect only when the thread blocks
            // in a wait, sleep or join, raising ThreadInterruptedException there, so the second
            // Join is limited to 5000 ms.
            if (!this._threadAutomaticUpdate.Join(2000))
            {
                // Not stopped -> force stop
                ServerLogging.LogDebug("Dispose() - Automatic Update thread did not finish. Force to interrupt", this._log);
                this._threadAutomaticUpdate.Interrupt();
                this._threadAutomaticUpdate.Join(5000);
            }

            ServerLogging.LogGetMutex("DBManager Ressource Mutex", this._log, "Dispose()", null);
            this._databaseManagerResourceMutex.WaitOne();

            try
            {
                string databaseDiretory;
                foreach (KeyValuePair<string, Database> db in this._databasesMap)
                {
                    // When DatabaseDirectory is already a rooted path, Path.Combine returns it
                    // unchanged.
                    databaseDiretory = Path.Combine(this.GlobalDirectoryPath, db.Value.DatabaseDirectory);
                    if (Directory.Exists(databaseDiretory))
                    {
                        // This function looks for subfolder starting with DB_ subfolder. Possible End '\' can exist in dbDirectory
                        // DB_0 or DB_1 subfolders exist, if database config file was not saved or if database delete failed
                        db.Value.DeleteAllDirectoriesInDBButActiveOne(this.GlobalDirectoryPath, null);
                    }

                    // Dispose the database so that the worker is stopped
                    db.Value.Dispose();
                }

                // Clearing drops the now disposed databases from the map.
                this._databasesMap.Clear();

            }
            catch (Exception ex)
            {
                // Errors are logged and rethrown; the finally block still releases and then closes
                // the mutex.
                ServerLogging.LogError(ex.Message, this._log);
                throw;
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DBManager Ressource Mutex", this._log, "Dispose()", null);
                this._databaseManagerResourceMutex.ReleaseMutex();
                // After Close the mutex is disposed, so any later member call that waits on it
                // throws ObjectDisposedException.
                this._databaseManagerResourceMutex.Close();
            }
        }
        
        #endregion
    }

    #endregion
}
