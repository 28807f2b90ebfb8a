/*
 * Manages one named fuzzy-search database on disk: it reads and writes the database's settings
 * XML, builds index revisions from a source file or a relational dump, swaps revisions in, serves
 * searches and record lines, and schedules automatic re-imports. One Mutex guards the shared
 * state, and because a Mutex can be re-acquired by the thread that already owns it, locking
 * helpers such as ChangeDatabaseStatus or Save can be called from methods that already hold it.
 * ImportDB stages each import in a fresh numbered subdirectory, builds the index there, and then
 * ReMapCurrentDatabaseCalculateUpdatesAndCreateHash makes it current, keeps the previous revision
 * as old, and deletes the one before that on a background thread. Searches raise RefCount on the
 * revision they use, and unloading, deactivating and swapping wait for that count to fall to zero.
 * All status changes go through ChangeDatabaseStatus, where ERROR_CONFIGURATION stays in place
 * unless a change is forced.
 */
using Galtarix.QUANODOR.ConfigInterface;
using Galtarix.QUANODOR.Global;
using Microsoft.SqlServer.Management.Common;
using System;
using System.Data.SqlClient;
using System.Diagnostics;
using System.Threading;
using System.Timers;
using System.IO;
using System.IO.Compression;
using System.Xml;
using System.Collections.Generic;
using Galtarix.Care2;
using System.Text;
using Galtarix.QUANODOR.Server.RelationalDB;

namespace Galtarix.QUANODOR.Server
{
    /// <summary>
    /// Keeps at most two index revisions, current and old, so a caller that got results from the
    /// old revision can still read its lines after a newer import has been swapped in. Dispose
    /// unloads the index, closes the timer and finally closes the mutex, so any later call that
    /// waits on the mutex throws ObjectDisposedException.
    /// </summary>
    internal class Database : IDisposable
    {
        // ***************************************
        // **** Server.Database variables ********
        // ***************************************
        private static int VersionNumber = 4;
        /// <summary>
        /// The automatic update schedule, or null when none was configured. CalculateNextUpdate and
        /// CheckAndExecuteAutomaticUpdate do nothing while it is null or while its
        /// UseAutomaticUpdate flag is false.
        /// </summary>
        private AutomaticUpdate m_AutomaticUpdate;
        /// <summary>
        /// DateTime.MaxValue means that no next time has been calculated yet. CalculateNextUpdate
        /// then computes a time from scratch instead of advancing the previous one, and
        /// CheckAndExecuteAutomaticUpdate never starts an import while the value is MaxValue.
        /// </summary>
        private DateTime m_NextAutomaticUpdate;

        /// <summary>
        /// Wall-clock length of the last ImportThread run, measured with a Stopwatch. It is
        /// recorded even when the import returned false, for example after a cancel.
        /// </summary>
        private TimeSpan m_LastDurationTimeForImport;
        /// <summary>
        /// Set when a successful ImportDB swaps in its revision. It is stored in the settings XML
        /// and read back as LastImportTime.
        /// </summary>
        private DateTime m_LastTimeForImport;
        /// <summary>
        /// The revision that searches, previews and Save use. It is null until the first import or
        /// settings load, and most public methods refuse to work with DBNotImported while it is
        /// null.
        /// </summary>
        private DatabaseRepresentation m_DatabaseCurrent;
        /// <summary>
        /// The revision that was current before the last swap. It is kept only so that line lookups
        /// by an older revision number still resolve; at the next swap its folder is deleted.
        /// </summary>
        private DatabaseRepresentation m_DatabaseOld;
        private static string default_filename = "DatabaseSettings.xml";
        /// <summary>
        /// The index file sits next to the source copy and has the same base name, for example
        /// orders.csv and orders.crp2 in the same revision folder.
        /// </summary>
        private static string DBFileExtension = ".crp2";
        /// <summary>
        /// Relational dumps are always written with this extension. When existing files are
        /// located, this extension is tried first and the alternative after it.
        /// </summary>
        private static string DBSourceFileExtension = ".csv";
        private static string DBSourceFileExtensionAlternative = ".txt";
        /// <summary>
        /// A revision folder name is this prefix plus a decimal number, such as DB_Files_3.
        /// GetNextSubDirectoryName strips the prefix and parses the rest to find the next free
        /// number.
        /// </summary>
        private static string DBDirectoryName = "DB_Files_";
        /// <summary>
        /// Relational dumps are split on tabs. This delimiter replaces whatever delimiter the
        /// caller supplied for a relational import.
        /// </summary>
        private static string RelationalDatabaseFieldDelimiter = "\t";
        /// <summary>
        /// Folder inside DatabaseDirectory that keeps the last uploaded source file.
        /// DeleteAllDirectoriesInDBButActiveOne skips it, so the upload survives a cleanup of the
        /// revision folders.
        /// </summary>
        private static string LocalDBUploadFolderName = "Upload";
        private ServerLogging m_Log;
        /// <summary>
        /// Hash over the current revision's filter settings and header names, built in
        /// ReMapCurrentDatabaseCalculateUpdatesAndCreateHash. It is saved in the XML and returned
        /// by GetDatabaseHash and GetDatabaseProperties.
        /// </summary>
        private string m_DatabaseHash;
        /// <summary>
        /// Time budget in milliseconds for WaitForFreeAccessToDB. With its 50 ms sleep step this
        /// allows 60000 / 50 = 1200 polls, roughly one minute.
        /// </summary>
        private static int m_WatchDog = 60000;


        /// <summary>
        /// Guards every field of this instance. A Mutex belongs to a thread, so each WaitOne must
        /// be matched by ReleaseMutex on the same thread, and nested acquisitions by the owning
        /// thread must each be released.
        /// </summary>
        private Mutex m_DatabaseRessourceMutex;

        /// <summary>
        /// When true, loading the settings does not start the background index load. Search loads
        /// the index on first use, and m_TimerUnloadDatabase drops it again after
        /// m_LoadOnDemandTimer, which is one hour by default.
        /// </summary>
        private bool m_LoadOnDemand;
        private TimeSpan m_LoadOnDemandTimer;
        private System.Timers.Timer m_TimerUnloadDatabase;
        /// <summary>
        /// Size and last write time of the source file as recorded at the last swap. The automatic
        /// update compares them with the file on disk to decide whether it has changed.
        /// </summary>
        private long m_FileSize;
        private DateTime m_LastWriteTime;
        private eDatabaseConfigurationStatus m_DatabaseStatus;

        /// <summary>
        /// Progress counter. ImportDatabaseFromFile writes it directly through a ref parameter
        /// while it runs, so GetRecordsOnImport can report progress during the build.
        /// </summary>
        private long m_ImportedRecords;
        /// <summary>
        /// During an import this holds the line count of the source file. After a swap it holds the
        /// record count of the new index, which is also why GetDatabaseProperties reports it as
        /// NumberOfRecords.
        /// </summary>
        private long m_TotalRecordsToImport;
        /// <summary>
        /// Polled through a ref parameter by the import loop and by the relational dump. Each
        /// ImportDB resets it to false first, so an earlier cancel does not abort a later import.
        /// </summary>
        private bool m_bCancelImport;

        /// <summary>
        /// Set after a settings load or a swap. Search refuses to run until it is true.
        /// </summary>
        private bool m_bReady;

        private RelationalManager m_RelationalManager;
        private RelationalConnectionObject m_RelationalSettings;

        /// <summary>
        /// When true, a failed import puts the database into ERROR_CONFIGURATION even though a
        /// working current revision exists. Without a current revision the failure handlers go to
        /// ERROR_CONFIGURATION anyway.
        /// </summary>
        private bool m_bGoInErrorState;

        /// <summary>
        /// Prevents CheckAndExecuteAutomaticUpdate from starting a second automatic import. It is
        /// set before the change check and cleared in ImportThread's finally block, or directly
        /// when no change was found.
        /// </summary>
        private bool m_AutomaticUpdateInProgress;
        /// <summary>
        /// Marks the settings as usable. After Load it is always true for FILE databases; for
        /// relational ones it is true only when the connection settings reported
        /// passwordEncryptionSuccessfull. A successful import sets it. ActivateDatabase refuses
        /// while it is false, and it also chooses which missing-source message is thrown.
        /// </summary>
        private bool m_SettingsReloaded;

        internal delegate void DatabaseImportSuccessfulEventHandler(ImportDatabaseSettings dbSettings);
        internal delegate void DatabaseImportFailedAndGoInErrorStateIsEnabledEventHandler(string databaseName);
        /// <summary>
        /// Raised on the importing thread after a successful import, with the settings built by
        /// GetImportSettings.
        /// </summary>
        internal event DatabaseImportSuccessfulEventHandler OnDatabaseImportSucess;
        /// <summary>
        /// Raised by ChangeDatabaseStatus whenever the status is ERROR_CONFIGURATION at the end of
        /// the call. This includes calls whose change was blocked because the status was already
        /// the error state.
        /// </summary>
        internal event DatabaseImportFailedAndGoInErrorStateIsEnabledEventHandler OnDatabaseImportFailesAndNodesMustGoInErrorState;

        internal string DatabaseName { get; set; }
        internal bool ActiveDatabase { get; set; }
        /// <summary>
        /// Folder that holds the settings XML and the numbered revision folders. TestIfFilesExits
        /// resets it to the folder the XML was actually read from.
        /// </summary>
        internal string DatabaseDirectory { get; set; }
        internal eDatabaseType DBType { get; set; }

        internal static string DefaultFilename
        {
            get
            {
                return Database.default_filename;
            }
        }

        // ***************************************
        // **** Server.Database functions ********
        // ***************************************

        internal Database(ServerLogging Logger)
        {
            // Init resets m_Log to null, so the logger is assigned after it. The status change
            // Init makes therefore runs with no logger.
            Init();
            m_Log = Logger;
            m_AutomaticUpdateInProgress = false;
        }

        /// <summary>
        /// Puts every field into its empty state: no revisions, inactive, FILE type, a one-hour
        /// unload interval, and no automatic update time (MaxValue).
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
            this.DatabaseName = string.Empty;
            this.ActiveDatabase = false;
            m_LoadOnDemand = false;
            m_AutomaticUpdate = null;
            m_NextAutomaticUpdate = DateTime.MaxValue;
            m_bGoInErrorState = false;
            m_LoadOnDemandTimer = new TimeSpan(1, 0, 0);
            m_ImportedRecords = 0;
            m_TotalRecordsToImport = 0;
            m_LastDurationTimeForImport = new TimeSpan(0, 0, 0);
            m_LastTimeForImport = DateTime.MinValue;
            m_SettingsReloaded = false;
            this.DBType = eDatabaseType.FILE;
            m_RelationalSettings = null;
            m_RelationalManager = null;

            // Forced, so the status becomes DATABASE_NOT_IN_USE whatever value m_DatabaseStatus
            // held before.
            this.ChangeDatabaseStatus(eDatabaseConfigurationStatus.DATABASE_NOT_IN_USE, true);
        }

        /// <summary>
        /// Copies configuration only, not the revisions, the hash or the counters. The automatic
        /// update and relational settings objects are shared with the source instance, not
        /// duplicated, and no lock is taken on either instance.
        /// </summary>
        private void CopySettingsFrom(Database source)
        {
            this.ActiveDatabase = source.ActiveDatabase;
            this.DatabaseDirectory = source.DatabaseDirectory;
            this.DatabaseName = source.DatabaseName;
            m_LoadOnDemand = source.m_LoadOnDemand;
            m_LoadOnDemandTimer = source.m_LoadOnDemandTimer;

            m_FileSize = source.m_FileSize;
            m_LastWriteTime = source.m_LastWriteTime;

            this.DBType = source.DBType;
            m_bGoInErrorState = source.m_bGoInErrorState;
            m_AutomaticUpdate = source.m_AutomaticUpdate;
            m_RelationalSettings = source.m_RelationalSettings;
            m_SettingsReloaded = source.m_SettingsReloaded;
        }

        /// <summary>
        /// Reads the settings XML, checks that the index and source files exist, and makes the
        /// result the current revision. changeDatabaseStatus also controls whether directories
        /// other than the active one are deleted. On any failure the status becomes
        /// ERROR_CONFIGURATION and a QUANODORInternalPurposeException is thrown.
        /// </summary>
        internal void LoadDatabaseSettings(string xmlFilePath, bool changeDatabaseStatus, out string dbName)
        {
            if (changeDatabaseStatus)
            {
                ChangeDatabaseStatus(eDatabaseConfigurationStatus.LOADING_DATABASE, true);
            }
            dbName = string.Empty;
            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "LoadDatabaseSettings()");
            // Held for the whole load. The background load thread started below is therefore
            // created while this lock is still taken.
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                DatabaseRepresentation currentDatabase = Load(xmlFilePath, out dbName);
                // The record filters have to be configured from the loaded settings before the
                // revision can be used for splitting lines.
                FillComponentFiltersFrom(ref currentDatabase);
                string filename = string.Empty;
                string srcFilename = string.Empty;
                // Replaces the DatabaseDirectory read from the XML with the folder the XML really
                // sits in. It then yields the index path (empty when no index file exists) and the
                // source path, and throws when neither a .csv nor a .txt source copy exists.
                TestIfFilesExits(xmlFilePath, currentDatabase, changeDatabaseStatus, out filename, out srcFilename);
                // On a reload, the fresh representation goes through the full swap: the old
                // revision folder is deleted, the hash is recomputed, and the index statistics are
                // refreshed. On the first load the representation is just assigned, so the hash
                // keeps the value read from the XML.
                if (m_DatabaseCurrent != null)
                {
                    ReMapCurrentDatabaseCalculateUpdatesAndCreateHash(currentDatabase, srcFilename);
                }
                else
                {
                    m_DatabaseCurrent = currentDatabase;
                }

                // The index is loaded eagerly only for an active database that is not on demand.
                // On-demand databases are loaded by the first Search, and inactive ones are not
                // loaded at all.
                if ((this.ActiveDatabase == true) && (m_LoadOnDemand == false))
                {
                    LoadDatabaseThread oLoadDatabaseThread = new LoadDatabaseThread(filename, srcFilename, m_Log, this);
                    ThreadStart oThreadStart = new ThreadStart(oLoadDatabaseThread.LoadDatabaseFunction);
                    Thread thread = new Thread(oThreadStart);
                    thread.Name = "LoadDatabaseThread DB = " + dbName;
                    thread.Start();
                }
                // Throws when automatic update is enabled but no time is configured for it. The
                // catch below then turns the whole load into ERROR_CONFIGURATION.
                this.CalculateNextUpdate();
                m_bReady = true;
                if (changeDatabaseStatus)
                {
                    ChangeDatabaseStatus(eDatabaseConfigurationStatus.DATABASE_AVAILABLE, true);
                }
                string msg = string.Format(ServerLog_lng.LoadDatabaseSuccessfully, DatabaseName);
                Galtarix.QUANODOR.Global.ServerLogging.LogDebug(msg, m_Log);
            }
            catch (Exception e)
            {
                string error = string.Format(ServerLog_lng.ErrorLoadDatabase, dbName, e.Message);
                Galtarix.QUANODOR.Global.ServerLogging.LogError(error, m_Log);
                // Not forced, but this only changes nothing when the status is already
                // ERROR_CONFIGURATION. In both cases ChangeDatabaseStatus raises the error-state
                // event.
                ChangeDatabaseStatus(eDatabaseConfigurationStatus.ERROR_CONFIGURATION, false);
                throw new QUANODORInternalPurposeException(error, e);
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "LoadDatabaseSettings()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Reads the XML. Load-on-demand, the timer, the hash, the file info, the last import time,
        /// the totals, the schedule, the relational settings and the error flag go directly into
        /// the fields by ref; name, active flag, type and directory go into the properties
        /// afterwards. It returns null when the file has no DatabaseRepresentation element.
        /// </summary>
        private DatabaseRepresentation Load(string xmlFilePath, out string DBName)
        {
            DatabaseRepresentation obj = null;
            DBName = string.Empty;
            string dbDirectory = string.Empty;
            bool isActive = false;
            eDatabaseType databaseType = eDatabaseType.FILE;
            bool passwordEncryptionSuccessfull = false;
            ReadXmlSettings(xmlFilePath, ref DBName, ref isActive, ref m_LoadOnDemand, ref m_LoadOnDemandTimer, ref dbDirectory, ref databaseType, ref m_DatabaseHash, ref m_FileSize, ref m_LastWriteTime, ref m_LastTimeForImport, ref obj, ref m_TotalRecordsToImport, ref m_AutomaticUpdate, ref m_RelationalSettings, ref m_bGoInErrorState, ref m_Log, ref passwordEncryptionSuccessfull);
            // Relational settings count as reloaded only when the password came back in encrypted
            // form. FILE databases are always treated as reloaded.
            m_SettingsReloaded = databaseType == eDatabaseType.FILE ? true : passwordEncryptionSuccessfull;

            DatabaseName = DBName;
            ActiveDatabase = isActive;
            DBType = databaseType;
            DatabaseDirectory = dbDirectory;
            return obj;
        }


        /// <summary>
        /// Static so that ImportExportedDatabaseThread can read a foreign settings file into locals
        /// without touching this instance. Elements are matched by name anywhere in the document.
        /// Any element that is missing leaves its ref argument unchanged, so the caller's initial
        /// values act as defaults.
        /// </summary>
        private static void ReadXmlSettings(string xmlFilePath, ref string dbName, ref bool isActive, ref bool loadOnDemand, ref TimeSpan loadOnDemandTimer,
            ref string dbDirectory, ref eDatabaseType databaseType, ref string dbHash, ref long fileSize, ref DateTime lastWriteTime, ref DateTime lastImportTime,
            ref DatabaseRepresentation databaseRepresentationItem, ref long totalRecords, ref AutomaticUpdate automaticUpdate, ref RelationalConnectionObject relationalConnectionSetting, ref bool goInErrorState, ref ServerLogging logger, ref bool passwordEncryptionSuccessfull)
        {
            // The name in the message is whatever dbName the caller passed in, because nothing has
            // been read yet at this point.
            if (!System.IO.File.Exists(xmlFilePath))
            {
                string sError = string.Format(ServerMessages_lng.FailAccessDBSettingsFile, dbName, xmlFilePath);
                throw new Exception(sError);
            }

            XmlTextReader xmlTextReader = new XmlTextReader(xmlFilePath);
            // No resolver is set, so no external DTDs or entities are fetched while the file is
            // read.
            xmlTextReader.XmlResolver = null;
            int fileVersion = 0;

            try
            {
                while (xmlTextReader.Read())
                {
                    //*********Read Database settings
                    switch (xmlTextReader.Name)
                    {
                        case "DatabaseName":
                            dbName = xmlTextReader.ReadElementContentAsString();
                            dbName = Utilities.TrimmDatabaseName(dbName);
                            break;
                        case "DatabaseIsActive":
                            isActive = xmlTextReader.ReadElementContentAsBoolean();
                            break;
                        case "LoadOnDemand":
                            loadOnDemand = xmlTextReader.ReadElementContentAsBoolean();
                            break;
                        case "LoadOnDemandTimer":
                            long ticks = xmlTextReader.ReadElementContentAsLong();
                            // The timer is stored in ticks of 100 ns each. One hour is saved as
                            // 36,000,000,000 ticks.
                            loadOnDemandTimer = new TimeSpan(ticks);
                            break;
                        case "DatabaseDirectory":
                            dbDirectory = xmlTextReader.ReadElementContentAsString();
                            break;
                        case "DatabaseType":
                            // The stored integer is cast to the enum without any range check.
                            databaseType = (eDatabaseType)(xmlTextReader.ReadElementContentAsInt());
                            break;
                        case "DatabaseHash":
                            dbHash = xmlTextReader.ReadElementContentAsString();
                            break;
                        case "FileSize":
                            fileSize = xmlTextReader.ReadElementContentAsLong();
                            break;
                        case "LastWriteTime":
                            lastWriteTime = xmlTextReader.ReadElementContentAsDateTime();
                            break;
                        case "DatabaseRepresentation":
                            // Created only on first sight. If a second DatabaseRepresentation
                            // element appears, it is loaded into the same object.
                            if (databaseRepresentationItem == null)
                            {
                                databaseRepresentationItem = new DatabaseRepresentation();
                            }
                            databaseRepresentationItem.Load(xmlTextReader);
                            break;
                        case "TotalRecords":
                            totalRecords = xmlTextReader.ReadElementContentAsLong();
                            break;
                        case "AutomaticUpdateSettings":
                            if (automaticUpdate == null)
                            {
                                automaticUpdate = new AutomaticUpdate();
                            }
                            automaticUpdate.Load(xmlTextReader);
                            break;
                        case "RelationalConnectionSettings":
                            // Reset for each connection element, so the flag reflects only the
                            // last RelationalConnectionSettings element read.
                            passwordEncryptionSuccessfull = false;
                            RelationalConnectionObject setting = new RelationalConnectionObject();
                            setting.Load(xmlTextReader, ref passwordEncryptionSuccessfull);
                            if (passwordEncryptionSuccessfull == false)
                            {
                                ServerLogging.LogWarn(string.Format(ServerLog_lng.WarnSQLPasswordNotEncrypted, dbName), logger);
                            }

                            // A connection without a ViewOrTable is discarded, and the caller's
                            // previous value, normally null, is kept.
                            if (string.IsNullOrEmpty(setting.ViewOrTable) == false)
                            {
                                relationalConnectionSetting = setting;
                            }
                            break;
                        case "Version":
                            fileVersion = xmlTextReader.ReadElementContentAsInt();
                            break;
                        case "GoInErrorStateIfImportFails":
                            goInErrorState = xmlTextReader.ReadElementContentAsBoolean();
                            break;
                        case "LastImportTime":
                            lastImportTime = xmlTextReader.ReadElementContentAsDateTime();
                            break;
                    } // end switch
                } // end while xmlFile.read
            }
            finally
            {
                // Closes the file even when a ReadElementContentAs call throws on a malformed
                // value.
                xmlTextReader.Close();
            }
        }

        /// <summary>
        /// Configures the three text components of a freshly loaded representation. The field
        /// splitter never lowercases and uses the field delimiters and ignore characters; the
        /// subfield splitter uses the lowercase flag and the subfield delimiters. User substitution
        /// pairs go only to the field splitter. Every call appends those pairs again, and both
        /// callers apply it to a freshly loaded representation.
        /// </summary>
        private void FillComponentFiltersFrom(ref DatabaseRepresentation DBRepresentationItem)
        {
            // TextReader
            DBRepresentationItem.TextReader.SetConvertToLowerCase(false);
            // TextReader subfield filter
            DBRepresentationItem.FieldsRecordFilter.SetConvertToLowerCase(false);
            DBRepresentationItem.FieldsRecordFilter.SetDelimiterChars(DBRepresentationItem.RecordFilterSettings.FieldsDelimiterChars);
            DBRepresentationItem.FieldsRecordFilter.SetRemoveChars(DBRepresentationItem.RecordFilterSettings.IgnoreChars);
            // Importfilter
            DBRepresentationItem.SubFieldsRecordFilter.SetConvertToLowerCase(DBRepresentationItem.RecordFilterSettings.bConvertToLowerCase);
            DBRepresentationItem.SubFieldsRecordFilter.SetDelimiterChars(DBRepresentationItem.RecordFilterSettings.SubFieldsDelimiterChars);
            DBRepresentationItem.SubFieldsRecordFilter.SetRemoveChars(DBRepresentationItem.RecordFilterSettings.IgnoreChars);
            for (int i = 0; i < DBRepresentationItem.RecordFilterSettings.SubstitutionStrings.Count; ++i)
            {
                String sSearch = DBRepresentationItem.RecordFilterSettings.SubstitutionStrings[i].SearchText;
                String sReplace = DBRepresentationItem.RecordFilterSettings.SubstitutionStrings[i].ReplaceText;
                DBRepresentationItem.FieldsRecordFilter.AddSubstitutionPair(sSearch, sReplace);
            }
        }

        /// <summary>
        /// An empty SubDirectoryName is treated as an invalid settings file, because the index and
        /// source paths are built from it.
        /// </summary>
        private void TestIfFilesExits(string xmlFilePath, DatabaseRepresentation DBRepresentationItem, bool deleteDirectories, out string crp2Filename, out string textFilename)
        {
            this.DatabaseDirectory = System.IO.Path.GetDirectoryName(xmlFilePath);
            //check SubPath
            if (DBRepresentationItem.SubDirectoryName.Length <= 0)
            {
                throw new Exception(ServerMessages_lng.InvalidXml);
            }
            // Throws when the revision folder or the source copy is missing. A missing index file
            // only yields an empty crp2Filename.
            CheckFilenamesAndCreateFromDirectoryPath(DBRepresentationItem.SourceFilename, DBRepresentationItem.SubDirectoryName, out crp2Filename, out textFilename);
            //delete other directories
            System.IO.DirectoryInfo di = new System.IO.DirectoryInfo(this.DatabaseDirectory);
            if (deleteDirectories)
            {
                // Passes the parent of DatabaseDirectory, but the cleanup combines it with the
                // absolute DatabaseDirectory, so it works inside DatabaseDirectory itself. Only
                // the folder of the representation being loaded and the Upload folder are spared.
                this.DeleteAllDirectoriesInDBButActiveOne(di.Parent.FullName, DBRepresentationItem);
            }
        }

        /// <summary>
        /// Builds paths inside DatabaseDirectory plus SubDirectoryName from the base name of
        /// Filename. For a source named customers.csv in DB_Files_2 the index is
        /// DB_Files_2\customers.crp2. The source is DB_Files_2\customers.csv, or customers.txt when
        /// only that exists.
        /// </summary>
        private void CheckFilenamesAndCreateFromDirectoryPath(string Filename, string SubDirectoryName, out String Crp2Filename, out String TextFilename)
        {
            string absolutPath = System.IO.Path.Combine(this.DatabaseDirectory, SubDirectoryName);
            // A missing revision folder makes the whole database folder unusable, so it is
            // removed. Any error during that removal is ignored and the InvalidXml error is thrown
            // instead.
            if (!System.IO.Directory.Exists(absolutPath))
            {
                string toThrow = ServerMessages_lng.InvalidXml;
                try
                {
                    System.IO.Directory.Delete(this.DatabaseDirectory, true);
                }
                catch
                {
                }
                throw new Exception(toThrow);
            }

            Crp2Filename = System.IO.Path.Combine(absolutPath, System.IO.Path.GetFileNameWithoutExtension(Filename)) + Database.DBFileExtension;

            string srcPath = System.IO.Path.Combine(absolutPath, System.IO.Path.GetFileNameWithoutExtension(Filename)) + Database.DBSourceFileExtension;
            string srcPath2 = System.IO.Path.Combine(absolutPath, System.IO.Path.GetFileNameWithoutExtension(Filename)) + Database.DBSourceFileExtensionAlternative;

            if (!System.IO.File.Exists(Crp2Filename))
            {
                // An empty index name tells callers the index must be rebuilt. LoadFuzzyDatabase
                // throws on it.
                Crp2Filename = string.Empty;
            }

            if (System.IO.File.Exists(srcPath))
            {
                TextFilename = srcPath;
            }
            else if (System.IO.File.Exists(srcPath2))
            {
                TextFilename = srcPath2;
            }
            else
            {
                // Which message is thrown depends on whether the settings were confirmed as
                // reloaded.
                if (m_SettingsReloaded)
                {
                    throw new Exception(string.Format(ServerMessages_lng.ReLoadSourceFilename, this.DatabaseName));
                }
                else
                {
                    throw new Exception(string.Format(ServerMessages_lng.ReLoadSourceFilename2, this.DatabaseName));
                }
            }
        }

        /// <summary>
        /// Opens the index file into the current revision's RecordSearch, so m_DatabaseCurrent must
        /// already be set. Errors are not logged here; they propagate to the caller, such as the
        /// load thread or Search.
        /// </summary>
        internal void LoadFuzzyDatabase(string Crp2Filename, string TextFilename)
        {
            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "LoadFuzzyDatabase()");
            m_DatabaseRessourceMutex.WaitOne();

            try
            {
                if (string.IsNullOrEmpty(Crp2Filename) == false)
                {
                    m_DatabaseCurrent.RecordSearch = new RecordSearch(Crp2Filename, false, true);
                }
                else
                {
                    throw new Exception(string.Format(ServerMessages_lng.ReLoadSourceFilename, DatabaseName));
                }

                // For on-demand databases every load (re)arms the unload timer with the configured
                // interval.
                if (m_LoadOnDemand == true)
                { 
                    SetTimer(m_LoadOnDemandTimer);
                    if (m_TimerUnloadDatabase != null)
                    {
                        m_TimerUnloadDatabase.Start();
                    }
                }

                String logtext = string.Format(ServerLog_lng.LogDatabaseLoaded, DatabaseName);
                Galtarix.QUANODOR.Global.ServerLogging.LogInfo(logtext, m_Log);
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "LoadFuzzyDatabase()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        internal void DeleteDB(bool forceDeletion)
        {
            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "DeleteDB()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                // Forced deletion first deactivates the database, which waits for running searches
                // and saves the inactive flag. Without force, an active database is refused below.
                if (forceDeletion == true)
                {
                    DeactivateDatabase();
                }
                {
                    if (this.ActiveDatabase == false)
                    {
                        // Both revisions are dropped before their folders go, so no line lookup
                        // can resolve into a folder that is being deleted.
                        m_DatabaseCurrent = null;
                        m_DatabaseOld = null;
                        if (m_TimerUnloadDatabase != null) { m_TimerUnloadDatabase.Stop(); }
                        if (System.IO.Directory.Exists(DatabaseDirectory))
                        {
                            // Deletes the whole database folder, with the settings XML, every
                            // revision folder and the Upload folder.
                            System.IO.Directory.Delete(DatabaseDirectory, true);
                        }
                        string logText = string.Format(ServerLog_lng.DeleteDatabaseSuccessfull, DatabaseName);
                        ServerLogging.LogInfo(logText, m_Log);
                    }
                    else
                    {
                        string logmsgError = string.Format(ServerMessages_lng.DatabaseIsActiveForDeleting, DatabaseName);
                        throw new QUANODORInternalPurposeException(logmsgError);
                    }
                }
            }
            catch (QUANODORInternalPurposeException)
            {
                // Already formatted, and logged where it was raised, so it passes through
                // unchanged.
                throw;
            }
            catch (Exception e)
            {
                string error = string.Format(ServerLog_lng.ErrorRemoveDatabase, this.DatabaseName, e.Message);
                ServerLogging.LogError(error, m_Log);
                throw new QUANODORInternalPurposeException(error, e);
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "DeleteDB()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Only an inactive database can be renamed. The new name is trimmed and, when a revision
        /// exists, written to the XML; without a revision the name changes in memory only, because
        /// Save refuses to write without one.
        /// </summary>
        internal void Rename(string NewName)
        {
            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "Rename()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                if (this.ActiveDatabase == false)
                {
                    DatabaseName = Utilities.TrimmDatabaseName(NewName);
                    if (m_DatabaseCurrent != null)
                    {
                        Save();
                    }
                    string logText = string.Format(ServerLog_lng.RenameDatabaseSuccessfull, DatabaseName);
                    ServerLogging.LogInfo(logText, m_Log);
                }
                else
                {
                    string logmsgError = string.Format(ServerMessages_lng.DatabaseIsActiveForRenaming, DatabaseName);
                    throw new QUANODORInternalPurposeException(logmsgError);
                }
            }
            catch (QUANODORInternalPurposeException)
            {
                throw;
            }
            catch (Exception e)
            {
                string error = string.Format(ServerLog_lng.ErrorRenameDatabase, DatabaseName, e.Message);
                ServerLogging.LogError(error, m_Log);
                throw new QUANODORInternalPurposeException(error, e);
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "Rename()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Thread entry point for ParameterizedThreadStart. The argument has to be a
        /// DatabaseProperties, otherwise the cast yields null and the name access below throws. The
        /// culture is set first so that localized log messages match the configured language.
        /// </summary>
        internal void ImportThread(object databaseProperties)
        {
            System.Threading.Thread.CurrentThread.CurrentCulture = global::System.Globalization.CultureInfo.CreateSpecificCulture(GlobalSettings.Language);
            System.Threading.Thread.CurrentThread.CurrentUICulture = new global::System.Globalization.CultureInfo(GlobalSettings.Language);

            // Remembered so that a failed or cancelled import can restore the previous state. The
            // change to IMPORT_IN_PROGRESS is forced, so it also overrides ERROR_CONFIGURATION.
            eDatabaseConfigurationStatus statusBeforeImport = GetDatabaseStatus();
            ChangeDatabaseStatus(eDatabaseConfigurationStatus.IMPORT_IN_PROGRESS, true);

            DatabaseProperties oDatabaseProperties = databaseProperties as DatabaseProperties;
            oDatabaseProperties.DatabaseName = Utilities.TrimmDatabaseName(oDatabaseProperties.DatabaseName);
            string databaseName = oDatabaseProperties.DatabaseName;

            bool bSuccess = false;
            Stopwatch timer = new Stopwatch();
            try
            {
                // Start Timer
                timer.Start();

                //---Import!
                bSuccess = ImportDB(oDatabaseProperties);

                timer.Stop();
                // False covers a cancelled build, a busy mutex and a failed relational dump. In
                // those cases the previous status comes back and no event is raised.
                if (bSuccess == false)
                {
                    ChangeDatabaseStatus(statusBeforeImport, true);
                }
                else
                {
                    // Not forced, so if something set ERROR_CONFIGURATION during the import, that
                    // state is kept.
                    ChangeDatabaseStatus(eDatabaseConfigurationStatus.DATABASE_AVAILABLE, false);
                    RaiseEventIfMasterAndDatabaseImportWasSucessful();
                }

                Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "ImportThread() - 2");
                m_DatabaseRessourceMutex.WaitOne();

                if (bSuccess == true)
                {
                    // A successful import proves the settings usable, which allows
                    // ActivateDatabase from now on.
                    m_SettingsReloaded = true;
                }

                m_LastDurationTimeForImport = timer.Elapsed;

                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "ImportThread() - 2");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
            catch (System.Exception e)
            {
                ChangeDatabaseStatus(statusBeforeImport, true);
                bSuccess = false;

                // Example: the very first import fails, so m_DatabaseCurrent is null. The database
                // then ends in ERROR_CONFIGURATION whatever m_bGoInErrorState says.
                if ((m_bGoInErrorState == true) || (m_DatabaseCurrent == null))
                {
                    ChangeDatabaseStatus(eDatabaseConfigurationStatus.ERROR_CONFIGURATION, false);
                }

                // QUANODORInternalPurposeException is logged where it was raised, so it is not logged
                // a second time.
                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    string error = string.Format(ServerLog_lng.ErrorImportDatabase, databaseName, e.Message);
                    ServerLogging.LogError(error, m_Log);
                }
                try
                {
                    // A performance counter that is not available must not turn an import failure
                    // into a second exception.
                    QUANODORPerformanceCounter.NumberOfFailedImports.Increment();
                }
                catch { }
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "ImportThread() - 2");
                m_DatabaseRessourceMutex.WaitOne();
                // Cleared on every path, so a later CheckAndExecuteAutomaticUpdate may start the
                // next automatic import.
                m_AutomaticUpdateInProgress = false;
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "ImportThread() - 2");
                m_DatabaseRessourceMutex.ReleaseMutex();
                if (m_AutomaticUpdate != null)
                {
                    // Advances the schedule after both success and failure, so a failed automatic
                    // import is retried only at the next scheduled time.
                    CalculateNextUpdate();
                }
            }

            try
            {
                switch (oDatabaseProperties.ImportType)
                {
                    case eImportType.AUTOMATIC_IMPORT:
                        QUANODORPerformanceCounter.NumberOfAutomaticImports.Increment();
                        break;
                    case eImportType.MANUAL_IMPORT:
                        QUANODORPerformanceCounter.NumberOfManualImports.Increment();
                        break;
                }
            }
            catch { }

            if (bSuccess == true)
            {
                string error = string.Format(ServerLog_lng.ImportDatabaseSuccessfull, databaseName, timer.Elapsed.ToString());
                ServerLogging.LogInfo(error, m_Log);
            }
        }

        /// <summary>
        /// Stages a new revision. Under the lock it resets the counters, reserves the next free
        /// subdirectory and takes a snapshot of the type and connection. Outside the lock it brings
        /// the source into the folder, as a file copy or a relational dump, and then builds and
        /// swaps the index. It returns false when cancelled, busy or when the dump fails; other
        /// failures throw.
        /// </summary>
        private bool ImportDB(DatabaseProperties databaseProperties)
        {
            DatabaseRepresentation newDatabase = new DatabaseRepresentation();
            string csvDBDirectory = string.Empty;
            string csvInDB = string.Empty;
            string csvLocalCopyFile = string.Empty;
            eDatabaseType currentDBType = eDatabaseType.FILE;
            RelationalConnectionObject oConnectionObject = null;
            bool exportOk = false;
            long totalRecords = 0;

            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "ImportDB() - 1");
            m_DatabaseRessourceMutex.WaitOne();
            long backupTotal;
            try
            {
                m_bCancelImport = false;
                // The previous progress values are kept so that a failed relational dump can put
                // them back.
                totalRecords = m_TotalRecordsToImport;
                backupTotal = m_ImportedRecords;
                m_TotalRecordsToImport = 0;
                m_ImportedRecords = 0;


                // Init Subdirectories
                csvDBDirectory = GetNextSubDirectoryName(DatabaseName);
                newDatabase.SubDirectoryName = csvDBDirectory;
                csvInDB = System.IO.Path.Combine(DatabaseDirectory, csvDBDirectory);
                try
                {
                    // Create Directory and Filename
                    System.IO.Directory.CreateDirectory(csvInDB);
                }
                catch (UnauthorizedAccessException)
                {
                    // Exception: CreateDirectory() thrown this exception if dbDirectory is a local drive,
                    // but Directory cannot be created because of missing access rights.
                    throw new Exception(string.Format(ServerMessages_lng.AccessDBTargetFailed, csvInDB));
                }
                catch
                {
                    throw;
                }

                // Used below as the folder that receives the source copy under its original file
                // name.
                csvLocalCopyFile = newDatabase.GetAbsoluteLocalFilename(DatabaseDirectory);


                currentDBType = this.DBType;
                if (currentDBType == eDatabaseType.FILE)
                {
                    // A file database carries no connection, so any stored connection is dropped.
                    // The next Save writes the settings without one.
                    m_RelationalSettings = null;
                }
                else
                {
                    oConnectionObject = m_RelationalSettings;
                    if (m_RelationalManager == null)
                    {
                        m_RelationalManager = new RelationalManager();
                    }
                }
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "ImportDB() - 1");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }

            if (currentDBType == eDatabaseType.FILE)
            {
                // Import the file
                csvLocalCopyFile = System.IO.Path.Combine(csvLocalCopyFile, System.IO.Path.GetFileName(databaseProperties.DatabaseSource));
                try
                {
                    if (databaseProperties.UseUploadedFile == true)
                    {
                        string uploadedLocalFilename = System.IO.Path.GetFileName(databaseProperties.DatabaseSource);
                        string tempUploadDirectory = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(csvInDB), Database.LocalDBUploadFolderName);
                        string notUploadedFilename = Database.GetUploadedFilePath(databaseProperties.DatabaseName, uploadedLocalFilename, m_Log);
                        string uploadedFilename = System.IO.Path.Combine(tempUploadDirectory, uploadedLocalFilename);

                        bool useOldFile = System.IO.File.Exists(notUploadedFilename);

                        // A new upload replaces the whole Upload folder, so only one uploaded
                        // source is kept at a time.
                        if ((useOldFile == true) && (System.IO.Directory.Exists(tempUploadDirectory) == true))
                        {
                            System.IO.Directory.Delete(tempUploadDirectory, true);
                        }

                        if (System.IO.Directory.Exists(tempUploadDirectory) == false)
                        {
                            System.IO.Directory.CreateDirectory(tempUploadDirectory);
                        }

                        if (useOldFile == true)
                        {
                            // Old file is not deleted, it will be moved to the new directory
                            System.IO.File.Move(notUploadedFilename, uploadedFilename);
                        }
                        // Copy the uploadedFilename to csvOnDisk (which should overwrite an already existing file)
                        System.IO.File.Copy(uploadedFilename, csvLocalCopyFile, true);
                        // uploadedFilename is also not deleted (to add it after the successful import into the Upload directory)
                    }
                    else
                    {
                        // Copy the file to csvOnDisk (which should overwrite an already existing file)
                        System.IO.File.Copy(databaseProperties.DatabaseSource, csvLocalCopyFile, true);
                    }
                }
                catch (Exception)
                {
                    // clear SubDirectoryName
                    System.IO.Directory.Delete(csvInDB);
                    throw;
                }
            }
            else
            {
                // Without an explicit source, the view or table name becomes the dump's file name
                // with semicolons stripped. For example, Orders; becomes Orders and then
                // Orders.csv after the extension change below.
                if (string.IsNullOrEmpty(databaseProperties.DatabaseSource))
                {
                    databaseProperties.DatabaseSource = databaseProperties.RelationalDatabaseSettings.ViewOrTable;
                    databaseProperties.DatabaseSource = databaseProperties.DatabaseSource.Replace(";", "");
                }
                csvLocalCopyFile = System.IO.Path.Combine(csvLocalCopyFile, System.IO.Path.GetFileName(databaseProperties.DatabaseSource));
                csvLocalCopyFile = System.IO.Path.ChangeExtension(csvLocalCopyFile, Database.DBSourceFileExtension);

                RelationalConnectionObject usedConnectionObject = null;
                // The connection sent with the request takes precedence. The connection stored
                // with the database is the fallback, and having neither is an error.
                if (databaseProperties.RelationalDatabaseSettings != null)
                {
                    usedConnectionObject = databaseProperties.RelationalDatabaseSettings;
                }
                else if (oConnectionObject != null)
                {
                    usedConnectionObject = oConnectionObject;
                }
                else
                {
                    throw new Exception(ServerMessages_lng.UnexpectedError);
                }
                long importCounter = 0;
                // Blocks until the dump is written or cancelled. The record count it reports is
                // not used further; the total is recounted from the file later.
                exportOk = CreateSqlDataDump(usedConnectionObject, csvLocalCopyFile, ref importCounter, ref m_bCancelImport);
                if (exportOk == false)
                {
                    Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "ImportDB() - 2");
                    m_DatabaseRessourceMutex.WaitOne();
                    try
                    {
                        // Restores the progress values saved at the start, so a failed refresh
                        // does not leave progress at zero.
                        m_TotalRecordsToImport = totalRecords;
                        m_ImportedRecords = backupTotal;
                    }
                    finally
                    {
                        Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "ImportDB() - 2");
                        m_DatabaseRessourceMutex.ReleaseMutex();
                    }
                    try
                    {
                        System.IO.Directory.Delete(csvInDB, true);
                    }
                    catch { }
                    return exportOk;
                }
                // here the function is waiting till the job is done
                databaseProperties.DatabaseSource = csvLocalCopyFile;

                Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "ImportDB() - 3");
                m_DatabaseRessourceMutex.WaitOne();
                try
                {
                    // The connection that produced a working dump becomes the stored one and is
                    // saved with the revision.
                    m_RelationalSettings = usedConnectionObject;
                }
                finally
                {
                    Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "ImportDB() - 3");
                    m_DatabaseRessourceMutex.ReleaseMutex();
                }
                databaseProperties.FieldDelimiter = RelationalDatabaseFieldDelimiter;
            }


            // Now export rest of the settings
            SetDatabaseProperties(databaseProperties, newDatabase, csvLocalCopyFile);
            // Set again after the settings copy, so that the staged folder name is what the
            // representation keeps.
            newDatabase.SubDirectoryName = csvDBDirectory;

            exportOk = ImportDB(newDatabase, csvLocalCopyFile);

            if (exportOk == false)
            {
                // Cleanup
                // clear SubDirectoryName
                try
                {
                    // Nothing was swapped in, so the staged revision folder is removed again.
                    System.IO.Directory.Delete(csvInDB, true);
                }
                catch { }
            }

            return exportOk;
        }

        /// <summary>
        /// Builds the fuzzy index for a staged revision and, on success, swaps it in and saves. The
        /// revision number is current+1, or 1 for the first import. If the mutex cannot be had
        /// within 100 ms, a warning is logged and false is returned.
        /// </summary>
        private bool ImportDB(DatabaseRepresentation newDatabase, string csvLocalCopyFile)
        {
            RecordSearch currentRecordSearch;

            string name = string.Empty;

            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "ImportDB() - 4 - timeout: 100ms");
            if (m_DatabaseRessourceMutex.WaitOne(100))
            {
                try
                {
                    m_bCancelImport = false;
                    name = DatabaseName;
                    // Counts the source lines up front so that GetRecordsOnImport can show
                    // progress against a total.
                    m_TotalRecordsToImport = Utilities.CalculateTotalRecords(csvLocalCopyFile);
                    m_ImportedRecords = 0;

                    if (m_DatabaseCurrent != null)
                    {
                        newDatabase.DBRevisionNumber = m_DatabaseCurrent.DBRevisionNumber + 1;
                    }
                    else
                    {
                        newDatabase.DBRevisionNumber = 1;
                    }
                }
                finally
                {
                    Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "ImportDB() - 4");
                    m_DatabaseRessourceMutex.ReleaseMutex();
                }

                // Ändere Dateipfad
                string recordsearchDir = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(csvLocalCopyFile), System.IO.Path.GetFileNameWithoutExtension(csvLocalCopyFile)) + Database.DBFileExtension;

                newDatabase.RecordSearch = new Galtarix.Care2.RecordSearch(recordsearchDir, false, false);
                currentRecordSearch = newDatabase.RecordSearch;

                // The long build runs without the lock. Progress goes straight into
                // m_ImportedRecords, and a CancelImport is noticed through the ref to
                // m_bCancelImport.
                bool success = ImportDatabaseFromFile(csvLocalCopyFile, name, newDatabase.bFirstLineIsCaption, newDatabase.FieldsRecordFilter, newDatabase.SubFieldsRecordFilter, newDatabase.TextReader, ref currentRecordSearch, recordsearchDir, newDatabase.HeaderDBMask, m_Log, ref m_ImportedRecords, ref m_bCancelImport);

                if (success == false)
                {
                    // A cancelled build returns before any swap. The caller deletes the staged
                    // folder.
                    return success;
                }

                // Swaps the new revision in. This waits until no search holds the current revision
                // and throws when that takes longer than the watchdog allows.
                ReMapCurrentDatabaseCalculateUpdatesAndCreateHash(newDatabase, csvLocalCopyFile);
                newDatabase = null;

                Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "ImportDB() - 5");
                m_DatabaseRessourceMutex.WaitOne();
                try
                {
                    try
                    {
                        m_LastTimeForImport = System.DateTime.Now;
                    }
                    catch { }
                }
                finally
                {
                    Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "ImportDB() - 5");
                    m_DatabaseRessourceMutex.ReleaseMutex();
                }
                // Persists the new revision. If Save fails, the swap has already happened and only
                // the XML lags behind.
                Save();
            }
            else
            {
                string error = string.Format(ServerLog_lng.DBImportBusy, DatabaseName);
                ServerLogging.LogWarn(error, m_Log);
                return false;
            }

            return true;
        }

        /// <summary>
        /// Makes newDatabase current. It waits until the current revision is no longer pinned,
        /// deletes the folder of the revision before the old one on a background thread, and shifts
        /// current to old. With an empty csvLocalCopyFile only the swap is done, without file info,
        /// counts, hash or schedule; the missing-source paths use this to install settings without
        /// an index.
        /// </summary>
        private void ReMapCurrentDatabaseCalculateUpdatesAndCreateHash(DatabaseRepresentation newDatabase, string csvLocalCopyFile)
        {
            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "ReMapCurrentDatabaseCalculateUpdatesAndCreateHash()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                // Throws when a search keeps the current revision pinned for longer than the
                // watchdog. Nothing is swapped in that case.
                WaitForFreeAccessToDB();

                if (m_DatabaseOld != null)
                {
                    // The folder deleted here belongs to the revision that is about to drop out of
                    // both slots. The old representation is handed to the delete thread as well.
                    string csvOfOldDatabase = System.IO.Path.Combine(DatabaseDirectory, m_DatabaseOld.SubDirectoryName);
                    DeleteDirectoryThread drt = new DeleteDirectoryThread(csvOfOldDatabase, m_Log, m_DatabaseOld);
                    ThreadStart workerThreadStart = new ThreadStart(drt.DeleteThreadFunction);
                    Thread thread = new Thread(workerThreadStart);
                    thread.Name = "Delete Directory for database " + DatabaseName;
                    thread.Start();
                }

                m_DatabaseOld = m_DatabaseCurrent;
                m_DatabaseCurrent = newDatabase;

                if ((string.IsNullOrEmpty(csvLocalCopyFile) == false))
                {
                    if (newDatabase.UseUploadedFile == false)
                    {
                        // An uploaded source has no stable original file to watch, so size and
                        // write time are recorded only for normal sources.
                        this.SetFileInfo(newDatabase.SourceFilename);
                    }

                    if (newDatabase.RecordSearch != null)
                    {
                        // After a swap, the total becomes the number of records in the new index
                        // rather than the line count used during the build.
                        m_TotalRecordsToImport = newDatabase.RecordSearch.GetRecCount(0);
                    }
                    else
                    {
                        m_TotalRecordsToImport = 0;
                    }

                    if (m_LoadOnDemand == true)
                    {
                        this.SetTimer(m_LoadOnDemandTimer);
                        if (m_TimerUnloadDatabase != null)
                        {
                            m_TimerUnloadDatabase.Start();
                        }
                    }

                    // make hash
                    StringBuilder hashInput = new StringBuilder();
                    hashInput.Append(m_DatabaseCurrent.FieldsRecordFilter.GetConvertToLowerCase().ToString() + Convert.ToChar(7));
                    hashInput.Append(m_DatabaseCurrent.FieldsRecordFilter.GetRemoveChars() + Convert.ToChar(7));
                    hashInput.Append(m_DatabaseCurrent.SubFieldsRecordFilter.GetDelimiterChars() + Convert.ToChar(7));
                    hashInput.Append(m_DatabaseCurrent.FieldsRecordFilter.GetSubstitutionPairCount().ToString() + Convert.ToChar(7));
                    string search, replace;
                    for (ulong i = 0; i < m_DatabaseCurrent.FieldsRecordFilter.GetSubstitutionPairCount(); i++)
                    {
                        search = string.Empty;
                        replace = string.Empty;
                        m_DatabaseCurrent.FieldsRecordFilter.GetSubstitutionPair(i, ref search, ref replace);
                        hashInput.Append(search + Convert.ToChar(7) + replace + Convert.ToChar(7));
                    }
                    hashInput.Append(m_DatabaseCurrent.HeaderDB.Count.ToString() + Convert.ToChar(7));
                    foreach (string head in m_DatabaseCurrent.HeaderDB)
                    {
                        hashInput.Append(head + Convert.ToChar(7));
                    }
                    m_DatabaseHash = Utilities.GenerateHash(hashInput.ToString());

                    if (m_DatabaseCurrent.UseUploadedFile == true)
                    {
                        // The temp copy of the upload is deleted once it has been indexed. The
                        // copy in the Upload folder stays.
                        this.DeleteUploadedFile(csvLocalCopyFile);
                    }

                    CalculateNextUpdate();
                }
                m_bReady = true;
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "ReMapCurrentDatabaseCalculateUpdatesAndCreateHash()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        private void DeleteUploadedFile(string localFilename)
        {
            string filenameToFind = string.Empty;
            try
            {
                filenameToFind = Database.GetUploadedFilePath(this.DatabaseName, localFilename, m_Log);

                if (System.IO.File.Exists(filenameToFind) == true)
                {
                    System.IO.File.Delete(filenameToFind);
                }
            }
            catch (Exception)
            {
                string msg = string.Format(ServerLog_lng.WarnDeleteUploadFile, DatabaseName, filenameToFind);
                ServerLogging.LogWarn(msg, m_Log);
            }
        }

        /// <summary>
        /// Only raises the flag. The running build stops at its next line, and the relational dump
        /// receives the same flag by ref.
        /// </summary>
        internal void CancelImport()
        {
            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "CancelImport()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                m_bCancelImport = true;
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "CancelImport()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Chooses which file to preview. The current revision's copy wins when it exists and has
        /// the same base name as filePath, so orders.txt matches a copy named orders.csv. Next
        /// comes this database's temp upload, and otherwise filePath itself.
        /// </summary>
        internal string GetSourceFileForPreview(string filePath)
        {
            String fileToUse = string.Empty;
            string sNameOfFilePath = System.IO.Path.GetFileNameWithoutExtension(filePath);

            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "GetSourceFileForPreview()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                string csvCurrentFile = string.Empty;
                string sNameOfCSVWithoutPath = string.Empty;
                if (m_DatabaseCurrent != null)
                {
                    csvCurrentFile = m_DatabaseCurrent.GetAbsoluteLocalFilename(DatabaseDirectory);
                    sNameOfCSVWithoutPath = System.IO.Path.GetFileNameWithoutExtension(csvCurrentFile);
                }

                string upoadedFile = GetUploadedFilePath(DatabaseName, filePath, m_Log);

                if ((System.IO.File.Exists(csvCurrentFile) == true) && (sNameOfCSVWithoutPath == sNameOfFilePath))
                {
                    fileToUse = csvCurrentFile;
                }
                else if (System.IO.File.Exists(upoadedFile) == true)
                {
                    fileToUse = upoadedFile;
                }
                else
                {
                    fileToUse = filePath;
                }
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "GetSourceFileForPreview()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
            return fileToUse;
        }

        /// <summary>
        /// Imports a database folder that was exported elsewhere. It reads the exported settings,
        /// moves the folder or its files into this database's location, and rewrites the XML with
        /// the requested name and active flag. A full export ships its index and is only loaded;
        /// otherwise the index is rebuilt from the source. Errors are logged and end the thread;
        /// none are rethrown.
        /// </summary>
        internal void ImportExportedDatabaseThread(object importExportDatabaseSettings)
        {
            eDatabaseConfigurationStatus statusBeforeImport = GetDatabaseStatus();
            // A failed import puts back the status from before it, unless the status was changed since.
            void RestoreStatusIfStillImporting()
            {
                if (GetDatabaseStatus() == eDatabaseConfigurationStatus.IMPORT_IN_PROGRESS)
                {
                    ChangeDatabaseStatus(statusBeforeImport, true);
                }
            }

            this.ChangeDatabaseStatus(eDatabaseConfigurationStatus.IMPORT_IN_PROGRESS, true);

            DatabaseImportExportSettings settings = importExportDatabaseSettings as DatabaseImportExportSettings;

            string newSubDirectory = string.Empty;
            string absolutPath = string.Empty;

            string exportedDirectory = string.Empty;
            string exportedXMlFile = string.Empty;
            string dbName = string.Empty;
            bool bActiveAfterImport = false;
            bool bLoadOnDemand = false;
            TimeSpan tsLoadOnDemandTimer = new TimeSpan();
            string dbDirectory = string.Empty;
            eDatabaseType oDatabaseType = eDatabaseType.FILE;
            string dbHash = string.Empty;
            long fileSize = 0;
            DateTime lastWriteTime = DateTime.Now;
            DateTime lastImportTime = DateTime.Now;
            DatabaseRepresentation oDatabaseRepresentationItem = null;
            RelationalConnectionObject oRelationalConnectionSetting = null;
            AutomaticUpdate oAutomaticUpdate = null;
            bool bGoInErrorState = false;
            long lTotalRecords = 0;
            Stopwatch timer = new Stopwatch();
            timer.Start();

            // --- Init directories pathes
            try
            {
                DatabaseRepresentation tempDBRepresentation = new DatabaseRepresentation();
                // The new subdirectory number is chosen against the current DatabaseDirectory,
                // before that directory is switched below.
                newSubDirectory = GetNextSubDirectoryName(settings.DatabaseName);
                absolutPath = tempDBRepresentation.GetAbsoluteLocalFilename(DatabaseDirectory);
                string newAbsolutPath = System.IO.Path.Combine(absolutPath, newSubDirectory);

                // Read Xml if available
                exportedDirectory = settings.Folder;
                exportedXMlFile = System.IO.Path.Combine(exportedDirectory, Database.default_filename);

                // m_SettingsReloaded is passed as the password flag. A connection element
                // therefore sets it to false, or to true when the password was encrypted; without
                // such an element it stays unchanged.
                ReadXmlSettings(exportedXMlFile, ref dbName, ref bActiveAfterImport, ref bLoadOnDemand, ref tsLoadOnDemandTimer, ref dbDirectory, ref oDatabaseType, ref dbHash, ref fileSize, ref lastWriteTime, ref lastImportTime, ref oDatabaseRepresentationItem, ref lTotalRecords, ref oAutomaticUpdate, ref oRelationalConnectionSetting, ref bGoInErrorState, ref m_Log, ref m_SettingsReloaded);
                String xmlFileName;
                xmlFileName = System.IO.Path.GetFileName(exportedXMlFile);
                // From now on the XML path points at the copy in the target folder, which is the
                // one rewritten and loaded below.
                exportedXMlFile = System.IO.Path.Combine(absolutPath, xmlFileName);

                string exportedSubDirectory = oDatabaseRepresentationItem.SubDirectoryName;
                
                String chosenSubDirectory = System.IO.Path.Combine(exportedDirectory, exportedSubDirectory);
                

                // Without overwrite, the whole exported folder becomes the database folder;
                // Directory.Move fails when the target already exists. With overwrite, full
                // exports move their revision files into a new subdirectory, replacing files of
                // the same name, and partial exports only get the new subdirectory name in their
                // settings.
                if (settings.OverwriteExisting == false)
                {
                    System.IO.Directory.Move(exportedDirectory, absolutPath);
                }
                else
                {
                    if (settings.FullExport == true)
                    {
                        // create new subdirectory (because maybe no settings of DB exist)
                        if (System.IO.Directory.Exists(newAbsolutPath) == false)
                        {
                            System.IO.Directory.CreateDirectory(newAbsolutPath);
                        }

                        // move CSV or CRP2 files to the new place
                        string[] filePaths = System.IO.Directory.GetFiles(chosenSubDirectory);
                        for (int i = 0; i < filePaths.Length; ++i)
                        {
                            string filename = System.IO.Path.GetFileName(filePaths[i]);
                            string destPath = System.IO.Path.Combine(newAbsolutPath, filename);

                            if (System.IO.File.Exists(destPath) == true)
                            {
                                System.IO.File.Delete(destPath);
                            }

                            System.IO.File.Move(filePaths[i], destPath);
                        }
                    }

                    // adapt new databaseSubDirectory
                    oDatabaseRepresentationItem.SubDirectoryName = newSubDirectory;
                }
            }
            catch (System.UnauthorizedAccessException)
            {
                ChangeDatabaseStatus(statusBeforeImport, true);
                // If one failes the working DB becomes in error state
                if ((m_bGoInErrorState == true) || (m_DatabaseCurrent == null))
                {
                    ChangeDatabaseStatus(eDatabaseConfigurationStatus.ERROR_CONFIGURATION, false);
                }

                // Exception: CreateDirectory() thrown this exception if dbDirectory is a local drive,
                // but Directory cannot be created because of missing access rights.
                string error = SearchAndMatchingServerImpl.GetCurrentServerType() == eServerType.STANDALONE_SERVER ?
                    string.Format(ServerMessages_lng.AccessDBTargetFailed, absolutPath) :
                    string.Format(ServerMessages_lng.AccessDBTargetNodeFailed, GlobalSettings.ServerAddress, absolutPath);
                ServerLogging.LogError(error, m_Log);
                return;

            }
            catch (System.Exception e)
            {
                ChangeDatabaseStatus(statusBeforeImport, true);
                // If something failes the working DB becomes in error state
                if ((m_bGoInErrorState == true) || (m_DatabaseCurrent == null))
                {
                    ChangeDatabaseStatus(eDatabaseConfigurationStatus.ERROR_CONFIGURATION, false);
                }

                string error = string.Format(ServerLog_lng.ErrorImportDatabase, DatabaseName, e.Message);
                ServerLogging.LogError(error, m_Log);
                return;
            }

            // --- Now start to load the database
            bool exportOk = false;
            // Starts as true, so that any failure before LoadDatabaseSettingsAndImportDatabase
            // decides otherwise is treated as a reason for the error state.
            bool goInErrorState = true;
            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "ImportExportedDatabaseThread()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                // --- Übernehmen der Daten !
                DatabaseDirectory = absolutPath;
                dbName = settings.DatabaseName;
                bActiveAfterImport = settings.ActiveAfterImport;
                // Every value except name, active flag and directory is written back exactly as
                // read from the export, including the subdirectory name that may have been changed
                // above.
                WriteXmlSettings(exportedXMlFile, dbName, bActiveAfterImport, bLoadOnDemand, tsLoadOnDemandTimer, DatabaseDirectory, oDatabaseType, dbHash, fileSize, lastWriteTime, lastImportTime, oDatabaseRepresentationItem, lTotalRecords, oAutomaticUpdate, oRelationalConnectionSetting, bGoInErrorState);

                dbName = string.Empty; // in case databaseName is empty in Settings file
                if (settings.FullExport == true)
                {
                    // A full export already contains the index. It is loaded without changing the
                    // status and without deleting other revision folders.
                    LoadDatabaseSettings(exportedXMlFile, false, out dbName);
                    exportOk = true;
                }
                else
                {
                    // Rebuilds the index from the source. On a missing file source it sets
                    // goInErrorState to false, so that case ends in REFRESH_SOURCE instead of the
                    // error state.
                    LoadDatabaseSettingsAndImportDatabase(exportedXMlFile, out exportOk, out goInErrorState);
                }
                if ((m_DatabaseCurrent != null) && (m_DatabaseCurrent.RecordSearch != null))
                {
                    // Reports the loaded index's record count as the total.
                    m_TotalRecordsToImport = m_DatabaseCurrent.RecordSearch.GetRecCount(0);
                }
            }
            catch (System.Exception e)
            {
                RestoreStatusIfStillImporting();
                if (goInErrorState == true)
                {
                    // If something failes the working DB becomes in error state
                    if ((m_bGoInErrorState == true) || (m_DatabaseCurrent == null))
                    {
                        ChangeDatabaseStatus(eDatabaseConfigurationStatus.ERROR_CONFIGURATION, false);
                    }
                }

                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    string error = string.Format(ServerLog_lng.ErrorImportDatabase, DatabaseName, e.Message);
                    ServerLogging.LogError(error, m_Log);
                }
                return;
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "ImportExportedDatabaseThread()");
                m_DatabaseRessourceMutex.ReleaseMutex();

            }

            try
            {
                if (exportOk == true)
                {
                    RaiseEventIfMasterAndDatabaseImportWasSucessful();

                    try
                    {
                        Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "ImportExportedDatabaseThread() - 2");
                        m_DatabaseRessourceMutex.WaitOne();
                        // The requested name is applied again after the load, which read the name
                        // from the XML, and the settings are saved under it.
                        this.DatabaseName = settings.DatabaseName;
                        Save();
                        m_SettingsReloaded = true;
                    }
                    finally
                    {
                        Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "ImportExportedDatabaseThread() - 2");
                        m_DatabaseRessourceMutex.ReleaseMutex();
                    }
                }
            }
            catch (System.Exception e)
            {
                RestoreStatusIfStillImporting();
                bool go = false;
                DatabaseRepresentation db = null;
                Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "ImportExportedDatabaseThread() - 3");
                m_DatabaseRessourceMutex.WaitOne();
                go = m_bGoInErrorState;
                db = m_DatabaseCurrent;
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "ImportExportedDatabaseThread() - 3");
                m_DatabaseRessourceMutex.ReleaseMutex();

                if (goInErrorState == true)
                {
                    // If something failes the working DB becomes in error state
                    if ((go == true) || (db == null))
                    {
                        ChangeDatabaseStatus(eDatabaseConfigurationStatus.ERROR_CONFIGURATION, false);
                    }
                }

                if (e.GetType() != typeof(QUANODORInternalPurposeException))
                {
                    string error = string.Format(ServerLog_lng.ErrorImportDatabase, DatabaseName, e.Message);
                    ServerLogging.LogError(error, m_Log);
                }
                return;
            }

            if (exportOk == true)
            {
                // stop timer
                timer.Stop();
                string error = string.Format(ServerLog_lng.ImportDatabaseSuccessfull, settings.DatabaseName, timer.Elapsed);
                ServerLogging.LogInfo(error, m_Log);
                // Not forced, so an error state reached during the load or the event handling is
                // kept.
                ChangeDatabaseStatus(eDatabaseConfigurationStatus.DATABASE_AVAILABLE, false);
            }
            else
            {
                // A rebuild that returned false without throwing, such as a failed dump, lands
                // here. REFRESH_SOURCE set by the loader is kept, because only IMPORT_IN_PROGRESS
                // is restored.
                RestoreStatusIfStillImporting();
            }
        }


        /// <summary>
        /// Rebuilds the index for a settings file that came without one. The source is placed at
        /// &lt;xml folder&gt;\&lt;SubDirectoryName&gt;\&lt;source base name&gt;.csv, the index is
        /// built, and the result is swapped in. Missing sources install the settings without an
        /// index and set REFRESH_SOURCE. success reports the build, and goInErrorState tells the
        /// caller whether a failure may lead to ERROR_CONFIGURATION.
        /// </summary>
        private void LoadDatabaseSettingsAndImportDatabase(string xmlFilePath, out bool success, out bool goInErrorState)
        {
            string DBName = string.Empty;
            string csvInDB = System.IO.Path.GetDirectoryName(xmlFilePath);
            success = false;
            string csvOnDisk = string.Empty;
            goInErrorState = true;

            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "LoadDatabaseSettingsAndImportDatabase()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                DatabaseRepresentation newDatabase = Load(xmlFilePath, out DBName);

                FillComponentFiltersFrom(ref newDatabase);

                csvInDB = System.IO.Path.Combine(csvInDB, newDatabase.SubDirectoryName);
                string csvFileName = System.IO.Path.GetFileName(newDatabase.SourceFilename);
                csvOnDisk = System.IO.Path.Combine(csvInDB, csvFileName);
                csvOnDisk = System.IO.Path.ChangeExtension(csvOnDisk, Database.DBSourceFileExtension);

                switch (this.DBType)
                {
                    case eDatabaseType.RELATIONAL_DATABASE:
                        {
                            // Change Database.csv 
                            if (m_RelationalSettings != null)
                            {
                                try
                                {
                                    // here the function is waiting till the job is done
                                    success = CreateSqlDataDump(m_RelationalSettings, csvOnDisk, ref m_TotalRecordsToImport, ref m_bCancelImport);
                                }
                                catch (QUANODORInternalPurposeException)
                                {
                                    // When the dump fails with an internal error, the settings are
                                    // installed without an index, and the forced REFRESH_SOURCE
                                    // tells the user to refresh the source. The caller's status
                                    // restore keeps it, because only IMPORT_IN_PROGRESS is
                                    // restored.
                                    ReMapCurrentDatabaseCalculateUpdatesAndCreateHash(newDatabase, string.Empty);
                                    m_SettingsReloaded = false;
                                    ChangeDatabaseStatus(eDatabaseConfigurationStatus.REFRESH_SOURCE, true);
                                    success = false;
                                }

                                if (success == false)
                                {
                                    return;
                                }
                                // rename source file
                                newDatabase.SourceFilename = csvOnDisk;
                            }
                        }
                        break;
                    case eDatabaseType.FILE:
                        {
                            if (newDatabase.UseUploadedFile == false)
                            {
                                if (System.IO.File.Exists(newDatabase.SourceFilename) == true)
                                {
                                    if (System.IO.Directory.Exists(csvInDB) == false)
                                    {
                                        System.IO.Directory.CreateDirectory(csvInDB);
                                    }
                                    // Copies the absolute source path stored in the settings.
                                    // File.Copy is called without overwrite, so an existing file
                                    // at the target makes it throw.
                                    System.IO.File.Copy(newDatabase.SourceFilename, csvOnDisk);
                                }
                                else
                                {
                                    m_SettingsReloaded = false;
                                    success = false;
                                    // A missing file source is not a reason for the error state.
                                    // The catch below skips ERROR_CONFIGURATION, and the caller
                                    // leaves the REFRESH_SOURCE set here in place.
                                    goInErrorState = false;

                                    // create default DB
                                    ReMapCurrentDatabaseCalculateUpdatesAndCreateHash(newDatabase, string.Empty);
                                    ChangeDatabaseStatus(eDatabaseConfigurationStatus.REFRESH_SOURCE, true);
                                    throw new Exception(string.Format(ServerMessages_lng.AccessDBSourceFailed, newDatabase.SourceFilename));
                                }

                            }
                            else
                            {
                                // An uploaded source does not exist on this server, so only a full
                                // export that includes the index can be imported.
                                throw new Exception(string.Format(ServerLog_lng.LogFullExportRequired, DBName));
                            }
                        }
                        break;
                }

                // The index sits beside the source copy with the .crp2 extension. Because that
                // path is already rooted, combining it with csvInDB returns it unchanged.
                string recordsearchDir = System.IO.Path.ChangeExtension(csvOnDisk, Database.DBFileExtension);
                string fileAbsSearchDir = System.IO.Path.Combine(csvInDB, recordsearchDir);
                string fileAbsCSVDir = csvOnDisk;

                // --- Import CSV file ---
                newDatabase.RecordSearch = new Galtarix.Care2.RecordSearch(fileAbsSearchDir, false, false);
                Galtarix.Care2.RecordSearch currentRecordSearch = newDatabase.RecordSearch;

                success = ImportDatabaseFromFile(csvOnDisk, DatabaseName, newDatabase.bFirstLineIsCaption, newDatabase.FieldsRecordFilter, newDatabase.SubFieldsRecordFilter, newDatabase.TextReader, ref currentRecordSearch, fileAbsSearchDir, newDatabase.HeaderDBMask, m_Log, ref m_ImportedRecords, ref m_bCancelImport);

                if (success == false)
                {
                    return;
                }
                ReMapCurrentDatabaseCalculateUpdatesAndCreateHash(newDatabase, fileAbsCSVDir);

                // As in LoadDatabaseSettings, the index is loaded in the background only for
                // active databases that are not on demand.
                if ((ActiveDatabase == true) && (m_LoadOnDemand == false))
                {
                    LoadDatabaseThread oLoadDatabaseThread = new LoadDatabaseThread(fileAbsSearchDir, fileAbsCSVDir, m_Log, this);
                    ThreadStart oThreadStart = new ThreadStart(oLoadDatabaseThread.LoadDatabaseFunction);
                    Thread thread = new Thread(oThreadStart);
                    thread.Name = "LoadDatabaseThread DB = " + DBName;
                    thread.Start();
                }
            }
            catch
            {
                success = false;
                if (goInErrorState == true)
                {
                    ChangeDatabaseStatus(eDatabaseConfigurationStatus.ERROR_CONFIGURATION, false);
                }
                throw;
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "LoadDatabaseSettingsAndImportDatabase()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }

            try
            {
                // Raised after the mutex held by this method is released. A failing handler turns
                // the result into failure and the error state.
                RaiseEventIfMasterAndDatabaseImportWasSucessful();
            }
            catch (System.Exception)
            {
                success = false;
                ChangeDatabaseStatus(eDatabaseConfigurationStatus.ERROR_CONFIGURATION, false);
                throw;
            }
        }


        /// <summary>
        /// Returns up to NumberOfLines data lines of the current revision's source copy, split by
        /// its field filter, without the caption line. Lines whose field count differs from the
        /// caption's, or from the first data line's when there is no caption, are skipped and not
        /// counted. For example, with a three-field caption a line a;b is left out. An empty line
        /// ends the preview.
        /// </summary>
        internal List<List<string>> GetFirstLinesOfDB(int NumberOfLines)
        {
            List<List<string>> DBPreview = new List<List<string>>();
            string currentLine = string.Empty;
            List<string> readLine = null;
            uint numberOfFirstLine = 0;
            uint numberOfFirstLineFields = 0;
            uint currentLineNumber = 0;

            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "GetFirstLinesOfDB()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                string msgError;
                // Refuses while the database is in the error state.
                CheckErrorStatus();
                if (m_DatabaseCurrent == null)
                {
                    msgError = string.Format(ServerMessages_lng.DBNotImported, DatabaseName);
                    ServerLogging.LogInfo(msgError, m_Log);
                    throw new QUANODORInternalPurposeException(msgError);
                }

                string csvCurrentFile = m_DatabaseCurrent.GetAbsoluteLocalFilename(DatabaseDirectory);

                // The revision's shared TextReader is opened and closed under the mutex, so
                // previews and line lookups never use it at the same time.
                m_DatabaseCurrent.TextReader.Open(csvCurrentFile);

                if (m_DatabaseCurrent.bFirstLineIsCaption == true)
                {
                    readLine = new List<string>();
                    currentLine = m_DatabaseCurrent.TextReader.GetNextLine();
                    m_DatabaseCurrent.FieldsRecordFilter.SplitLine(currentLine, ref readLine);
                    numberOfFirstLineFields = (uint)(readLine.Count);
                    numberOfFirstLine++;
                }
                // First skip CaptionLine
                currentLine = m_DatabaseCurrent.TextReader.GetNextLine();
                while ((currentLine.Length > 0) && (currentLineNumber < NumberOfLines))
                {
                    readLine = new List<string>();
                    m_DatabaseCurrent.FieldsRecordFilter.SplitLine(currentLine, ref readLine);

                    if (numberOfFirstLineFields == 0)
                    {
                        numberOfFirstLineFields = (uint)(readLine.Count);
                    }

                    // TextReader gives an empty line at the end of file
                    // Ignore all lines there haven't the right number of fields
                    if (readLine.Count == numberOfFirstLineFields)
                    {
                        DBPreview.Add(readLine);
                        ++currentLineNumber;
                    }
                    ++numberOfFirstLine;
                    currentLine = m_DatabaseCurrent.TextReader.GetNextLine();
                }
                m_DatabaseCurrent.TextReader.Close();

                return DBPreview;
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "GetFirstLinesOfDB()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// RecordID is the byte offset of the record's line in the source copy, because the import
        /// registers each record with the file position read just before the line. The line is
        /// split by the revision's field filter, so substitutions and removed characters are
        /// applied.
        /// </summary>
        internal List<string> GetSplitLineToRecordID(ulong RecordID, int RevisionNumber)
        {
            List<string> FieldsInLine = new List<string>();
            string lineLocal = string.Empty;
            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "GetSplitLineToRecordID()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                DatabaseRepresentation DBDescriptor = CheckDatabaseIntegrityForLines(RevisionNumber);

                string csvLocal = DBDescriptor.GetAbsoluteLocalFilename(DatabaseDirectory);
                lineLocal = ReadFileAtPosition(RecordID, DBDescriptor, csvLocal);

                DBDescriptor.FieldsRecordFilter.SplitLine(lineLocal, ref FieldsInLine);
                return FieldsInLine;
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "GetSplitLineToRecordID()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Same lookup as GetSplitLineToRecordID but returns the raw line.
        /// </summary>
        internal string GetLineToRecordID(ulong RecordID, int RevisionNumber)
        {
            string lineRet = string.Empty;
            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "GetLineToRecordID()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                DatabaseRepresentation oDatabaseRepresentation = CheckDatabaseIntegrityForLines(RevisionNumber);

                string localCSV = oDatabaseRepresentation.GetAbsoluteLocalFilename(DatabaseDirectory);
                lineRet = ReadFileAtPosition(RecordID, oDatabaseRepresentation, localCSV);
                return lineRet;
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "GetLineToRecordID()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Takes the lock once per ID, so a swap between two IDs can make later lookups for an old
        /// revision number throw. An empty list returns an empty list.
        /// </summary>
        internal List<string> GetLinesToRecordIDs(List<ulong> RecordIDs, int RevisionNumber)
        {
            List<string> lines = new List<string>(RecordIDs.Count);
            foreach (ulong rec in RecordIDs)
            {
                lines.Add(GetLineToRecordID(rec, RevisionNumber));
            }
            return lines;
        }


        /// <summary>
        /// Finds the revision by number among current and old. For example, with current 8 and old
        /// 7: 8 returns current, 7 returns old, and 6 throws PreviousDatabaseNotFound. A
        /// deactivating or inactive database is refused as well.
        /// </summary>
        private DatabaseRepresentation CheckDatabaseIntegrityForLines(int RevisionNumber)
        {
            CheckErrorStatus();

            DatabaseRepresentation oDatabaseRepresentation;
            if (m_DatabaseCurrent == null)
            {
                string sError = string.Format(ServerMessages_lng.DBNotImported, DatabaseName);
                throw new QUANODORInternalPurposeException(sError);
            }
            else if (m_DatabaseCurrent.DBRevisionNumber == RevisionNumber)
            {
                oDatabaseRepresentation = m_DatabaseCurrent;
            }
            else if ((m_DatabaseOld != null) && (m_DatabaseOld.DBRevisionNumber == RevisionNumber))
            {
                oDatabaseRepresentation = m_DatabaseOld;
            }
            else
            {
                string logmsgError = string.Format(ServerMessages_lng.PreviousDatabaseNotFound, DatabaseName, RevisionNumber);
                Galtarix.QUANODOR.Global.ServerLogging.LogInfo(logmsgError, m_Log);
                throw new QUANODORInternalPurposeException(logmsgError);
            }

            if ((m_DatabaseStatus == eDatabaseConfigurationStatus.DATABASE_DEACTIVATING) || (this.ActiveDatabase == false))
            {
                string error = string.Format(ServerMessages_lng.DatabaseDeactivating, DatabaseName);
                throw new QUANODORInternalPurposeException(error);
            }

            return oDatabaseRepresentation;
        }

        /// <summary>
        /// Opens the file for each lookup, seeks to the byte offset and reads one line. The reader
        /// is closed even when the seek fails.
        /// </summary>
        private static string ReadFileAtPosition(ulong RecordID, DatabaseRepresentation oDatabaseRepresentation, string localCSV)
        {
            oDatabaseRepresentation.TextReader.Open(localCSV);
            string sLine = string.Empty;
            try
            {
                oDatabaseRepresentation.TextReader.SetCurrentFilePos((long)RecordID);
                sLine = oDatabaseRepresentation.TextReader.GetNextLine();
            }
            finally
            {
                oDatabaseRepresentation.TextReader.Close();
            }
            return sLine;
        }

        /// <summary>
        /// Returns the caller's mask when its length matches the column count, and otherwise a mask
        /// that keeps every column. For example, four titles with a three-entry mask give four true
        /// values.
        /// </summary>
        private List<bool> FormatDBHeaderMask(DatabaseProperties oDatabaseProperties)
        {
            List<bool> MaskValues;
            int numberOfColumns = oDatabaseProperties.ColumnInformation.ColumnTitle.Count;
            if (oDatabaseProperties.ColumnInformation.ColumnMask == null || numberOfColumns <= 0)
            {
                string error = string.Format(ServerMessages_lng.BadFunctionCall, ServerMessages_lng.BadParameter);
                throw new QUANODORInternalPurposeException(error);
            }
            if (oDatabaseProperties.ColumnInformation.ColumnMask.Count == numberOfColumns)
            {
                return oDatabaseProperties.ColumnInformation.ColumnMask;
            }
            else
            {
                MaskValues = new List<bool>();
                for (int index = 0; index < numberOfColumns; index++)
                {
                    MaskValues.Add(true);
                }
                return MaskValues;
            }
        }

        /// <summary>
        /// Picks the column titles. The caller's titles win when their count matches the first
        /// line; next comes the caption line; otherwise fields are numbered from zero. Three fields
        /// without a caption and without titles become &lt;WordField&gt;_0, _1 and _2.
        /// </summary>
        private List<string> FormatDBHeader(DatabaseProperties oDatabaseProperties, string csvSourceFile)
        {
            List<List<string>> lines;
            List<string> firstLine;
            if (oDatabaseProperties.ColumnInformation.ColumnTitle == null)
            {
                string error = string.Format(ServerMessages_lng.BadFunctionCall, ServerMessages_lng.BadParameter);
                throw new QUANODORInternalPurposeException(error);
            }

            // With a caption, the first returned list is the caption; otherwise it is the first
            // data line. Either way it defines the column count.
            lines = GetFirstLinesOfDB(oDatabaseProperties, 1, m_Log, csvSourceFile);
            if (lines.Count == 0 || lines[0].Count <= 0)
            {
                string error = string.Format(ServerMessages_lng.EmptySourceFile, oDatabaseProperties.DatabaseSource);
                throw new QUANODORInternalPurposeException(error);
            }
            firstLine = lines[0];
            if (oDatabaseProperties.ColumnInformation.ColumnTitle.Count > 0 && oDatabaseProperties.ColumnInformation.ColumnTitle.Count == firstLine.Count)
            {
                return oDatabaseProperties.ColumnInformation.ColumnTitle;
            }
            if (oDatabaseProperties.FirstLineContainsCaption == true)
            {
                return firstLine;
            }
            for (int index = 0; index < firstLine.Count; index++)
            {
                firstLine[index] = ServerMessages_lng.WordField + "_" + index;
            }
            return firstLine;
        }

        /// <summary>
        /// Runs in two phases. Under the lock it checks state, resolves the index files when the
        /// index is not loaded, pins the current revision by raising RefCount and captures its
        /// revision number. After the lock it loads the index if needed and searches the pinned
        /// revision, so a concurrent swap or unload waits instead of pulling the index away.
        /// DBRevisionNumber tells the caller which revision to pass to the line lookups.
        /// </summary>
        internal Galtarix.Care2.ResultsStore Search(Galtarix.Care2.Query Query, out int DBRevisionNumber)
        {
            Galtarix.Care2.ResultsStore SearchResult = null;
            DatabaseRepresentation tempDatabaseRepresentation = null;
            string crp2Filename = string.Empty;
            string textFilename = string.Empty;
            bool doLoadFuzzyDatabase = false;

            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "Search()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                // Check integrity
                try
                {
                    CheckErrorStatus();
                    if (m_DatabaseCurrent == null)
                    {
                        string error = string.Format(ServerMessages_lng.DBNotImported, DatabaseName);
                        ServerLogging.LogWarn(error, m_Log);
                        throw new QUANODORInternalPurposeException(error);
                    }

                    if (m_DatabaseStatus == eDatabaseConfigurationStatus.DATABASE_DEACTIVATING)
                    {
                        string error = string.Format(ServerMessages_lng.DatabaseDeactivating, DatabaseName);
                        throw new QUANODORInternalPurposeException(error);
                    }

                    if (m_DatabaseCurrent.RecordSearch == null)
                    {
                        // Adjusts the unload interval before the lazy load. LoadFuzzyDatabase
                        // starts the timer.
                        if (m_LoadOnDemand == true)
                        {
                            SetTimer(m_LoadOnDemandTimer);
                        }
                        // Throws when the revision folder or the source copy is missing. The catch
                        // below reports that as a search error.
                        CheckFilenamesAndCreateFromDirectoryPath(m_DatabaseCurrent.SourceFilename, m_DatabaseCurrent.SubDirectoryName, out crp2Filename, out textFilename);
                        doLoadFuzzyDatabase = true;
                        try
                        {
                            QUANODORPerformanceCounter.NumberOfDBLoadsOnDemand.Increment();
                        }
                        catch { }
                    }

                    // Increment RefCount to prevent massive locking in Search procedure
                    Interlocked.Increment(ref m_DatabaseCurrent.RefCount);

                    tempDatabaseRepresentation = m_DatabaseCurrent;
                    DBRevisionNumber = m_DatabaseCurrent.DBRevisionNumber;
                }
                catch (QUANODORInternalPurposeException)
                {
                    throw;
                }
                catch (System.Exception e)
                {
                    string error = string.Format(ServerLog_lng.ErrorSearch, DatabaseName, e.Message);
                    ServerLogging.LogWarn(error, m_Log);
                    throw new QUANODORInternalPurposeException(error, e);
                }
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "Search()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }

            // Now do the search
            try
            {
                // Read outside the lock. A database deactivated after the pin is refused here, and
                // the pin is still released in the finally block.
                if ((m_bReady == true) && (this.ActiveDatabase == true))
                {
                    if (doLoadFuzzyDatabase == true)
                    {
                        LoadFuzzyDatabase(crp2Filename, textFilename);
                    }
                    SearchResult = tempDatabaseRepresentation.RecordSearch.SearchForRecord(Query);
                }
                else
                {
                    string error = string.Format(ServerMessages_lng.FailInactiveDatabase, DatabaseName);
                    throw new QUANODORInternalPurposeException(error);
                }
            }
            catch (QUANODORInternalPurposeException)
            {
                throw;
            }
            catch (System.Exception e)
            {
                string error = string.Format(ServerLog_lng.ErrorSearch, DatabaseName, e.Message);
                ServerLogging.LogError(error, m_Log);
                throw new QUANODORInternalPurposeException(error, e);
            }
            finally
            {
                // Decrements the revision that was incremented, even if m_DatabaseCurrent was
                // cleared or replaced meanwhile.
                Interlocked.Decrement(ref tempDatabaseRepresentation.RefCount);
            }
            return SearchResult;
        }

        internal int GetCurrentRevisionNumber()
        {
            // Zero means no revision exists, because revisions start at 1.
            int rev = 0;
            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "GetCurrentRevisionNumber()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                if (m_DatabaseCurrent != null)
                {
                    rev = m_DatabaseCurrent.DBRevisionNumber;
                }

            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "GetCurrentRevisionNumber()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
            return rev;
        }

        internal string GetCurrentSubdirectory()
        {
            string sSubDirectory = string.Empty;
            // Read without the lock. It returns an empty string when nothing was imported.
            if (m_DatabaseCurrent != null)
            {
                sSubDirectory = m_DatabaseCurrent.SubDirectoryName;
            }
            return sSubDirectory;
        }

        internal string GetDatabaseHash()
        {
            string DatabaseHash = string.Empty;
            CheckErrorStatus();
            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "GetDatabaseHash()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                DatabaseHash = m_DatabaseHash;
            }
            catch (System.Exception e)
            {
                throw new QUANODORInternalPurposeException(e.Message, e);
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "GetDatabaseHash()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
            return DatabaseHash;
        }

        /// <summary>
        /// The return value is the number of records processed so far. The out value is the file's
        /// line count during a build and the index's record count after a swap.
        /// </summary>
        internal long GetRecordsOnImport(out long TotalNumberRecords)
        {
            CheckErrorStatus();
            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "GetRecordsOnImport()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                TotalNumberRecords = m_TotalRecordsToImport;
                return m_ImportedRecords;
            }
            catch (System.Exception e)
            {
                throw new QUANODORInternalPurposeException(e.Message, e);
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "GetRecordsOnImport()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        internal DatabaseProperties GetDatabaseProperties()
        {
            DatabaseRepresentation heldDatabase = null;
            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "GetDatabaseProperties() - 1");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                // A database whose settings were confirmed but which has no revision counts as not
                // imported. Without confirmed settings, a partial result with SettingsComplete set
                // to false is returned instead.
                if ((m_DatabaseCurrent == null) && (m_SettingsReloaded == true))
                {
                    string error = string.Format(ServerMessages_lng.DBNotImported, DatabaseName);

                    throw new QUANODORInternalPurposeException(error);
                }

                if (m_DatabaseCurrent != null)
                {
                    // Pins the revision between the two locked sections, so that an unload or swap
                    // waits until the settings have been copied out.
                    System.Threading.Interlocked.Increment(ref m_DatabaseCurrent.RefCount);
                    heldDatabase = m_DatabaseCurrent;
                }
            }
            catch (System.Exception e)
            {
                throw new QUANODORInternalPurposeException(e.Message, e);
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "GetDatabaseProperties() - 1");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }

            DatabaseProperties oDatabaseProperties = new DatabaseProperties();
            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "GetDatabaseProperties() - 2");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                oDatabaseProperties.DatabaseName = DatabaseName;
                oDatabaseProperties.DatabaseIsActive = ActiveDatabase;
                oDatabaseProperties.DatabaseStatus = m_DatabaseStatus;
                // The schedule and connection objects are handed out as they are, not copied, so
                // the caller sees the same instances this database uses.
                oDatabaseProperties.AutomaticUpdate = m_AutomaticUpdate;
                oDatabaseProperties.LoadDatabaseOnDemand = m_LoadOnDemand;
                oDatabaseProperties.LoadOnDemandTimer = m_LoadOnDemandTimer;

                oDatabaseProperties.DatabaseHash = m_DatabaseHash;
                oDatabaseProperties.DatabaseType = this.DBType;
                oDatabaseProperties.GoInErrorStateWhenImportFails = m_bGoInErrorState;

                oDatabaseProperties.RelationalDatabaseSettings = m_RelationalSettings;

                oDatabaseProperties.LastImportDurationTime = m_LastDurationTimeForImport;
                oDatabaseProperties.LastImportTime = m_LastTimeForImport;
                oDatabaseProperties.NumberOfRecords = m_TotalRecordsToImport;

                if (m_DatabaseCurrent != null)
                {
                    m_DatabaseCurrent.CopySettingsTo(ref oDatabaseProperties);
                    oDatabaseProperties.SettingsComplete = true;
                }
                else
                {
                    oDatabaseProperties.SettingsComplete = false;
                }
            }
            finally
            {
                if (heldDatabase != null)
                {
                    System.Threading.Interlocked.Decrement(ref heldDatabase.RefCount);
                }
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "GetDatabaseProperties() - 2");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
            return oDatabaseProperties;
        }


        /// <summary>
        /// Replaces the stored connection's password and saves at once. File databases without a
        /// connection are left unchanged. Save throws when no revision exists.
        /// </summary>
        internal void OverwriteSQLPassword(byte[] password)
        {
            if (m_RelationalSettings != null)
            {
                m_RelationalSettings.Password = password;
                Save();
            }
        }

        private void SetDatabaseProperties(DatabaseProperties oDatabaseProperties, DatabaseRepresentation oDatabaseRepresentation, string csvSourceFile)
        {
            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "SetDatabaseProperties()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                //--set new values
                oDatabaseProperties.ColumnInformation.ColumnTitle = FormatDBHeader(oDatabaseProperties, csvSourceFile);
                oDatabaseProperties.ColumnInformation.ColumnMask = FormatDBHeaderMask(oDatabaseProperties);

                // Must be set before the activation below, because ActivateDatabase refuses while
                // the settings are not confirmed.
                m_SettingsReloaded = true;

                if (oDatabaseProperties.DatabaseIsActive == true)
                {
                    // Activation or deactivation happens before the new revision exists, so its
                    // Save writes the settings of the revision that is still current.
                    this.ActivateDatabase();
                }
                else
                {
                    this.DeactivateDatabase();
                }

                //Timer used for Database - LoadOnDemand - UnloadOnTimeout
                this.ResetTimer();

                oDatabaseRepresentation.CopySettingsFrom(oDatabaseProperties);
            }
            catch (System.Exception e)
            {
                throw new QUANODORInternalPurposeException(e.Message, e);
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "SetDatabaseProperties()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        public void GoInErrorStateIfImportFails(bool goInErrorState)
        {
            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "GoInErrorStateIfImportFails()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                m_bGoInErrorState = goInErrorState;
            }
            catch (System.Exception e)
            {
                throw new QUANODORInternalPurposeException(e.Message, e);
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "GoInErrorStateIfImportFails()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
            // Saved outside the lock. Save throws when no revision has been imported yet.
            Save();
        }

        /// <summary>
        /// Creates the timer on first use, with the unload handler attached, and otherwise only
        /// changes its interval. It does not start the timer; callers do. One hour gives an
        /// interval of 3,600,000 ms, and a zero span is rejected by the Timer constructor or
        /// setter.
        /// </summary>
        private void SetTimer(TimeSpan timeSpan)
        {
            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "SetTimer()");
            m_DatabaseRessourceMutex.WaitOne();

            try
            {
                if (m_TimerUnloadDatabase == null)
                {
                    m_TimerUnloadDatabase = new System.Timers.Timer(timeSpan.TotalMilliseconds);
                    m_TimerUnloadDatabase.Elapsed += new ElapsedEventHandler(this.TimerUnloadDatabase_Elapsed);
                }
                else
                {
                    m_TimerUnloadDatabase.Interval = timeSpan.TotalMilliseconds;
                }

                string msg = String.Format("Timer for database '{0}' is set to {1} ms.", this.DatabaseName, timeSpan.TotalMilliseconds);
                Galtarix.QUANODOR.Global.ServerLogging.LogDebug(msg, m_Log);
            }
            catch (System.Exception e)
            {
                throw new QUANODORInternalPurposeException(e.Message, e);
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "SetTimer()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Stops the timer, detaches the handler and drops the timer, so the next SetTimer builds a
        /// fresh one. Removing a new delegate instance works because delegates compare by target
        /// and method.
        /// </summary>
        private void ResetTimer()
        {
            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "ResetTimer()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                if (m_TimerUnloadDatabase != null)
                {
                    m_TimerUnloadDatabase.Stop();
                    m_TimerUnloadDatabase.Elapsed -= new System.Timers.ElapsedEventHandler(this.TimerUnloadDatabase_Elapsed);
                    m_TimerUnloadDatabase = null;
                }
            }
            catch (System.Exception e)
            {
                throw new QUANODORInternalPurposeException(e.Message, e);
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "ResetTimer()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Runs on a thread-pool thread when the unload interval has passed.
        /// </summary>
        private void TimerUnloadDatabase_Elapsed(object sender, ElapsedEventArgs e)
        {
            this.UnloadDatabase();
        }

        /// <summary>
        /// Waits until no search pins the current revision, drops its index and collects garbage to
        /// free the memory, then removes the timer, so each load is unloaded at most once. The next
        /// Search loads the index again. The old revision is not touched.
        /// </summary>
        internal void UnloadDatabase()
        {
            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "UnloadDatabase()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                string dbg = "try to unload the database: '" + DatabaseName + "'.";
                Galtarix.QUANODOR.Global.ServerLogging.LogDebug(dbg, m_Log);

                // Throws after the watchdog expires while searches are still running; the index
                // then stays loaded.
                WaitForFreeAccessToDB();
                String logTxt;
                if ((m_DatabaseCurrent != null) && (m_DatabaseCurrent.RecordSearch != null))
                {
                    m_DatabaseCurrent.RecordSearch = null;
                    System.GC.Collect();

                    logTxt = string.Format(ServerLog_lng.LogUnloadDatabase, DatabaseName);
                    Galtarix.QUANODOR.Global.ServerLogging.LogInfo(logTxt, m_Log);
                    try
                    {
                        QUANODORPerformanceCounter.NumberOfDBUnloadsByTimeout.Increment();
                    }
                    catch { }
                }
                else
                {
                    logTxt = string.Format("The database '{0}' is not loaded and therefore cannot be unloaded.", DatabaseName);
                    Galtarix.QUANODOR.Global.ServerLogging.LogDebug(logTxt, m_Log);
                }

                // Removed after every attempt, so the timer does not keep firing while the index
                // is unloaded.
                ResetTimer();
            }
            catch (System.Exception e)
            {
                throw new QUANODORInternalPurposeException(e.Message, e);
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "UnloadDatabase()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }

        }

        /// <summary>
        /// Snapshots all fields under the mutex and writes the settings XML. It needs a current
        /// revision and a DatabaseDirectory. Every failure is logged and rethrown as
        /// QUANODORInternalPurposeException.
        /// </summary>
        private void Save()
        {
            try
            {
                // The settings file lives in DatabaseDirectory, so without it there is nowhere to
                // write.
                if (string.IsNullOrEmpty(DatabaseDirectory) == true)
                {
                    throw new Exception(ServerLog_lng.DatabaseDirectoryNotDefined);
                }

                if (System.IO.Directory.Exists(DatabaseDirectory) == false)
                {
                    System.IO.Directory.CreateDirectory(DatabaseDirectory);
                }

                string xmlFilePath = string.Empty;
                string dbName = string.Empty;
                string databaseDirectory = string.Empty;
                bool isActive = false;
                bool loadOnDemand = false;
                TimeSpan loadOnDemandTimer = new TimeSpan();
                eDatabaseType databaseType = eDatabaseType.FILE;
                string dbHash = string.Empty;
                long fileSize = 0;
                DateTime lastWriteTime = DateTime.Now;
                DateTime lastImportTime = DateTime.Now;
                DatabaseRepresentation oDatabaseRepresentationItem = null;
                AutomaticUpdate oAutomaticUpdate = null;
                RelationalConnectionObject oRelationalConnectionSetting = null;
                long totalRecords = 0;
                bool goInError = false;

                Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "Save()");
                m_DatabaseRessourceMutex.WaitOne();

                try
                {
                    // The XML always contains a revision section, so saving without a current
                    // revision is refused.
                    if (m_DatabaseCurrent == null)
                    {
                        string error = string.Format(ServerMessages_lng.DBNotImported, DatabaseName);
                        throw new Exception(error);
                    }

                    xmlFilePath = System.IO.Path.Combine(DatabaseDirectory, default_filename);
                    dbName = this.DatabaseName;
                    databaseDirectory = this.DatabaseDirectory;
                    isActive = this.ActiveDatabase;
                    databaseType = this.DBType;
                    loadOnDemand = m_LoadOnDemand;
                    loadOnDemandTimer = m_LoadOnDemandTimer;
                    dbHash = m_DatabaseHash;
                    fileSize = m_FileSize;
                    lastWriteTime = m_LastWriteTime;
                    // to make it easier I overwrite this settings always
                    oDatabaseRepresentationItem = m_DatabaseCurrent;
                    oAutomaticUpdate = m_AutomaticUpdate;
                    oRelationalConnectionSetting = m_RelationalSettings;
                    goInError = m_bGoInErrorState;
                    lastImportTime = m_LastTimeForImport;
                    totalRecords = m_TotalRecordsToImport;
                }
                finally
                {
                    Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "Save()");
                    m_DatabaseRessourceMutex.ReleaseMutex();
                }
                // Written from the snapshot taken above. WriteXmlSettings takes the lock again
                // while writing the file.
                WriteXmlSettings(xmlFilePath, dbName, isActive, loadOnDemand, loadOnDemandTimer, databaseDirectory, databaseType, dbHash, fileSize, lastWriteTime, lastImportTime, oDatabaseRepresentationItem, totalRecords, oAutomaticUpdate, oRelationalConnectionSetting, goInError);
            }
            catch (System.Exception e)
            {
                string error = string.Format(ServerLog_lng.ErrorSaveDatabase, DatabaseName);
                ServerLogging.LogError(error, m_Log);
                throw new QUANODORInternalPurposeException(error, e);
            }
        }

        /// <summary>
        /// Overwrites the settings file in UTF-8, indented, without an XML declaration, with
        /// elements in the order ReadXmlSettings accepts. The schedule and connection sections are
        /// left out when null, and reading such a file later leaves them at the caller's defaults.
        /// databaseRepresentationItem has to be non-null.
        /// </summary>
        private void WriteXmlSettings(string xmlFilePath, string dbName, bool isActive, bool loadOnDemand, TimeSpan loadOnDemandTimer, string dbDirectory, eDatabaseType databaseType,
            string dbHash, long fileSize, DateTime lastWriteTime, DateTime lastImportTime, DatabaseRepresentation databaseRepresentationItem, long totalRecords, AutomaticUpdate automaticUpdate, RelationalConnectionObject relationalConnectionSetting, bool goInErrorState)
        {
            XmlWriterSettings settings = new XmlWriterSettings();
            settings.Encoding = System.Text.Encoding.UTF8;
            settings.Indent = true;
            settings.IndentChars = "  ";
            settings.OmitXmlDeclaration = true;

            XmlWriter xmlWriter = null;
            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "WriteXmlSettings()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                xmlWriter = XmlWriter.Create(xmlFilePath, settings);
                xmlWriter.WriteStartDocument();
                xmlWriter.WriteStartElement("Database");

                xmlWriter.WriteStartElement("Version");
                xmlWriter.WriteValue(VersionNumber);
                xmlWriter.WriteEndElement();

                xmlWriter.WriteStartElement("DatabaseName");
                xmlWriter.WriteValue(dbName);
                xmlWriter.WriteEndElement();

                xmlWriter.WriteStartElement("DatabaseIsActive");
                xmlWriter.WriteValue(isActive);
                xmlWriter.WriteEndElement();

                xmlWriter.WriteStartElement("DatabaseType");
                xmlWriter.WriteValue((int)databaseType);
                xmlWriter.WriteEndElement();

                xmlWriter.WriteStartElement("LoadOnDemand");
                xmlWriter.WriteValue(loadOnDemand);
                xmlWriter.WriteEndElement();

                xmlWriter.WriteStartElement("DatabaseHash");
                xmlWriter.WriteValue(dbHash);
                xmlWriter.WriteEndElement();

                xmlWriter.WriteStartElement("LoadOnDemandTimer");
                // Stored as ticks, which ReadXmlSettings turns back into a TimeSpan.
                xmlWriter.WriteValue(loadOnDemandTimer.Ticks);
                xmlWriter.WriteEndElement();

                xmlWriter.WriteStartElement("DatabaseDirectory");
                xmlWriter.WriteValue(dbDirectory);
                xmlWriter.WriteEndElement();

                xmlWriter.WriteStartElement("FileSize");
                xmlWriter.WriteValue(fileSize);
                xmlWriter.WriteEndElement();

                xmlWriter.WriteStartElement("LastWriteTime");
                xmlWriter.WriteValue(lastWriteTime);
                xmlWriter.WriteEndElement();

                xmlWriter.WriteStartElement("GoInErrorStateIfImportFails");
                xmlWriter.WriteValue(goInErrorState);
                xmlWriter.WriteEndElement();

                xmlWriter.WriteStartElement("LastImportTime");
                xmlWriter.WriteValue(lastImportTime);
                xmlWriter.WriteEndElement();

                xmlWriter.WriteStartElement("TotalRecords");
                xmlWriter.WriteValue(totalRecords);
                xmlWriter.WriteEndElement();

                if (automaticUpdate != null)
                {
                    automaticUpdate.Save(xmlWriter);
                }

                if (relationalConnectionSetting != null)
                {
                    relationalConnectionSetting.Save(xmlWriter);
                }

                databaseRepresentationItem.Save(xmlWriter);

                xmlWriter.WriteEndElement(); // Database
                xmlWriter.WriteEndDocument();
            }
            finally
            {

                if (xmlWriter != null)
                {
                    xmlWriter.Close();
                }
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "WriteXmlSettings()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }

        }


        /// <summary>
        /// Builds the index. Columns whose mask entry is false are dropped. Each line whose field
        /// count equals the mask length becomes one record keyed by its byte offset, with each
        /// subfield word inserted under its field number; other lines are counted as invalid and
        /// skipped. It returns false on cancel, before the index is fixed or saved, and otherwise
        /// fixes the index, saves it to saveFilenameCrp2 and returns true.
        /// </summary>
        private static bool ImportDatabaseFromFile(string filename, string databaseName, bool firstLineContainsCaption, RecordFilter fieldsRecordFilter, RecordFilter subFieldsRecordFilter, Galtarix.Care2.TextReader textReader, ref RecordSearch recordSearch,
            string saveFilenameCrp2, List<bool> listSelectionMask, ServerLogging logger, ref long importedRecordsCount, ref bool cancelImport)
        {
            long currentFilePos;
            string currentLine;
            long currentLinePos;
            int numberOfFields = 0;
            int numberOfInvalidRecords = 0;
            List<string> fieldsInLine;
            List<List<string>> subFieldsForSearch = new List<List<string>>();
            List<int> fieldsNotForSearch = new List<int>();

            importedRecordsCount = 0;

            List<string> InvalidRecords = new List<string>();

            if (System.IO.File.Exists(filename) == false)
            {
                string error = string.Format(ServerMessages_lng.AccessDBSourceFailed, filename);
                ServerLogging.LogError(error, logger);
                throw new QUANODORInternalPurposeException(error);
            }
            // All four components have to be set up by the caller. This method only fills the
            // index and never creates them.
            if ((recordSearch == null) || (fieldsRecordFilter == null) || (subFieldsRecordFilter == null) || (textReader == null))
            {
                string error = string.Format(ServerMessages_lng.MissingInitBeforeImportFile);
                ServerLogging.LogError(error, logger);
                throw new QUANODORInternalPurposeException(error);
            }

            // Select the indexes of fields there are included into the record
            for (int i = 0; i < listSelectionMask.Count; ++i)
            {
                if (listSelectionMask[i] == false)
                {
                    fieldsNotForSearch.Add(i);
                }
            }

            textReader.Open(filename);
            try
            {
                // First get current File pos
                currentFilePos = textReader.GetCurrentFilePos();

                // Now read the current line
                currentLine = textReader.GetNextLine();

                // Param contains after splitting all fields in this line
                fieldsInLine = new List<string>();

                // Maximum number of field is determined through the selection mask
                numberOfFields = listSelectionMask.Count;

                currentLinePos = 0;
                if (firstLineContainsCaption == true)
                {
                    // we will not search on caption line, therefore now get the second line
                    currentFilePos = textReader.GetCurrentFilePos();
                    currentLine = textReader.GetNextLine();
                    currentLinePos = 1;
                }

                // The accent folding pairs are added to the caller's filter object. They stay on
                // it and are therefore also included in the hash.
                AddInternalSubstitutionPairs(ref fieldsRecordFilter);

                // An empty line is taken as the end of the file, so no line after an empty line is
                // imported.
                while (currentLine.Length > 0)
                {
                    if (cancelImport == true)
                    {
                        // The reader is closed by the finally block. The partially filled index is
                        // neither fixed nor saved.
                        return false;
                    }

                    fieldsInLine = new List<string>();
                    fieldsRecordFilter.SplitLine(currentLine, ref fieldsInLine);
                    if (numberOfFields != fieldsInLine.Count)
                    {
                        // Only the first 20 invalid lines are kept for the log, while the count
                        // keeps growing.
                        if (InvalidRecords.Count < 20)
                        {
                            InvalidRecords.Add(currentLine);
                        }
                        ++numberOfInvalidRecords;
                        // current line is not valid, continue with next line
                        currentFilePos = textReader.GetCurrentFilePos();
                        currentLine = textReader.GetNextLine();

                        subFieldsForSearch.Clear();
                        ++currentLinePos;

                        // skip this line
                        continue;
                    }

                    // if not all fields are included, remove fields which are not included
                    if (fieldsNotForSearch.Count > 0)
                    {
                        // Removed from the highest index down, so the indexes still to be removed
                        // keep pointing at the right columns.
                        for (int j = fieldsNotForSearch.Count - 1; j >= 0; --j)
                        {
                            fieldsInLine.RemoveAt(fieldsNotForSearch[j]);
                        }
                    }

                    // Split all fields in subfields
                    for (int i = 0; i < fieldsInLine.Count; ++i)
                    {
                        List<string> toAddWords = new List<string>();
                        subFieldsRecordFilter.SplitLine(fieldsInLine[i], ref toAddWords);
                        subFieldsForSearch.Add(toAddWords);
                    }

                    // The line's byte offset becomes the record ID that GetLineToRecordID later
                    // seeks to.
                    recordSearch.InsertRecordHead((ulong)currentFilePos);

                    string tempText = string.Empty;
                    for (int i = 0; i < subFieldsForSearch.Count; ++i)
                    {
                        for (int j = 0; j < subFieldsForSearch[i].Count; ++j)
                        {
                            tempText = subFieldsForSearch[i][j];
                            // fieldsForSearch counts from 0
                            recordSearch.InsertItem(tempText, (uint)(i + 1), eStrType.FUZZY_TYPE, false); // false to not allow short locations
                        }
                    }
                    recordSearch.InsertRecord();
                    ++importedRecordsCount;

                    currentFilePos = textReader.GetCurrentFilePos();
                    currentLine = textReader.GetNextLine();

                    subFieldsForSearch.Clear();
                    ++currentLinePos;
                }
            }
            finally
            {
                textReader.Close();
            }
            // Fixate our database
            recordSearch.FixateActive();

            if (logger != null)
            {
                ServerLogging.LogInfo(string.Format(ServerLog_lng.LogImportedRecords, importedRecordsCount, databaseName, System.DateTime.Now), logger);
                if (InvalidRecords.Count > 0)
                {
                    ServerLogging.LogWarn(string.Format(ServerMessages_lng.InvalidRecords, numberOfInvalidRecords), logger);

                    // The first up to three kept lines are logged as warnings and the rest as
                    // info. For 25 invalid lines, 20 are kept: 3 warnings and 17 info entries.
                    int maxLength = System.Math.Min(numberOfInvalidRecords, 3);

                    int i = 0;
                    foreach (string record in InvalidRecords)
                    {
                        if (i < maxLength)
                        {
                            ServerLogging.LogWarn(record, logger);
                            i++;
                        }
                        else
                        {
                            ServerLogging.LogInfo(record, logger);
                        }
                    }
                }
            }

            // Save the database
            recordSearch.Save(saveFilenameCrp2);
            return true;
        }
        /// <summary>
        /// Folds accented letters to plain ASCII replacements before splitting, so Müller is
        /// indexed as Mueller and Élan as elan. Uppercase letters map to lowercase replacements.
        /// </summary>
        private static void AddInternalSubstitutionPairs(ref RecordFilter recordFilter)
        {
            if (recordFilter != null)
            {
                recordFilter.AddSubstitutionPair("ö", "oe");
                recordFilter.AddSubstitutionPair("Ö", "oe");
                recordFilter.AddSubstitutionPair("ä", "ae");
                recordFilter.AddSubstitutionPair("Ä", "ae");
                recordFilter.AddSubstitutionPair("ü", "ue");
                recordFilter.AddSubstitutionPair("Ü", "ue");
                recordFilter.AddSubstitutionPair("ß", "ss");
                recordFilter.AddSubstitutionPair("é", "e");
                recordFilter.AddSubstitutionPair("É", "e");
                recordFilter.AddSubstitutionPair("è", "e");
                recordFilter.AddSubstitutionPair("È", "e");
                recordFilter.AddSubstitutionPair("ê", "e");
                recordFilter.AddSubstitutionPair("Ê", "e");
                recordFilter.AddSubstitutionPair("í", "i");
                recordFilter.AddSubstitutionPair("Í", "i");
                recordFilter.AddSubstitutionPair("ì", "i");
                recordFilter.AddSubstitutionPair("Ì", "i");
                recordFilter.AddSubstitutionPair("î", "i");
                recordFilter.AddSubstitutionPair("Î", "i");
                recordFilter.AddSubstitutionPair("ú", "u");
                recordFilter.AddSubstitutionPair("Ú", "u");
                recordFilter.AddSubstitutionPair("ù", "u");
                recordFilter.AddSubstitutionPair("Ù", "u");
                recordFilter.AddSubstitutionPair("û", "u");
                recordFilter.AddSubstitutionPair("Û", "u");
                recordFilter.AddSubstitutionPair("ó", "o");
                recordFilter.AddSubstitutionPair("Ó", "o");
                recordFilter.AddSubstitutionPair("ò", "o");
                recordFilter.AddSubstitutionPair("Ò", "o");
                recordFilter.AddSubstitutionPair("ô", "o");
                recordFilter.AddSubstitutionPair("Ô", "o");
                recordFilter.AddSubstitutionPair("à", "a");
                recordFilter.AddSubstitutionPair("À", "a");
                recordFilter.AddSubstitutionPair("á", "a");
                recordFilter.AddSubstitutionPair("Á", "a");
                recordFilter.AddSubstitutionPair("â", "a");
                recordFilter.AddSubstitutionPair("Â", "a");
                recordFilter.AddSubstitutionPair("ñ", "n");
                recordFilter.AddSubstitutionPair("Ñ", "n");
                recordFilter.AddSubstitutionPair("ç", "c");
                recordFilter.AddSubstitutionPair("Ç", "c");
                recordFilter.AddSubstitutionPair("š", "s");
                recordFilter.AddSubstitutionPair("Š", "s");
                recordFilter.AddSubstitutionPair("ž", "z");
                recordFilter.AddSubstitutionPair("Ž", "z");
                recordFilter.AddSubstitutionPair("ı", "i");
                recordFilter.AddSubstitutionPair("İ", "i");
            }
        }

        /// <summary>
        /// Builds the temp path of an upload, prefixing the file name with the database name.
        /// Database Orders with source data.csv gives &lt;temp&gt;\Orders_data.csv.
        /// </summary>
        internal static string GetUploadedFilePath(string databaseName, string sourceFilename, ServerLogging logger)
        {
            string temporaryDirectory = Utilities.GetTempUploadDirectory(logger);
            string temporaryFilename = System.IO.Path.GetFileName(sourceFilename);
            string fileToUpload = System.IO.Path.Combine(temporaryDirectory, (databaseName + "_" + temporaryFilename));

            return fileToUpload;
        }


        /// <summary>
        /// Reads up to numberOfLines data lines from any file with the split settings the caller
        /// supplied, keeping empty fields. With a caption, the caption is added first and is not
        /// counted toward numberOfLines. Lines whose field count differs from the first line's are
        /// skipped, and an empty line ends the read. A missing file or any read error throws
        /// QUANODORInternalPurposeException.
        /// </summary>
        internal static List<List<string>> GetFirstLinesOfDB(DatabaseProperties databaseProperties, int numberOfLines, ServerLogging logger, string sourceFile)
        {
            List<List<string>> readLines = new List<List<string>>();
            string currentLine = string.Empty;
            List<string> readLine = null;
            int numberOfFirstLine = 0;
            int numberOfFirstLineFields = 0;
            int currentLineNumber = 0;

            Galtarix.Care2.TextReader tempTextReader = new Galtarix.Care2.TextReader();
            RecordFilter recordFilter = new RecordFilter();
            tempTextReader.SetConvertToLowerCase(false);
            recordFilter.SetConvertToLowerCase(false);
            recordFilter.SetDelimiterChars(databaseProperties.FieldDelimiter);
            recordFilter.SetHandleQuotes(databaseProperties.IgnoreCase);
            recordFilter.SetKeepEmptyFields(true);
            recordFilter.SetRemoveChars(databaseProperties.IgnoreCharacters);
            for (int i = 0; i < databaseProperties.SubstitutionPairs.Count; i++)
            {
                String search = databaseProperties.SubstitutionPairs[i].SearchText;
                String replace = databaseProperties.SubstitutionPairs[i].ReplaceText;
                recordFilter.AddSubstitutionPair(search, replace);
            }

            if (System.IO.File.Exists(sourceFile) == false)
            {
                string error = string.Format(ServerMessages_lng.AccessDBSourceFailed, sourceFile);
                throw new QUANODORInternalPurposeException(error);
            }
            tempTextReader.Open(sourceFile);
            try
            {

                // Caption line is included in the result
                if (databaseProperties.FirstLineContainsCaption == true)
                {
                    readLine = new List<string>();
                    currentLine = tempTextReader.GetNextLine();
                    recordFilter.SplitLine(currentLine, ref readLine);
                    numberOfFirstLineFields = readLine.Count;
                    readLines.Add(readLine);
                    numberOfFirstLine++;
                }
                currentLine = tempTextReader.GetNextLine();
                while ((currentLine.Length > 0) && (currentLineNumber < numberOfLines))
                {
                    readLine = new List<string>();
                    recordFilter.SplitLine(currentLine, ref readLine);

                    if (numberOfFirstLineFields == 0)
                    {
                        numberOfFirstLineFields = readLine.Count;
                    }

                    // TextReader gives an empty line at the end of file
                    // Ignore all lines there haven't the right number of fields
                    if (readLine.Count == numberOfFirstLineFields)
                    {
                        readLines.Add(readLine);
                        ++currentLineNumber;
                    }
                    ++numberOfFirstLine;
                    currentLine = tempTextReader.GetNextLine();
                }
            }
            catch (System.Exception e)
            {
                throw new QUANODORInternalPurposeException(e.Message, e);
            }
            finally
            {
                tempTextReader.Close();
            }

            return readLines;
        }

        /// <summary>
        /// Finds a free revision folder name. It starts one past the number of the current
        /// revision's folder, or at 0 when there is none or its name does not parse, and probes
        /// upward. Example: current DB_Files_7 with DB_Files_8 present gives DB_Files_9.
        /// </summary>
        private string GetNextSubDirectoryName(string dbName)
        {
            //iteration
            string databaseSubDirectory = string.Empty;

            uint firstValue = 0;
            uint iterate = 0;
            uint tempIterate = 0;
            bool continueWithAppendingThread = false;

            // get first Name of next subdirectory
            string name;
            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "GetNextSubDirectoryName()");
            m_DatabaseRessourceMutex.WaitOne();
            DatabaseRepresentation currentDatabaseRepresentation = m_DatabaseCurrent;
            Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "GetNextSubDirectoryName()");
            m_DatabaseRessourceMutex.ReleaseMutex();

            if (currentDatabaseRepresentation != null)
            {
                try
                {
                    string number = m_DatabaseCurrent.SubDirectoryName;
                    string number2 = number.Remove(0, Database.DBDirectoryName.Length);
                    uint uNumber = uint.Parse(number2);
                    firstValue = (uint)(uNumber + 1);
                }
                catch
                {
                    firstValue = 0;
                }
            }

            // iterate through all our subdirectories
            while (continueWithAppendingThread == false)
            {
                // uint arithmetic wraps, so probing continues past the highest value back toward
                // 0.
                tempIterate = (uint)(iterate + firstValue);
                name = Database.DBDirectoryName + tempIterate.ToString();

                string subAbsolutePath = System.IO.Path.Combine(DatabaseDirectory, name);

                if (System.IO.Directory.Exists(subAbsolutePath) == false)
                {
                    continueWithAppendingThread = true;
                    databaseSubDirectory = name;
                }
                iterate = (uint)(iterate + 1);
                // After a full wrap of the counter: a start at 0 means every name was tried, which
                // throws; otherwise probing restarts once from 0.
                if (iterate == 0 && (continueWithAppendingThread == false))
                {
                    if (firstValue == 0)
                    {
                        string error = string.Format(ServerMessages_lng.FailGetNextSubDirectoryName, dbName);
                        ServerLogging.LogError(error, m_Log);
                        throw new QUANODORInternalPurposeException(error);
                    }
                    else
                    {
                        // go until Maxvalue of Integer is reached
                        iterate = 0;
                        firstValue = 0;
                    }
                }
            }

            return databaseSubDirectory;
        }

        /// <summary>
        /// Creates the relational manager on first use. The call blocks until the dump is written,
        /// fails, or sees the cancel flag.
        /// </summary>
        private bool CreateSqlDataDump(RelationalConnectionObject ConnectionObject, string SaveFileAt, ref long importCounter, ref bool cancelImport)
        {
            if (m_RelationalManager == null)
            {
                m_RelationalManager = new RelationalManager();
            }

            return m_RelationalManager.CreateFileDump(ConnectionObject, SaveFileAt, out importCounter, ref cancelImport);
        }

        /// <summary>
        /// Throws when the database is in ERROR_CONFIGURATION. The catch wraps that exception once
        /// more, so callers receive a QUANODORInternalPurposeException whose inner exception is the
        /// first one.
        /// </summary>
        private void CheckErrorStatus()
        {
            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "CheckErrorStatus()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                if (m_DatabaseStatus == eDatabaseConfigurationStatus.ERROR_CONFIGURATION)
                {
                    throw new QUANODORInternalPurposeException(string.Format(ServerMessages_lng.DatabaseInErrorState, DatabaseName));
                }
            }
            catch (System.Exception e)
            {
                throw new QUANODORInternalPurposeException(e.Message, e);
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "CheckErrorStatus()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// ERROR_CONFIGURATION can be left only by a forced change; any other target is applied
        /// freely. Whenever the status ends as the error state, the error event is raised while the
        /// lock is held. For example, calling with DATABASE_AVAILABLE and no force while in error
        /// keeps the error and raises the event again.
        /// </summary>
        internal void ChangeDatabaseStatus(eDatabaseConfigurationStatus newStatus, bool ForceChange)
        {
            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "ChangeDatabaseStatus()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                if (m_DatabaseStatus != eDatabaseConfigurationStatus.ERROR_CONFIGURATION || ForceChange == true)
                {
                    m_DatabaseStatus = newStatus;
                }

                if (m_DatabaseStatus == eDatabaseConfigurationStatus.ERROR_CONFIGURATION)
                {
                    RaiseEventDatabaseImportFailedAndGoInErrorStateIsEnabled();
                }
            }
            catch (System.Exception e)
            {
                throw new QUANODORInternalPurposeException(e.Message, e);
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "ChangeDatabaseStatus()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Reads the status under the lock. Used by the import threads to remember the state to
        /// restore.
        /// </summary>
        private eDatabaseConfigurationStatus GetDatabaseStatus()
        {
            eDatabaseConfigurationStatus oStatusTemp = eDatabaseConfigurationStatus.DATABASE_NOT_IN_USE;
            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "GetDatabaseStatus()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                oStatusTemp = m_DatabaseStatus;
            }
            catch (System.Exception e)
            {
                throw new QUANODORInternalPurposeException(e.Message, e);
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "GetDatabaseStatus()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
            return oStatusTemp;
        }

        internal eDatabaseConfigurationStatus GetStatus()
        {
            eDatabaseConfigurationStatus oStatusTemp = eDatabaseConfigurationStatus.DATABASE_NOT_IN_USE;
            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "GetStatus()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                oStatusTemp = m_DatabaseStatus;
            }
            catch (System.Exception e)
            {
                throw new QUANODORInternalPurposeException(e.Message, e);
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "GetStatus()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
            return oStatusTemp;
        }

        internal eDatabaseType GetDBType()
        {
            eDatabaseType oDBTypeTemp = eDatabaseType.FILE;
            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "GetDBType()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                oDBTypeTemp = this.DBType;
            }
            catch (System.Exception e)
            {
                throw new QUANODORInternalPurposeException(e.Message, e);
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "GetDBType()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
            return oDBTypeTemp;
        }

        /// <summary>
        /// Refuses in the error state and while the settings are unconfirmed. Only a change from
        /// inactive to active saves the settings and raises the active-database counter, so
        /// repeated calls change nothing.
        /// </summary>
        internal void ActivateDatabase()
        {
            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "ActivateDatabase()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                this.CheckErrorStatus();

                if (m_SettingsReloaded == false)
                {
                    throw new Exception("database settings are not correct, please review");
                }

                if (this.ActiveDatabase == false)
                {
                    this.ActiveDatabase = true;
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
            catch (System.Exception e)
            {
                throw new QUANODORInternalPurposeException(e.Message, e);
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "ActivateDatabase()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Sets DATABASE_DEACTIVATING first, so new searches and line lookups are refused, then
        /// waits for running searches before clearing the flag and saving. If the wait times out,
        /// the database stays active and its status stays DATABASE_DEACTIVATING.
        /// </summary>
        internal void DeactivateDatabase()
        {
            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "DeactivateDatabase()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                if (this.ActiveDatabase == true)
                {
                    ChangeDatabaseStatus(eDatabaseConfigurationStatus.DATABASE_DEACTIVATING, false);
                    WaitForFreeAccessToDB();

                    this.ActiveDatabase = false;
                    if (m_DatabaseCurrent != null)
                    {
                        Save();
                    }

                    try
                    {
                        QUANODORPerformanceCounter.NumberOfActiveDatabases.Decrement();
                    }
                    catch { }

                    ChangeDatabaseStatus(eDatabaseConfigurationStatus.DATABASE_AVAILABLE, false);
                }
            }
            catch (System.Exception e)
            {
                throw new QUANODORInternalPurposeException(e.Message, e);
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "DeactivateDatabase()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }

        }

        /// <summary>
        /// Deletes every subfolder of the database folder except the given revision's folder (or
        /// the current revision's when null) and the Upload folder. With neither revision available
        /// it does nothing. When called during a settings load, the folder of any older revision is
        /// removed too.
        /// </summary>
        internal void DeleteAllDirectoriesInDBButActiveOne(string globalDatabasesPath, DatabaseRepresentation databaseRepresentation)
        {
            try
            {

                DatabaseRepresentation DBRepresentationItem;
                if (databaseRepresentation == null)
                {
                    if (m_DatabaseCurrent == null)
                    {
                        return;
                    }
                    else
                    {
                        DBRepresentationItem = m_DatabaseCurrent;
                    }
                }
                else
                {
                    DBRepresentationItem = databaseRepresentation;
                }

                // DatabaseDirectory is absolute, and Path.Combine returns a rooted second argument
                // unchanged, so the result is DatabaseDirectory itself.
                string AbsolutePath = System.IO.Path.Combine(globalDatabasesPath, DatabaseDirectory);
                if (System.IO.Directory.Exists(AbsolutePath) == false)
                {
                    return;
                }
                DirectoryInfo di = new DirectoryInfo(AbsolutePath);
                DirectoryInfo[] diSub = di.GetDirectories();
                foreach (DirectoryInfo dirInfo in diSub)
                {
                    if (dirInfo.Name != DBRepresentationItem.SubDirectoryName && dirInfo.Name != LocalDBUploadFolderName)
                    {
                        try
                        {
                            // Single folders that cannot be deleted are skipped, and the cleanup
                            // goes on with the rest.
                            dirInfo.Delete(true);
                        }
                        catch (System.Exception)
                        {
                            // it's not a really problem if an old directory can't be deleted, maybe the access was locked by a client
                        }
                    }
                }
            }
            catch (System.Exception e)
            {
                throw new QUANODORInternalPurposeException(e.Message, e);
            }
        }

        /// <summary>
        /// Polls the current revision's RefCount every 50 ms while holding the lock, so no new
        /// search can pin it in the meantime. Searches release their pin without the lock, so the
        /// count can drop during the wait. After the watchdog budget of 1200 polls it throws.
        /// </summary>
        private void WaitForFreeAccessToDB()
        {
            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "WaitForFreeAccessToDB()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                if (m_DatabaseCurrent != null)
                {
                    int sleepInterValue = 50;
                    int waitInterval = m_WatchDog;

                    while (m_DatabaseCurrent.RefCount > 0)
                    {
                        Thread.Sleep(sleepInterValue);
                        waitInterval -= sleepInterValue;

                        // load Database probably in error, we will quit
                        if (waitInterval <= 0)
                        {
                            string error = string.Format(ServerMessages_lng.FailDeactivateDB, DatabaseName, ServerMessages_lng.DBAlwaysBusy);
                            throw new QUANODORInternalPurposeException(error);
                        }
                    }
                }
            }
            catch (System.Exception e)
            {
                throw new QUANODORInternalPurposeException(e.Message, e);
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "WaitForFreeAccessToDB()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// set _LastWriteTime and _File size
        /// </summary>

        private void SetFileInfo(string filename)
        {
            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "SetFileInfo()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                long size = 0;
                System.DateTime lastModified = DateTime.Now;
                bool ok = false;
                Utilities.GetFileSizeAndModificationDate(filename, out size, out lastModified, out ok);
                if (ok == true)
                {
                    m_LastWriteTime = lastModified;
                    m_FileSize = size;
                }
            }
            catch (System.Exception e)
            {
                throw new QUANODORInternalPurposeException(e.Message, e);
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "SetFileInfo()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Changes the load-on-demand mode and its interval. A zero interval is rejected. Saving
        /// and arming or removing the timer happen only when a revision exists, but the new values
        /// are kept in memory in any case.
        /// </summary>
        internal void LoadOnDemand(bool bLoad, TimeSpan time)
        {
            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "LoadOnDemand()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                CheckErrorStatus();
                if (time.TotalMilliseconds == 0)
                {
                    string s1 = string.Format(ServerMessages_lng.BadTimerOnDemand, DatabaseName);
                    throw new Exception(s1);
                }

                m_LoadOnDemand = bLoad;
                m_LoadOnDemandTimer = time;

                if (m_DatabaseCurrent != null)
                {
                    this.Save();
                    if (bLoad == true)
                    {
                        this.SetTimer(time);
                        // Starts the unload countdown even when the index is not loaded yet; the
                        // unload then only logs that nothing is loaded.
                        m_TimerUnloadDatabase.Start();
                    }
                    else
                    {
                        //--To be sure that the timer is stopped/nulled if user still wants to keep database in RAM
                        this.ResetTimer();
                    }
                }
            }
            catch (System.Exception e)
            {
                throw new QUANODORInternalPurposeException(e.Message, e);
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "LoadOnDemand()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Replaces the schedule and, for relational databases, the stored procedure name. The next
        /// time is reset to MaxValue so that it is calculated from scratch, and then the settings
        /// are saved, which throws when no revision exists.
        /// </summary>
        internal void SetAutomaticUpdate(AutomaticUpdate update, string storedProcedureUsed)
        {
            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "SetAutomaticUpdate()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                m_AutomaticUpdate = update;
                if (m_RelationalSettings != null)
                {
                    m_RelationalSettings.StoredProcedureForAutomaticImport = storedProcedureUsed;
                }
                m_NextAutomaticUpdate = DateTime.MaxValue;
                this.CalculateNextUpdate();
                Save();
            }
            catch (Exception e)
            {
                throw new QUANODORInternalPurposeException(e.Message, e);
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "SetAutomaticUpdate()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        internal ImportDatabaseSettings GetImportSettings()
        {
            ImportDatabaseSettings temp = new ImportDatabaseSettings();
            temp.DatabaseIsActiveAfterImport = this.ActiveDatabase;
            temp.DatabaseName = this.DatabaseName;
            temp.DatabaseRevisionNumber = this.GetCurrentRevisionNumber();
            // Always requests overwriting, so receivers of the success event replace their copy of
            // this database.
            temp.OverwriteExistingDatabase = true;

            return temp;
        }

        /// <summary>
        /// Starts an automatic import when the schedule is due. A check is due when a next time
        /// exists, automatic update is on, the database is active, no automatic import is running,
        /// and the next time is not later than now; 10:00 against 10:05 gives -5 minutes and starts
        /// it. Files are checked by size and write time, relational sources by the manager. A
        /// change starts ImportThread; otherwise the flag is cleared, the skip is logged and
        /// counted, and the next time is calculated.
        /// </summary>
        internal void CheckAndExecuteAutomaticUpdate()
        {
            bool startImport = false;
            DateTime nextUpdate = DateTime.MaxValue;
            bool hasChanged = false;
            bool hashChangedCheckWasSuccessfull = false;

            DatabaseProperties oPropertiesForAutomaticImport = null;

            string dbName = string.Empty;
            DateTime updateAt = DateTime.MaxValue;
            long fileSize = 0;

            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "CheckAndExecuteAutomaticUpdate() - 1");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                //First check...
                if ((m_NextAutomaticUpdate != DateTime.MaxValue) && (m_AutomaticUpdate != null) && (m_AutomaticUpdate.UseAutomaticUpdate == true) && (this.ActiveDatabase == true))
                {
                    if (m_DatabaseStatus == eDatabaseConfigurationStatus.ERROR_CONFIGURATION)
                    {
                        // In the error state a leftover in-progress flag is cleared, so the due
                        // check below can start a new import.
                        m_AutomaticUpdateInProgress = false;
                    }

                    // Taken while this lock is held, which is possible because the mutex lets the
                    // owning thread acquire it again.
                    oPropertiesForAutomaticImport = GetDatabaseProperties();
                    nextUpdate = m_NextAutomaticUpdate;
                    dbName = this.DatabaseName;
                    updateAt = m_LastWriteTime;
                    fileSize = m_FileSize;
                    startImport = (m_AutomaticUpdateInProgress == false) ? ((nextUpdate.Subtract(DateTime.Now) <= TimeSpan.Zero) ? true : false) : false;
                }
            }
            catch (System.Exception e)
            {
                string error = string.Format(ServerLog_lng.ErrorAutomaticUpdate, dbName, e.Message);
                ServerLogging.LogError(error, m_Log);
                throw new QUANODORInternalPurposeException(error, e);
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "CheckAndExecuteAutomaticUpdate() - 1");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }

            if (startImport == true)
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "CheckAndExecuteAutomaticUpdate() - 2");
                m_DatabaseRessourceMutex.WaitOne();
                m_AutomaticUpdateInProgress = true;
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "CheckAndExecuteAutomaticUpdate() - 2");
                m_DatabaseRessourceMutex.ReleaseMutex();

                // The file check compares the source with the size and write time recorded at the
                // last swap.
                if (this.DBType == eDatabaseType.FILE)
                {
                    Utilities.FileHasChanged(oPropertiesForAutomaticImport.DatabaseSource, fileSize, updateAt, out hasChanged, out hashChangedCheckWasSuccessfull);
                }
                else
                {
                    Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "CheckAndExecuteAutomaticUpdate() - 3");
                    m_DatabaseRessourceMutex.WaitOne();
                    if (m_RelationalManager == null)
                    {
                        m_RelationalManager = new RelationalManager();
                    }
                    RelationalManager temp = m_RelationalManager;
                    RelationalConnectionObject connectionObject = m_RelationalSettings;
                    Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "CheckAndExecuteAutomaticUpdate() - 3");
                    m_DatabaseRessourceMutex.ReleaseMutex();

                    try
                    {
                        hasChanged = temp.DatabaseHasChanged(oPropertiesForAutomaticImport.RelationalDatabaseSettings, updateAt);
                        hashChangedCheckWasSuccessfull = true;
                    }
                    catch (Exception ex)
                    {
                        // A failed change check on a server source forces an import anyway. For
                        // SQLite the import is skipped and the failure counts as an unsuccessful
                        // check.
                        if (connectionObject.Type != eRelationalServerType.SQLITE)
                        {
                            hasChanged = true;
                        }

                        string error = string.Format(ServerLog_lng.AutomaticUpdateErrorOccured, ex.Message);
                        ServerLogging.LogWarn(error, m_Log);
                    }
                }

                if (hasChanged == true)
                {
                    oPropertiesForAutomaticImport.ImportType = eImportType.AUTOMATIC_IMPORT;
                    ParameterizedThreadStart oParameterizedThreadStart = new ParameterizedThreadStart(ImportThread);
                    Thread thread = new Thread(oParameterizedThreadStart);
                    thread.Name = "Automatic Import for DB " + dbName;
                    // The next time is not advanced here. ImportThread does that in its finally
                    // block once the import ends.
                    thread.Start(oPropertiesForAutomaticImport);

                    string msg = string.Format(ServerLog_lng.AutomaticUpdateFileChanged, DatabaseName);
                    ServerLogging.LogInfo(msg, m_Log);
                }
                else
                {

                    Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "CheckAndExecuteAutomaticUpdate() - 4");
                    m_DatabaseRessourceMutex.WaitOne();
                    m_AutomaticUpdateInProgress = false;
                    Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "CheckAndExecuteAutomaticUpdate() - 4");
                    m_DatabaseRessourceMutex.ReleaseMutex();

                    if (m_Log != null)
                    {
                        if (hashChangedCheckWasSuccessfull == true)
                        {
                            ServerLogging.LogInfo(string.Format(ServerLog_lng.AutomaticUpdateFileNotChanged, DatabaseName), m_Log);
                        }
                        else
                        {
                            if (this.DBType == eDatabaseType.FILE)
                            {
                                ServerLogging.LogWarn(string.Format(ServerLog_lng.AutomaticUpdateFileNotExists, DatabaseName, oPropertiesForAutomaticImport.DatabaseSource), m_Log);
                            }
                            else
                            {
                                // send warn that something failed
                                ServerLogging.LogWarn(string.Format(ServerLog_lng.AutomaticUpdateRelDBError, DatabaseName), m_Log);
                            }

                            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "CheckAndExecuteAutomaticUpdate() - 5");
                            m_DatabaseRessourceMutex.WaitOne();
                            bool goToError = m_bGoInErrorState;
                            DatabaseRepresentation db = m_DatabaseCurrent;
                            Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "CheckAndExecuteAutomaticUpdate() - 5");
                            m_DatabaseRessourceMutex.ReleaseMutex();

                            // A failed check counts like a failed import: error state when
                            // configured, or when no revision exists.
                            if (goToError == true || db == null)
                            {
                                ChangeDatabaseStatus(eDatabaseConfigurationStatus.ERROR_CONFIGURATION, false);
                            }
                        }
                    }
                    QUANODORPerformanceCounter.NumberOfSkippedAutomaticImports.Increment();
                    CalculateNextUpdate();
                }
            }
        }

        /// <summary>
        /// Sets m_NextAutomaticUpdate, but only for a current revision that was not imported from
        /// an upload and has automatic update enabled. With a previous value it advances from it;
        /// with MaxValue it calculates from scratch and throws when no times are configured. Every
        /// error is logged as a warning and rethrown wrapped.
        /// </summary>
        private void CalculateNextUpdate()
        {
            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "CalculateNextUpdate()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                if (m_DatabaseCurrent != null && m_DatabaseCurrent.UseUploadedFile == false && m_AutomaticUpdate != null && m_AutomaticUpdate.UseAutomaticUpdate == true)
                {
                    if (m_NextAutomaticUpdate != DateTime.MaxValue)
                    {
                        if (m_AutomaticUpdate.UpdateAt.Count <= 0)
                        {
                            //It's impossible to calculate the next update, still the value is DateTime.MaxValue 
                            //so no update will occur...
                        }
                        else
                        {
                            // calculate the next update by using results from the past
                            int dayInt, minInt;
                            switch (m_AutomaticUpdate.UpdateType)
                            {
                                case eAutomaticUpdateType.EVERY_X_HOURS:
                                    dayInt = m_AutomaticUpdate.UpdateAt[0].Hour;
                                    minInt = m_AutomaticUpdate.UpdateAt[0].Min;

                                    // Example for advancing: now 14:37:20 with an interval of 2
                                    // hours 30 minutes gives 14:37:00 plus 2:30, which is 17:07.
                                    m_NextAutomaticUpdate = new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, DateTime.Now.Hour, DateTime.Now.Minute, 0);
                                    m_NextAutomaticUpdate = m_NextAutomaticUpdate.AddHours(dayInt);
                                    m_NextAutomaticUpdate = m_NextAutomaticUpdate.AddMinutes(minInt);
                                    break;

                                case eAutomaticUpdateType.DAILY:
                                    // Keeps the hour and minute of the previous next time and
                                    // moves to the same time tomorrow. A previous time of 03:00
                                    // gives tomorrow 03:00.
                                    m_NextAutomaticUpdate = new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, m_NextAutomaticUpdate.Hour, m_NextAutomaticUpdate.Minute, 0);
                                    m_NextAutomaticUpdate = m_NextAutomaticUpdate.AddDays(1);
                                    break;
                                case eAutomaticUpdateType.WEEKLY:
                                    m_NextAutomaticUpdate = GetNextUpdateday();
                                    break;
                            }
                        }
                    }
                    else
                    {//m_NextAutomaticUpdate is MaxValue because it has not been calculated before.
                        if (m_AutomaticUpdate.UpdateAt.Count <= 0)
                        {//UpdateAt-Count is zero, so we can't calculate next update time
                            switch (m_AutomaticUpdate.UpdateType)
                            {
                                case eAutomaticUpdateType.DAILY:
                                    throw new System.Exception(string.Format(ServerMessages_lng.NoDateForDaysSelected));
                                case eAutomaticUpdateType.EVERY_X_HOURS:
                                    throw new System.Exception(string.Format(ServerMessages_lng.NoDateForHourSelected));
                                case eAutomaticUpdateType.WEEKLY:
                                    throw new System.Exception(string.Format(ServerMessages_lng.NoDateForWeekSelected));
                            }
                        }
                        else
                        {
                            // calculate the next update from scratch
                            DateTime dtTemp = DateTime.MaxValue;
                            DayAndHour day;
                            int hour = 0;
                            switch (m_AutomaticUpdate.UpdateType)
                            {
                                case eAutomaticUpdateType.DAILY:

                                    day = (DayAndHour)m_AutomaticUpdate.UpdateAt[0];
                                    hour = day.Hour;
                                    // Example: a configured hour of 3 at 14:00 gives tomorrow
                                    // 03:00, and at 02:10 it gives today 03:00, because only a
                                    // time that is not in the future moves to the next day.
                                    dtTemp = new DateTime(DateTime.Now.Year, DateTime.Now.Month,
                                                                DateTime.Now.Day, hour, 0, 0);

                                    if (dtTemp <= DateTime.Now)
                                    {
                                        dtTemp = dtTemp.AddDays(1);
                                    }
                                    break;
                                case eAutomaticUpdateType.EVERY_X_HOURS:
                                    DayAndHour tempDay = (DayAndHour)m_AutomaticUpdate.UpdateAt[0];
                                    int dayInt = tempDay.Hour;
                                    int minInt = tempDay.Min;
                                    // Unlike the advance case, the first interval counts from the
                                    // exact current time, seconds included.
                                    dtTemp = DateTime.Now;
                                    dtTemp = dtTemp.AddHours(dayInt);
                                    dtTemp = dtTemp.AddMinutes(minInt);
                                    break;

                                case eAutomaticUpdateType.WEEKLY:
                                    dtTemp = GetNextUpdateday();
                                    break;

                            }
                            m_NextAutomaticUpdate = dtTemp;
                        }
                    }
                }

            }
            catch (System.Exception e)
            {
                string error = string.Format(ServerLog_lng.AutomaticUpdateTimeCalculationFailes, DatabaseName, e.Message);
                ServerLogging.LogWarn(error, m_Log);
                throw new QUANODORInternalPurposeException(error, e);
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "CalculateNextUpdate()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Searches the configured weekdays starting today. Today counts only when its configured
        /// hour is later than the current hour. Each miss adds a day, wrapping from Saturday to
        /// Sunday. Example: Monday at 6 checked on a Wednesday at 10:00 gives five added days, so
        /// next Monday 06:00. A single entry for today at an hour that has passed gives the same
        /// day next week. Callers reach it only with at least one entry, which ends the loop within
        /// eight passes.
        /// </summary>
        private DateTime GetNextUpdateday()
        {
            DateTime oUpdateDateTime = DateTime.Now;
            int hour = 0;
            System.DayOfWeek dow = DateTime.Now.DayOfWeek;
            System.DayOfWeek tempDayOfWeek = dow;
            bool weekdayFound = false;
            int dynDaysToAdd = 0;
            do
            {
                foreach (DayAndHour day in m_AutomaticUpdate.UpdateAt)
                {
                    if (day.Day == tempDayOfWeek)
                    {
                        hour = day.Hour;
                        if ((dynDaysToAdd == 0) && (dow == day.Day) && (hour <= DateTime.Now.Hour))
                        {
                            continue;
                        }
                        tempDayOfWeek = day.Day;
                        weekdayFound = true;
                        break;
                    }
                }
                if (!weekdayFound)
                {
                    dynDaysToAdd++;
                    //Now force the week
                    if (tempDayOfWeek < DayOfWeek.Saturday)
                    {
                        tempDayOfWeek++;
                    }
                    else
                    {
                        tempDayOfWeek = DayOfWeek.Sunday;
                    }
                }
            } while (!weekdayFound);

            oUpdateDateTime = DateTime.Now;
            // The result is taken at the full hour of the matched entry, on today's date plus the
            // days added.
            oUpdateDateTime = new DateTime(oUpdateDateTime.Year, DateTime.Now.Month, DateTime.Now.Day, hour, 0, 0);
            oUpdateDateTime = oUpdateDateTime.AddDays(dynDaysToAdd);

            return oUpdateDateTime;
        }
        /// <summary>
        /// Refreshes the total from the loaded index and leaves it unchanged when no index is
        /// loaded.
        /// </summary>
        internal void SetTotalRecordNumber()
        {
            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "SetTotalRecordNumber()");
            m_DatabaseRessourceMutex.WaitOne();
            try
            {
                if ((m_DatabaseCurrent != null) && (m_DatabaseCurrent.RecordSearch != null))
                {
                    m_TotalRecordsToImport = m_DatabaseCurrent.RecordSearch.GetRecCount(0);
                }
            }
            finally
            {
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "SetTotalRecordNumber()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Runs the handlers on the calling thread with the current import settings.
        /// </summary>
        private void RaiseEventIfMasterAndDatabaseImportWasSucessful()
        {
            if (this.OnDatabaseImportSucess != null)
            {
                ImportDatabaseSettings temp = GetImportSettings();
                OnDatabaseImportSucess(temp);
            }
        }

        private void RaiseEventDatabaseImportFailedAndGoInErrorStateIsEnabled()
        {
            if (this.OnDatabaseImportFailesAndNodesMustGoInErrorState != null)
            {
                this.OnDatabaseImportFailesAndNodesMustGoInErrorState(this.DatabaseName);
            }
        }

        /// <summary>
        /// Unloads the index and closes the timer under the lock, ignoring failures such as a
        /// watchdog timeout. Only after the lock is released is the mutex itself closed.
        /// </summary>
        public void Dispose()
        {
            Galtarix.QUANODOR.Global.ServerLogging.LogGetMutex("DB Ressource Mutex", m_Log, "Dispose-Database()");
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
                Galtarix.QUANODOR.Global.ServerLogging.LogReleaseMutex("DB Ressource Mutex", m_Log, "Dispose()");
                m_DatabaseRessourceMutex.ReleaseMutex();
            }
            string outText = "Close DB Resource Mutex - Dispose-Database()";
            ServerLogging.LogDebug(outText, m_Log);
            m_DatabaseRessourceMutex.Close();
        }
    }
}
