/*
 * Keeps the server's databases in a dictionary keyed by trimmed name and serializes access to it
 * with one recursive Mutex. A background thread wakes on a timer and runs each active database's
 * automatic update, but only on servers acting as master. On startup it rebuilds the dictionary
 * from "DB_" subfolders of the global directory and gives duplicate names a numeric suffix. It
 * also creates, renames and deletes databases, and bundles databases into a ZIP with an XML
 * content file for export or unpacks such a bundle into import threads. Dispose stops the timer
 * thread, disposes every database and closes the mutex, so the manager cannot be used after it.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Xml;
using System.IO;
using System.Runtime.CompilerServices;
using System.Threading;
using Galtarix.QUANODOR.Global;
using Galtarix.Utils.ZIP;
using Galtarix.QUANODOR.ConfigInterface;

namespace Galtarix.QUANODOR.Server
{
    /// <summary>
    /// Every public operation locks m_DatabaseManagerResourceMutex before touching m_MapDatabases.
    /// Some operations call each other while holding it, for example DeleteAllDBs calling DeleteDB
    /// and CreateDB calling GetDirectoryForNewDB. This works because a Mutex can be acquired again
    /// by the thread that already owns it, and each WaitOne is paired with its own ReleaseMutex.
    /// </summary>
    internal class DatabaseManager: IDisposable
    {
        /// <summary>
        /// Keys are names after Utilities.TrimmDatabaseName. Dictionary lookups match case exactly,
        /// while IsDatabaseInList ignores case.
        /// </summary>
        private Dictionary<String, Database> m_MapDatabases;
        public event ChangeServerStatusEventHandler OnServerStatusChanged;
        /// <summary>
        /// The logger is passed to every ServerLogging call and to each Database this class
        /// creates.
        /// </summary>
        private ServerLogging m_Log = null;
        /// <summary>
        /// Prefix given to new database folders by GetDirectoryForNewDB. LoadDBsFromDir uses it as
        /// a substring filter when scanning.
        /// </summary>
        private const String m_DefaultDBDirectoryStartName = "DB_";
        /// <summary>
        /// Guards m_MapDatabases for the update thread and all callers. Dispose closes it, so no
        /// method may run after Dispose.
        /// </summary>
        private Mutex m_DatabaseManagerResourceMutex = null;
        private Thread m_ThreadAutomaticUpdate = null; 
        private bool m_bCancelAutomaticUpdate = false;
        /// <summary>
        /// Interval in seconds between automatic update passes. The constructor keeps 60 unless it
        /// is given a value of at least 10.
        /// </summary>
        private int m_AutomaticUpdateThreadTiming = 60;
        /// <summary>
        /// Setting this event makes the update thread's timed wait return true, so the thread exits
        /// at once instead of sleeping out its interval.
        /// </summary>
        private ManualResetEvent m_StopAutoUpdateEvent;
        /// <summary>
        /// Its ServerType and IsMaster() decide whether the update thread updates anything.
        /// </summary>
        private SearchAndMatchingServerImpl m_Server;

        internal DatabaseManager(ServerLogging Logger, SearchAndMatchingServerImpl Server, int automaticUpdateThreadTiming)
        {
            m_Server = Server;
            m_Log = Logger;
            // Smaller values are ignored. For example, 5 leaves the interval at 60 seconds, while
            // 30 sets it to 30 seconds.
            if (automaticUpdateThreadTiming >= 10)
            {
                m_AutomaticUpdateThreadTiming = automaticUpdateThreadTiming;
            }

            // The constructor never throws. A failure here, such as in GetDatabaseDirectory, is
            // logged or ignored, and the later steps in the block, including starting the update
            // thread, do not run.
            try
            {
                //initialize mutex
                m_DatabaseManagerResourceMutex = new Mutex();

                //create database container
                m_MapDatabases = new Dictionary<String, Database>();

                //set the root directory where databases should exist
                GlobalDirectoryPath = Utilities.GetDatabaseDirectory(m_Log); // default: get the setting in the registry

                //create automatic update thread
                m_bCancelAutomaticUpdate = false;
                // The update thread starts before InitializeDatabaseManager fills the map. Its
                // first pass comes only after one full interval, and it finds nothing to do if the
                // map is still empty.
                m_StopAutoUpdateEvent = new ManualResetEvent(false);
                ThreadStart tStart = new ThreadStart(ThreadAutomaticUpdate);
                m_ThreadAutomaticUpdate = new Thread(tStart);
                m_ThreadAutomaticUpdate.Name = "Automatic Update";
                m_ThreadAutomaticUpdate.Start();
            }
            catch (QUANODORInternalPurposeException)
            {
                // to ignore
            }
            catch (Exception e)
            {
                ServerLogging.LogError(e.Message, m_Log);
            }
        }

        /// <summary>
        /// Runs the loop on the "Automatic Update" thread. It stops on the cancel flag, on the stop
        /// event, or on ThreadInterruptedException from Dispose, and any other exception that
        /// escapes the inner catch ends the thread after being logged.
        /// </summary>
        private void ThreadAutomaticUpdate()
        {
            try
            {
                while (!m_bCancelAutomaticUpdate)
                {
                    // WaitOne returns true only when Dispose sets the event. On a timeout it
                    // returns false and a pass starts.
                    if (m_StopAutoUpdateEvent.WaitOne(m_AutomaticUpdateThreadTiming * 1000))
                    {
                        return;
                    }

                    // Passing false lists only active databases. A null result means the mutex
                    // could not be acquired within 10 seconds, and that pass is skipped.
                    List<String> listDBs = GetListDBs(false);
                    if (listDBs == null)
                    {
                        continue;
                    }
                    List<Database> listOfDBsToUpdate = null;

                    // The mutex is held only while choosing databases. The updates themselves run
                    // after it is released, so a long update does not block other calls.
                    ServerLogging.LogGetMutex("DBManager Ressource Mutex", m_Log, "ThreadAutomaticUpdate()");
                    m_DatabaseManagerResourceMutex.WaitOne();
                    try
                    {
                        listOfDBsToUpdate = new List<Database>();

                        //only update the active databases
                        Database db = null;
                        foreach (String DBName in listDBs)
                        {
                            // Names may have been removed between GetListDBs and this point, so
                            // missing entries are skipped.
                            if (!m_MapDatabases.TryGetValue(DBName, out db))
                            {
                                continue;
                            }
                            switch(m_Server.ServerType)
                            {
                                // A slave server updates only while IsMaster() reports true. A
                                // master always updates, and a standalone server never does.
                                case (eServerType.Slave):
                                    if (m_Server.IsMaster())
                                    {
                                        listOfDBsToUpdate.Add(db);
                                    }
                                    break;
                                case (eServerType.Master):
                                    listOfDBsToUpdate.Add(db);
                                    break;
                                case (eServerType.StandAlone):
                                    break;
                                default:
                                    break;
                            }
                        }
                    }
                    finally
                    {
                        ServerLogging.LogReleaseMutex("DBManager Ressource Mutex", m_Log, "ThreadAutomaticUpdate()");
                        m_DatabaseManagerResourceMutex.ReleaseMutex();
                    }

                    // only one DB will be update at the same time
                    foreach (Database db in listOfDBsToUpdate)
                    {
                        try
                        {
                            db.CheckAndExecuteAutomaticUpdate();
                        }
                        catch (ThreadInterruptedException)
                        {
                            // The exception is rethrown so an interrupt from Dispose reaches the
                            // outer catch and ends the thread instead of being logged as an update
                            // error.
                            throw;
                        }
                        catch (Exception e)
                        {
                            ServerLogging.LogError(e.Message, m_Log);
                        }
                    }
                    GC.Collect();
                }
            }
            catch (ThreadInterruptedException)
            {
                //nothing
            }
            catch (QUANODORInternalPurposeException)
            {
                // to ignore
            }
            catch (Exception e)
            {
                ServerLogging.LogError(e.Message, m_Log);
            }
        }

        /// <summary>
        /// Must be called after construction and after subscribing to OnServerStatusChanged,
        /// because loading raises that event.
        /// </summary>
        internal void InitializeDatabaseManager()
        {
            LoadDBsFromDir();
        }


        /// <summary>
        /// Returns a snapshot of names. isConfig=true returns every database, and false returns
        /// only those with ActiveDatabase set. It returns null instead of throwing if the mutex is
        /// not free within 10 seconds. A caller that already owns the mutex gets it again at once.
        /// </summary>
        internal List<String> GetListDBs(bool isConfig)
        {
            ServerLogging.LogGetMutex("DBManager Ressource Mutex", m_Log, "GetListDBs()");
            bool mutexWaitSuccess = m_DatabaseManagerResourceMutex.WaitOne(10000);
            if (!mutexWaitSuccess)
            {
                return null;
            }
            try
            {
                List<String> listDBs = new List<string>();

                foreach (KeyValuePair<String, Database> DBPair in m_MapDatabases)
                {
                    if (isConfig || DBPair.Value.ActiveDatabase)             
                    {
                        listDBs.Add(DBPair.Key);
                    }
                }

                return listDBs;
            }
            catch (Exception ee)
            {
                // Any failure while listing is wrapped so callers see only
                // QUANODORInternalPurposeException.
                throw new QUANODORInternalPurposeException(ee.Message, ee);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DBManager Ressource Mutex", m_Log, "GetListDBs()");
                m_DatabaseManagerResourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Looks the name up after trimming. An unknown name throws QUANODORInternalPurposeException
        /// and never returns null.
        /// </summary>
        internal Database GetDB(String DBName)
        {
            Database db = null;
            // The name is trimmed the same way as the keys so callers may pass untrimmed names.
            // The lookup is still case-sensitive.
            String sName = Utilities.TrimmDatabaseName(DBName);
            ServerLogging.LogGetMutex("DBManager Ressource Mutex", m_Log, "GetDB()");
            m_DatabaseManagerResourceMutex.WaitOne();
            try
            {
                m_MapDatabases.TryGetValue(sName, out db);
                if (db == null)
                {
                    String sMessage = String.Format(ServerMessages_lng.DatabaseNotFound, sName);
                    // This exception is caught just below and wrapped, so callers receive it as
                    // QUANODORInternalPurposeException carrying the not-found message.
                    throw new Exception(sMessage);
                }
            }
            catch (Exception ee)
            {
                throw new QUANODORInternalPurposeException(ee.Message, ee);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DBManager Ressource Mutex", m_Log, "GetDB()");
                m_DatabaseManagerResourceMutex.ReleaseMutex();
            }

            return db;
        }

        /// <summary>
        /// Registers a new Database object under the trimmed name. Only its name, type and a free
        /// folder path are set here, and nothing is loaded. Throws QUANODORInternalPurposeException
        /// if the name already exists, comparing without regard to case.
        /// </summary>
        internal Database CreateDB(String DBName, eDatabaseType DBType)
        {
            String sName = Utilities.TrimmDatabaseName(DBName);

            Database db = null;
            ServerLogging.LogGetMutex("DBManager Ressource Mutex", m_Log, "CreateDB()");
            m_DatabaseManagerResourceMutex.WaitOne();
            try
            {
                // IsDatabaseInList ignores case, so "Sales" is refused when "sales" exists,
                // although the dictionary itself could hold both.
                if (IsDatabaseInList(sName) == false)
                {
                    //create a new database instance
                    db = new Database(m_Log);
                    db.DatabaseName = sName;
                    // GetDirectoryForNewDB takes the mutex again on this thread. This works
                    // because the mutex is recursive, and it keeps the folder choice and the Add
                    // atomic.
                    db.DatabaseDirectory = GetDirectoryForNewDB();
                    db.DBType = DBType;
                    m_MapDatabases.Add(sName, db);
                }
                else
                {
                    String sMessage = String.Format(ServerMessages_lng.DatabaseAlreadyExists, sName);
                    throw new Exception(sMessage);
                }
            }
            catch(Exception ee)
            {
                throw new QUANODORInternalPurposeException(ee.Message, ee);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DBManager Ressource Mutex", m_Log, "CreateDB()");
                m_DatabaseManagerResourceMutex.ReleaseMutex();
            }

            return db;
        }

        /// <summary>
        /// Returns true when the renamed database had status Import at the time of the rename. Both
        /// names are trimmed, and the target-name check here is case-sensitive.
        /// </summary>
        internal bool RenameDB(string OldDBName, string NewDBName)
        {
            String sOldName = Utilities.TrimmDatabaseName(OldDBName);
            String sNewName = Utilities.TrimmDatabaseName(NewDBName);
            bool renamedDatabaseIsCurrentlyUsed = false;
            ServerLogging.LogGetMutex("DBManager Ressource Mutex", m_Log, "RenameDB()");
            m_DatabaseManagerResourceMutex.WaitOne();
            try
            {
                Database oldObj;
                if (m_MapDatabases.TryGetValue(sOldName, out oldObj))
                {
                    Database newObj;
                    if (m_MapDatabases.TryGetValue(sNewName, out newObj))
                    {
                        String sMessage = String.Format(ServerMessages_lng.DatabaseAlreadyExists, sNewName);
                        throw new Exception(sMessage);
                    }
                    else
                    {
                        // The status is read before the rename so the result reflects the database
                        // as it was.
                        renamedDatabaseIsCurrentlyUsed = (oldObj.GetStatus() == eDatabaseConfigurationStatus.Import);
                        // The Database object is renamed first. If Rename throws, the map is left
                        // unchanged because the key swap below has not happened yet.
                        oldObj.Rename(sNewName);
                        // The new key is added before the old one is removed, so the object is
                        // never missing from the map while it is being renamed.
                        m_MapDatabases.Add(sNewName, oldObj);
                        m_MapDatabases.Remove(sOldName);
                    }
                }
                else
                {
                    String sMessage = String.Format(ServerMessages_lng.DatabaseNotFound, sOldName);
                    throw new Exception(sMessage);
                }
            }
            catch (Exception ee)
            {
                throw new QUANODORInternalPurposeException(ee.Message, ee);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DBManager Ressource Mutex", m_Log, "RenameDB()");
                m_DatabaseManagerResourceMutex.ReleaseMutex();
            }
            return renamedDatabaseIsCurrentlyUsed;
        }

        /// <summary>
        /// Deletes the database through Database.DeleteDB and then drops it from the map. It
        /// returns true if its status was Import, and an unknown name throws
        /// QUANODORInternalPurposeException.
        /// </summary>
        internal bool DeleteDB(string DBName, bool forceDeletion)
        {
            bool renamedDatabaseIsCurrentlyUsed = false;
            Database db = null;
            String sName = Utilities.TrimmDatabaseName(DBName);
            ServerLogging.LogGetMutex("DBManager Ressource Mutex", m_Log, "DeleteDB()");
            m_DatabaseManagerResourceMutex.WaitOne();
            try
            {
                if (m_MapDatabases.TryGetValue(sName, out db))
                {
                    renamedDatabaseIsCurrentlyUsed = (db.GetStatus() == eDatabaseConfigurationStatus.Import);
                    db.DeleteDB(forceDeletion);
                    // The entry is removed only after DeleteDB succeeds. If that call throws, the
                    // database stays registered.
                    m_MapDatabases.Remove(sName);
                }
                else
                {
                    String sMessage = String.Format(ServerMessages_lng.DatabaseNotFound, sName);
                    throw new Exception(sMessage);
                }
            }
            catch (Exception ee)
            {
                throw new QUANODORInternalPurposeException(ee.Message, ee);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DBManager Ressource Mutex", m_Log, "DeleteDB()");
                m_DatabaseManagerResourceMutex.ReleaseMutex();
            }

            return renamedDatabaseIsCurrentlyUsed;
        }

        /// <summary>
        /// Holds the mutex for the whole sweep so no database can be added midway. GetListDBs and
        /// DeleteDB re-acquire it recursively on this thread.
        /// </summary>
        internal void DeleteAllDBs()
        {
            ServerLogging.LogGetMutex("DBManager Ressource Mutex", m_Log, "DeleteAllDBs()");
            m_DatabaseManagerResourceMutex.WaitOne();
            try
            {
                //get all dbs of dbmanager
                List<String> allDBs = GetListDBs(true);

                //delete all databases
                for (int i = 0; i < allDBs.Count; i++)
                {
                    DeleteDB(allDBs[i], true);
                }

            }
            catch (Exception e)
            {
                throw new QUANODORInternalPurposeException(e.Message, e);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DBManager Ressource Mutex", m_Log, "DeleteAllDBs()");
                m_DatabaseManagerResourceMutex.ReleaseMutex();
            }

        }

        /// <summary>
        /// Scans the global directory for database folders and loads each one, registering it under
        /// its stored name or under a suffixed copy name. OnServerStatusChanged is raised with
        /// eKSSRunning on each normal return, whether or not any database was found.
        /// </summary>
        private void LoadDBsFromDir()
        {

            // A missing directory is only logged as a warning, and the server is still reported as
            // running with no databases.
            if (!Directory.Exists(GlobalDirectoryPath))
            {
                String msg = String.Format(ServerMessages_lng.WrongFolderPath, GlobalDirectoryPath);
                ServerLogging.LogWarn(msg, m_Log);

                if (OnServerStatusChanged != null)
                    OnServerStatusChanged(eKSSStatus.eKSSRunning);
                return;
            }

            //get instance to directory info
            DirectoryInfo DirInfo = new DirectoryInfo(GlobalDirectoryPath);
            if (DirInfo == null || DirInfo.GetDirectories().Length == 0)
            {
                if (OnServerStatusChanged != null)
                    OnServerStatusChanged(eKSSStatus.eKSSRunning);
                return;
            }

            foreach (DirectoryInfo d in DirInfo.GetDirectories())
            {
                // Contains matches "DB_" anywhere in the folder name, not only at the start.
                if (d.Name.Contains(m_DefaultDBDirectoryStartName))
                {
                    //create new instance of database
                    Database db;

                    //check database folder
                    String dbFilePath = System.IO.Path.Combine(GlobalDirectoryPath, d.Name);
                    dbFilePath = System.IO.Path.Combine(dbFilePath, Database.DefaultFilename);
                    // A folder without the database file is treated as debris and deleted
                    // recursively. If deletion fails, the failure is logged and the scan goes on.
                    if (!File.Exists(dbFilePath))
                    {
                        try
                        {
                            Directory.Delete(d.FullName, true);
                        }
                        catch
                        {
                            String msg = String.Format(ServerMessages_lng.FailDeleteDirectory, d.FullName);
                            ServerLogging.LogWarn(msg, m_Log);
                        }
                        continue;
                    }

                    db = new Database(m_Log);
                    // load settings, delete inactive dirs, test db, etc.
                    string tmpDbName;
                    String DBName = String.Empty;
                    try
                    {
                        // Loads the stored settings and reports the stored name through tmpDbName.
                        // An internal exception is taken as already logged and the folder is
                        // skipped, while any other exception is logged and the folder skipped.
                        db.LoadDatabaseSettings(dbFilePath, true, out tmpDbName);

                        // TrimmedDBName
                        DBName = Utilities.TrimmDatabaseName(tmpDbName);
                    }
                    catch (QUANODORInternalPurposeException)
                    {
                        //already logged
                        continue;
                    }
                    catch (Exception e)
                    {
                        ServerLogging.LogError(e.Message, m_Log);
                        continue;
                    }

                    // A name that is empty after trimming is not registered, and that database
                    // object is dropped.
                    if (DBName.Length > 0)
                    {

                        // add it into the local map

                        ServerLogging.LogGetMutex("DBManager Ressource Mutex", m_Log, "LoadDBsFromDir()");
                        m_DatabaseManagerResourceMutex.WaitOne();
                        try
                        {
                            Database existingDatabase;
                            if (!m_MapDatabases.TryGetValue(DBName, out existingDatabase))
                            {
                                m_MapDatabases.Add(DBName, db);
                            }
                            else
                            {
                                // The stored name is already taken, so the first free suffix is
                                // searched. For example, "Sales" taken and "Sales_1" taken but
                                // "Sales_2" free gives "Sales_2".
                                bool bRewrite = false;
                                String lCopyName = String.Empty;
                                int iRename = 1;
                                while (!bRewrite)
                                {
                                    // rename database
                                    // find an empty space index
                                    lCopyName = String.Concat(DBName, "_", iRename.ToString());
                                    if (!m_MapDatabases.TryGetValue(lCopyName, out existingDatabase))
                                    {
                                        bRewrite = true;
                                    }
                                    else if (iRename == Int32.MaxValue)
                                    {
                                        String sMsg = String.Format(ServerMessages_lng.FailRenameExistingOnLoad, DBName);
                                       throw new Exception(sMsg);
                                    }
                                    iRename++;
                                }
                                
                                string msg = String.Format(ServerMessages_lng.FoundDatabaseNameTwice, DBName, lCopyName);
                                ServerLogging.LogInfo(msg, m_Log);

                                //store it to bring it back online
                                Boolean wasActive = db.ActiveDatabase;
                                //deactivate database
                                if (db.ActiveDatabase)
                                {
                                    db.DeactivateDatabase();
                                }
                                db.Rename(lCopyName);
                                //reactivate the database
                                if (wasActive)
                                {
                                    db.ActivateDatabase();
                                }
                                m_MapDatabases.Add(lCopyName, db);
                            }

                        }
                        catch (QUANODORInternalPurposeException)
                        {
                            // The continue still runs the finally block, so the mutex is released
                            // before the next folder.
                            continue;
                        }
                        catch (Exception e1)
                        {
                            ServerLogging.LogError(e1.Message, m_Log);
                            continue;
                        }
                        finally
                        {
                            ServerLogging.LogReleaseMutex("DBManager Ressource Mutex", m_Log, "LoadDBsFromDir()");
                            m_DatabaseManagerResourceMutex.ReleaseMutex();
                        }

                    }

                }
            }

            // Initialize count of PerformanceCounter
            InitializeCountOfPerformanceCounter();

            if (OnServerStatusChanged != null)
                OnServerStatusChanged(eKSSStatus.eKSSRunning);
        }

        /// <summary>
        /// Sets the active-database performance counter to the number of active databases. Any
        /// exception is swallowed, including one raised when GetListDBs times out and returns null,
        /// and the counter keeps its old value.
        /// </summary>
        private void InitializeCountOfPerformanceCounter()
        {
            try
            {
                QUANODORPerformanceCounter.NumberOfActiveDatabases.RawValue = GetListDBs(false).Count;
            }
            catch
            { }
        }

        /// <summary>
        /// Collects import settings for every registered database, active or not. Each GetDB call
        /// locks the mutex separately, so a database deleted in between makes GetDB throw
        /// QUANODORInternalPurposeException.
        /// </summary>
        internal List<ImportDatabaseSettings> GetListImportDatabaseSettings()
        {
            List<ImportDatabaseSettings> lOutResult = new List<ImportDatabaseSettings>();

            List<String> lDBNames = GetListDBs(true);

            Database lCurrDb;

            foreach (string lDbName in lDBNames)
            {
                lCurrDb = GetDB(lDbName);
                lOutResult.Add(lCurrDb.GetImportSettings());
            }

            return lOutResult;
        }

        /// <summary>
        /// Picks the first path of the form "DB_n" under the global directory, counting n from 0.
        /// The folder must not exist on disk and must not already be assigned to a registered
        /// database. For example, if DB_0 exists and DB_1 belongs to a database whose folder is not
        /// yet on disk, the result is DB_2. The folder is only chosen here, not created.
        /// </summary>
        private String GetDirectoryForNewDB()
        {
            String sDir = String.Empty;
            String sDirName = String.Empty;
            uint iCounter = 0;
            bool bFoundDirName = false;

            // create new database environment: create unique subdir
            if (Directory.Exists(GlobalDirectoryPath))
            {
                DirectoryInfo DirInfo = new DirectoryInfo(GlobalDirectoryPath);

                // bFoundDirName is reset when a candidate is already assigned, so the loop goes on
                // to the next number. If all candidates are taken, the check after the loop
                // throws.
                for (;iCounter < UInt32.MaxValue && !bFoundDirName; iCounter++)
                {
                    sDirName = m_DefaultDBDirectoryStartName + iCounter.ToString();
                    sDir = System.IO.Path.Combine(GlobalDirectoryPath, sDirName);

                    if (!Directory.Exists(sDir))
                    {
                        bFoundDirName = true;

                        ServerLogging.LogGetMutex("DBManager Ressource Mutex", m_Log, "GetDirectoryForNewDB()");
                        m_DatabaseManagerResourceMutex.WaitOne();
                        try
                        {
                            // check whether dir is used
                            foreach (KeyValuePair<String, Database> pair in m_MapDatabases)
                            {
                                // Registered paths are compared exactly to the combined candidate
                                // path, with the same case and format.
                                if (String.Compare(pair.Value.DatabaseDirectory, sDir) == 0)
                                {
                                    // dir is already used
                                    bFoundDirName = false;
                                    break;
                                }
                            }
                        }
                        catch (Exception ee)
                        {
                            throw new QUANODORInternalPurposeException(ee.Message, ee);
                        }
                        finally
                        {
                            ServerLogging.LogReleaseMutex("DBManager Ressource Mutex", m_Log, "GetDirectoryForNewDB()");
                            m_DatabaseManagerResourceMutex.ReleaseMutex();
                        }
                    }
                }
            }
            else
            {
                String sMsg = String.Format(ServerMessages_lng.NoAccessToGlobalDirectory, GlobalDirectoryPath);
                ServerLogging.LogWarn(sMsg, m_Log);
                throw new QUANODORInternalPurposeException(sMsg);
            }

            if (!bFoundDirName)
            {
                String sMsg = String.Format(ServerMessages_lng.NoDirNameFoundForNewDB);
                ServerLogging.LogWarn(sMsg, m_Log);
                throw new QUANODORInternalPurposeException(sMsg);
            }
            return sDir;
        }

        /// <summary>
        /// Matches by lowercasing both sides, so the test ignores case. It returns false if the map
        /// has not been created.
        /// </summary>
        private Boolean IsDatabaseInList(String DatabaseName)
        {
            bool bFound = false;

            if (m_MapDatabases != null)
            {
                foreach (KeyValuePair<String, Database> iterator in m_MapDatabases)
                {
                    if (iterator.Key.ToLower() == DatabaseName.ToLower())
                    {
                        bFound = true;
                        break;
                    }
                }
            }

            return bFound;

        }

        #region Properties

        internal String GlobalDirectoryPath
        {
            get;
            private set;
        }

        #endregion

        #region IExportableServer Members   

        /// <summary>
        /// Reads the extracted content file and settles a final name for each database under the
        /// mutex. It registers new Database objects for entries that will not overwrite, then
        /// starts one import thread per entry outside the mutex. The returned list holds every
        /// final name, including overwritten ones.
        /// </summary>
        internal List<String> ImportExportedDatabases(string tempExtractedFolderName,
                                                List<ImportDatabaseSettings> settings,
                                                DeleteZipFileSettings deleteZipSettings)
        {
            //first, deserialize the content file, then check it.
            //after all checks are ready -> create databases (if they dosen't exist)
            List<DatabaseImportExportSettings> inputSettings = DatabaseImportExportSettings.ReadContentFileAndSettings(tempExtractedFolderName, settings, DatabaseImportExportSettings.VersionNumber);

            #region Check the settings in the content file
            //put the name of databases which we need to create into this list
            List<String> outCreatedDatabases = new List<string>();

            String newDBName = String.Empty;
            bool overwriteExisting = false;

            ServerLogging.LogGetMutex("DBManager Ressource Mutex", m_Log, "ImportExportedDatabases()");
            m_DatabaseManagerResourceMutex.WaitOne();
            try
            {
                foreach (DatabaseImportExportSettings setting in inputSettings)
                {
                    newDBName = setting.DatabaseName;
                    overwriteExisting = false;
                    if (IsDatabaseInList(newDBName))
                    {
                        if (setting.OverwriteExisting == true)
                        {
                            overwriteExisting = true;
                            // Overwrite targets the existing entry under its registered spelling,
                            // which may differ in case from the imported name.
                            newDBName = m_MapDatabases.Keys.First(key => key.ToLower() == newDBName.ToLower());
                        }
                        else
                        {
                            // Without overwrite, the loop searches for a free suffix. For example,
                            // if "Sales" exists and "Sales_0" is taken, it strips after the last
                            // '_' and tries "Sales_1", then "Sales_2". The existence check here is
                            // case-sensitive.
                            newDBName = newDBName + "_0";
                            overwriteExisting = false;

                            //iterate through the name, find a name which doesn't exist
                            int counter = 1;
                            while (true)
                            {
                                if (m_MapDatabases.ContainsKey(newDBName) == false)
                                    break;

                                newDBName = newDBName.Remove(newDBName.LastIndexOf('_') + 1);
                                newDBName = newDBName + counter;
                                counter++;
                            }
                        }
                    }                    

                    // The chosen name and overwrite flag are written back into the setting,
                    // because ImportDatabaseFromFolder looks the database up by this name.
                    setting.DatabaseName = newDBName;
                    outCreatedDatabases.Add(newDBName);
                    setting.OverwriteExisting = overwriteExisting;
                    if (!overwriteExisting)
                    {
                        //create database object, store it in dbManager
                        this.CreateDB(newDBName, setting.DatabaseType);
                    }
                }
            }
            catch (Exception e)
            {
                throw new QUANODORInternalPurposeException(e.Message, e);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DBManager Ressource Mutex", m_Log, "ImportExportedDatabases()");
                m_DatabaseManagerResourceMutex.ReleaseMutex();
            }

            // copy databases from directory to configuration
            //start threads, new thread for each import
            //call database thread methods, each thread must know where to put the tables: which is db object
            //call database methods to extract hierarchy files
            #endregion

            try
            {
                // Each call only starts a thread, so this loop returns quickly while imports keep
                // running.
                inputSettings.ForEach(databaseSetting =>
                {
                    ImportDatabaseFromFolder(databaseSetting, deleteZipSettings);
                });
            }
            finally
            {
                //once this repeated action completes, close the zip file and delete the temp folder
                ParameterizedThreadStart cleanupThread;
                // The cleanup thread starts even if starting an import threw. It receives the same
                // DeleteZipFileSettings whose RunningThreads list holds the started import
                // threads.
                cleanupThread = new ParameterizedThreadStart(Utilities.ThreadCleanupZip);
                new Thread(cleanupThread) { Name = "Thread Cleanup Zip" }.Start(deleteZipSettings);
            }

            return outCreatedDatabases;
        }

        /// <summary>
        /// Starts a background import for one database if the revision numbers call for it. A name
        /// not in the map is silently ignored.
        /// </summary>
        private void ImportDatabaseFromFolder(DatabaseImportExportSettings databaseSetting,
                                                DeleteZipFileSettings zipFileSettings)
        {
            Database db = null;
            ServerLogging.LogGetMutex("DBManager Ressource Mutex", m_Log, "ImportDatabaseFromFolder()");
            m_DatabaseManagerResourceMutex.WaitOne();
            try
            {
                m_MapDatabases.TryGetValue(databaseSetting.DatabaseName, out db);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DBManager Ressource Mutex", m_Log, "ImportDatabaseFromFolder()");
                m_DatabaseManagerResourceMutex.ReleaseMutex();
            }
            if (db != null)
            {
                // For example, with current revision 5 and incoming 7 the import runs. With 7 and
                // 7 it is skipped and logged. With a current revision of 0 it always runs.
                int currentRevisionNumber = db.GetCurrentRevisionNumber();

                // If both revision number is zero, import is needed, as one of the revision numbers could be zero only on old databases,
                // which don not have revision table.
                //
                // Also if we import from revision 1 up to 11, but revision 7 was lost, then import is also needed, and it should be done now, in the next callback.

                if (currentRevisionNumber == 0 ||
                    databaseSetting.DatabaseRevisionNumber == 0 ||
                    (currentRevisionNumber < databaseSetting.DatabaseRevisionNumber))
                {
                    // The import runs on the Database object itself, with the setting as the
                    // thread argument.
                    ParameterizedThreadStart importThreadStart = new ParameterizedThreadStart(db.ImportExportedDatabaseThread);
                    Thread importThread = new Thread(importThreadStart);
                    importThread.Name = "ImportDbThreadFromFolder - " + databaseSetting.DatabaseName;
                    importThread.Start(databaseSetting);
                    // The thread is recorded so the cleanup thread started by
                    // ImportExportedDatabases can see which imports are still running.
                    zipFileSettings.RunningThreads.Add(importThread);
                }
                else
                {
                    string msg = String.Format(ServerLog_lng.LogSkipImportCauseRevisionNumberIsEqual, databaseSetting.DatabaseName, databaseSetting.DatabaseRevisionNumber);
                    ServerLogging.LogInfo(msg, m_Log);
                }
            }
        }

        /// <summary>
        /// Exports databases by settings
        /// </summary>
        /// <param name="settings">List of database names to export into a zip file</param>
        /// <returns>Stream of the ZIP file with the databases and the content file, or null if the connection was aborted</returns>
        internal Stream ExportDatabases(List<ExportDatabaseOptions> settings, string password)
        {
            // The whole archive is built in memory and handed back to the caller as a stream.
            MemoryStream outZipFile = new MemoryStream();
            MemoryStream contentFile = new MemoryStream();

            try
            {
                using (Galtarix.Utils.ZIP.ZipFile zipfile = new ZipFile(outZipFile))
                {
                    if (!String.IsNullOrEmpty(password))
                    {
                        zipfile.Password = password;
                    }
                    Database db = null;
                    // Each exported database gets its own folder, numbered by export order:
                    // Database_0, Database_1, and so on. Names not found are skipped without using
                    // up a number.
                    String dbDirectoryName = "Database_";
                    String actualDirectoryName;
                    String actualDirectoryWithoutLocalTables;
                    int exportCount = 0;

                    //write initial options into the content file
                    XmlWriter contenFileStream;
                    contenFileStream = StartWriteContentFile(contentFile);

                    DatabaseImportExportSettings actualExportSetting = null;

                    foreach (ExportDatabaseOptions lExportDatabaseOptions in settings)
                    {
                        bool lFound;
                        ServerLogging.LogGetMutex("DBManager Ressource Mutex", m_Log, "ExportDatabases()");
                        m_DatabaseManagerResourceMutex.WaitOne();
                        try
                        {
                            // The mutex is held only for the lookup. The files are read afterwards
                            // without it.
                            lFound = m_MapDatabases.TryGetValue(lExportDatabaseOptions.DatabaseName, out db);
                        }
                        finally
                        {
                            ServerLogging.LogReleaseMutex("DBManager Ressource Mutex", m_Log, "ExportDatabases()");
                            m_DatabaseManagerResourceMutex.ReleaseMutex();
                        }
                        if (lFound)
                        {
                            actualDirectoryName = dbDirectoryName + exportCount.ToString();

                            // If full export is selected, we need to zip the whole database folder
                            // If partial export is selected, we need to zip the db file only
                            if (lExportDatabaseOptions.FullExport == true)
                            {
                                // A full export adds the database file plus its current
                                // subdirectory, placed under the same relative subfolder inside
                                // the archive folder. A partial export adds only the file.
                                string zipSourceDatabaseFile = System.IO.Path.Combine(db.DatabaseDirectory, Database.DefaultFilename);
                                string zipSourceDatabaseDir = System.IO.Path.Combine(db.DatabaseDirectory, db.GetCurrentSubdirectory());

                                actualDirectoryWithoutLocalTables = System.IO.Path.Combine(actualDirectoryName, db.GetCurrentSubdirectory());

                                zipfile.AddFile(zipSourceDatabaseFile, actualDirectoryName);
                                zipfile.AddDirectory(zipSourceDatabaseDir, actualDirectoryWithoutLocalTables);
                            }
                            else
                            {
                                string zipSourceDatabaseFile = System.IO.Path.Combine(db.DatabaseDirectory, Database.DefaultFilename);
                                zipfile.AddFile(zipSourceDatabaseFile, actualDirectoryName);
                            }


                            actualExportSetting = new DatabaseImportExportSettings();
                            actualExportSetting.DatabaseName = lExportDatabaseOptions.DatabaseName;
                            actualExportSetting.Folder = actualDirectoryName;
                            actualExportSetting.FullExport = lExportDatabaseOptions.FullExport;
                            actualExportSetting.DatabaseType = db.DBType;

                            //put all settings into the file
                            AddDatabaseToContentFile(actualExportSetting, ref contenFileStream);

                            exportCount++;
                        }
                    }

                    //close the Content file's xml file
                    EndWriteContentFile(contenFileStream);

                    // The content file is added at the archive root under the fixed name the
                    // import side reads.
                    zipfile.AddFileStream(DatabaseImportExportSettings.ImportExportContentFilename, string.Empty, contentFile);

                    zipfile.Save();

                    contenFileStream.Close();

                    outZipFile.Flush();

                    // The stream is rewound after saving so the caller reads the archive from its
                    // first byte.
                    outZipFile.Position = 0;
                }

                return outZipFile;
            }
            catch (System.ServiceModel.CommunicationObjectAbortedException)
            {
                // A connection aborted during export returns null instead of throwing, as the
                // summary states, and so does a socket error below.
                return null;
            }
            catch (System.Net.Sockets.SocketException)
            {
                //when the client cancels the operation
                return null;
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Before we start with the export we need to write the export settings, which will
        /// be the content file.
        /// </summary>
        private static XmlWriter StartWriteContentFile(Stream fileStream)
        {
            // OmitXmlDeclaration makes WriteStartDocument produce no XML declaration, so the
            // content starts directly with the DatabaseSettings element.
            XmlWriterSettings settings = new XmlWriterSettings();
            settings.Encoding = Encoding.UTF8;
            settings.Indent = true;
            settings.IndentChars = "  "; //two space characters
            settings.OmitXmlDeclaration = true;

            XmlWriter contenFileStream = XmlWriter.Create(fileStream, settings);

            contenFileStream.WriteStartDocument();
            // This opens the root element and the Version element. The root stays open, and the
            // caller must close it through EndWriteContentFile after adding databases.
            contenFileStream.WriteStartElement("DatabaseSettings");

            //export the version number into the contentfile
            contenFileStream.WriteStartElement("Version");
            contenFileStream.WriteValue(DatabaseImportExportSettings.VersionNumber);
            contenFileStream.WriteEndElement();

            return contenFileStream;
        }

        /// <summary>
        /// Writes one Database element with its name, folder, full-export flag and type. The type
        /// is written as its integer value, which the reader must map back to eDatabaseType.
        /// </summary>
        private void AddDatabaseToContentFile(DatabaseImportExportSettings settings, ref XmlWriter fileStream)
        {
            //write the settings of the database
            fileStream.WriteStartElement("Database");
            fileStream.WriteStartElement("DatabaseName");
            fileStream.WriteValue(settings.DatabaseName);
            fileStream.WriteEndElement(); //DatabaseName

            fileStream.WriteStartElement("DatabaseFolder");
            fileStream.WriteValue(settings.Folder);
            fileStream.WriteEndElement(); //DatabaseFolder

            fileStream.WriteStartElement("FullExport");
            fileStream.WriteValue(settings.FullExport);
            fileStream.WriteEndElement(); //FullExport

            fileStream.WriteStartElement("DatabaseType");
            fileStream.WriteValue((int)settings.DatabaseType);
            fileStream.WriteEndElement(); //DatabaseType

            fileStream.WriteEndElement(); //Database
        }

        /// <summary>
        /// Flushing pushes all buffered XML into the underlying stream before the caller adds that
        /// stream to the archive.
        /// </summary>
        private static void EndWriteContentFile(XmlWriter xmlFile)
        {
            xmlFile.WriteEndElement(); //DatabaseSettings

            xmlFile.WriteEndDocument();
            xmlFile.Flush();
        }

        #endregion

        #region IDisposable implementation

        /// <summary>
        /// Stops the update thread first, so no update pass races the teardown. It then disposes
        /// every database under the mutex and closes the mutex.
        /// </summary>
        public void Dispose()
        {
            m_bCancelAutomaticUpdate = true;
            m_StopAutoUpdateEvent.Set();
            ServerLogging.LogDebug("Dispose() - Wait Automatic Update thread to finish", m_Log);
            // Waits up to 2 seconds for a normal exit. After that, Interrupt raises
            // ThreadInterruptedException in the thread at its next wait, and Dispose waits up to 5
            // more seconds.
            if (!m_ThreadAutomaticUpdate.Join(2000))
            {
                ServerLogging.LogDebug("Dispose() - Automatic Update thread did not finish. Force to interrupt", m_Log);
                m_ThreadAutomaticUpdate.Interrupt();
                m_ThreadAutomaticUpdate.Join(5000);
            }

            ServerLogging.LogGetMutex("DBManager Ressource Mutex", m_Log, "Dispose()");
            m_DatabaseManagerResourceMutex.WaitOne();
            try
            {

                String directory;
                foreach (KeyValuePair<String, Database> d in m_MapDatabases)
                {
                    // Path.Combine returns the second part unchanged when it is already rooted, as
                    // with paths from GetDirectoryForNewDB.
                    directory = System.IO.Path.Combine(GlobalDirectoryPath, d.Value.DatabaseDirectory);
                    //call database instance Dispose()
                    if (System.IO.Directory.Exists(directory))
                    {
                        // Removes leftover directories inside each database folder, keeping only
                        // the active one, before the database is disposed.
                        d.Value.DeleteAllDirectoriesInDBButActiveOne(GlobalDirectoryPath, null);
                    }
                    d.Value.Dispose();
                }

                m_MapDatabases.Clear();
            }
            catch (Exception e)
            {
                ServerLogging.LogError(e.Message, m_Log);
                // Errors are logged and rethrown. The finally block still releases and closes the
                // mutex.
                throw ;
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DBManager Ressource Mutex", m_Log, "Dispose()");
                m_DatabaseManagerResourceMutex.ReleaseMutex();
                // After Close, any further WaitOne on this mutex throws, so the manager must not
                // be used after Dispose.
                m_DatabaseManagerResourceMutex.Close();
            }
        }       

        #endregion
    }
}
