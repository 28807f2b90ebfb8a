/*
 * Manages one searchable database on the server: its settings file, the numbered DB_Files_N
 * folders that hold a local copy of the source and the built search file, imports from text files
 * or relational servers, load-on-demand unloading, scheduled automatic updates and status
 * tracking. An import reserves a new folder, copies or dumps the source into it, builds a
 * RecordSearch file from it and rotates that in as the current revision; the previous revision
 * stays as the old one, and the one before it is deleted. Nearly all members lock the same
 * reentrant Mutex. Searches pin the current revision through RefCount and run outside the lock.
 */
using System;
using System.Collections.Generic;
using System.ServiceModel;
using Galtarix.QUANODOR.ClientInterface;
using Galtarix.Care2;
using System.IO;
using System.Timers;
using Galtarix.QUANODOR.Server.InterfaceImpl;
using Galtarix.QUANODOR.Shared;
using Oracle.DataAccess.Client;
using System.Data.SqlClient;
using System.Diagnostics;
using Galtarix.QUANODOR.Server.RelationalDB;
using Galtarix.QUANODOR.Global;
using Galtarix.QUANODOR.Server.Helper;
using System.Xml;
using Galtarix.QUANODOR.ConfigInterface;
using Galtarix.QUANODOR.Shared.FileOperations;
using System.Threading;
using System.Globalization;
using System.Text;

namespace Galtarix.QUANODOR.Server
{
    /// <summary>
    /// Performs database operations. Multiple databases can be stored as instances of this class.
    /// </summary>
    internal class Database : IDisposable
    {
        /// <summary>
        /// Init runs first because it resets m_Log to null. Assigning the logger afterwards is what
        /// keeps it; swapping the two lines would leave the instance without a logger.
        /// </summary>
        internal Database(ServerLogging serverLogging)
        {
            Init();

            m_Log = serverLogging;    

            // Init does not touch this flag, so the constructor clears it here.
            // CheckAndExecuteAutomaticUpdate only starts an automatic import while it is false.
            m_AutomaticUpdateInProgress = false;
        }

        /// <summary>
        /// Puts every field into the state of a freshly created, inactive text-file database with
        /// no revision. The mutex is created first because ChangeDatabaseStatus, called at the end,
        /// already waits on it.
        /// </summary>
        private void Init()
        {
            m_DatabaseRessourceMutex = new Mutex();

            m_DatabaseCurrent = null;
            m_DatabaseOld = null;
            m_DatabaseHash = string.Empty;
            DatabaseDirectory = string.Empty;
            m_Log = null;

            m_bReady = false;
            m_bCancelImport = false;
            DatabaseName = string.Empty;

            ActiveDatabase = false;
            m_LoadOnDemand = false;

            m_AutomaticUpdate = null;
            // DateTime.MaxValue means no update has been computed yet. CalculateNextUpdate then
            // takes its first-time branch, and CheckAndExecuteAutomaticUpdate finds nothing due.
            m_NextAutomaticUpdate = DateTime.MaxValue;

            m_bGoInErrorState = false;

            const int HOURS = 1;
            const int MINUTES = 0;
            const int SECONDS = 0;

            // This default unload interval of one hour is used when the settings file has no
            // LoadOnDemandTimer element.
            m_LoadOnDemandTimer = new TimeSpan(HOURS, MINUTES, SECONDS);

            m_ImportedRecords = 0;
            m_TotalRecordsToImport = 0;

            m_LastDurationTimeForImport = new TimeSpan(0);
            m_LastTimeForImport = DateTime.MinValue;

            m_SettingsReloaded = false;

            DBType = eDatabaseType.TextFile;
            m_RelationalSettings = null;
            m_RelationalManager = null;

            // Forced, so the status is set whatever value the field held before.
            ChangeDatabaseStatus(eDatabaseConfigurationStatus.Created, true);
        }

        internal static XmlWriterSettings DatabaseXmlWriterSettings = new XmlWriterSettings { Encoding = Encoding.UTF8, Indent = true, IndentChars = "  ", OmitXmlDeclaration = true };

        /// <summary>
        /// Reads a settings file, checks that its revision folder and source copy exist, and
        /// installs that revision. For an active database that is not load-on-demand, it also
        /// starts a thread to open the search file. With changeDatabaseStatus true, the status goes
        /// Loading then Ready and the folders of other revisions are deleted.
        /// ImportExportedDatabaseThread passes false and does its own status handling. Any failure
        /// sets Error and is rethrown wrapped in the internal-purpose exception; dbName then holds
        /// whatever name was read before the failure.
        /// </summary>
        internal void LoadDatabaseSettings(string xmlFilePath, bool changeDatabaseStatus, out string dbName)
        {
            if (changeDatabaseStatus)
            {
                ChangeDatabaseStatus(eDatabaseConfigurationStatus.Loading, true);
            }

            dbName = string.Empty;

            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "LoadDatabaseSettings()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                // Load writes fields such as m_LoadOnDemand and DatabaseDirectory directly, so
                // they change even when a later step here fails.
                DatabaseRepresentation databaseRepresentationItem = Load(xmlFilePath, out dbName);

                string crp2Filename, textFilename;

                // testIfFilesExists is dependening on the "SubDirectoryName"
                TestIfFilesExits(xmlFilePath, databaseRepresentationItem, changeDatabaseStatus, out crp2Filename, out textFilename);

                // When a revision is already installed, the loaded one is rotated in as an import
                // does: it becomes current, the previous current becomes old, and the older folder
                // is deleted.
                if (m_DatabaseCurrent != null)
                {
                    ReMapCurrentDatabaseCalculateUpdatesAndCreateHash(databaseRepresentationItem, textFilename);
                }
                else
                {
                    m_DatabaseCurrent = databaseRepresentationItem;
                }

                // Load-on-demand databases are not opened here; Search opens them on first use.
                if (ActiveDatabase && m_LoadOnDemand == false)
                {
                    // The thread starts while this method still owns the mutex. Any mutex wait on
                    // the new thread can therefore only succeed after the finally block below has
                    // released it.
                    LoadDatabaseThread loadDatabase = new LoadDatabaseThread(crp2Filename, textFilename, m_Log, this);

                    Thread loadDatabaseThread = new Thread(loadDatabase.LoadDatabaseFunction);
                    loadDatabaseThread.Name = "LoadDatabaseThread DB = " + dbName;

                    // Force all ressources, running in the importing thread to indentical culture settings.
                    // This avoid errors in the processing, if a ressource, which is loaded in an other thread, gets a
                    // different culture or UICulture setting.
                    if (!string.IsNullOrEmpty(GlobalSettings.Language))
                    {
                        loadDatabaseThread.CurrentCulture = CultureInfo.CreateSpecificCulture(GlobalSettings.Language);
                        loadDatabaseThread.CurrentUICulture = new CultureInfo(GlobalSettings.Language);
                    }

                    loadDatabaseThread.Start();
                }

                // Scheduling uses the settings just read. It does nothing unless an enabled
                // automatic update exists and the current revision does not come from an uploaded
                // file.
                CalculateNextUpdate();

                // Search refuses queries until this flag is set.
                m_bReady = true;

                if (changeDatabaseStatus == true)
                {
                    ChangeDatabaseStatus(eDatabaseConfigurationStatus.Ready, true);
                }

                string logMessage = string.Format(ServerLog_lng.LoadDatabaseSuccessfully, DatabaseName);
                ServerLogging.LogDebug(logMessage, m_Log);
            }
            catch (Exception exc)
            {
                string message = string.Format(ServerLog_lng.ErrorLoadDatabase, dbName, exc.Message);
                ServerLogging.LogError(message, m_Log);

                ChangeDatabaseStatus(eDatabaseConfigurationStatus.Error, false);

                // The caller gets a QUANODORInternalPurposeException carrying the original exception.
                // The finally block still releases the mutex.
                throw new QUANODORInternalPurposeException(message, exc);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "LoadDatabaseSettings()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Reads the settings file into locals and fields, then publishes the name, active flag,
        /// type and directory through the properties. For a relational database, m_SettingsReloaded
        /// follows whether the stored password was read as encrypted; a false value there later
        /// makes ActivateDatabase refuse. Text-file databases always count as reloaded here.
        /// </summary>
        private DatabaseRepresentation Load(string xmlFilePath, out string databaseName)
        {
            DatabaseRepresentation databaseRepresentationItem = null;
            databaseName = String.Empty;

            string databaseDirectory = string.Empty;
            bool isActive = false;
            eDatabaseType databaseType = eDatabaseType.TextFile;
            bool passwordEncryptionSuccessfull = false;

            // Fields passed by ref are overwritten only for elements present in the file. An
            // absent element leaves the field's current value in place.
            ReadXmlSettings(xmlFilePath, ref databaseName, ref isActive, ref m_LoadOnDemand, ref m_LoadOnDemandTimer, ref databaseDirectory, ref databaseType, ref m_DatabaseHash, ref m_FileSize, ref m_LastWriteTime, ref m_LastTimeForImport, ref databaseRepresentationItem, ref m_TotalRecordsToImport, ref m_AutomaticUpdate, ref m_RelationalSettings, ref m_bGoInErrorState, ref m_Log, ref passwordEncryptionSuccessfull);

            if (databaseType == eDatabaseType.TextFile)
            {
                m_SettingsReloaded = true;
            }
            else
            {
                m_SettingsReloaded = passwordEncryptionSuccessfull;
            }

            DatabaseName = databaseName;
            ActiveDatabase = isActive;
            DBType = databaseType;
            DatabaseDirectory = databaseDirectory;

            return databaseRepresentationItem;
        }

        /// <summary>
        /// Walks every node of the settings file and fills the ref argument that matches each
        /// recognised element name. Unknown names are skipped and element order does not matter.
        /// The nested DatabaseRepresentation, AutomaticUpdateSettings and
        /// RelationalConnectionSettings objects read their own content from the reader. A missing
        /// file raises an exception whose message uses the dbName passed in, because nothing has
        /// been read yet.
        /// </summary>
        private static void ReadXmlSettings(string xmlFilePath,
                                            ref String dbName,
                                            ref bool isActive,
                                            ref bool loadOnDemand,
                                            ref TimeSpan loadOnDemandTimer,
                                            ref string dbDirectory,
                                            ref eDatabaseType databaseType,
                                            ref string dbHash,
                                            ref long fileSize,
                                            ref DateTime lastWriteTime,
                                            ref DateTime lastImportTime,
                                            ref DatabaseRepresentation databaseRepresentationItem,
                                            ref long totalRecords,
                                            ref AutomaticUpdate automaticUpdate,
                                            ref RelationalConnectionObject relationalConnectionSetting,
                                            ref bool goInErrorState,
                                            ref ServerLogging logger,
                                            ref bool passwordEncryptionSuccessfull)
        {
            if (File.Exists(xmlFilePath) == false)
            {
                string message = string.Format(ServerMessages_lng.FailAccessDBSettingsFile, dbName, xmlFilePath);
                throw new Exception(message);
            }

            XmlTextReader reader = new XmlTextReader(xmlFilePath);
            // No external resources are resolved while the file is parsed.
            reader.XmlResolver = null;

            int version = 0;

            try
            {
                while (reader.Read())
                {
                    switch (reader.Name)
                    {
                        case "DatabaseName":
                            dbName = reader.ReadElementContentAsString();
                            dbName = Utilities.TrimmDatabaseName(dbName);
                            break;
                        case "DatabaseIsActive":
                            isActive = reader.ReadElementContentAsBoolean();
                            break;
                        case "LoadOnDemand":
                            loadOnDemand = reader.ReadElementContentAsBoolean();
                            break;
                        case "LoadOnDemandTimer":
                            // The stored number is a tick count, matching WriteXmlSettings, which
                            // writes loadOnDemandTimer.Ticks. For example, one hour round-trips as
                            // 36000000000.
                            long loadOnDemandInMs = reader.ReadElementContentAsLong();
                            loadOnDemandTimer = new TimeSpan(loadOnDemandInMs);
                            break;
                        case "DatabaseDirectory":
                            dbDirectory = reader.ReadElementContentAsString();
                            break;
                        case "DatabaseType":
                            // Stored as the enum's integer value, the same way WriteXmlSettings
                            // writes it.
                            databaseType = (eDatabaseType)reader.ReadElementContentAsInt();
                            break;
                        case "DatabaseHash":
                            dbHash = reader.ReadElementContentAsString();
                            break;
                        case "FileSize":
                            fileSize = reader.ReadElementContentAsLong();
                            break;
                        case "LastWriteTime":
                            lastWriteTime = reader.ReadElementContentAsDateTime();
                            break;
                        case "DatabaseRepresentation":
                            // An object passed in is reused and filled; a caller that passes null
                            // gets a new one.
                            if (databaseRepresentationItem == null)
                            {
                                databaseRepresentationItem = new DatabaseRepresentation();
                            }
                            databaseRepresentationItem.Load(reader);
                            break;
                        case "TotalRecords":
                            totalRecords = reader.ReadElementContentAsLong();
                            break;
                        case "AutomaticUpdateSettings":
                            if (automaticUpdate == null)
                            {
                                automaticUpdate = new AutomaticUpdate();
                            }
                            automaticUpdate.Load(reader);
                            break;
                        case "RelationalConnectionSettings":
                            // The flag is reset for each settings block, so it reflects only the
                            // last RelationalConnectionSettings element read.
                            passwordEncryptionSuccessfull = false;
                            RelationalConnectionObject conn = new RelationalConnectionObject();
                            conn.Load(reader, ref passwordEncryptionSuccessfull);

                            if (!passwordEncryptionSuccessfull)
                            {
                                ServerLogging.LogWarn(string.Format(ServerLog_lng.WarnSQLPasswordNotEncrypted, dbName), logger);
                            }

                            // A block without a view or table name is read and possibly warned
                            // about, but not stored; the previous relationalConnectionSetting
                            // value stays.
                            if (!string.IsNullOrEmpty(conn.ViewOrTable))
                            {
                                relationalConnectionSetting = conn;
                            }  
                            break;
                        case "Version":
                            version = reader.ReadElementContentAsInt();
                            break;
                        case "GoInErrorStateIfImportFails":
                            goInErrorState = reader.ReadElementContentAsBoolean();
                            break;
                        case "LastImportTime":
                            lastImportTime = reader.ReadElementContentAsDateTime();
                            break;
                    }                    
                }
            }
            finally
            {
                // Runs even when an element fails to parse, so the settings file is not left open.
                reader.Close();
            }
        }

        /// <summary>
        /// Resolves the crp2 and text file names of a loaded revision and, when asked, deletes
        /// every other revision folder of the database. DatabaseDirectory is set to the folder
        /// where the settings file actually lies, replacing the value Load read from the file. An
        /// empty SubDirectoryName is treated as an invalid settings file.
        /// </summary>
        private void TestIfFilesExits(string xmlFilePath, DatabaseRepresentation databaseRepresentation, bool deleteDirectories, out string crp2Filename, out string textFilename)
        {
            DatabaseDirectory = Path.GetDirectoryName(xmlFilePath);

            if (databaseRepresentation.SubDirectoryName.Length <= 0)
            {
                throw new Exception(ServerMessages_lng.InvalidXml);
            }

            CheckFilenamesAndCreateFromDirectoryPath(databaseRepresentation.SourceFilename, databaseRepresentation.SubDirectoryName, out crp2Filename, out textFilename);

            DirectoryInfo dbDirectory = new DirectoryInfo(DatabaseDirectory);

            if (deleteDirectories)
            {
                // The parent folder is passed together with DatabaseDirectory. When
                // DatabaseDirectory is a rooted path, Path.Combine in
                // DeleteAllDirectoriesInDBButActiveOne returns it unchanged, so the scan covers
                // this database's own folder.
                DeleteAllDirectoriesInDBButActiveOne(dbDirectory.Parent.FullName, databaseRepresentation);
            }
        }

        /// <summary>
        /// Builds the search-file and source-copy names inside the revision folder from the source
        /// file's base name. For example, source C:\in\cust.txt with folder DB_Files_4 gives
        /// DB_Files_4\cust.crp2, and DB_Files_4\cust.csv or DB_Files_4\cust.txt depending on which
        /// exists, with .csv tried first. A missing search file yields an empty crp2Filename, not
        /// an error. A missing source copy throws.
        /// </summary>
        private void CheckFilenamesAndCreateFromDirectoryPath(string filename, string subDirectoryName, out string crp2Filename, out string textFilename)
        {
            string subDirectory = Path.Combine(DatabaseDirectory, subDirectoryName);
            // Without the revision folder, the whole database folder is removed, ignoring any
            // errors, and the call then fails with the invalid-settings message.
            if (!Directory.Exists(subDirectory))
            {
                string targetDirectory = ServerMessages_lng.InvalidXml;
                try
                {
                    HighAvailabilitySettings highAvailability = new HighAvailabilitySettings(true, new TimeSpan(0, 0, 10));
                    FileOperation.DeleteFolder(DatabaseDirectory, highAvailability);
                }
                catch
                { // try do delete...
                }

                throw new Exception(targetDirectory);
            }

            crp2Filename = Path.Combine(subDirectory, Path.GetFileNameWithoutExtension(filename)) + DBFileExtension;

            string textFile1 = Path.Combine(subDirectory, Path.GetFileNameWithoutExtension(filename)) + DBSourceFileExtension;
            string textFile2 = Path.Combine(subDirectory, Path.GetFileNameWithoutExtension(filename)) + DBSourceFileExtensionAlternative;

            if (!File.Exists(crp2Filename))
            {
                crp2Filename = string.Empty;
            }

            if (File.Exists(textFile1))
            {
                textFilename = textFile1;
            }
            else if (File.Exists(textFile2))
            {
                textFilename = textFile2;
            }
            else
            {
                // The message depends on whether the settings were fully reloaded; Load and
                // ImportThread set m_SettingsReloaded.
                if (m_SettingsReloaded)
                {
                    throw new Exception(string.Format(ServerMessages_lng.ReLoadSourceFilename, DatabaseName));
                }
                else
                {
                    throw new Exception(string.Format(ServerMessages_lng.ReLoadSourceFilename2, DatabaseName));
                }
            }
        }

        /// <summary>
        /// Opens the existing search file of the current revision into memory. For load-on-demand
        /// databases it also starts the countdown after which TimerUnloadDatabase_Elapsed unloads
        /// the file again. Search calls it when it finds the revision unloaded. An empty
        /// crp2Filename, which CheckFilenamesAndCreateFromDirectoryPath returns when the search
        /// file is missing, makes it throw.
        /// </summary>
        internal void LoadFuzzyDatabase(string crp2Filename, string textFilename)
        {
            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "LoadFuzzyDatabase()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                if (!string.IsNullOrEmpty(crp2Filename))
                {
                    m_DatabaseCurrent.RecordSearch = new Galtarix.Care2.RecordSearch(crp2Filename, false, true);
                }
                else
                {
                    throw new Exception(string.Format(ServerMessages_lng.ReLoadSourceFilename, DatabaseName));
                }

                if (m_LoadOnDemand)
                {
                    // SetTimer creates the timer after ResetTimer has discarded it, or else only
                    // changes its interval. It never starts the timer, which is why Start follows.
                    SetTimer(m_LoadOnDemandTimer);
                    if (m_TimerUnloadDatabase != null)
                    {
                        m_TimerUnloadDatabase.Start();
                    }
                }

                string message = string.Format(ServerLog_lng.LogDatabaseLoaded, DatabaseName);
                ServerLogging.LogInfo(message, m_Log);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "LoadFuzzyDatabase()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Removes both revisions and the whole database folder. Without forceDeletion, only an
        /// inactive database is deleted and an active one raises DatabaseIsActiveForDeleting. With
        /// forceDeletion, DeactivateDatabase runs first and waits for running searches.
        /// Internal-purpose exceptions pass through unchanged; any other failure is logged and
        /// wrapped.
        /// </summary>
        internal void DeleteDabase(bool forceDeletion)
        {
            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "DeleteDabase()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                if (forceDeletion)
                {
                    DeactivateDatabase();
                }

                if (!ActiveDatabase)
                {
                    // Both revision slots are cleared before the folder goes, so a later Search
                    // reports the database as not imported instead of reading deleted files.
                    m_DatabaseCurrent = null;
                    m_DatabaseOld = null;

                    if (m_TimerUnloadDatabase != null)
                    {
                        m_TimerUnloadDatabase.Stop();
                    }

                    if (Directory.Exists(DatabaseDirectory))
                    {
                        HighAvailabilitySettings highAvailability = new HighAvailabilitySettings(true, new TimeSpan(0, 0, 10));
                        FileOperation.DeleteFolder(DatabaseDirectory, highAvailability);
                    }

                    string message = string.Format(ServerLog_lng.DeleteDatabaseSuccessfull, DatabaseName);
                    ServerLogging.LogInfo(message, m_Log);
                }
                else
                {
                    string message = string.Format(ServerMessages_lng.DatabaseIsActiveForDeleting, DatabaseName);
                    throw new QUANODORInternalPurposeException(message);
                }
            }
            catch (QUANODORInternalPurposeException)
            {
                throw;
            }
            catch (Exception exc)
            {
                string message = string.Format(ServerLog_lng.ErrorRemoveDatabase, DatabaseName, exc.Message);
                ServerLogging.LogError(message, m_Log);

                throw new QUANODORInternalPurposeException(message, exc);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "DeleteDabase()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Renames the database name.
        /// The new database name is trimmed, so white spaces at the beginning and at the end
        /// of the database name are removed.
        /// </summary>
        /// <param name="newDatabaseName">The new database name.</param>
        internal void Rename(string newDatabaseName)
        {
            // Only an inactive database can be renamed. The new name is persisted only when a
            // revision exists, because Save refuses to write without one; otherwise it stays in
            // memory until the next save.
            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "Rename()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                if (!ActiveDatabase)
                {
                    DatabaseName = Utilities.TrimmDatabaseName(newDatabaseName);

                    if (m_DatabaseCurrent != null)
                    {
                        Save();
                    }

                    string message = string.Format(ServerLog_lng.RenameDatabaseSuccessfull, DatabaseName);
                    ServerLogging.LogInfo(message, m_Log);
                }
                else
                {
                    string message = string.Format(ServerMessages_lng.DatabaseIsActiveForRenaming, DatabaseName);
                    throw new QUANODORInternalPurposeException(message);
                }
            }
            catch (QUANODORInternalPurposeException)
            {
                throw;
            }
            catch (Exception exc)
            {
                string message = string.Format(ServerLog_lng.ErrorRenameDatabase, DatabaseName, exc.Message);
                ServerLogging.LogError(message, m_Log);

                throw new QUANODORInternalPurposeException(message, exc);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "Rename()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Thread entry point for a manual or automatic import. The argument must be a
        /// DatabaseProperties, or the thread fails before importing. It records the starting status
        /// and runs ImportDB. On success it sets Ready, marks the settings as reloaded and raises
        /// the success event. On failure it restores the starting status, forcing Error when
        /// GoInErrorStateIfImportFails is set or no revision exists. After the import attempt, the
        /// automatic-update flag is cleared and the next run is scheduled; import errors are
        /// logged, not rethrown.
        /// </summary>
        internal void ImportThread(object databaseProperties)
        {
            // Force all ressources, running in the importing thread to indentical culture settings.
            // This avoid errors in the processing, if a ressource, which is loaded in an other thread, gets a
            // different culture or UICulture setting.
            if (!string.IsNullOrEmpty(GlobalSettings.Language))
            {
                Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture(GlobalSettings.Language);
                Thread.CurrentThread.CurrentUICulture = new CultureInfo(GlobalSettings.Language);
            }

            // Taken before ImportDB switches to Importing, so a failed import can restore what
            // clients saw before.
            eDatabaseConfigurationStatus statusAtStart = GetDatabaseStatus();

            DatabaseProperties dbProperties = databaseProperties as DatabaseProperties;
            if (dbProperties == null)
            {
                throw new Exception(ServerMessages_lng.BadParameter + " 'databaseProperties' -> ImportThread(object databaseProperties)");
            }
            // The trimmed name is written back into the properties, which ImportDB and
            // SetDatabaseProperties use later.
            dbProperties.DatabaseName = Utilities.TrimmDatabaseName(dbProperties.DatabaseName);
            string dbName = dbProperties.DatabaseName;

            bool importSucessfull;

            Stopwatch importTimer = new Stopwatch();

            try
            {
                importTimer.Start();

                importSucessfull = ImportDB(dbProperties);

                importTimer.Stop();

                if (importSucessfull == false)
                {
                    // ImportDB returns false without throwing for a cancelled import, a failed
                    // relational dump or a busy mutex. In those cases the earlier status is forced
                    // back, which also clears Importing.
                    ChangeDatabaseStatus(statusAtStart, true);
                }
                else
                {
                    // Not forced. ImportDB forced Importing earlier, so this replaces it, but an
                    // Error set in between would stay.
                    ChangeDatabaseStatus(eDatabaseConfigurationStatus.Ready, false);
                    RaiseEventIfMasterAndDatabaseImportWasSucessful();
                }

                ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "ImportThread() - 2");
                m_DatabaseRessourceMutex.WaitOne();
                if (importSucessfull)
                {
                    // A successful import marks the settings as complete, which ActivateDatabase
                    // requires.
                    m_SettingsReloaded = true;
                }
                m_LastDurationTimeForImport = importTimer.Elapsed;
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "ImportThread() - 2");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
            catch (Exception Exception)
            {
                ChangeDatabaseStatus(statusAtStart, true);
                importSucessfull = false;

                // After a failure the previous revision keeps serving searches, unless the
                // database is set to go into Error or there is no revision to fall back on.
                if (m_bGoInErrorState || m_DatabaseCurrent == null)
                {
                    ChangeDatabaseStatus(eDatabaseConfigurationStatus.Error, false);
                }

                string message = string.Format(ServerLog_lng.ErrorImportDatabase, dbName, Exception.Message);
                ServerLogging.LogError(message, m_Log);

                try
                {
                    QUANODORPerformanceCounter.NumberOfFailedImports.Increment();
                }
                catch { }
            }
            finally
            {
                ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "ImportThread() - 2");
                m_DatabaseRessourceMutex.WaitOne();
                // Cleared under the mutex so CheckAndExecuteAutomaticUpdate can start the next
                // automatic import when it is due.
                m_AutomaticUpdateInProgress = false;

                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "ImportThread() - 2");
                m_DatabaseRessourceMutex.ReleaseMutex();

                if (m_AutomaticUpdate != null)
                {
                    CalculateNextUpdate();
                }
            }

            // Failures of the performance counters are ignored, so counting never affects the
            // import result.
            switch (dbProperties.ImportType)
            {
                case eImportType.AutomaticImport:
                    try
                    {
                        QUANODORPerformanceCounter.NumberOfAutomaticImports.Increment();
                    }
                    catch { }
                    break;
                case eImportType.ManualImport:
                    try
                    {
                        QUANODORPerformanceCounter.NumberOfManualImports.Increment();
                    }
                    catch { }
                    break;
            }

            if (importSucessfull)
            {
                // The elapsed time covers only ImportDB, measured by the stopwatch started just
                // before it.
                string message = string.Format(ServerLog_lng.ImportDatabaseSuccessfull, dbName, importTimer.Elapsed.ToString());
                ServerLogging.LogInfo(message, m_Log);
            }
        }

        /// <summary>
        /// First stage of an import. It reserves a new DB_Files_N folder, then either copies the
        /// text source into it or dumps the relational source into it as a .csv. It then applies
        /// the column settings and hands over to the second ImportDB overload, which builds and
        /// installs the search file. The mutex is held only for short bookkeeping steps, not during
        /// the copy or dump. When the copy fails, the dump returns false or the second stage
        /// returns false, the new folder is deleted again.
        /// </summary>
        private bool ImportDB(DatabaseProperties databaseProperties)
        {
            DatabaseRepresentation databaseRepresentationItem = new DatabaseRepresentation();

            string newSubdirectoryName = string.Empty;
            string newDbSubDirectory = string.Empty;
            string newdbLocalCopyPath = string.Empty;

            eDatabaseType databaseType = eDatabaseType.TextFile;
            RelationalConnectionObject relationalConnectionObject = null;

            bool SearchSqlServerJobs = false;

            long aiUnused = 0;
            long outputImportedRecords;

            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "ImportDB() - 1");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                m_bCancelImport = false;

                // The previous counters are kept so that a failed relational dump can restore
                // them; see the block after CreateSqlDataDump.
                aiUnused = m_TotalRecordsToImport;

                outputImportedRecords = m_ImportedRecords;

                m_TotalRecordsToImport = 0;
                m_ImportedRecords = 0;

                // Create "DB_Files_XX" Directory
                newSubdirectoryName = GetNextSubDirectoryName(DatabaseName);
                // GetNextSubDirectoryName takes the same mutex again. This works because a Mutex
                // can be reacquired by the thread that already owns it, as long as each WaitOne
                // has its own ReleaseMutex.
                databaseRepresentationItem.SubDirectoryName = newSubdirectoryName;
                // Forced, so even a database in Error shows Importing while the new revision is
                // built.
                ChangeDatabaseStatus(eDatabaseConfigurationStatus.Importing, true);

                newDbSubDirectory = Path.Combine(DatabaseDirectory, newSubdirectoryName);

                try
                {
                    Directory.CreateDirectory(newDbSubDirectory);
                }
                catch (System.UnauthorizedAccessException)
                {
                    throw new Exception(string.Format(ServerMessages_lng.AccessDBTargetFailed, newDbSubDirectory));
                }
                catch
                {
                    throw;
                }

                // Combined below with the source file name to give the full path of the local
                // copy.
                newdbLocalCopyPath = databaseRepresentationItem.GetAbsoluteLocalFilename(DatabaseDirectory);
                databaseType = DBType;
                if (databaseType == eDatabaseType.TextFile)
                {
                    // A text-file import discards any stored relational settings, so they are not
                    // saved with the new revision.
                    m_RelationalSettings = null; // reset the settings
                }
                else
                {
                    // Read under the mutex. The dump below uses these settings only when the
                    // request carries no connection settings of its own.
                    relationalConnectionObject = m_RelationalSettings;
                    if (m_RelationalManager == null)
                    {
                        m_RelationalManager = new RelationalManager();
                    }
                }
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "ImportDB() - 1");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }

            if (databaseType == eDatabaseType.TextFile)
            {
                newdbLocalCopyPath = Path.Combine(newdbLocalCopyPath, Path.GetFileName(databaseProperties.DatabaseSource));

                try
                {
                    // An uploaded file arrives as a temporary file named after the database and
                    // the file, as built by GetUploadedFilePath. When such a temporary file
                    // exists, the Upload folder is recreated empty, the file is moved into it, and
                    // it is copied from there into the revision folder. Without a fresh temporary
                    // file, the copy kept in Upload from an earlier upload is used.
                    if (databaseProperties.UseUploadedFile)
                    {
                        string sourceFile = Path.GetFileName(databaseProperties.DatabaseSource);

                        // The Upload folder sits beside the DB_Files_N folders in the database
                        // folder; DeleteAllDirectoriesInDBButActiveOne never deletes it.
                        string uploadDir = Path.Combine(Path.GetDirectoryName(newDbSubDirectory),
                                                        LocalDBUploadFolderName);

                        string tmpUploadedFilename = GetUploadedFilePath(databaseProperties.DatabaseName,
                                                                         sourceFile,
                                                                         m_Log);

                        string requiredFilename = Path.Combine(uploadDir, sourceFile);

                        bool tempFileExists = File.Exists(tmpUploadedFilename);

                        if ((tempFileExists == true) && 
                            (Directory.Exists(uploadDir)))
                        {
                            HighAvailabilitySettings highAvailability = new HighAvailabilitySettings(true, new TimeSpan(0, 0, 10));
                            FileOperation.DeleteFolder(uploadDir, highAvailability);
                        }
                        
                        if (Directory.Exists(uploadDir) == false)
                        {
                            Directory.CreateDirectory(uploadDir);
                        }

                        if (tempFileExists)
                        {
                            File.Move(tmpUploadedFilename, requiredFilename);
                        }
                        File.Copy(requiredFilename, newdbLocalCopyPath, true);
                    }
                    else
                    {
                        File.Copy(databaseProperties.DatabaseSource, newdbLocalCopyPath, true);
                    }
                }
                catch (Exception)
                {
                    // Removes the half-built revision folder before rethrowing; ImportThread then
                    // restores the status.
                    HighAvailabilitySettings highAvailability = new HighAvailabilitySettings(true, new TimeSpan(0, 0, 10));
                    FileOperation.DeleteFolder(newDbSubDirectory, highAvailability);

                    throw;
                }
            }
            else
            {
                // Without a source name, the view or table name becomes the base of the local file
                // name, with semicolons removed.
                if (string.IsNullOrEmpty(databaseProperties.DatabaseSource))
                {
                    databaseProperties.DatabaseSource = databaseProperties.RelationalDatabaseSettings.ViewOrTable;
                    databaseProperties.DatabaseSource = databaseProperties.DatabaseSource.Replace(";", "");
                }

                newdbLocalCopyPath = Path.Combine(newdbLocalCopyPath, Path.GetFileName(databaseProperties.DatabaseSource));

                // The dump is always named .csv, the extension
                // CheckFilenamesAndCreateFromDirectoryPath tries first when settings are loaded
                // again. For example, Customers becomes Customers.csv.
                newdbLocalCopyPath = Path.ChangeExtension(newdbLocalCopyPath, DBSourceFileExtension);

                RelationalConnectionObject outputConnectionObject = null;

                // Connection settings sent with the request take precedence over the stored ones;
                // with neither, the import fails with UnexpectedError.
                if (databaseProperties.RelationalDatabaseSettings != null)
                {
                    outputConnectionObject = databaseProperties.RelationalDatabaseSettings;
                }
                else if (relationalConnectionObject != null)
                {
                    outputConnectionObject = relationalConnectionObject;
                }
                else
                {
                    throw new Exception(ServerMessages_lng.UnexpectedError);
                }

                long IrrelevantNumber = 0;
                
                // m_bCancelImport is passed by ref so CancelImport can stop the dump. The count
                // returned through IrrelevantNumber is not kept.
                SearchSqlServerJobs = CreateSqlDataDump(outputConnectionObject, newdbLocalCopyPath, ref IrrelevantNumber, ref m_bCancelImport);

                // When the dump reports failure, the counters saved at the start are restored and
                // the new folder is removed; false is returned without an exception.
                if (SearchSqlServerJobs == false)
                {
                    ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "ImportDB() - 2");
                    m_DatabaseRessourceMutex.WaitOne();
                    try
                    {
                        m_TotalRecordsToImport = aiUnused;
                        m_ImportedRecords = outputImportedRecords;
                    }
                    finally
                    {
                        ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "ImportDB() - 2");
                        m_DatabaseRessourceMutex.ReleaseMutex();
                    }

                    try
                    {
                        HighAvailabilitySettings highAvailability = new HighAvailabilitySettings(true, new TimeSpan(0, 0, 10));
                        FileOperation.DeleteFolder(newDbSubDirectory, highAvailability);
                    }
                    catch
                    { // try do delete...
                    }

                    return (SearchSqlServerJobs);
                }

                // From here on the dump file is the source, so the rest of the import treats a
                // relational database like a text file.
                databaseProperties.DatabaseSource = newdbLocalCopyPath;

                ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "ImportDB() - 3");
                m_DatabaseRessourceMutex.WaitOne();
                try
                {
                    // Stored only after a successful dump, so a failed attempt does not replace
                    // working connection settings.
                    m_RelationalSettings = outputConnectionObject;
                }
                finally
                {
                    ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "ImportDB() - 3");
                    m_DatabaseRessourceMutex.ReleaseMutex();
                }

                // Relational imports always split fields on RelationalDatabaseFieldDelimiter, a
                // tab, replacing any delimiter given in the request.
                databaseProperties.FieldDelimiter = RelationalDatabaseFieldDelimiter;
            }

            // Settles column titles and mask from the local copy, applies the active flag and
            // copies all settings into the new representation.
            SetDatabaseProperties(databaseProperties, databaseRepresentationItem, newdbLocalCopyPath);
            // Set again after SetDatabaseProperties has copied the request's settings in, so the
            // representation ends with the newly reserved folder name.
            databaseRepresentationItem.SubDirectoryName = newSubdirectoryName;

            // A cancel requested during the copy or dump skips the build entirely; the &&
            // short-circuit keeps the second stage from running.
            SearchSqlServerJobs = (!m_bCancelImport) &&
                                  ImportDB(databaseRepresentationItem, newdbLocalCopyPath);

            if (SearchSqlServerJobs == false)
            {
                try
                {
                    HighAvailabilitySettings highAvailability = new HighAvailabilitySettings(true, new TimeSpan(0, 0, 10));
                    FileOperation.DeleteFolder(newDbSubDirectory, highAvailability);
                }
                catch
                { // try do delete...
                }
            }

            return (SearchSqlServerJobs);
        }

        /// <summary>
        /// Builds the search file next to the source copy and makes it the current revision, then
        /// saves the settings. If the mutex is still busy after 100 ms, nothing is imported, a
        /// warning is logged and false is returned.
        /// </summary>
        private bool ImportDB(DatabaseRepresentation newDatabase, string csvLocalCopyFile)
        {
            string saveFilenameCrp2 = string.Empty;
            RecordSearch recordSearch;

            string databaseName = string.Empty;

            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "ImportDB() - 4 - timeout: 100ms");
            // Waits at most 100 ms. If another operation holds the mutex longer, this import gives
            // up with DBImportBusy instead of blocking.
            if (m_DatabaseRessourceMutex.WaitOne(100))
            {
                try
                {
                    m_bCancelImport = false;

                    databaseName = DatabaseName;
                    // Progress is reported against the number of records counted in the local copy
                    // before the build starts.
                    m_TotalRecordsToImport = Utilities.CalculateTotalRecords(csvLocalCopyFile);
                    m_ImportedRecords = 0;

                    if (m_DatabaseCurrent != null)
                    {
                        // Revision numbers grow by one per import; for example, current 7 gives 8.
                        // Search returns this number so clients can read lines of the revision
                        // they searched.
                        newDatabase.DBRevisionNumber = m_DatabaseCurrent.DBRevisionNumber + 1;
                    }
                    else
                    {
                        newDatabase.DBRevisionNumber = 1;
                    }
                }
                finally
                {
                    ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "ImportDB() - 4");
                    m_DatabaseRessourceMutex.ReleaseMutex();
                }

                // In csv file is copied to destination directory. Rename this copy to .crp2
                saveFilenameCrp2 = Path.Combine(Path.GetDirectoryName(csvLocalCopyFile), Path.GetFileNameWithoutExtension(csvLocalCopyFile)) + DBFileExtension;

                // Create a new empty Recordsearch file
                newDatabase.RecordSearch = new Galtarix.Care2.RecordSearch(saveFilenameCrp2, false, false);
                // The search file just created sits beside the copy under the same base name. For
                // example, DB_Files_8\cust.csv gives DB_Files_8\cust.crp2, which
                // CheckFilenamesAndCreateFromDirectoryPath derives again when the settings are
                // reloaded.
                recordSearch = newDatabase.RecordSearch;

                bool importSucessfull;

                // The filters come from the new representation's settings, which
                // SetDatabaseProperties filled from the import request.
                using (Galtarix.QUANODOR.Shared.TextReader textReader = new Galtarix.QUANODOR.Shared.TextReader())
                {
                    textReader.IgnoreCharacterCase = false;
                    RecordFilter fieldsRecordFilter;
                    RecordFilter subFieldsRecordFilter;

                    fieldsRecordFilter = CreateFieldRecordFilterFromSettings(newDatabase.RecordFilterSettings);
                    subFieldsRecordFilter = CreateSubfieldRecordFilterFromSettings(newDatabase.RecordFilterSettings);

                    // m_ImportedRecords and m_bCancelImport are passed by ref. GetRecordsOnImport
                    // therefore sees progress, and CancelImport takes effect while this runs.
                    importSucessfull = ImportDatabaseFromFile(csvLocalCopyFile,
                                                              databaseName,
                                                              newDatabase.bFirstLineIsCaption,
                                                              fieldsRecordFilter,
                                                              subFieldsRecordFilter,
                                                              textReader,
                                                              ref recordSearch,
                                                              saveFilenameCrp2,
                                                              newDatabase.HeaderDBMask,
                                                              m_Log,
                                                              ref m_ImportedRecords,
                                                              ref m_bCancelImport);
                }

                // On cancel or failure nothing is installed, and the caller removes the folder.
                if (importSucessfull == false)
                {
                    return importSucessfull;
                }

                // Rotates the new revision in after waiting for running searches on the current
                // one. From this point searches use the new data.
                ReMapCurrentDatabaseCalculateUpdatesAndCreateHash(newDatabase, csvLocalCopyFile);

                // datenbank neu sichern
                newDatabase = null; // Dont't touch data from this point.

                ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "ImportDB() - 5");
                m_DatabaseRessourceMutex.WaitOne();
                try
                {
                    // Recorded only after the new revision is installed, then persisted by the
                    // Save below.
                    m_LastTimeForImport = DateTime.Now;
                }
                catch { }
                finally
                {
                    ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "ImportDB() - 5");
                    m_DatabaseRessourceMutex.ReleaseMutex();
                }

                Save();
            }
            else
            {
                string message = string.Format(ServerLog_lng.DBImportBusy, DatabaseName);
                ServerLogging.LogWarn(message, m_Log);
                return false;
            }
            return true;
        }

        /// <summary>
        /// Builds the filter that splits a source line into columns. Quotes protect delimiters
        /// inside a field; case folding, character removal and substitutions follow the database
        /// settings; empty fields are kept. Keeping empty fields matters because
        /// ImportDatabaseFromFile rejects any line whose field count differs from the column mask:
        /// with ; as delimiter, a;;c must still give three fields.
        /// </summary>
        private static RecordFilter CreateFieldRecordFilterFromSettings(RecordFilterSettings recordFilterSettings)
        {
            RecordFilter fieldRecordFilter = new RecordFilter()
            {
                UseMultipleDelimiters = true,
                Delimiters = recordFilterSettings.FieldsDelimiterChars,
                FieldProtectionItem = "\"",
                HandleProtectionItem = true,
                IgnoreCharacterCase = recordFilterSettings.bConvertToLowerCase,
                HandlePredefinedSubstitutionStrings = true,
                KeepEmptyFields = true,
                RemoveCharacters = recordFilterSettings.IgnoreChars
            };

            if (null != recordFilterSettings.SubstitutionStrings)
            {
                foreach (SubstitutionPair pair in recordFilterSettings.SubstitutionStrings)
                {
                    fieldRecordFilter.AddSubstitutionString(pair);
                }
            }
            return fieldRecordFilter;
        }

        /// <summary>
        /// Builds the filter that splits one field into subfields. Unlike the field filter, it has
        /// no quote handling, keeps case, removes no characters, applies no substitutions, drops
        /// empty parts, and is set not to throw when no subfield delimiter is defined.
        /// </summary>
        private static RecordFilter CreateSubfieldRecordFilterFromSettings(RecordFilterSettings recordFilterSettings)
        {
            RecordFilter subRecordFilter = new RecordFilter()
            {
                UseMultipleDelimiters = true,
                Delimiters = recordFilterSettings.SubFieldsDelimiterChars,
                FieldProtectionItem = null,
                HandleProtectionItem = false,
                IgnoreCharacterCase = false,
                HandlePredefinedSubstitutionStrings = false,
                KeepEmptyFields = false,
                RemoveCharacters = null,
                ThrowErrorIfNoDelimiterIsDefined = false
            };
            return subRecordFilter;
        }

        /// <summary>
        /// Installs newDatabase as the current revision. It waits until no search holds the current
        /// one, starts deletion of the old revision's folder, and shifts current to old and the new
        /// one to current. With a csvLocalCopyFile it also refreshes source size and time, the
        /// record count, the unload timer, the settings hash and the schedule, and removes a
        /// temporary upload. With an empty path only the rotation happens. Two revisions stay
        /// available so line lookups by the previous revision number keep working.
        /// </summary>
        private void ReMapCurrentDatabaseCalculateUpdatesAndCreateHash(DatabaseRepresentation newDatabase, string csvLocalCopyFile)
        {
            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "ReMapCurrentDatabaseCalculateUpdatesAndCreateHash()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                // re-map current and old database
                WaitForFreeAccessToDB();

                // Delete oldest Database files if exists
                if (m_DatabaseOld != null)
                {
                    // Deletion is started asynchronously. Any exception from starting it is only
                    // logged, so the rotation still goes ahead.
                    string oldSubdir = Path.Combine(DatabaseDirectory, m_DatabaseOld.SubDirectoryName);
                    HighAvailabilitySettings highAvailability = new HighAvailabilitySettings(true, new TimeSpan(0, 1, 0));
                    try
                    {
                        FileOperation.DeleteFolderAsynch(oldSubdir, m_Log, highAvailability);
                    }
                    catch (Exception Exc)
                    {
                        string message2 = string.Format(ServerMessages_lng.FailDeleteDirectory, oldSubdir, Exc.Message);
                        ServerLogging.LogError(message2, m_Log);
                    }
                }
                m_DatabaseOld = m_DatabaseCurrent;
                m_DatabaseCurrent = newDatabase;

                if (!string.IsNullOrEmpty(csvLocalCopyFile))
                {
                    // Size and modification time feed automatic-update change detection. An
                    // uploaded file has no original source to record.
                    if (newDatabase.UseUploadedFile == false)
                    {
                        SetFileInfo(newDatabase.SourceFilename);
                    }

                    if (newDatabase.RecordSearch != null)
                    {
                        m_TotalRecordsToImport = newDatabase.RecordSearch.GetRecCount(0);
                    }
                    else
                    {
                        m_TotalRecordsToImport = 0;
                    }

                    if (m_LoadOnDemand)
                    {
                        SetTimer(m_LoadOnDemandTimer);
                        if (m_TimerUnloadDatabase != null)
                        {
                            m_TimerUnloadDatabase.Start();
                        }
                    }

                    // The hash covers the settings that shape the search data: lower-casing,
                    // ignored characters, subfield delimiters, substitution pairs and header
                    // titles, each value followed by a separator character. For example,
                    // lower-casing on, no substitution list and header Name, City end the input
                    // with 0, 2, Name and City, each followed by the separator. Field delimiters
                    // and the data itself are not part of it.
                    StringBuilder tmpStringBuilder = new StringBuilder();

                    tmpStringBuilder.Append(m_DatabaseCurrent.RecordFilterSettings.bConvertToLowerCase.ToString() + Convert.ToChar(0x7));
                    tmpStringBuilder.Append(m_DatabaseCurrent.RecordFilterSettings.IgnoreChars + Convert.ToChar(0x7));
                    tmpStringBuilder.Append(m_DatabaseCurrent.RecordFilterSettings.SubFieldsDelimiterChars + Convert.ToChar(0x7));

                    if (m_DatabaseCurrent.RecordFilterSettings.SubstitutionStrings == null)
                    {
                        tmpStringBuilder.Append("0" + Convert.ToChar(0x7));
                    }
                    else
                    {
                        int substCount = m_DatabaseCurrent.RecordFilterSettings.SubstitutionStrings.Count;
                        tmpStringBuilder.Append(substCount + Convert.ToChar(0x7));

                        for (int i = 0; i < substCount; i++)
                        {
                            SubstitutionPair items = m_DatabaseCurrent.RecordFilterSettings.SubstitutionStrings[i];
                            tmpStringBuilder.Append(items.SearchText + Convert.ToChar(0x7));
                            tmpStringBuilder.Append(items.ReplaceText + Convert.ToChar(0x7));
                        }
                    }

                    tmpStringBuilder.Append(m_DatabaseCurrent.HeaderDB.Count.ToString() + Convert.ToChar(0x7));
                    foreach (string item in m_DatabaseCurrent.HeaderDB)
                    {
                        tmpStringBuilder.Append(item + Convert.ToChar(0x7));
                    }

                    m_DatabaseHash = Utilities.GenerateHash(tmpStringBuilder.ToString());

                    // The temporary upload was copied into the revision folder during import, so
                    // it is no longer needed.
                    if (m_DatabaseCurrent.UseUploadedFile)
                    {
                        DeleteUploadedFile(csvLocalCopyFile);
                    }
                    CalculateNextUpdate();
                }
                m_bReady = true;
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "ReMapCurrentDatabaseCalculateUpdatesAndCreateHash()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Deletes the temporary upload belonging to this database. Only the file name of
        /// localFilename is used, combined with the database name as in GetUploadedFilePath. A
        /// failure is logged as a warning and not rethrown, so a locked temporary file cannot undo
        /// an import.
        /// </summary>
        private void DeleteUploadedFile(string localFilename)
        {
            string uploadedTmpFile = string.Empty;

            try
            {
                uploadedTmpFile = GetUploadedFilePath(DatabaseName, localFilename, m_Log);

                if (File.Exists(uploadedTmpFile))
                {
                    File.Delete(uploadedTmpFile);
                }
            }
            catch (Exception)
            {
                string message = string.Format(ServerLog_lng.WarnDeleteUploadFile, DatabaseName, uploadedTmpFile);
                ServerLogging.LogWarn(message, m_Log);
            }
        }

        /// <summary>
        /// Requests cancellation of a running import. ImportDatabaseFromFile checks the flag once
        /// per chunk of 256 lines, and the relational dump receives it by ref. Each ImportDB stage
        /// clears the flag when it starts, so a request made before an import begins has no effect.
        /// </summary>
        internal void CancelImport()
        {
            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "CancelImport()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                m_bCancelImport = true;
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "CancelImport()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Chooses which file to preview for a source path: the current revision's local copy when
        /// its base name matches, otherwise a pending temporary upload for this database, otherwise
        /// the path itself. For example, C:\in\cust.txt matches a local copy named cust.csv,
        /// because only names without extension are compared.
        /// </summary>
        internal string GetSourceFileForPreview(string filePath)
        {
            string result = string.Empty;

            string inputFileName = Path.GetFileNameWithoutExtension(filePath);

            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "GetSourceFileForPreview()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                string currentFileName = string.Empty;
                string currentFileWithoutPath = string.Empty;
                if (m_DatabaseCurrent != null)
                {
                    currentFileName = m_DatabaseCurrent.GetAbsoluteLocalFilename(DatabaseDirectory);
                    currentFileWithoutPath = Path.GetFileNameWithoutExtension(currentFileName);
                }

                string uploadedTmpFile = GetUploadedFilePath(DatabaseName, filePath, m_Log);

                if (File.Exists(currentFileName) && currentFileWithoutPath == inputFileName)
                {
                    result = currentFileName;
                }
                else if (File.Exists(uploadedTmpFile))
                {
                    result = uploadedTmpFile;
                }
                else
                {
                    result = filePath;
                }
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "GetSourceFileForPreview()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }

            return result;
        }

        /// <summary>
        /// Thread entry point that takes over an exported database folder; settings.Folder holds
        /// its settings file and revision folder. It reads the exported settings and moves the
        /// folder, or, with OverwriteExisting, moves the exported files into a new revision folder.
        /// It rewrites the settings with the requested name and active flag. It then opens the
        /// moved search file (FullExport) or rebuilds it from the source. On success it raises the
        /// import event, saves under the new name and sets Ready. Import failures are logged and
        /// restore the earlier status or set Error.
        /// </summary>
        internal void ImportExportedDatabaseThread(object importExportDatabaseSettings)
        {
            eDatabaseConfigurationStatus statusBeforeImport = GetDatabaseStatus();
            // A failed import puts back the status from before it, unless the status was changed since.
            void RestoreStatusIfStillImporting()
            {
                if (GetDatabaseStatus() == eDatabaseConfigurationStatus.Importing)
                {
                    ChangeDatabaseStatus(statusBeforeImport, true);
                }
            }

            // Forced, so the database shows Importing even if it was in Error.
            ChangeDatabaseStatus(eDatabaseConfigurationStatus.Importing, true);

            // With a wrong argument type, settings is null. Its first use inside the try then
            // fails and is handled like any other import error.
            DatabaseImportExportSettings settings = importExportDatabaseSettings as DatabaseImportExportSettings;

            string subDir = string.Empty;
            string newDbLocalCopyPath = string.Empty;
            string newDbSubDir = string.Empty;
            string oldDbLocalCopyPath = string.Empty;
            string oldDbSubDir = string.Empty;
            string saveFilenameXml = string.Empty;

            string dbName = string.Empty;
            bool isActive = false;
            bool loadOnDemand = false;
            TimeSpan loadOnDemandTimer = new TimeSpan();
            string directory = string.Empty;
            eDatabaseType databaseType = eDatabaseType.TextFile;
            string dbHash = string.Empty;
            long fileSize = 0;
            DateTime lastWriteTime = DateTime.Now;
            DateTime timeToRegister = DateTime.Now;
            DatabaseRepresentation databaseRepresentationItem = null;
            AutomaticUpdate automaticUpdate = null;
            RelationalConnectionObject relationalConnectionSetting = null;
            bool goInErrorState = false;
            long totalRecords = 0;

            Stopwatch someTimer = new Stopwatch();
            someTimer.Start();

            try
            {
                DatabaseRepresentation DataBase = new DatabaseRepresentation();

                // The new revision folder name is reserved from this database's own folders, not
                // from the export.
                subDir = GetNextSubDirectoryName(settings.DatabaseName);
                newDbLocalCopyPath = DataBase.GetAbsoluteLocalFilename(DatabaseDirectory);
                newDbSubDir = Path.Combine(newDbLocalCopyPath, subDir);
                oldDbLocalCopyPath = settings.Folder;
                saveFilenameXml = Path.Combine(oldDbLocalCopyPath, default_filename);

                // The exported settings are read into locals, so this database's fields stay
                // unchanged until the rewritten file is loaded. Only m_SettingsReloaded receives
                // the password-encryption result directly.
                ReadXmlSettings(saveFilenameXml, ref dbName, ref isActive, ref loadOnDemand, ref loadOnDemandTimer, ref directory, ref databaseType, ref dbHash, ref fileSize, ref lastWriteTime, ref timeToRegister,
                                ref databaseRepresentationItem, ref totalRecords, ref automaticUpdate, ref relationalConnectionSetting, ref goInErrorState, ref m_Log, ref m_SettingsReloaded);

                // The settings file keeps its name but is written into the new location.
                string savefilenameXml = Path.GetFileName(saveFilenameXml);
                saveFilenameXml = Path.Combine(newDbLocalCopyPath, savefilenameXml);

                string inputSubDir = databaseRepresentationItem.SubDirectoryName;
                oldDbSubDir = Path.Combine(oldDbLocalCopyPath, inputSubDir);

                // Without OverwriteExisting, the whole exported folder becomes the database
                // folder. The representation keeps the exported revision folder name, because that
                // folder moved along with it.
                if (settings.OverwriteExisting == false)
                {
                    Directory.Move(oldDbLocalCopyPath, newDbLocalCopyPath);
                }
                else // replace existing
                {  // copy only files into new ***target*** sub directory "DB_Files_nn"
                    // Only a full export contains a search file to move. Its files go into the
                    // newly reserved revision folder, replacing any files with the same names.
                    if (settings.FullExport)
                    {
                        if (!Directory.Exists(newDbSubDir))
                        {
                            Directory.CreateDirectory(newDbSubDir);
                        }

                        string[] sourceFilesToCopy = Directory.GetFiles(oldDbSubDir);
                        foreach (string fileName in sourceFilesToCopy)
                        {
                            string justOnlyFilename = Path.GetFileName(fileName);
                            string newFilename = Path.Combine(newDbSubDir, justOnlyFilename);
                            // delete old db-files in case, the target directory already exists and has data
                            if (File.Exists(newFilename))
                            {
                                File.Delete(newFilename);
                            }
                            File.Move(fileName, newFilename);
                        }
                    }
                    // Points the settings at the new revision folder even without FullExport;
                    // LoadDatabaseSettingsAndImportDatabase then builds into that folder.
                    databaseRepresentationItem.SubDirectoryName = subDir;
                }
            }
            catch (System.UnauthorizedAccessException)
            {
                // Access errors get their own message, which names this node's address when the
                // server is not standalone.
                ChangeDatabaseStatus(statusBeforeImport, true);
                if (m_bGoInErrorState || m_DatabaseCurrent == null)
                {
                    ChangeDatabaseStatus(eDatabaseConfigurationStatus.Error, false);
                }

                string logMessage = (SearchAndMatchingServerImpl.GetCurrentServerType() == eServerType.StandaloneServer) ?
                                        string.Format(ServerMessages_lng.AccessDBTargetFailed, newDbLocalCopyPath) :
                                        string.Format(ServerMessages_lng.AccessDBTargetNodeFailed, GlobalSettings.ServerAddress, newDbLocalCopyPath);
                ServerLogging.LogError(logMessage, m_Log);

                return;
            }
            catch (Exception exc)
            {
                ChangeDatabaseStatus(statusBeforeImport, true);
                if (m_bGoInErrorState || m_DatabaseCurrent == null)
                {
                    ChangeDatabaseStatus(eDatabaseConfigurationStatus.Error, false);
                }

                string message = string.Format(ServerLog_lng.ErrorImportDatabase, DatabaseName, exc.Message);
                ServerLogging.LogError(message, m_Log);

                return;
            }

            bool success = false;
            bool setErrorState = true;

            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "ImportExportedDatabaseThread()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                // load the xml new file settings,
                // set the new dbsubdirectory "DB_Files_nn"
                // import database

                DatabaseDirectory = newDbLocalCopyPath;

                // DatabaseDirectory now refers to the new location, which WriteXmlSettings stores
                // and the loads below use. The requested name and active flag replace the exported
                // ones.
                dbName = settings.DatabaseName;          // rename database
                isActive = settings.ActiveAfterImport;

                WriteXmlSettings(saveFilenameXml, dbName, isActive, loadOnDemand, loadOnDemandTimer, DatabaseDirectory, databaseType, dbHash, fileSize, lastWriteTime, timeToRegister, 
                                 databaseRepresentationItem, totalRecords, automaticUpdate, relationalConnectionSetting, goInErrorState);

                // Read back settings and import text file

                dbName = string.Empty;

                if (settings.FullExport)
                {
                    // The moved search file is opened as it is; no rebuild happens.
                    LoadDatabaseSettings(saveFilenameXml, false, out dbName);
                    success = true;
                }
                else
                {
                    // Rebuilds from the original source. setErrorState comes back false when the
                    // source file is missing, so that failure never forces Error.
                    LoadDatabaseSettingsAndImportDatabase(saveFilenameXml, out success, out setErrorState);
                }

                if (IsLoaded) // IsLoaded is computed via m_DatabaseCurrent.RecordSearch != null
                {
                    m_TotalRecordsToImport = m_DatabaseCurrent.RecordSearch.GetRecCount(0);
                }
            }
            catch (Exception Exception)
            {
                // RestoreStatusIfStillImporting leaves alone a status that the failed step already
                // changed, such as the Ready set when the source is missing.
                RestoreStatusIfStillImporting();
                if (setErrorState)
                {
                    if (m_bGoInErrorState || m_DatabaseCurrent == null)
                    {
                        ChangeDatabaseStatus(eDatabaseConfigurationStatus.Error, false);
                    }
                }

                // Messages of type QUANODORInternalPurposeException were already logged where they
                // were raised.
                if (Exception.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    string message = string.Format(ServerLog_lng.ErrorImportDatabase, DatabaseName, Exception.Message);
                    ServerLogging.LogError(message, m_Log);
                }

                return;
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "ImportExportedDatabaseThread()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }

            try
            {
                if (success)
                {
                    // Handlers read the state through GetImportSettings. DatabaseName already
                    // holds the requested name, because the rewritten settings file was loaded
                    // above.
                    RaiseEventIfMasterAndDatabaseImportWasSucessful();

                    try
                    {
                        ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "ImportExportedDatabaseThread() - 2");
                        m_DatabaseRessourceMutex.WaitOne();

                        // ** rename **
                        DatabaseName = settings.DatabaseName;
                        Save();

                        m_SettingsReloaded = true;
                    }
                    finally
                    {
                        ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "ImportExportedDatabaseThread() - 2");
                        m_DatabaseRessourceMutex.ReleaseMutex();
                    }
                }
            }
            catch (Exception exc)
            {
                RestoreStatusIfStillImporting();
                ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "ImportExportedDatabaseThread() - 3");
                m_DatabaseRessourceMutex.WaitOne();
                bool goin = m_bGoInErrorState;
                DatabaseRepresentation tmpCurrent = m_DatabaseCurrent;
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "ImportExportedDatabaseThread() - 3");
                m_DatabaseRessourceMutex.ReleaseMutex();

                if (setErrorState)
                {
                    if (goin || tmpCurrent == null)
                    {
                        ChangeDatabaseStatus(eDatabaseConfigurationStatus.Error, false);
                    }
                }

                if (exc.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    string message = string.Format(ServerLog_lng.ErrorImportDatabase, DatabaseName, exc.Message);
                    ServerLogging.LogError(message, m_Log);
                }

                return;
            }

            // Not forced, so an Error set by a step above stays in place.
            if (success)
            {
                someTimer.Stop();
                string message = string.Format(ServerLog_lng.ImportDatabaseSuccessfull, settings.DatabaseName, someTimer.Elapsed);
                ServerLogging.LogInfo(message, m_Log);
                ChangeDatabaseStatus(eDatabaseConfigurationStatus.Ready, false);
            }
            else
            {
                // Reached when the load or rebuild returned false without throwing, for example
                // after a cancelled relational dump or a failed line import.
                RestoreStatusIfStillImporting();
            }
        }

        /// <summary>
        /// Loads a settings file and rebuilds its revision's search file from the source instead of
        /// opening an existing one. A relational source is dumped into the revision folder and a
        /// text source is copied there. The copy is then imported and rotated in, and for an active
        /// database that is not load-on-demand, loaded on a new thread. For example, settings in
        /// D:\dbs\Cust with folder DB_Files_2 and source C:\in\cust.txt build
        /// D:\dbs\Cust\DB_Files_2\cust.csv and cust.crp2 beside it. success reports the outcome.
        /// </summary>
        private void LoadDatabaseSettingsAndImportDatabase(string xmlFilePath, out bool success, out bool goInErrorState)
        {
            string databaseName;
            string dbPath = string.Empty;
            string subdirectoryDB = string.Empty;

            dbPath = Path.GetDirectoryName(xmlFilePath);

            success = false;
            subdirectoryDB = string.Empty;
            // Defaults to true; only the missing-source branch clears it. Out parameters write
            // straight into the caller's variables, so a value set before an exception is still
            // seen by the caller.
            goInErrorState = true;

            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "LoadDatabaseSettingsAndImportDatabase()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                DatabaseRepresentation databaseRepresentation = Load(xmlFilePath, out databaseName);

                dbPath = Path.Combine(dbPath, databaseRepresentation.SubDirectoryName);
                string filename = System.IO.Path.GetFileName(databaseRepresentation.SourceFilename);
                subdirectoryDB = Path.Combine(dbPath, filename);
                subdirectoryDB = Path.ChangeExtension(subdirectoryDB, DBSourceFileExtension);

                switch (DBType)
                {
                    case eDatabaseType.RelationalDBServer:
                        {
                            if (m_RelationalSettings != null)
                            {
                                try
                                {
                                    success = CreateSqlDataDump(m_RelationalSettings, subdirectoryDB, ref m_TotalRecordsToImport, ref m_bCancelImport);
                                }
                                catch (QUANODORInternalPurposeException)
                                {
                                    // Special Exception, which is thrown, if a cancel from the
                                    // Client did occur. Therefore remap the existing data base
                                    // remove the invalid database information from the backup database
                                    ReMapCurrentDatabaseCalculateUpdatesAndCreateHash(databaseRepresentation, string.Empty);
                                    // Marks the settings as incomplete, so ActivateDatabase
                                    // refuses until a later import succeeds. The status is then
                                    // forced back to Ready.
                                    m_SettingsReloaded = false;

                                    ChangeDatabaseStatus(eDatabaseConfigurationStatus.Ready, true);
                                    success = false;
                                }

                                if (!success)
                                {
                                    // The finally block releases the mutex. success stays false,
                                    // and the success event below is not raised.
                                    return;
                                }

                                // The dump replaces the original source in the settings of the
                                // rebuilt revision.
                                databaseRepresentation.SourceFilename = subdirectoryDB; // source file is subdir
                            }
                            break;
                        }
                    case eDatabaseType.TextFile:
                        {
                            if (!databaseRepresentation.UseUploadedFile)
                            {
                                if (File.Exists(databaseRepresentation.SourceFilename) == true)
                                {
                                    // Copy databaseRepresentation.SourceFilename to subdirectoryDB
                                    if (Directory.Exists(dbPath) == false)
                                    {
                                        Directory.CreateDirectory(dbPath);
                                    }
                                    // File.Copy is called without overwrite, so the target name
                                    // must not already exist in the revision folder.
                                    File.Copy(databaseRepresentation.SourceFilename, subdirectoryDB);
                                }
                                else // Delete the invalid database form the backup database
                                {
                                    // These flags are set before the throw below and reach the
                                    // caller through the out parameters.
                                    m_SettingsReloaded = false;
                                    success = false;
                                    goInErrorState = false;

                                    // Remap the existing data base, remove the invalid database information
                                    // from the backup database / setting and change database status to
                                    // eDBFinishedReadyAsynchron, to achieve this
                                    ReMapCurrentDatabaseCalculateUpdatesAndCreateHash(databaseRepresentation, string.Empty);
                                    ChangeDatabaseStatus(eDatabaseConfigurationStatus.Ready, true);

                                    throw new Exception(string.Format(ServerMessages_lng.AccessDBSourceFailed, databaseRepresentation.SourceFilename));
                                }
                            }
                            else
                            {
                                // A database built from an uploaded file is not rebuilt here. The
                                // exception carries the LogFullExportRequired message.
                                throw new Exception(string.Format(ServerLog_lng.LogFullExportRequired, databaseName));
                            }
                            break;
                        }
                }

                // For example, DB_Files_2\cust.csv becomes DB_Files_2\cust.crp2. When dbPath is
                // rooted, fileCrp is already a full path, and Path.Combine returns it unchanged.
                string fileCrp = Path.ChangeExtension(subdirectoryDB, DBFileExtension);
                string curSubDBFileCrp2 = System.IO.Path.Combine(dbPath, fileCrp);
                string curSubDBLocalCopyTextfilePath = subdirectoryDB;

                // A new, empty search file is created. ImportDatabaseFromFile fills it and saves
                // it at curSubDBFileCrp2.
                databaseRepresentation.RecordSearch = new Galtarix.Care2.RecordSearch(curSubDBFileCrp2, false, false);
                Galtarix.Care2.RecordSearch recordSearch = databaseRepresentation.RecordSearch;

                using (Galtarix.QUANODOR.Shared.TextReader textReader = new Galtarix.QUANODOR.Shared.TextReader())
                {
                    textReader.IgnoreCharacterCase = false;

                    RecordFilter fieldsRecordFilter;
                    RecordFilter subFieldsRecordFilter;

                    fieldsRecordFilter = CreateFieldRecordFilterFromSettings(databaseRepresentation.RecordFilterSettings);
                    subFieldsRecordFilter = CreateSubfieldRecordFilterFromSettings(databaseRepresentation.RecordFilterSettings);

                    success = ImportDatabaseFromFile(subdirectoryDB,
                                                     DatabaseName,
                                                     databaseRepresentation.bFirstLineIsCaption,
                                                     fieldsRecordFilter,
                                                     subFieldsRecordFilter,
                                                     textReader,
                                                     ref recordSearch,
                                                     curSubDBFileCrp2,
                                                     databaseRepresentation.HeaderDBMask,
                                                     m_Log,
                                                     ref m_ImportedRecords,
                                                     ref m_bCancelImport);
                }

                if (success == false)
                {
                    return;
                }

                // Installs the rebuilt revision with the full refresh of hash, counts and
                // schedule, because a copy path is given.
                ReMapCurrentDatabaseCalculateUpdatesAndCreateHash(databaseRepresentation, curSubDBLocalCopyTextfilePath);

                // datenbank neu laden, wenn aktiv und nicht loadOnDemand
                if (ActiveDatabase && m_LoadOnDemand == false)
                {
                    LoadDatabaseThread loadDatabase = new LoadDatabaseThread(curSubDBFileCrp2, curSubDBLocalCopyTextfilePath, m_Log, this);
                    Thread loadDatabaseThread = new Thread(loadDatabase.LoadDatabaseFunction) { Name = "LoadDatabaseThread DB = " + databaseName };
                    loadDatabaseThread.Start();
                }
            }
            catch
            {
                // Any failure sets Error unless the missing-source branch cleared goInErrorState,
                // then rethrows. The mutex is released by the finally block.
                success = false;
                if (goInErrorState)
                {
                    ChangeDatabaseStatus(eDatabaseConfigurationStatus.Error, false);
                }
                throw;
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "LoadDatabaseSettingsAndImportDatabase()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }

            // The event is raised after the mutex is released. An exception from a handler turns a
            // finished import into Error.
            try
            {
                RaiseEventIfMasterAndDatabaseImportWasSucessful();
            }
            catch (Exception)
            {
                success = false;
                ChangeDatabaseStatus(eDatabaseConfigurationStatus.Error, false);
                throw;
            }
        }

        /// <summary>
        /// Returns up to lineCount data rows of the current revision's local copy, split into
        /// fields as written in the file, without the caption row. Throws when the database is in
        /// Error or has no revision.
        /// </summary>
        internal List<List<string>> GetFirstLinesOfDB(int lineCount)
        {
            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "GetFirstLinesOfDB()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                CheckErrorStatus();

                string message;

                if (m_DatabaseCurrent == null)
                {
                    message = string.Format(ServerMessages_lng.DBNotImported, DatabaseName);
                    ServerLogging.LogInfo(message, m_Log);
                    throw new QUANODORInternalPurposeException(message);
                }

                string databasePath = m_DatabaseCurrent.GetAbsoluteLocalFilename(DatabaseDirectory);

                List<List<string>> result;

                result = GetFirstLinesOfDatabase(lineCount, m_DatabaseCurrent.RecordFilterSettings, m_DatabaseCurrent.bFirstLineIsCaption, m_Log, databasePath, true);

                if (m_DatabaseCurrent.bFirstLineIsCaption)
                {
                    // GetFirstLinesOfDatabase puts the caption first when bFirstLineIsCaption is
                    // set; removing it leaves only data rows.
                    result.RemoveAt(0);
                }

                return result;
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "GetFirstLinesOfDB()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Reads one source line of the requested revision and splits it into fields without case
        /// folding, character removal or substitutions, so clients see the original values. During
        /// import, InsertRecordHead receives each line's FilePosition in the local copy. Here
        /// recordId is handed to TextReader.GetLine unchanged, as a long, for that revision's local
        /// copy.
        /// </summary>
        internal List<string> GetSplitLineToRecordId(ulong recordId, int revisionNumber)
        {
            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "GetSplitLineToRecordId()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                DatabaseRepresentation currentDatabase = CheckDatabaseIntegrityForLines(revisionNumber);

                string currentDatabasePath = currentDatabase.GetAbsoluteLocalFilename(DatabaseDirectory);

                string line = Galtarix.QUANODOR.Shared.TextReader.GetLine(currentDatabasePath, (long)recordId);

                RecordFilter recordFilter = new RecordFilter
                {
                    UseMultipleDelimiters = true,
                    Delimiters = currentDatabase.RecordFilterSettings.FieldsDelimiterChars,
                    HandleProtectionItem = true,
                    FieldProtectionItem = "\"",
                    HandlePredefinedSubstitutionStrings = false,
                    IgnoreCharacterCase = false,
                    KeepEmptyFields = true,
                    RemoveCharacters = null
                };

                List<string> row = recordFilter.SplitLine(line);

                return row;
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "GetSplitLineToRecordId()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// The same lookup as GetSplitLineToRecordId, but it returns the raw line.
        /// </summary>
        internal string GetLineToRecordId(ulong recordId, int revisionNumber)
        {
            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "GetLineToRecordId()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                DatabaseRepresentation currentDatabase = CheckDatabaseIntegrityForLines(revisionNumber);

                string currentDatabasePath = currentDatabase.GetAbsoluteLocalFilename(DatabaseDirectory);

                string line = Galtarix.QUANODOR.Shared.TextReader.GetLine(currentDatabasePath, (long)recordId);

                return line;
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "GetLineToRecordId()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Looks up each id through GetLineToRecordId, which takes and releases the mutex per id.
        /// The revision is therefore checked again for every id, and imports finishing in between
        /// can make later ids fail with PreviousDatabaseNotFound.
        /// </summary>
        internal List<string> GetLinesToRecordIDs(List<ulong> RecordIDs, int RevisionNumber)
        {
            List<string> result = new List<string>(RecordIDs.Count);
            foreach (ulong Id in RecordIDs)
            {
                result.Add(GetLineToRecordId(Id, RevisionNumber));
            }
            return result;
        }

        /// <summary>
        /// Picks the revision a line lookup refers to: current when the number matches, otherwise
        /// old. For example, with current 8 and old 7, requests for 8 and 7 are served and a
        /// request for 6 fails with PreviousDatabaseNotFound. Callers hold the mutex, so the two
        /// slots cannot rotate during the check. The database must also be active and not
        /// unloading.
        /// </summary>
        private DatabaseRepresentation CheckDatabaseIntegrityForLines(int RevisionNumber)
        {
            CheckErrorStatus();

            DatabaseRepresentation currentDatabase;

            // Test, if the database is importing and the revision numbers are correct
            if (m_DatabaseCurrent == null)
            {
                string message = string.Format(ServerMessages_lng.DBNotImported, DatabaseName);
                throw new QUANODORInternalPurposeException(message);
            }

            if (m_DatabaseCurrent.DBRevisionNumber == RevisionNumber)
            {
                currentDatabase = m_DatabaseCurrent;
            }
            else
            {
                if ((m_DatabaseOld != null) &&
                    (m_DatabaseOld.DBRevisionNumber == RevisionNumber))
                {
                    currentDatabase = m_DatabaseOld;
                }
                else
                {
                    string message = string.Format(ServerMessages_lng.PreviousDatabaseNotFound, DatabaseName, RevisionNumber);
                    ServerLogging.LogInfo(message, m_Log);
                    throw new QUANODORInternalPurposeException(message);
                }
            }

            // test if database is active
            if ((m_DatabaseStatus == eDatabaseConfigurationStatus.Unloading) ||
                (!ActiveDatabase))
            {
                string message = string.Format(ServerMessages_lng.DatabaseDeactivating, DatabaseName);
                throw new QUANODORInternalPurposeException(message);
            }

            return currentDatabase;
        }

        /// <summary>
        /// Returns the column mask from the request when it has one entry per title; otherwise it
        /// returns a mask selecting every column. For example, four titles with a three-entry mask
        /// give true, true, true, true. A null mask or an empty title list is rejected.
        /// SetDatabaseProperties calls this after settling the titles, so the count is that of the
        /// final header.
        /// </summary>
        private List<bool> FormatDBHeaderMask(DatabaseProperties oDatabaseProperties)
        {
            List<bool> selectList;

            int numberOfHeaderFields = oDatabaseProperties.ColumnInformation.ColumnTitle.Count;

            if (oDatabaseProperties.ColumnInformation.ColumnMask == null || numberOfHeaderFields <= 0)
            {
                string message = string.Format(ServerMessages_lng.BadFunctionCall, ServerMessages_lng.BadParameter);
                throw new QUANODORInternalPurposeException(message);
            }

            if (oDatabaseProperties.ColumnInformation.ColumnMask.Count == numberOfHeaderFields)
            {
                selectList = oDatabaseProperties.ColumnInformation.ColumnMask;
            }
            else
            {
                selectList = new List<bool>();
                for (int i = 0; i < numberOfHeaderFields; i++)
                {
                    selectList.Add(true);
                }
            }

            return selectList;
        }

        /// <summary>
        /// Settles the column titles from the request and the source's first row. Titles whose
        /// count matches the file's columns are kept. Otherwise the caption row is used, or,
        /// without captions, the first data row's values are replaced by numbered names. For
        /// example, three columns with no caption and no titles give WordField_0, WordField_1 and
        /// WordField_2, with WordField taken from the localised resource. An empty source file is
        /// rejected.
        /// </summary>
        private List<string> FormatDatabaseHeader(DatabaseProperties databaseProperties, string csvSourceFile)
        {
            string message;

            // Split database properties in single header lines
            if (databaseProperties.ColumnInformation.ColumnTitle == null)
            {
                message = string.Format(ServerMessages_lng.BadFunctionCall, ServerMessages_lng.BadParameter);
                throw new QUANODORInternalPurposeException(message);
            }

            RecordFilterSettings recordFilterSettings = CreateRecordSettingsFromDatabaseProperties(databaseProperties);

            // Reads with the request's filter settings but the original text, so titles are
            // neither lower-cased nor altered by substitutions.
            List<List<string>> firstLineAndFollowingLine = GetFirstLinesOfDatabase(1, recordFilterSettings, databaseProperties.FirstLineContainsCaption, m_Log, csvSourceFile, true);

            if ((firstLineAndFollowingLine == null) || (firstLineAndFollowingLine.Count == 0) || (firstLineAndFollowingLine[0].Count <= 0))
            {
                message = string.Format(ServerMessages_lng.EmptySourceFile, databaseProperties.DatabaseSource);

                throw new QUANODORInternalPurposeException(message);
            }

            List<string> headerFromFile = firstLineAndFollowingLine[0];

            if ((databaseProperties.ColumnInformation.ColumnTitle.Count > 0 &&
                 databaseProperties.ColumnInformation.ColumnTitle.Count == headerFromFile.Count))
            {
                return databaseProperties.ColumnInformation.ColumnTitle;
            }
            else
            {
                if (databaseProperties.FirstLineContainsCaption)
                {
                    return headerFromFile;
                }
                else
                {
                    for (int i = 0; i < headerFromFile.Count; i++)
                    {
                        headerFromFile[i] = ServerMessages_lng.WordField + "_" + i;
                    }
                    return headerFromFile;
                }
            }
        }

        internal static RecordFilterSettings CreateRecordSettingsFromDatabaseProperties(DatabaseProperties databaseProperties)
        {
            RecordFilterSettings recordFilterSettings = new RecordFilterSettings
            {
                bConvertToLowerCase = databaseProperties.IgnoreCase,
                FieldsDelimiterChars = databaseProperties.FieldDelimiter,
                IgnoreChars = databaseProperties.IgnoreCharacters,
                SubFieldsDelimiterChars = databaseProperties.SubfieldDelimiter,
                SubstitutionStrings = databaseProperties.SubstitutionPairs
            };
            return recordFilterSettings;
        }

        /// <summary>
        /// Runs a query against the current revision. Under the mutex it checks the status,
        /// resolves the files of an unloaded load-on-demand revision, and pins the revision through
        /// RefCount. The search itself runs after the mutex is released, so several searches can
        /// run at once while rotation, unloading and deactivation wait for the count to reach zero.
        /// DBRevisionNumber returns the searched revision so later line lookups can address it even
        /// after another import.
        /// </summary>
        internal ResultsStore Search(Query Query, out int DBRevisionNumber)
        {
            ResultsStore tmpResult = null;

            DatabaseRepresentation tmpDatabaseCurrent = null;
            string filename1 = string.Empty;
            string filename2 = string.Empty;

            bool needReLoad = false;

            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "Search()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                CheckErrorStatus();

                if (m_DatabaseCurrent == null)
                {
                    string messge = string.Format(ServerMessages_lng.DBNotImported, DatabaseName);
                    ServerLogging.LogWarn(messge, m_Log);
                    throw new QUANODORInternalPurposeException(messge);
                }

                if (m_DatabaseStatus == eDatabaseConfigurationStatus.Unloading)
                {
                    string messge = string.Format(ServerMessages_lng.DatabaseDeactivating, DatabaseName);
                    throw new QUANODORInternalPurposeException(messge);
                }

                // A null RecordSearch means the search file is not in memory, as after an unload.
                // The files are resolved here and opened below, outside this locked block.
                if (m_DatabaseCurrent.RecordSearch == null)
                {
                    if (m_LoadOnDemand)
                    {
                        SetTimer(m_LoadOnDemandTimer);
                    }
                    CheckFilenamesAndCreateFromDirectoryPath(m_DatabaseCurrent.SourceFilename, m_DatabaseCurrent.SubDirectoryName, out filename1, out filename2);
                    needReLoad = true;
                    try
                    {
                        QUANODORPerformanceCounter.NumberOfDBLoadsOnDemand.Increment();
                    }
                    catch { }
                }

                // Interlocked is used because the matching decrement runs in the finally below,
                // without the mutex.
                Interlocked.Increment(ref m_DatabaseCurrent.RefCount);
                tmpDatabaseCurrent = m_DatabaseCurrent;
                DBRevisionNumber = m_DatabaseCurrent.DBRevisionNumber;
            }
            catch (QUANODORInternalPurposeException)
            {
                throw;
            }
            catch (Exception exc)
            {
                string message = string.Format(ServerLog_lng.ErrorSearch, DatabaseName, exc.Message);
                ServerLogging.LogWarn(message, m_Log);

                throw new QUANODORInternalPurposeException(message, exc);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "Search()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }

            try
            {
                // m_bReady is set once settings were loaded or a revision rotated in. Before that,
                // or while the database is inactive, the query is refused with
                // FailInactiveDatabase.
                if (m_bReady && ActiveDatabase)
                {
                    if (needReLoad)
                    {
                        // LoadFuzzyDatabase takes the mutex itself and starts a new unload
                        // countdown.
                        LoadFuzzyDatabase(filename1, filename2);
                    }

                    tmpResult = tmpDatabaseCurrent.RecordSearch.SearchForRecord(Query);
                }
                else
                {
                    string message = string.Format(ServerMessages_lng.FailInactiveDatabase, DatabaseName);
                    throw new QUANODORInternalPurposeException(message);
                }
            }
            catch (QUANODORInternalPurposeException)
            {
                throw;
            }
            catch (Exception exc)
            {
                string message = string.Format(ServerLog_lng.ErrorSearch, DatabaseName, exc.Message);
                ServerLogging.LogError(message, m_Log);

                throw new QUANODORInternalPurposeException(message, exc);
            }
            finally
            {
                // Always releases the pin taken above, even when the search fails.
                Interlocked.Decrement(ref tmpDatabaseCurrent.RefCount);
            }

            return tmpResult;
        }

        /// <summary>
        /// Returns 0 when no revision exists; imports number revisions from 1.
        /// </summary>
        internal int GetCurrentRevisionNumber()
        {
            int result = 0;
            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "GetCurrentRevisionNumber()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                if (m_DatabaseCurrent != null)
                {
                    result = m_DatabaseCurrent.DBRevisionNumber;
                }
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "GetCurrentRevisionNumber()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
            return result;
        }

        /// <summary>
        /// Reads the folder name without taking the mutex. Returns an empty string when no revision
        /// exists.
        /// </summary>
        internal string GetCurrentSubdirectory()
        {
            string result = string.Empty;
            if (m_DatabaseCurrent != null)
            {
                result = m_DatabaseCurrent.SubDirectoryName;
            }
            return result;
        }

        /// <summary>
        /// Returns the settings hash from the last rotation with a copy path, or the value read
        /// from the settings file. In Error state, CheckErrorStatus throws first.
        /// </summary>
        internal string GetDatabaseHash()
        {
            string hash = string.Empty;

            CheckErrorStatus();

            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "GetDatabaseHash()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                hash = m_DatabaseHash;
            }
            catch (Exception exc)
            {
                throw new QUANODORInternalPurposeException(exc.Message, exc);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "GetDatabaseHash()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
            return hash;
        }

        internal long GetRecordsOnImport(out long TotalNumberRecords)
        {
            // this pair of code must be part of try/finally block in order to release ***always***
            // the locked mutex in this functions body
            CheckErrorStatus();

            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "GetRecordsOnImport()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                // Records built so far and the total counted before the build.
                // ImportDatabaseFromFile updates the first value through its ref parameter while
                // the import runs.
                TotalNumberRecords = m_TotalRecordsToImport;
                return m_ImportedRecords;
            }
            catch (Exception exc)
            {
                throw new QUANODORInternalPurposeException(exc.Message, exc);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "GetRecordsOnImport()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Snapshots the database's settings and state for clients. If the settings are marked as
        /// reloaded but no revision exists, the database is reported as not imported. A database
        /// without a revision whose settings are not marked as reloaded gets a result with
        /// SettingsComplete false. The current revision is pinned between the two locked blocks so
        /// a rotation waits until the copy is done; the pin is dropped in the second finally.
        /// </summary>
        internal DatabaseProperties GetDatabaseProperties()
        {
            DatabaseRepresentation heldDatabase = null;
            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "GetDatabaseProperties() - 1");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                if (m_DatabaseCurrent == null && m_SettingsReloaded)
                {
                    string message = string.Format(ServerMessages_lng.DBNotImported, DatabaseName);
                    throw new QUANODORInternalPurposeException(message);
                }

                if (m_DatabaseCurrent != null)
                {
                    Interlocked.Increment(ref m_DatabaseCurrent.RefCount);
                    heldDatabase = m_DatabaseCurrent;
                }
            }
            catch (Exception exc)
            {
                // The not-imported exception thrown above is also caught here and wrapped again
                // with the same message.
                throw new QUANODORInternalPurposeException(exc.Message, exc);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "GetDatabaseProperties() - 1");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }

            DatabaseProperties result = new DatabaseProperties();

            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "GetDatabaseProperties() - 2");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                result.DatabaseName = DatabaseName;
                result.DatabaseIsActive = ActiveDatabase;
                result.DatabaseStatus = m_DatabaseStatus;
                result.AutomaticUpdate = m_AutomaticUpdate;
                result.LoadDatabaseOnDemand = m_LoadOnDemand;
                result.LoadOnDemandTimer = m_LoadOnDemandTimer;
                result.DatabaseHash = m_DatabaseHash;
                result.DatabaseType = DBType;
                result.GoInErrorStateWhenImportFails = m_bGoInErrorState;
                result.RelationalDatabaseSettings = m_RelationalSettings;
                result.LastImportDurationTime = m_LastDurationTimeForImport;
                result.LastImportTime = m_LastTimeForImport;
                result.NumberOfRecords = m_TotalRecordsToImport;

                if (m_DatabaseCurrent != null)
                {
                    m_DatabaseCurrent.CopySettingsTo(ref result);
                    result.SettingsComplete = true;
                }
                else
                {
                    result.SettingsComplete = false;
                }
            }
            finally
            {
                if (heldDatabase != null)
                {
                    Interlocked.Decrement(ref heldDatabase.RefCount);
                }
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "GetDatabaseProperties() - 2");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }

            return result;
        }

        /// <summary>
        /// Replaces the stored relational password and persists it; a text-file database ignores
        /// the call. The assignment takes no mutex. Save locks for its own snapshot and fails when
        /// there is no revision.
        /// </summary>
        internal void OverwriteSQLPassword(byte[] password)
        {
            if (m_RelationalSettings != null)
            {
                m_RelationalSettings.Password = password;
                Save();
            }
        }

        /// <summary>
        /// Prepares a new revision's settings from an import request. It settles titles and mask
        /// from the local copy, marks the settings as complete, applies the active flag, discards
        /// any unload timer and copies everything into the representation. Any failure is wrapped
        /// in the internal-purpose exception.
        /// </summary>
        private void SetDatabaseProperties(DatabaseProperties oDatabaseProperties, DatabaseRepresentation oDatabaseRepresentation, string csvSourceFile)
        {
            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "SetDatabaseProperties()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                // Split database properties in single header lines
                oDatabaseProperties.ColumnInformation.ColumnTitle = FormatDatabaseHeader(oDatabaseProperties, csvSourceFile);
                oDatabaseProperties.ColumnInformation.ColumnMask = FormatDBHeaderMask(oDatabaseProperties);

                // Must be set before ActivateDatabase, which refuses while the settings are not
                // marked as reloaded.
                m_SettingsReloaded = true;

                if (oDatabaseProperties.DatabaseIsActive)
                {
                    ActivateDatabase();
                }
                else
                {
                    DeactivateDatabase();
                }

                // The new revision gets its own timer when
                // ReMapCurrentDatabaseCalculateUpdatesAndCreateHash rotates it in.
                ResetTimer();

                oDatabaseRepresentation.CopySettingsFrom(oDatabaseProperties);
            }
            catch (Exception exc)
            {
                throw new QUANODORInternalPurposeException(exc.Message, exc);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "SetDatabaseProperties()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Sets whether failed imports force the Error status, and persists it. Save throws when no
        /// revision exists; by then the flag has already changed in memory.
        /// </summary>
        public void GoInErrorStateIfImportFails(bool goInErrorState)
        {
            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "GoInErrorStateIfImportFails()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                m_bGoInErrorState = goInErrorState;
            }
            catch (Exception exc)
            {
                throw new QUANODORInternalPurposeException(exc.Message, exc);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "GoInErrorStateIfImportFails()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }

            Save();
        }

        /// <summary>
        /// Creates the unload timer on first use, or changes its interval; it never starts the
        /// timer. The interval is the load-on-demand time in milliseconds, so one hour gives
        /// 3600000. Searches on a loaded database do not call this, so unloading happens a fixed
        /// time after loading, not after the last search.
        /// </summary>
        private void SetTimer(TimeSpan timeSpan)
        {
            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "SetTimer()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                if (m_TimerUnloadDatabase == null)
                {
                    m_TimerUnloadDatabase = new System.Timers.Timer(timeSpan.TotalMilliseconds);
                    m_TimerUnloadDatabase.Elapsed += new System.Timers.ElapsedEventHandler(TimerUnloadDatabase_Elapsed);
                }
                else
                {
                    m_TimerUnloadDatabase.Interval = timeSpan.TotalMilliseconds;
                }

                string logMessage = string.Format("Timer for database '{0}' is set to {1} ms.", DatabaseName, timeSpan.TotalMilliseconds);
                ServerLogging.LogDebug(logMessage, m_Log);
            }
            catch (Exception exc)
            {
                throw new QUANODORInternalPurposeException(exc.Message, exc);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "SetTimer()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Stops and discards the unload timer so the next SetTimer builds a fresh one. The handler
        /// is detached first, so the discarded timer no longer triggers an unload.
        /// </summary>
        private void ResetTimer()
        {
            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "ResetTimer()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                if (m_TimerUnloadDatabase != null)
                {
                    m_TimerUnloadDatabase.Stop();
                    m_TimerUnloadDatabase.Elapsed -= new System.Timers.ElapsedEventHandler(TimerUnloadDatabase_Elapsed);
                    m_TimerUnloadDatabase = null;
                }
            }
            catch (Exception exc)
            {
                throw new QUANODORInternalPurposeException(exc.Message, exc);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "ResetTimer()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Runs on a timer thread. UnloadDatabase takes the mutex, so it waits for any operation in
        /// progress.
        /// </summary>
        void TimerUnloadDatabase_Elapsed(object sender, ElapsedEventArgs e)
        {
            UnloadDatabase();
        }

        /// <summary>
        /// Drops the in-memory search data of the current revision, keeping its files and settings,
        /// then removes the timer; the next Search reopens the files. It first waits up to the
        /// watchdog time for running searches. If they do not finish, it throws and nothing is
        /// unloaded.
        /// </summary>
        internal void UnloadDatabase()
        {
            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "UnloadDatabase()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                ServerLogging.LogDebug("try to unload the database: '" + DatabaseName + "'.", m_Log);

                // waiting for all read only operations to finish
                WaitForFreeAccessToDB();

                // unload database
                if (IsLoaded)
                {
                    m_DatabaseCurrent.RecordSearch = null;
                    GC.Collect(); // freeing memory, releasing file locks 

                    string message = string.Format(ServerLog_lng.LogUnloadDatabase, DatabaseName);
                    ServerLogging.LogInfo(message, m_Log);
                    try
                    {
                        QUANODORPerformanceCounter.NumberOfDBUnloadsByTimeout.Increment();
                    }
                    catch { }
                }
                else
                {
                    string message = "The database '" + DatabaseName + "' is not loaded and therefore cannot be unloaded.";
                    ServerLogging.LogDebug(message, m_Log);
                }

                // stop timer
                ResetTimer();
            }
            catch (Exception exc)
            {
                throw new QUANODORInternalPurposeException(exc.Message, exc);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "UnloadDatabase()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Writes the current settings to DatabaseSettings.xml in DatabaseDirectory, creating the
        /// folder if needed. Fields are copied under the mutex and written by WriteXmlSettings,
        /// which locks again. Without a revision nothing is written. Every failure is logged and
        /// rethrown as the internal-purpose exception with the ErrorSaveDatabase message.
        /// </summary>
        private void Save()
        {
            try
            {
                if (string.IsNullOrEmpty(DatabaseDirectory))
                {
                    throw new Exception(ServerLog_lng.DatabaseDirectoryNotDefined);
                }

                if (!Directory.Exists(DatabaseDirectory))
                {
                    Directory.CreateDirectory(DatabaseDirectory);
                }

                string saveFile = System.IO.Path.Combine(DatabaseDirectory, default_filename);

                string dbName = string.Empty;
                string directory = string.Empty;
                bool isActive = false;
                bool loadOnDemand = false;
                TimeSpan loadOnDemandTimer = new TimeSpan();
                long fileSize = 0;
                DateTime lastWriteTime = DateTime.Now;
                DateTime lastImportTime = DateTime.Now;
                eDatabaseType databaseType = eDatabaseType.TextFile;
                string dbHash = string.Empty;
                DatabaseRepresentation databaseRepresentation = null;
                AutomaticUpdate automaticUpdate = null;
                RelationalConnectionObject relationalConnectionSettings = null;
                bool goInErrorState = false;
                long totalRecords = 0;

                ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "Save()");
                m_DatabaseRessourceMutex.WaitOne();
                try
                {
                    if (m_DatabaseCurrent == null)
                    {
                        string message = string.Format(ServerMessages_lng.DBNotImported, DatabaseName);
                        throw new Exception(message);
                    }

                    saveFile = System.IO.Path.Combine(DatabaseDirectory, default_filename);

                    dbName = DatabaseName;
                    directory = DatabaseDirectory;
                    isActive = ActiveDatabase;
                    databaseType = DBType;
                    loadOnDemand = m_LoadOnDemand;
                    loadOnDemandTimer = m_LoadOnDemandTimer;
                    dbHash = m_DatabaseHash;
                    fileSize = m_FileSize;
                    lastWriteTime = m_LastWriteTime;
                    databaseRepresentation = m_DatabaseCurrent;
                    automaticUpdate = m_AutomaticUpdate;
                    relationalConnectionSettings = m_RelationalSettings;
                    goInErrorState = m_bGoInErrorState;
                    lastImportTime = m_LastTimeForImport;
                    totalRecords = m_TotalRecordsToImport;
                }
                finally
                {
                    ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "Save()");
                    m_DatabaseRessourceMutex.ReleaseMutex();
                }

                WriteXmlSettings(saveFile, dbName, isActive, loadOnDemand, loadOnDemandTimer, directory, databaseType, dbHash, fileSize, lastWriteTime, lastImportTime, databaseRepresentation, totalRecords, automaticUpdate, relationalConnectionSettings, goInErrorState);
            }
            catch (Exception exc)
            {
                string message = string.Format(ServerLog_lng.ErrorSaveDatabase, DatabaseName);
                ServerLogging.LogError(message, m_Log);

                throw new QUANODORInternalPurposeException(message, exc);
            }
        }

        /// <summary>
        /// Writes the settings file using the element names ReadXmlSettings recognises. The
        /// automatic-update and relational blocks follow when present, then the revision's own
        /// block, which must not be null. Time spans are stored as ticks and the database type as
        /// its integer value. The mutex is held while writing, so two saves of this instance cannot
        /// write the file at the same time.
        /// </summary>
        private void WriteXmlSettings(string xmlFilePath, string dbName,
                                      bool isActive,
                                      bool loadOnDemand,
                                      TimeSpan loadOnDemandTimer,
                                      string dbDirectory,
                                      eDatabaseType databaseType,
                                      string dbHash,
                                      long fileSize,
                                      DateTime lastWriteTime,
                                      DateTime lastImportTime,
                                      DatabaseRepresentation databaseRepresentationItem,
                                      long totalRecords,
                                      AutomaticUpdate automaticUpdate,
                                      RelationalConnectionObject relationalConnectionSetting,
                                      bool goInErrorState)
        {
            // Creating Settings for XML File
            XmlWriterSettings settings = new XmlWriterSettings();
            settings.Encoding = Encoding.UTF8;
            settings.Indent = true;
            settings.IndentChars = "  ";          // Two White spaces
            settings.OmitXmlDeclaration = true;

            XmlWriter writer = null;

            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "WriteXmlSettings()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                writer = XmlWriter.Create(xmlFilePath, settings);

                writer.WriteStartDocument();
                writer.WriteStartElement("Database");

                writer.WriteStartElement("Version");
                writer.WriteValue(VersionNumber);          // Version number
                writer.WriteEndElement();

                writer.WriteStartElement("DatabaseName");
                writer.WriteValue(dbName);
                writer.WriteEndElement();

                writer.WriteStartElement("DatabaseIsActive");
                writer.WriteValue(isActive);
                writer.WriteEndElement();

                writer.WriteStartElement("DatabaseType");
                writer.WriteValue((int)databaseType);
                writer.WriteEndElement();

                writer.WriteStartElement("LoadOnDemand");
                writer.WriteValue(loadOnDemand);
                writer.WriteEndElement();

                writer.WriteStartElement("DatabaseHash");
                writer.WriteValue(dbHash);
                writer.WriteEndElement();

                writer.WriteStartElement("LoadOnDemandTimer");
                writer.WriteValue(loadOnDemandTimer.Ticks);
                writer.WriteEndElement();

                writer.WriteStartElement("DatabaseDirectory");
                writer.WriteValue(dbDirectory);
                writer.WriteEndElement();

                writer.WriteStartElement("FileSize");
                writer.WriteValue(fileSize);
                writer.WriteEndElement();

                writer.WriteStartElement("LastWriteTime");
                writer.WriteValue(lastWriteTime);
                writer.WriteEndElement();

                writer.WriteStartElement("GoInErrorStateIfImportFails");
                writer.WriteValue(goInErrorState);
                writer.WriteEndElement();

                writer.WriteStartElement("LastImportTime");
                writer.WriteValue(lastImportTime);
                writer.WriteEndElement();

                writer.WriteStartElement("TotalRecords");
                writer.WriteValue(totalRecords);
                writer.WriteEndElement();

                if (automaticUpdate != null)
                {
                    automaticUpdate.Save(writer);
                }

                if (relationalConnectionSetting != null)
                {
                    relationalConnectionSetting.Save(writer);
                }

                databaseRepresentationItem.Save(writer);
                writer.WriteEndElement();

                writer.WriteEndDocument();
            }
            finally
            {
                if (writer != null)
                {
                    writer.Close();
                }

                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "WriteXmlSettings()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Imports from file to a RecordSearch object. Record IDs are not matching the lines in the file. 
        /// Therefore the IDs have to be mapped to a intern copy of the file.
        /// </summary>
        /// <param name="filename" >Filename of text file to import.</param>        
        /// <param name="databaseName">Name of the database to show in log messages.</param>
        /// <param name="firstLineContainsCaption">If true, the first line contains captions and is referenced as record 0. Importing from flat files without captions.</param>
        /// <param name="fieldsRecordFilter">Record filter used to filter/split lines based on field delimiters.</param>
        /// <param name="subFieldsRecordFilter">Record filter used to filter/split lines based on subfield delimiters.</param>
        /// <param name="textReader">Textreader used to get lines from file without loading the whole file in RAM.</param>
        /// <param name="recordSearch">RecordSearch object to be filled with data from CSV file.</param>
        /// <param name="saveFilenameCrp2">Filename of the stored database.</param>
        /// <param name="selectList">Selection mask of a fields.</param>
        /// <param name="logger">Server Log manager.</param>
        /// <param name="importedRecordsCount">Counter to determine which percentage of the file has already been imported.</param>
        /// <param name="cancelImport">Handler to cancel the current import, defined from external functions.</param>
        private static bool ImportDatabaseFromFile(string filename,
                                                   string databaseName,
                                                   bool firstLineContainsCaption,
                                                   RecordFilter fieldsRecordFilter,
                                                   RecordFilter subFieldsRecordFilter,
                                                   Galtarix.QUANODOR.Shared.TextReader textReader,
                                                   ref Galtarix.Care2.RecordSearch recordSearch,
                                                   string saveFilenameCrp2,
                                                   List<bool> selectList,
                                                   ServerLogging logger,
                                                   ref long importedRecordsCount,
                                                   ref bool cancelImport)
        {
            // Lines are read in chunks of 256, so a large source file is never held in memory as a
            // whole.
            const int chunkLines = 256;

            int invalidRecords = 0;

            List<int> discard = new List<int>();

            importedRecordsCount = 0;
            List<string> invalidLines = new List<string>();

            if (!File.Exists(filename))
            {
                string message = string.Format(ServerMessages_lng.AccessDBSourceFailed, filename);
                ServerLogging.LogError(message, logger);

                throw new QUANODORInternalPurposeException(message);
            }

            if (recordSearch == null || fieldsRecordFilter == null || subFieldsRecordFilter == null || textReader == null)
            {
                string message = string.Format(ServerMessages_lng.MissingInitBeforeImportFile);
                ServerLogging.LogError(message, logger);

                throw new QUANODORInternalPurposeException(message);
            }

            // Example: the mask true, false, true gives discard [1] and fieldCount 3. A line a;b;c
            // then becomes a and c, stored as field numbers 1 and 2.
            for (int i = 0; i < selectList.Count; i++)
            {
                if (selectList[i] == false)
                {
                    discard.Add(i);
                }
            }

            int fieldCount = selectList.Count;

            textReader.Open(filename);
            long mapPosition = 0;
            try
            {
                int counter = 0;
                do
                {
                    List<TextFileLine> lines = textReader.GetLines(chunkLines, mapPosition);

                    // Only the very first chunk can contain the caption line.
                    if (mapPosition == 0 && counter == 0)
                    {
                        if (firstLineContainsCaption)
                        {
                            lines.RemoveAt(0);
                        }
                    }

                    // An empty chunk means the end of the file, including when the caption was its
                    // only line.
                    if (lines.Count == 0)
                    {
                        break;
                    }

                    // first cast is to check cancel
                    if (cancelImport)
                    {
                        // Returning here skips FixateActive and Save, so no search file is written
                        // for a cancelled import. The finally block still closes the reader.
                        return false;
                    }

                    foreach (TextFileLine line in lines)
                    {
                        List<string> fields;

                        try
                        {
                            fields = fieldsRecordFilter.SplitLine(line.Line);
                        }
                        catch
                        {
                            // At most 20 rejected lines are kept for the log, while invalidRecords
                            // counts all of them.
                            if (invalidLines.Count < 20)
                            {
                                invalidLines.Add(line.Line);
                            }
                            invalidRecords++;
                            continue;
                        }

                        // A line whose field count differs from the mask is rejected, so values
                        // never shift into the wrong column.
                        if (fields.Count != fieldCount)
                        {
                            if (invalidLines.Count < 20)
                            {
                                invalidLines.Add(line.Line);
                            }
                                invalidRecords++;
                                continue;
                        }

                        // discard in line
                        if (discard.Count > 0)
                        {
                            // Removing from the highest index down keeps the remaining discard
                            // indices valid.
                            for (int i = discard.Count - 1; i >= 0; i--)
                            {
                                fields.RemoveAt(discard[i]);
                            }
                        }

                        // insert each line as new record
                        recordSearch.InsertRecordHead((ulong)line.FilePosition);

                        // The record head set just above is the line's file position in the local
                        // copy, which line lookups later hand to TextReader.GetLine. Fields are
                        // numbered from 1 after discarded columns are removed. Each non-empty
                        // subfield becomes one string item of its field.
                        for (int j = 0; j < fields.Count; j++)
                        {
                            uint fieldNumber = (uint)(j + 1);
                            List<string> subfields = subFieldsRecordFilter.SplitLine(fields[j]);
                            if (subfields != null)
                            {
                                foreach (string subfield in subfields)
                                {
                                    if (!string.IsNullOrEmpty(subfield))
                                    {
                                        recordSearch.InsertItem(subfield, fieldNumber, eStrType.eString, false);
                                    }
                                }
                            }
                        }
                        recordSearch.InsertRecord();

                        importedRecordsCount += 1;
                    }

                    // The last line's NextLinePosition is where the next chunk starts; -1 marks
                    // the end of the file.
                    mapPosition = lines[lines.Count - 1].NextLinePosition;
                    counter++;
                }
                while (mapPosition != -1);
            }
            finally
            {
                textReader.Close();
            }

            recordSearch.FixateActive();

            if (logger != null)
            {
                ServerLogging.LogInfo(string.Format(ServerLog_lng.LogImportedRecords, importedRecordsCount, databaseName, DateTime.Now), logger);

                if (invalidLines.Count > 0)
                {
                    ServerLogging.LogWarn(string.Format(ServerMessages_lng.InvalidRecords, invalidRecords), logger);

                    // Example: 25 invalid lines keep 20 texts; the first 3 are logged as warnings
                    // and the other 17 as info.
                    int logLimit = Math.Min(invalidRecords, 3);
                    int message = 0;
                    foreach (String line in invalidLines)
                    {
                        if (message < logLimit)
                        {
                            ServerLogging.LogWarn(line, logger);
                            message++;
                        }
                        else
                        {
                            ServerLogging.LogInfo(line, logger);
                        }
                    }
                }
            }

            // The built search file is written to saveFilenameCrp2 only after the whole source was
            // processed.
            recordSearch.Save(saveFilenameCrp2);

            return true;
        }

        /// <summary>
        /// Returns the path of the temporary file uploaded for a database.
        /// </summary>
        /// <param name="databaseName">Name of the database.</param>
        /// <param name="sourceFilename">Filename of the uploaded file.</param>
        /// <param name="logger">Server log manager.</param>
        /// <returns>Path to the file.</returns>
        internal static string GetUploadedFilePath(string databaseName, string sourceFilename, ServerLogging logger)
        {
            string uploadDir = Utilities.GetTempUploadDirectory(logger);

            string baseFilename = Path.GetFileName(sourceFilename);
            // Example: database Cust and source C:\in\cust.csv give Cust_cust.csv in the temporary
            // upload folder. Only the file name of sourceFilename is used.
            string tmpUploadedFilename = Path.Combine(uploadDir, databaseName + "_" + baseFilename);

            return tmpUploadedFilename;
        }

        /// <summary>
        /// Returns a list of a given number of lines from a database source file.
        /// </summary>
        /// <param name="numberOfLines">Number of lines to be returned from the database source file.</param>
        /// <param name="recordFilterSettings">Filter settings to separate the fields from the line.</param>
        /// <param name="firstLineIsCaption">Is the first line a caption line.</param>
        /// <param name="logger">Server Logger Object.</param>
        /// <param name="sourceFile">The full qualified filename to read from.</param>
        /// <param name="keepOriginalText">If true, use original unmodified text. Apply filters otherwise.</param>
        /// <returns>List of list of lines, where the inner list do contains the line string split by the specified record filter.</returns>
        internal static List<List<string>> GetFirstLinesOfDatabase(int numberOfLines, RecordFilterSettings recordFilterSettings, bool firstLineIsCaption, ServerLogging logger, string sourceFile, bool keepOriginalText)
        {
            // With keepOriginalText, the filter only splits on the field delimiters with quote
            // handling. Case folding, character removal and substitutions apply only when it is
            // false.
            RecordFilter filter = new RecordFilter
            {
                UseMultipleDelimiters = true,
                Delimiters = recordFilterSettings.FieldsDelimiterChars,
                IgnoreCharacterCase = (keepOriginalText) ? false : recordFilterSettings.bConvertToLowerCase,
                HandleProtectionItem = true,
                FieldProtectionItem = "\"",
                RemoveCharacters = (keepOriginalText) ? null : recordFilterSettings.IgnoreChars,
                KeepEmptyFields = true,
                HandlePredefinedSubstitutionStrings = (!keepOriginalText)
            };

            if (!keepOriginalText)
            {
                foreach (SubstitutionPair pair in recordFilterSettings.SubstitutionStrings)
                {
                    filter.AddSubstitutionString(pair);
                }
            }

            if (File.Exists(sourceFile) == false)
            {
                string message = string.Format(ServerMessages_lng.AccessDBSourceFailed, sourceFile);

                throw new QUANODORInternalPurposeException(message);
            }

            List<List<string>> result = GetFirstLinesOfDatabase(numberOfLines, filter, logger, sourceFile, firstLineIsCaption);

            return result;
        }

        /// <summary>
        /// Reads the first lineCountToGet data lines, plus the caption when firstLineIsCaption is
        /// set. It skips lines that fail to split or whose field count differs from the first
        /// row's; the caption, when present, comes first and sets the expected count. If skipped
        /// lines leave the result short, further lines are read one at a time until it is full or
        /// the file ends. For example, 5 lines with a caption read 6 lines, and if 2 data lines are
        /// malformed, 2 more are read one by one.
        /// </summary>
        internal static List<List<string>> GetFirstLinesOfDatabase(int lineCountToGet, RecordFilter fieldRecordFilter, ServerLogging logger, string sourceFile, bool firstLineIsCaption)
        {
            List<List<string>> result = new List<List<string>>();

            // The target count includes the caption, because the caption is added to result as
            // well.
            int totalLineCountToGet = (firstLineIsCaption) ? lineCountToGet + 1 : lineCountToGet;

            List<TextFileLine> databaseCacheLines = Galtarix.QUANODOR.Shared.TextReader.GetLines(sourceFile, totalLineCountToGet, 0, false);

            if (databaseCacheLines == null || databaseCacheLines.Count == 0)
            {
                return result;
            }

            int fieldCount = 0;

            string firstLine;
            List<string> fieldsFromFirstLine;
            if (firstLineIsCaption)
            {
                firstLine = databaseCacheLines[0].Line;
                fieldsFromFirstLine = fieldRecordFilter.SplitLine(firstLine);
                result.Add(fieldsFromFirstLine);
                fieldCount = fieldsFromFirstLine.Count;
                databaseCacheLines.RemoveAt(0);
            }

            if (databaseCacheLines.Count == 0)
            {
                return result;
            }

            foreach (TextFileLine line in databaseCacheLines)
            {
                try
                {
                    List<string> fields = fieldRecordFilter.SplitLine(line.Line);

                    if (fieldCount == 0)
                    {
                        fieldCount = fields.Count;
                    }

                    if (fields.Count == fieldCount)
                    {
                        result.Add(fields);
                    }
                }
                catch
                { // do nothing
                }
            }

            // NextLinePosition of -1 marks the end of the file.
            while (result.Count < totalLineCountToGet)
            {
                long nextPosition = databaseCacheLines[databaseCacheLines.Count - 1].NextLinePosition;
                if (nextPosition == -1)
                {
                    break;
                }

                databaseCacheLines = Galtarix.QUANODOR.Shared.TextReader.GetLines(sourceFile, 1, nextPosition, false);

                if (databaseCacheLines == null || databaseCacheLines.Count == 0)
                {
                    break;
                }

                try
                {
                    List<string> fields = fieldRecordFilter.SplitLine(databaseCacheLines[0].Line);

                    if (fieldCount == 0)
                    {
                        fieldCount = fields.Count;
                    }

                    if (fields.Count == fieldCount)
                    {
                        result.Add(fields);
                    }
                }
                catch
                { // do nothing
                }
            }


            return result;
        }

        /// <summary>
        /// Finds a free revision folder name DB_Files_N in DatabaseDirectory, starting one above
        /// the current revision's number and counting past existing folders. For example, current
        /// DB_Files_5 with DB_Files_6 present returns DB_Files_7. A current name that does not
        /// parse starts the search at 0. When the uint counter wraps to 0 without a match, the
        /// search restarts once from 0; if that also finds nothing, it throws
        /// FailGetNextSubDirectoryName.
        /// </summary>
        private string GetNextSubDirectoryName(string dbName)
        {
            string tmpName = string.Empty;
            uint oldNumber = 0;
            uint tmpNumber = 0;
            uint runNumber = 0;
            bool found = false;

            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "GetNextSubDirectoryName()");
            m_DatabaseRessourceMutex.WaitOne();
            DatabaseRepresentation dat = m_DatabaseCurrent;
            ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "GetNextSubDirectoryName()");
            m_DatabaseRessourceMutex.ReleaseMutex();

            if (dat != null)
            {
                try
                {
                    string directory = m_DatabaseCurrent.SubDirectoryName;
                    // Example: DB_Files_12 without the DB_Files_ prefix leaves 12.
                    string result = directory.Remove(0, DBDirectoryName.Length);
                    uint revisionNumber = UInt32.Parse(result);

                    oldNumber = revisionNumber + 1;
                }
                catch
                {
                    oldNumber = 0;
                }
            }

            do
            {
                tmpNumber = runNumber + oldNumber;

                tmpName = DBDirectoryName + tmpNumber.ToString();
                string directory = Path.Combine(DatabaseDirectory, tmpName);

                if (!Directory.Exists(directory))
                {
                    found = true;
                }

                runNumber += 1;

                if (runNumber == 0 && !found)
                {
                    if (oldNumber != 0)
                    {
                        runNumber = 0;
                        oldNumber = 0;
                    }
                    else
                    {
                        string message = string.Format(ServerMessages_lng.FailGetNextSubDirectoryName, dbName);
                        ServerLogging.LogError(message, m_Log);
                        throw new QUANODORInternalPurposeException(message);
                    }
                }
            } while (!found);

            return tmpName;
        }

        //
        // Function dumps sql data to a csv file according to the connection object
        // locations are described in the variable SaveFileAt.
        //
        // Within this part, the head item for the records is stored, required for CRP2 entries
        //
        // ConnectionObject: Sql Server connection object
        // SaveFileAt: Location of the current created csv file.
        //
        private bool CreateSqlDataDump(RelationalConnectionObject ConnectionObject, String SaveFileAt, ref long importCounter, ref bool cancelImport)
        {
            // The RelationalManager is created on first use and kept for later dumps and change
            // checks.
            if (m_RelationalManager == null)
            {
                m_RelationalManager = new RelationalManager();
            }
            return m_RelationalManager.CreateDatabaseDumpFile(ConnectionObject, SaveFileAt, out importCounter, ref cancelImport);
        }

        /// <summary>
        /// Throws when the status is Error. The handler below catches that exception and wraps it
        /// once more with the same message. Read operations such as Search, GetDatabaseHash and
        /// GetFirstLinesOfDB call it before doing any work.
        /// </summary>
        private void CheckErrorStatus()
        {
            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "CheckErrorStatus()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                if (m_DatabaseStatus == eDatabaseConfigurationStatus.Error)
                {
                    throw new QUANODORInternalPurposeException(string.Format(ServerMessages_lng.DatabaseInErrorState, DatabaseName));
                }
            }
            catch (Exception exc)
            {
                throw new QUANODORInternalPurposeException(exc.Message, exc);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "CheckErrorStatus()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Changes the database status and optionally informs the user about the error state.
        /// </summary>
        /// <param name="newStatus">New Database Status</param>
        /// <param name="ForceChange">Forces the database status to overwrite the database status.</param>
        internal void ChangeDatabaseStatus(eDatabaseConfigurationStatus newStatus, bool ForceChange)
        {
            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "ChangeDatabaseStatus()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                // Error is sticky: a non-forced change never leaves it. For example, in Error,
                // (Ready, false) keeps Error, while (Ready, true) sets Ready.
                if ((m_DatabaseStatus != eDatabaseConfigurationStatus.Error) || ForceChange)
                {
                    m_DatabaseStatus = newStatus;
                }

                // Raised whenever the status is Error after the call, including when a non-forced
                // call left an existing Error in place, so the event can fire more than once per
                // failure.
                if (m_DatabaseStatus == eDatabaseConfigurationStatus.Error)
                {
                    RaiseEventDatabaseImportFailedAndGoInErrorStateIsEnabled();
                }
            }
            catch (Exception exc)
            {
                throw new QUANODORInternalPurposeException(exc.Message, exc);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "ChangeDatabaseStatus()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Reads the status under the mutex; it gives the same result as GetStatus below.
        /// </summary>
        private eDatabaseConfigurationStatus GetDatabaseStatus()
        {
            eDatabaseConfigurationStatus tmpStatus = eDatabaseConfigurationStatus.Created;
            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "GetDatabaseStatus()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                tmpStatus = m_DatabaseStatus;
            }
            catch (Exception exc)
            {
                throw new QUANODORInternalPurposeException(exc.Message, exc);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "GetDatabaseStatus()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
            return tmpStatus;
        }

        /// <summary>
        /// Current status for clients, read under the mutex.
        /// </summary>
        internal eDatabaseConfigurationStatus GetStatus()
        {
            eDatabaseConfigurationStatus tmpStatus = eDatabaseConfigurationStatus.Created;
            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "GetStatus()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                tmpStatus = m_DatabaseStatus;
            }
            catch (Exception exc)
            {
                throw new QUANODORInternalPurposeException(exc.Message, exc);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "GetStatus()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
            return tmpStatus;
        }

        internal eDatabaseType GetDBType()
        {
            eDatabaseType tmpStatus = eDatabaseType.TextFile;
            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "GetDBType()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                tmpStatus = DBType;
            }
            catch (Exception exc)
            {
                throw new QUANODORInternalPurposeException(exc.Message, exc);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "GetDBType()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
            return tmpStatus;
        }

        /// <summary>
        /// Marks the database active and persists this when a revision exists. It refuses in Error
        /// and while m_SettingsReloaded is false, for example after a relational settings file
        /// whose password was not read as encrypted. Activating an already active database changes
        /// nothing and does not count twice in NumberOfActiveDatabases.
        /// </summary>
        internal void ActivateDatabase()
        {
            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "ActivateDatabase()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                CheckErrorStatus();

                if (!m_SettingsReloaded)
                {
                    throw new Exception("database settings are not correct, please review");
                }

                if (ActiveDatabase == false)
                {
                    ActiveDatabase = true;
                    if (m_DatabaseCurrent != null)
                    {
                        Save();
                    }
                    try
                    {
                        QUANODORPerformanceCounter.NumberOfActiveDatabases.Increment();
                    }
                    catch { }
                }
            }
            catch (Exception exc)
            {
                throw new QUANODORInternalPurposeException(exc.Message, exc);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "ActivateDatabase()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Sets Unloading, waits up to the watchdog time for running searches, marks the database
        /// inactive and saves, then returns to Ready. Neither status change is forced, so a
        /// database in Error stays in Error. When the wait times out, the exception leaves the
        /// database active with status Unloading.
        /// </summary>
        internal void DeactivateDatabase()
        {
            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "DeactivateDatabase()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                if (ActiveDatabase == true)
                {
                    ChangeDatabaseStatus(eDatabaseConfigurationStatus.Unloading, false);
                    WaitForFreeAccessToDB();
                    ActiveDatabase = false;
                    if (m_DatabaseCurrent != null)
                    {
                        Save();
                    }
                    try
                    {
                        QUANODORPerformanceCounter.NumberOfActiveDatabases.Decrement();
                    }
                    catch { }
                    ChangeDatabaseStatus(eDatabaseConfigurationStatus.Ready, false);
                }
            }
            catch (Exception exc)
            {
                throw new QUANODORInternalPurposeException(exc.Message, exc);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "DeactivateDatabase()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Deletes every subfolder of the database folder except the given revision's folder and
        /// Upload. With a null representation the current revision is kept; with no revision at
        /// all, nothing happens. For example, with DB_Files_3 kept, DB_Files_2 is deleted and
        /// Upload stays. Folders that cannot be deleted are skipped silently.
        /// </summary>
        internal void DeleteAllDirectoriesInDBButActiveOne(string globalDatabasesPath, DatabaseRepresentation databaseRepresentation)
        {
            try
            {
                DatabaseRepresentation testdb;

                if (databaseRepresentation == null)
                {
                    if (m_DatabaseCurrent == null)
                    {
                        return;
                    }
                    else
                    {
                        testdb = m_DatabaseCurrent;
                    }
                }
                else
                {
                    testdb = databaseRepresentation;
                }

                // When DatabaseDirectory is rooted, Path.Combine returns it as it is and
                // globalDatabasesPath has no effect.
                string dbPathuu = Path.Combine(globalDatabasesPath, DatabaseDirectory);

                if (!Directory.Exists(dbPathuu))
                {
                    return;
                }

                DirectoryInfo subDirs = new DirectoryInfo(dbPathuu);
                foreach (DirectoryInfo subDir in subDirs.GetDirectories())
                {
                    if (subDir.Name != testdb.SubDirectoryName)
                    {
                        if (subDir.Name != LocalDBUploadFolderName)
                        {
                            try
                            {
                                subDir.Delete(true);
                            }
                            catch (Exception)
                            {
                            }
                        }
                    }
                }
            }
            catch (Exception exc)
            {
                throw new QUANODORInternalPurposeException(exc.Message, exc);
            }
        }

        /// <summary>
        /// Makes sure no read database access is locking the database for _watchDogTime
        /// </summary>
        private void WaitForFreeAccessToDB()
        {
            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "WaitForFreeAccessToDB()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                if (m_DatabaseCurrent != null)
                {
                    const int waitTime = 50;

                    int _watchDogTimer = m_WatchDog;

                    // Polls every 50 ms for up to m_WatchDog ms, which is 1200 checks for 60000.
                    // The mutex stays held while waiting, so no new search can pin the revision,
                    // while running searches can still unpin it with Interlocked.Decrement. Only
                    // the current revision's count is checked.
                    while (m_DatabaseCurrent.RefCount > 0)
                    {
                        Thread.Sleep(waitTime);
                        _watchDogTimer -= waitTime;

                        if (_watchDogTimer <= 0)
                        {
                            string message = string.Format(ServerMessages_lng.FailDeactivateDB, DatabaseName, ServerMessages_lng.DBAlwaysBusy);
                            throw new QUANODORInternalPurposeException(message);
                        }
                    }
                }
            }
            catch (Exception exc)
            {
                throw new QUANODORInternalPurposeException(exc.Message, exc);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "WaitForFreeAccessToDB()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Records the source file's size and last write time for automatic-update change
        /// detection. When they cannot be read, the previous values stay.
        /// </summary>
        private void SetFileInfo(string filename)
        {
            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "SetFileInfo()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                long fileSize = 0;
                DateTime lastWriteTime = DateTime.Now;
                bool success = false;

                Utilities.GetFileSizeAndModificationDate(filename, out fileSize, out lastWriteTime, out success);

                if (success)
                {
                    m_LastWriteTime = lastWriteTime;
                    m_FileSize = fileSize;
                }
            }
            catch (Exception exc)
            {
                throw new QUANODORInternalPurposeException(exc.Message, exc);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "SetFileInfo()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Switches load-on-demand and sets its unload interval; a zero interval is rejected. With
        /// a revision, the setting is saved and the timer is started or discarded at once. Without
        /// one, only memory changes, and LoadFuzzyDatabase applies the setting at the next load.
        /// </summary>
        internal void LoadOnDemand(bool bLoad, TimeSpan time)
        {
            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "LoadOnDemand()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                CheckErrorStatus();

                if (time.TotalMilliseconds == 0)
                {
                    string message = string.Format(ServerMessages_lng.BadTimerOnDemand, DatabaseName);
                    throw new Exception(message);
                }

                m_LoadOnDemand = bLoad;
                m_LoadOnDemandTimer = time;
                if (m_DatabaseCurrent != null)
                {
                    Save(); // keep alive the latest settings
                    if (bLoad)
                    {
                        SetTimer(time);
                        // SetTimer only creates or adjusts the timer, so it is started here; a
                        // loaded database then unloads after the given time.
                        m_TimerUnloadDatabase.Start();
                    }
                    else
                    {
                        ResetTimer();
                    }
                }
            }
            catch (Exception exc)
            {
                throw new QUANODORInternalPurposeException(exc.Message, exc);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "LoadOnDemand()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Stores a new schedule and the stored procedure for relational automatic imports, then
        /// recomputes the next run from scratch and saves. Resetting m_NextAutomaticUpdate to
        /// MaxValue first makes CalculateNextUpdate take its first-time branch, which rejects a
        /// schedule without entries.
        /// </summary>
        internal void SetAutomaticUpdate(AutomaticUpdate update, string storedProcedureUsed)
        {
            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "SetAutomaticUpdate()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                m_AutomaticUpdate = update;

                if (m_RelationalSettings != null)
                {
                    m_RelationalSettings.StoredProcedureForAutomaticImport = storedProcedureUsed;
                }

                m_NextAutomaticUpdate = DateTime.MaxValue;
                CalculateNextUpdate();
                Save();
            }
            catch (Exception exc)
            {
                throw new QUANODORInternalPurposeException(exc.Message, exc);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "SetAutomaticUpdate()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Describes the current state for the success event: name, active flag, revision number,
        /// and overwrite set to true.
        /// </summary>
        internal ImportDatabaseSettings GetImportSettings()
        {
            ImportDatabaseSettings importSettings = new ImportDatabaseSettings
            {
                DatabaseIsActiveAfterImport = ActiveDatabase,
                DatabaseName = DatabaseName,
                DatabaseRevisionNumber = GetCurrentRevisionNumber(),
                OverwriteExistingDatabase = true
            };

            return importSettings;
        }

        /// <summary>
        /// Checks whether a scheduled automatic update is due and, if the source changed, starts
        /// ImportThread on a new thread. It acts only for an active database with an enabled
        /// schedule, a computed next time that has passed, and no automatic import in progress. A
        /// text source is checked with Utilities.FileHasChanged against the recorded size and write
        /// time; a relational source is checked through RelationalManager. When nothing changed,
        /// the next run is scheduled. When the check could not be made, the database may go into
        /// Error.
        /// </summary>
        internal void CheckAndExecuteAutomaticUpdate()
        {
            bool timeToUpdate = false;
            DateTime nextTime = DateTime.MaxValue;
            bool newDataDetected = false;
            bool updateCheckFailes = false;
            DatabaseProperties properties = null;
            string dbname = string.Empty;
            DateTime lastWriteTime = DateTime.MaxValue;
            long fileSize = 0;

            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "CheckAndExecuteAutomaticUpdate() - 1");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                if ((m_NextAutomaticUpdate != DateTime.MaxValue) &&
                    (m_AutomaticUpdate != null) &&
                    (m_AutomaticUpdate.UseAutomaticUpdate) &&
                    (ActiveDatabase))
                {
                    // An Error status clears the in-progress flag, so it no longer holds back the
                    // due check below.
                    if (m_DatabaseStatus == eDatabaseConfigurationStatus.Error)
                    {
                        m_AutomaticUpdateInProgress = false;
                    }

                    // GetDatabaseProperties takes the mutex again on this thread, which a Mutex
                    // allows. Its snapshot is what the import receives.
                    properties = GetDatabaseProperties();

                    nextTime = m_NextAutomaticUpdate;
                    dbname = DatabaseName;
                    lastWriteTime = m_LastWriteTime;
                    fileSize = m_FileSize;

                    timeToUpdate = (m_AutomaticUpdateInProgress == false) &&
                                   (nextTime.Subtract(DateTime.Now) <= TimeSpan.Zero);
                }
            }
            catch (Exception exc)
            {
                string msg = string.Format(ServerLog_lng.ErrorAutomaticUpdate, dbname, exc.Message);
                ServerLogging.LogError(msg, m_Log);
                throw new QUANODORInternalPurposeException(msg, exc);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "CheckAndExecuteAutomaticUpdate() - 1");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }

            if (timeToUpdate == true)
            {
                ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "CheckAndExecuteAutomaticUpdate() - 2");
                m_DatabaseRessourceMutex.WaitOne();
                // Set before the slow change check, so a second call cannot start another import
                // meanwhile. ImportThread clears it when it ends.
                m_AutomaticUpdateInProgress = true;
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "CheckAndExecuteAutomaticUpdate() - 2");
                m_DatabaseRessourceMutex.ReleaseMutex();

                if (DBType == eDatabaseType.TextFile)
                {
                    Utilities.FileHasChanged(properties.DatabaseSource, fileSize, lastWriteTime, out newDataDetected, out updateCheckFailes);
                }
                else
                {
                    ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "CheckAndExecuteAutomaticUpdate() - 3");
                    m_DatabaseRessourceMutex.WaitOne();
                    if (m_RelationalManager == null)
                    {
                        m_RelationalManager = new RelationalManager();
                    }
                    
                    RelationalManager tmpRelationalManager = m_RelationalManager;
                    RelationalConnectionObject tmpRelationalSettings = m_RelationalSettings;
                    ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "CheckAndExecuteAutomaticUpdate() - 3");
                    m_DatabaseRessourceMutex.ReleaseMutex();

                    try
                    {
                        newDataDetected = tmpRelationalManager.CheckIfDatabaseHasChanged(properties.RelationalDatabaseSettings, lastWriteTime);
                        updateCheckFailes = true;
                    }
                    catch (Exception exc)
                    {
                        // For MSSql sources, a failed check imports nothing and leads to the
                        // warning and possible Error below.
                        if (tmpRelationalSettings.Type != eRelationalServerType.MSSql)
                        { // as long as data could be available, we have to import when some data change could not be detected. Try Import 
                            newDataDetected = true;
                        }

                        string message = string.Format(ServerLog_lng.AutomaticUpdateErrorOccured, exc.Message) + "\nStackTrace: "+exc.StackTrace;
                        ServerLogging.LogWarn(message, m_Log);
                    }
                }

                // The import runs on its own thread with the snapshot taken above. ImportType
                // Automatic selects the automatic-import counter in ImportThread.
                if (newDataDetected == true)
                {
                    properties.ImportType = eImportType.AutomaticImport;
                    ParameterizedThreadStart pts = new ParameterizedThreadStart(ImportThread);
                    Thread importThread = new Thread(pts) { Name = "Automatic Import for DB " + dbname };
                    importThread.Start(properties);

                    string message = string.Format(ServerLog_lng.AutomaticUpdateFileChanged, DatabaseName);
                    ServerLogging.LogInfo(message, m_Log);
                }
                else
                {
                    ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "CheckAndExecuteAutomaticUpdate() - 4");
                    m_DatabaseRessourceMutex.WaitOne();
                    m_AutomaticUpdateInProgress = false;
                    ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "CheckAndExecuteAutomaticUpdate() - 4");
                    m_DatabaseRessourceMutex.ReleaseMutex();

                    if (m_Log != null)
                    {
                        if (updateCheckFailes)
                        {
                            ServerLogging.LogInfo(string.Format(ServerLog_lng.AutomaticUpdateFileNotChanged, DatabaseName), m_Log);
                        }
                        else
                        {
                            if (DBType == eDatabaseType.TextFile)
                            {
                                ServerLogging.LogWarn(string.Format(ServerLog_lng.AutomaticUpdateFileNotExists, DatabaseName, properties.DatabaseSource), m_Log);
                            }
                            else
                            {
                                ServerLogging.LogWarn(string.Format(ServerLog_lng.AutomaticUpdateRelDBError, DatabaseName), m_Log);
                            }
                            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "CheckAndExecuteAutomaticUpdate() - 5");
                            m_DatabaseRessourceMutex.WaitOne();
                            bool goin = m_bGoInErrorState;
                            DatabaseRepresentation tmpCurrent = m_DatabaseCurrent;
                            ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "CheckAndExecuteAutomaticUpdate() - 5");
                            m_DatabaseRessourceMutex.ReleaseMutex();

                            // Error is set only when the database is configured for it or has no
                            // revision that could keep serving.
                            if (goin || tmpCurrent == null)
                            {
                                ChangeDatabaseStatus(eDatabaseConfigurationStatus.Error, false);
                            }
                        }
                    }
                    QUANODORPerformanceCounter.NumberOfSkippedAutomaticImports.Increment();
                    CalculateNextUpdate();
                }
            }
        }

        /// <summary>
        /// Sets m_NextAutomaticUpdate for databases with an enabled schedule whose current revision
        /// does not come from an uploaded file; otherwise the value stays. At MaxValue (not yet
        /// scheduled), daily runs at the entry's hour today, or tomorrow if it has passed. Hourly
        /// runs after the entry's hours and minutes from now. Weekly uses GetNextUpdateday, and an
        /// empty schedule throws. Later calls advance from the current time instead. Failures are
        /// logged and rethrown wrapped.
        /// </summary>
        private void CalculateNextUpdate()
        {
            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "CalculateNextUpdate()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                if ((m_DatabaseCurrent != null) &&
                    (!m_DatabaseCurrent.UseUploadedFile) &&
                    (m_AutomaticUpdate != null) &&
                    (m_AutomaticUpdate.UseAutomaticUpdate))
                {
                    if (m_NextAutomaticUpdate != DateTime.MaxValue)
                    {
                        // Returning inside the try still runs the finally block, so the mutex is
                        // released.
                        if (m_AutomaticUpdate.UpdateAt.Count <= 0)
                        {
                            return;
                        }

                        int hour, min;

                        switch (m_AutomaticUpdate.UpdateType)
                        {
                            // Example: at 10:07:40 with an entry of 1 h 30 min, the seconds are
                            // cut and the next run is 11:37:00.
                            case eAutomaticUpdateType.eHourly:
                                hour = m_AutomaticUpdate.UpdateAt[0].Hour;
                                min = m_AutomaticUpdate.UpdateAt[0].Min;
                                m_NextAutomaticUpdate = new DateTime(
                                    DateTime.Now.Year,
                                    DateTime.Now.Month,
                                    DateTime.Now.Day,
                                    DateTime.Now.Hour,
                                    DateTime.Now.Minute,
                                    0);
                                m_NextAutomaticUpdate = m_NextAutomaticUpdate.AddHours(hour);
                                m_NextAutomaticUpdate = m_NextAutomaticUpdate.AddMinutes(min);
                                break;
                            // Keeps the hour and minute of the previously computed time on today's
                            // date and adds one day. For example, a run due at 03:00 and checked
                            // at 03:00:20 gives 03:00 tomorrow.
                            case eAutomaticUpdateType.eDaily:
                                m_NextAutomaticUpdate = new DateTime(
                                    DateTime.Now.Year,
                                    DateTime.Now.Month,
                                    DateTime.Now.Day,
                                    m_NextAutomaticUpdate.Hour,
                                    m_NextAutomaticUpdate.Minute,
                                    0);
                                m_NextAutomaticUpdate = m_NextAutomaticUpdate.AddDays(1);
                                break;
                            case eAutomaticUpdateType.eWeekly:
                                m_NextAutomaticUpdate = GetNextUpdateday();
                                break;
                            default:
                                break;
                        }
                    }
                    else
                    {
                        if (m_AutomaticUpdate.UpdateAt.Count > 0)
                        {
                            DateTime nextUpdate = DateTime.MaxValue;
                            DayAndHour nextUpdateDay = null;
                            int hour2;
                            switch (m_AutomaticUpdate.UpdateType)
                            {
                                // Example: at 14:30 with hour 3, today's 03:00 has passed, so the
                                // first run is tomorrow at 03:00. The entry's minutes are not used
                                // here.
                                case eAutomaticUpdateType.eDaily:
                                    nextUpdateDay = m_AutomaticUpdate.UpdateAt[0];
                                    hour2 = nextUpdateDay.Hour;
                                    nextUpdate = new DateTime(
                                        DateTime.Now.Year,
                                        DateTime.Now.Month,
                                        DateTime.Now.Day,
                                        hour2,
                                        0,
                                        0);

                                    if (nextUpdate <= DateTime.Now)
                                    {
                                        nextUpdate = nextUpdate.AddDays(1);
                                    }
                                    break;
                                // Example: an entry of 2 h 15 min at 09:20:10 gives 11:35:10,
                                // keeping the seconds.
                                case eAutomaticUpdateType.eHourly:
                                    nextUpdateDay = m_AutomaticUpdate.UpdateAt[0];
                                    hour2 = nextUpdateDay.Hour;
                                    int min2 = nextUpdateDay.Min;

                                    nextUpdate = DateTime.Now;
                                    nextUpdate = nextUpdate.AddHours(hour2);
                                    nextUpdate = nextUpdate.AddMinutes(min2);
                                    break;
                                case eAutomaticUpdateType.eWeekly:
                                    nextUpdate = GetNextUpdateday();
                                    break;
                            }

                            m_NextAutomaticUpdate = nextUpdate;
                        }
                        else
                        {
                            // An enabled schedule without entries cannot be computed. The
                            // exception becomes the AutomaticUpdateTimeCalculationFailes warning
                            // below.
                            switch (m_AutomaticUpdate.UpdateType)
                            {
                                case eAutomaticUpdateType.eDaily:
                                    throw new Exception(string.Format(ServerMessages_lng.NoDateForDaysSelected));
                                case eAutomaticUpdateType.eHourly:
                                    throw new Exception(string.Format(ServerMessages_lng.NoDateForHourSelected));
                                case eAutomaticUpdateType.eWeekly:
                                    throw new Exception(string.Format(ServerMessages_lng.NoDateForWeekSelected));
                            }
                        }
                    }
                }
            }
            catch (Exception exc)
            {
                string message = string.Format(ServerLog_lng.AutomaticUpdateTimeCalculationFailes, DatabaseName, exc.Message);
                ServerLogging.LogWarn(message, m_Log);
                throw new QUANODORInternalPurposeException(message, exc);
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "CalculateNextUpdate()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Finds the next weekday in the schedule, starting today, and returns that day at the
        /// entry's full hour; today's entries count only when their hour is still ahead. For
        /// example, on a Wednesday at 10:20 with entries Wednesday 9 and Friday 6, Wednesday is
        /// skipped and Friday 06:00, two days on, is returned. With only Wednesday 9, the search
        /// wraps through Saturday to Sunday and returns next Wednesday 09:00, seven days on.
        /// Callers reach this only with at least one entry.
        /// </summary>
        private DateTime GetNextUpdateday()
        {
            DateTime updateday = DateTime.Now;
            int hour = 0;

            DayOfWeek day;           // day of the week
            DayOfWeek currentday;
            DateTime tmptime;

            tmptime = DateTime.Now;
            day = tmptime.DayOfWeek; // get current date
            DayOfWeek daytake = day; // take current day

            bool result = false;
            int daysToTake = 0;

            while (result == false)
            {
                foreach (DayAndHour updatespec in m_AutomaticUpdate.UpdateAt)
                {
                    if (updatespec.Day == daytake)
                    {
                        hour = updatespec.Hour;
                        if (daysToTake == 0 && day == updatespec.Day) // current day, check for specific version time
                        {
                            if (hour <= DateTime.Now.Hour)
                            {
                                continue;
                            }
                        }
                        daytake = updatespec.Day;
                        result = true;
                        break;
                    }
                }
                if (result == false)
                {
                    daysToTake++;
                    // DayOfWeek runs from Sunday (0) to Saturday (6), so after Saturday the search
                    // continues with Sunday.
                    if (daytake < DayOfWeek.Saturday)
                    {
                        daytake = daytake + 1;
                    }
                    else
                    {
                        daytake = DayOfWeek.Sunday;
                    }
                }
            }

            tmptime = DateTime.Now;
            updateday = new DateTime(tmptime.Year, DateTime.Now.Month, DateTime.Now.Day, hour, 0, 0);
            updateday = updateday.AddDays(daysToTake);

            return updateday;
        }

        /// <summary>
        /// Sets the record count from the loaded search data; does nothing while the revision is
        /// not in memory.
        /// </summary>
        internal void SetTotalRecordNumber()
        {
            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "SetTotalRecordNumber()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                if (IsLoaded)
                {
                    m_TotalRecordsToImport = m_DatabaseCurrent.RecordSearch.GetRecCount(0);
                }
            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "SetTotalRecordNumber()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Trimmed when read from settings or set by Rename. It appears in log messages and in
        /// temporary upload file names.
        /// </summary>
        internal string DatabaseName
        {
            get;
            set;
        }

        /// <summary>
        /// Search and CheckDatabaseIntegrityForLines refuse work while this is false.
        /// </summary>
        internal bool ActiveDatabase
        {
            get;
            set;
        }

        /// <summary>
        /// Folder holding DatabaseSettings.xml, the DB_Files_N revision folders and Upload.
        /// TestIfFilesExits sets it from the settings file's location.
        /// </summary>
        internal string DatabaseDirectory
        {
            get;
            set;
        }

        /// <summary>
        /// Decides during import whether the source is copied as a text file or dumped from a
        /// relational server.
        /// </summary>
        internal eDatabaseType DBType
        {
            get;
            set;
        }

        /// <summary>
        /// Name of the settings file inside each database folder.
        /// </summary>
        internal static string DefaultFilename
        {
            get
            {
                return default_filename;
            }
        }

        internal delegate void DatabaseImportSuccessfulEventHandler(ImportDatabaseSettings dbSettings);

        /// <summary>
        /// Raised after a successful import or rebuild, with the state from GetImportSettings.
        /// Handlers run on the thread that finished the import.
        /// </summary>
        internal event DatabaseImportSuccessfulEventHandler OnDatabaseImportSucess;

        internal delegate void DatabaseImportFailedAndGoInErrorStateIsEnabledEventHandler(string databaseName);

        /// <summary>
        /// Raised from ChangeDatabaseStatus whenever the status is Error after a change, with the
        /// database name.
        /// </summary>
        internal event DatabaseImportFailedAndGoInErrorStateIsEnabledEventHandler OnDatabaseImportFailesAndNodesMustGoInErrorState;

        private void RaiseEventIfMasterAndDatabaseImportWasSucessful()
        {
            if (OnDatabaseImportSucess != null)
            {
                ImportDatabaseSettings importSettings = GetImportSettings();
                OnDatabaseImportSucess(importSettings);
            }
        }

        private void RaiseEventDatabaseImportFailedAndGoInErrorStateIsEnabled()
        {
            if (OnDatabaseImportFailesAndNodesMustGoInErrorState != null)
            {
                OnDatabaseImportFailesAndNodesMustGoInErrorState(DatabaseName);
            }
        }

        #region IDisposable Members

        /// <summary>
        /// Cleans up, if class is not used or going out of scope.
        /// </summary>
        public void Dispose()
        {
            // Unloads the search data and closes the timer, ignoring errors, then closes the
            // mutex. Any later call that waits on the closed mutex fails, so Dispose must be the
            // last call on the instance.
            ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "Dispose-Database()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                UnloadDatabase();
                if (m_TimerUnloadDatabase != null)
                {
                    m_TimerUnloadDatabase.Close();
                    m_TimerUnloadDatabase = null;
                }
            }
            catch
            {

            }
            finally
            {
                ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "Dispose()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }

            ServerLogging.LogDebug("Close DB Resource Mutex - Dispose-Database()", m_Log);
            m_DatabaseRessourceMutex.Close();
        }

        #endregion

        /// <summary>
        /// True only when a revision exists and its search data is in memory; load-on-demand
        /// databases switch between loaded and unloaded.
        /// </summary>
        internal bool IsLoaded
        {
            get
            {
                return (m_DatabaseCurrent == null) ? false : m_DatabaseCurrent.RecordSearch != null;
            }
        }

        /// <summary>
        /// Written as the Version element of every settings file.
        /// </summary>
        private const int VersionNumber = 4;

        static string default_filename = "DatabaseSettings.xml";
        /// <summary>
        /// Extension of built search files, derived from the source copy's base name.
        /// </summary>
        static string DBFileExtension = ".crp2";
        /// <summary>
        /// .csv is tried before .txt when a revision's source copy is resolved, and relational
        /// dumps are always named .csv.
        /// </summary>
        static string DBSourceFileExtension = ".csv";
        static string DBSourceFileExtensionAlternative = ".txt";
        /// <summary>
        /// Prefix of revision folders; GetNextSubDirectoryName parses the number that follows it.
        /// </summary>
        static string DBDirectoryName = "DB_Files_";
        /// <summary>
        /// Field delimiter forced for relational imports.
        /// </summary>
        static string RelationalDatabaseFieldDelimiter = "\t";
        /// <summary>
        /// Folder for uploaded sources beside the revision folders;
        /// DeleteAllDirectoriesInDBButActiveOne always keeps it.
        /// </summary>
        static string LocalDBUploadFolderName = "Upload";

        /// <summary>
        /// Automatic-update schedule; null when none was configured or read.
        /// </summary>
        private AutomaticUpdate m_AutomaticUpdate;
        /// <summary>
        /// Next due time of an automatic update; MaxValue means not computed.
        /// </summary>
        private DateTime m_NextAutomaticUpdate;

        /// <summary>
        /// Duration of the last ImportThread run whose ImportDB returned without an exception, and
        /// the time of the last installed import; GetDatabaseProperties reports both.
        /// </summary>
        private TimeSpan m_LastDurationTimeForImport;
        private DateTime m_LastTimeForImport;

        /// <summary>
        /// Revision serving searches; null until something was loaded or imported.
        /// </summary>
        DatabaseRepresentation m_DatabaseCurrent;
        /// <summary>
        /// Previous revision, kept so line lookups by its revision number still work. Its folder is
        /// deleted at the next rotation.
        /// </summary>
        DatabaseRepresentation m_DatabaseOld;

        /// <summary>
        /// Hash over filter settings and header, computed in
        /// ReMapCurrentDatabaseCalculateUpdatesAndCreateHash.
        /// </summary>
        string m_DatabaseHash;

        ServerLogging m_Log;

        /// <summary>
        /// Static, so shared by all instances. WaitForFreeAccessToDB gives up after this many
        /// milliseconds.
        /// </summary>
        static int m_WatchDog = 60000; // Timeout 60s before database is unprepared

        /// <summary>
        /// Guards the mutable state of this instance. The owning thread can acquire it again, and
        /// the nested calls here rely on that.
        /// </summary>
        Mutex m_DatabaseRessourceMutex;

        /// <summary>
        /// Load-on-demand switch, its unload interval, and the timer that fires the unload; the
        /// timer is null while no countdown is set up.
        /// </summary>
        bool m_LoadOnDemand;
        TimeSpan m_LoadOnDemandTimer;
        System.Timers.Timer m_TimerUnloadDatabase;

        // Variables, related for updates and changes.
        long m_FileSize;
        /// <summary>
        /// Source size and write time recorded at the last import; automatic updates compare the
        /// source against them.
        /// </summary>
        DateTime m_LastWriteTime;

        /// <summary>
        /// Changed only through ChangeDatabaseStatus, apart from reads.
        /// </summary>
        eDatabaseConfigurationStatus m_DatabaseStatus;

        /// <summary>
        /// Records built so far, and the record total. During an import the total is the number
        /// counted in the copy; afterwards it is the count of the search data.
        /// </summary>
        private long m_ImportedRecords;
        private long m_TotalRecordsToImport;

        /// <summary>
        /// Set by CancelImport and passed by ref into the import loop and the relational dump.
        /// </summary>
        bool m_bCancelImport;
        /// <summary>
        /// Set once settings were loaded or a revision rotated in; Search refuses queries until
        /// then.
        /// </summary>
        bool m_bReady;

        /// <summary>
        /// Created on first need and kept for dumps and change checks.
        /// </summary>
        private RelationalManager m_RelationalManager;
        /// <summary>
        /// Connection settings of a relational database; null for text files, and cleared by
        /// text-file imports.
        /// </summary>
        private RelationalConnectionObject m_RelationalSettings;

        /// <summary>
        /// When true, a failed import forces Error even though a previous revision still exists.
        /// </summary>
        private bool m_bGoInErrorState;
        /// <summary>
        /// True from the start of an automatic import until ImportThread ends, so automatic imports
        /// cannot overlap.
        /// </summary>
        private bool m_AutomaticUpdateInProgress;
        /// <summary>
        /// False when the settings are incomplete: a relational password not read as encrypted, or
        /// a rebuild whose source was missing or whose dump was cancelled. ActivateDatabase refuses
        /// while it is false.
        /// </summary>
        private bool m_SettingsReloaded;
    }
}
