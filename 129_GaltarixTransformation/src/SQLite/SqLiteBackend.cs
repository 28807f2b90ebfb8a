/*
 * Keeps a set of documents, their pages, classes, folders, subsets, key values and globals in one
 * SQLite file, and moves them between that file and an ADO.NET DataSet. CreateDocumentSet builds
 * the schema. Load checks the stored version and upgrades older files step by step in one
 * transaction. GetDocumentSetDataSet reads every table into typed DataTables. The Save methods
 * write pending row changes back in dependency order, commit, then delete files no page row still
 * names and vacuum large sets. AddDocument and Import write new content directly, and the methods
 * that touch the database each open their own connection from the one stored file path.
 */
namespace Galtarix.Transformation.SQLite
{
    using System;
    using System.Collections.Generic;
    using System.Data;
    using System.Data.SQLite;
    using System.Globalization;
    using System.IO;
    using System.Linq;
    using System.Text;
    using Cascade.Extensions;
    using Cascade.Project;
    using Cascade.XDoc;
    using Galtarix.Shared.Extensions;
    using Interfaces;

    /// <summary>
    /// Implements the document-set backend over a single SQLite file; between calls it holds no
    /// open connection, only the file path and whatever the base class keeps from the paragraph
    /// detection settings.
    /// </summary>
    public class SqLiteBackend: BackendShared, IDocumentSetBackend
    {
        /// <summary>
        /// Full path of the SQLite file, built from the constructor's storage path plus
        /// Constants.BackendSQLiteFilename and replaced by SaveAs; after that BaseDir, Filename and
        /// every later connection point at the new location.
        /// </summary>
        private string _sqliteFile;

        /// <summary>
        /// Only builds the file path; nothing is opened or checked here, so a missing or locked
        /// file surfaces later in Load, OpenConnection or the save methods.
        /// </summary>
        public SqLiteBackend(string storagePath, IParagraphDetectionParams paragraphDetectionParams) : base(paragraphDetectionParams)
        {
            // The backend do not need to have any public constructors. The factory have the responsibility of 
            // opening existing or creating new DocumentSets, and let the upper layer work with abstract IDocumentSet

            _sqliteFile = Path.Combine(storagePath, Constants.BackendSQLiteFilename);
        }

        #region IDocumentSetBackend

        public eDocumentSetType Type => eDocumentSetType.SQLite;

        /// <summary>
        /// Derived from the file path on every read, so it follows _sqliteFile after SaveAs; the
        /// relative file names stored for documents and pages are resolved against this directory.
        /// </summary>
        public string BaseDir => Path.GetDirectoryName(_sqliteFile);

        public string Filename => _sqliteFile;
        #endregion // of IDocumentSetBackend

        #region IDocumentSetAccess
        /// <summary>
        /// Creates a new, empty store: it refuses when the file already exists, opens a connection
        /// to the path, then runs the create-database script inside a transaction so a failing
        /// script is rolled back as a whole. Failures are rethrown as DocumentSetException carrying
        /// the connection string or file name plus the inner message.
        /// </summary>
        public void CreateDocumentSet()
        {
            if (File.Exists(_sqliteFile))
            {
                var error = string.Format(DocumentSetException_lng.SQLiteDBFileAlreadyExists, _sqliteFile);
                throw new DocumentSetException(error);
            }

            using (var connection = CreateConnection())
            {
                try
                {
                    // Opening a connection to a path with no file creates the SQLite file, which
                    // is why the existence check has to come before this call.
                    connection.Open();
                }
                catch (Exception ex)
                {
                    connection.Close();
                    var error = string.Format(DocumentSetException_lng.FailToConnect, connection.ConnectionString, ex.Message);

                    throw new DocumentSetException(error);
                }

                using (var transaction = connection.BeginTransaction())
                {
                    try
                    {
                        EnableForeignKeySupport(connection, transaction);
                        using (var schema = new SQLiteCommand(Queries.SQLCreateDatabase, connection, transaction))
                        {
                            schema.ExecuteNonQuery();
                        }
                        transaction.Commit();
                    }
                    catch (Exception ex)
                    {
                        transaction.Rollback();
                        var error = string.Format(DocumentSetException_lng.FailToCreateDocStructFile, _sqliteFile, ex.Message);

                        throw new DocumentSetException(error);
                    }
                }
            }
        }
        #endregion //IDocumentSetAccess

        #region IDocumentSetProvider
        /// <summary>
        /// Fills a new, empty store from the files under baseDir. It refuses a read-only file and
        /// any store that already holds rows, collects the files to import, parses them into a
        /// DataSet and writes that with Save(DataSet). When no files or no data come out, the
        /// SQLite file is deleted and null is returned, so a null result means the store no longer
        /// exists on disk.
        /// </summary>
        public DataSet Import(string baseDir, ImportDocSettings importSettings, string initialDocSubSetName, bool createFolders)
        {
            if (CheckReadOnly())
            {
                var error = string.Format(DocumentSetException_lng.FailSaveCauseReadOnly, _sqliteFile);
                throw new DocumentSetException(error);
            }

            // Emptiness is decided by loading the whole data set, see IsDocumentSetIsEmpty;
            // content is never merged into an existing document set.
            if (!IsDocumentSetIsEmpty())
            {
                // This rejection is raised as SQLiteException with a fixed message and no file
                // name, unlike the read-only case above, which uses DocumentSetException.
                throw new SQLiteException(DocumentSetException_lng.FailToImportDir);
            }

            // GetImportFiles returning null is the nothing-to-import case; it and a null parse
            // result below both end with the file removed through
            // HighAvailability.TryFileOperation.
            var filemapping = GetImportFiles(baseDir, importSettings, true);
            if (filemapping == null)
            {
                // Nothing to import
                HighAvailability.TryFileOperation(() =>
                {
                    // We have created a backend here, but is to be considered un-usable, 
                    File.Delete(Filename);
                });
                return null;
            }

            // createFolders and initialDocSubSetName are passed through unchanged to the parser.
            var data = ParseFileListIntoDataSet(baseDir, filemapping, createFolders, initialDocSubSetName,
                false); // We do not wish to set any KeyValues during import other than file path and document type.
            if (data == null)
            {
                // Nothing to import or init on file level succeeded
                HighAvailability.TryFileOperation(() =>
                {
                    // We have created a backend here, but is to be considered un-usable, 
                    File.Delete(Filename);
                });
            }
            else
                Save(data);
            // On the success path data is the same DataSet just written; Save(DataSet) accepts its
            // changes after commit, so the caller receives it with no pending row changes.
            return data;
        }



        #endregion

        #region Tests
        /// <summary>
        /// True when every table of a freshly loaded data set has no rows; a single row in any
        /// table counts as content. It reads the whole file, so its cost grows with the size of the
        /// store.
        /// </summary>
        private bool IsDocumentSetIsEmpty()
        {
            DataSet dataSet = GetDocumentSetDataSet();
            return dataSet.Tables.Cast<DataTable>().All(table => table.Rows.Count <= 0);
        }

        /// <summary>
        /// Builds the part of the connection string that precedes the file path. With high
        /// availability active and MaxRetrySeconds of 30 it returns ';Default Timeout=30;Data
        /// Source=', otherwise just ';Data Source='; the number is formatted with the invariant
        /// culture.
        /// </summary>
        private string GetConnectionStringChunk()
        {
            var connectiontimeout = string.Empty;

            // Get the HighAvailabilty settings.
            var highAvailabilitySettings = new CscHighAvailabilityClass();
            if (highAvailabilitySettings.IsActive)
                connectiontimeout = ";Default Timeout=" + // No blank!
                                    highAvailabilitySettings.MaxRetrySeconds.ToString(CultureInfo.InvariantCulture);
            return connectiontimeout + ";Data Source=";
        }
        /// <summary>
        /// Returns an unopened connection whose Data Source is the file path in double quotes, so a
        /// path containing spaces or semicolons stays one value; the caller opens and disposes it.
        /// </summary>
        private SQLiteConnection CreateConnection()
        {
            return new SQLiteConnection(
               GetConnectionStringChunk() + "\"" +
                _sqliteFile + "\"",
               true);
        }
        #endregion

        #region IDocumentSetProvider

        #region Load / Save
        /// <summary>
        /// Validates and, if needed, upgrades an existing store; it reads no documents. It requires
        /// the file to exist and reads the single version row. For any version older than 1.12 it
        /// makes a .bak copy and runs the upgrade steps inside one transaction, so a failing step
        /// leaves the file at its old version.
        /// </summary>
        public void Load()
        {
            if (!File.Exists(_sqliteFile))
            {
                var error = string.Format(DocumentSetException_lng.SQLiteDBFileDoesNotExist, _sqliteFile);
                throw new DocumentSetException(error);
            }

            using (var connection = CreateConnection())
            {
                try
                {
                    connection.Open();
                }
                catch (Exception ex)
                {
                    connection.Close();
                    var error = string.Format(DocumentSetException_lng.FailToConnect, connection.ConnectionString, ex.Message);
                    throw new DocumentSetException(error);
                }

                int major;
                int minor;
                try
                {
                    // The version is read before any transaction starts; a failure here closes the
                    // connection and passes the exception on unchanged.
                    GetDatabaseVersion(connection, out major, out minor);
                }
                catch (Exception)
                {
                    connection.Close();
                    throw;
                }

                // Example: version 1.11 passes this test and runs only the last step, while 1.12
                // or 2.0 skip the block and the connection is just closed. A read-only file at an
                // old version cannot get through Load at all.
                if (major < 1 || (major == 1 && minor < 12))
                {
                    if (CheckReadOnly())
                    {
                        var error = string.Format(DocumentSetException_lng.FailSaveCauseReadOnly, _sqliteFile);
                        throw new DocumentSetException(error);
                    }

                    var bakFilename = string.Format("{0}.bak", _sqliteFile);
                    try
                    {
                        File.Copy(_sqliteFile, bakFilename, true);
                    }
                    catch
                    {
                        // Not enough privilege
                    }
                    using (var transaction = connection.BeginTransaction())
                    {
                        try
                        {
                            // The steps form a chain: each block raises minor by one so the next
                            // block matches, which means a 1.0 file runs every step through to the
                            // last one, while a 1.7 file starts at the 1.7 block. The order must
                            // stay as written because each script works on the schema left by the
                            // step before it.
                            if (major == 1 && minor == 0)
                            {
                                UpgradeDatabaseToVersion11(connection, transaction);
                                minor = 1;
                            }

                            if (major == 1 && minor == 1)
                            {
                                UpgradeDatabaseToVersion12(connection, transaction);
                                // Besides its schema script, the 1.1 step inserts the globals row:
                                // the all-documents subset name from Constants, default subset
                                // index 1, not read-only.
                                AddGlobals(connection, transaction, Constants.AllDocumentsDocSubSetName, 1, false);
                                minor = 2;
                            }

                            if (major == 1 && minor == 2)
                            {
                                UpgradeDatabaseToVersion13(connection, transaction);
                                minor = 3;
                            }

                            if (major == 1 && minor == 3)
                            {
                                UpgradeDatabaseToVersion14(connection, transaction);
                                minor = 4;
                            }

                            if (major == 1 && minor == 4)
                            {
                                UpgradeDatabaseToVersion15(connection, transaction);
                                minor = 5;
                            }

                            if (major == 1 && minor == 5)
                            {
                                UpgradeDatabaseToVersion16(connection, transaction);
                                minor = 6;
                            }

                            if (major == 1 && minor == 6)
                            {
                                UpgradeDatabaseToVersion17(connection, transaction);
                                minor = 7;
                            }

                            if (major == 1 && minor == 7)
                            {
                                UpgradeDatabaseToVersion18(connection, transaction);
                                minor = 8;
                            }

                            if (major == 1 && minor == 8)
                            {
                                // This step may rebuild the key-value mapping table from its data
                                // instead of running a script, see UpgradeDatabaseToVersion19;
                                // either branch runs inside this same transaction.
                                UpgradeDatabaseToVersion19(connection, transaction);
                                minor = 9;
                            }

                            if (major == 1 && minor == 9)
                            {
                                UpgradeDatabaseToVersion20(connection, transaction);
                                minor = 10;
                            }
                            if (major == 1 && minor == 10)
                            {
                                UpgradeDatabaseToVersion21(connection, transaction);
                                minor = 11;
                            }
                            if (major == 1 && minor == 11)
                            {
                                // The final step also recomputes page resolution details from the
                                // stored page data, see UpgradePageInfoTableWithResolutionDetails;
                                // minor is not advanced afterwards because no later block reads
                                // it.
                                UpgradeDatabaseToVersion22(connection, transaction);
                                UpgradePageInfoTableWithResolutionDetails(connection, transaction);
                            }

                            // One commit covers every step that ran, so a partly upgraded schema
                            // is never written to the file.
                            transaction.Commit();
                        }
                        catch (Exception)
                        {
                            transaction.Rollback();
                            connection.Close();
                            throw;
                        }
                    }
                }
                connection.Close();
            }
        }

        /// <summary>
        /// Asks the shared file helper whether the SQLite file is read-only. It is evaluated again
        /// on each call, so a change in the file's read-only state is seen by the next save.
        /// </summary>
        public bool CheckReadOnly()
        {
            return Galtarix.Transformation.Shared.IO.FileFunctions.IsReadOnly(_sqliteFile, false, false);
        }
        #endregion // of Load / Save


        #region New

        /// <summary>
        /// Counts the documents mapped to the named subset with one scalar query; a null scalar, as
        /// when no row comes back, converts to 0 through Convert.ToInt32.
        /// </summary>
        public int GetDocumentCount(string subSetName)
        {
            using (var connection = OpenConnection())
            {
                using (var cmd = new SQLiteCommand(Queries.SQLSelectSubSetDocCount, connection))
                {
                    cmd.Parameters.AddWithValue("@DocSubSetName", subSetName);
                    var result = cmd.ExecuteScalar();
                    return Convert.ToInt32(result);
                }
            }
        }
        /// <summary>
        /// Appends one document to an existing store in a single transaction. It makes sure the
        /// document's extraction class exists, inserts the document row under the root folder, maps
        /// it to the named subset, and inserts one page row per page and one key-value mapping per
        /// dictionary entry. Commit is reached only at the end, so nothing is written when a step
        /// throws. No DataSet is touched, so a data set loaded earlier does not show the new
        /// document until it is loaded again.
        /// </summary>
        public void AddDocument(CscXDocument xDoc, string subSetName, IDictionary<string, string> dictionary)
        {
            if (CheckReadOnly())
            {
                var error = string.Format(DocumentSetException_lng.FailSaveCauseReadOnly, _sqliteFile);
                throw new DocumentSetException(error);
            }
            using (var connection = OpenConnection())
            {
                using (var transaction = connection.BeginTransaction())
                {
                    var className = xDoc.ExtractionClass;
                    // The class lookup and insert share this transaction, so the id read next also
                    // sees a class added here; AddClass passes a null id so the database assigns
                    // one.
                    var classExists = GetClassExists(connection, transaction, className);
                    if (!classExists)
                        AddClass(connection, transaction, className);

                    var classId = GetClassId(connection, transaction, xDoc.ExtractionClass);
                    long globalDocId;
                    using (
                        var cmd = new SQLiteCommand(Queries.SQLInsertDocument, connection, transaction))
                    {
                        // GlobalDocID is passed as null so SQLite assigns the id; the new id is
                        // read back right below.
                        cmd.Parameters.AddWithValue("@GlobalDocID", DBNull.Value);
                        // The document file name is stored relative to BaseDir, the folder that
                        // holds the SQLite file.
                        cmd.Parameters.AddWithValue("@Filename", GenerateRelativePath(BaseDir, xDoc.FileName));
                        cmd.Parameters.AddWithValue("@ClassID", classId);
                        cmd.Parameters.AddWithValue("@PageCount", xDoc.CDoc.Pages.Count);
                        cmd.Parameters.AddWithValue("@Confirmed", 0);
                        cmd.Parameters.AddWithValue("@Readonly", 0);
                        // New documents go directly under the root folder with sequence number 0,
                        // unconfirmed, writable and unencrypted.
                        cmd.Parameters.AddWithValue("@ParentFolderID", Constants.RootFolderID);
                        cmd.Parameters.AddWithValue("@SequenceNumber", 0);
                        cmd.Parameters.AddWithValue("@Encrypted", 0);
                        cmd.ExecuteNonQuery();
                    }

                    // The scalar returned here is used as the new document's id, so this query has
                    // to follow the document insert directly with no other insert in between.
                    using (var cmd = new SQLiteCommand(Queries.SQLSelectLastID, connection, transaction))
                    {
                        globalDocId = (long)cmd.ExecuteScalar();
                    }

                    // An unknown subset name yields 0 from GetSubSetId, and the mapping insert
                    // then uses 0 as the subset id.
                    var subSetId = GetSubSetId(connection, transaction, subSetName);
                    using (
                        var cmd = new SQLiteCommand(Queries.SQLInsertDocSetMapping, connection, transaction))
                    {
                        cmd.Parameters.AddWithValue("@DocID", globalDocId);
                        cmd.Parameters.AddWithValue("@DocSetID", subSetId);
                        cmd.ExecuteNonQuery();
                    }

                    // GetPageDtos is lazy: pages are read from the document, and their source
                    // files checked for existence, only as the loop below runs, so a missing page
                    // file throws partway through the loop and before Commit.
                    var pageDtos = GetPageDtos(xDoc.CDoc, globalDocId);

                    foreach (var pageDto in pageDtos)
                    {
                        using (
                        var cmd = new SQLiteCommand(Queries.SQLInsertPageInfo, connection, transaction)
                        )
                        {
                            cmd.Parameters.AddWithValue("@PageId", DBNull.Value);
                            cmd.Parameters.AddWithValue("@DocID", pageDto.GlobalDocId);
                            cmd.Parameters.AddWithValue("@PageIndex", pageDto.PageIndex);
                            cmd.Parameters.AddWithValue("@ImageFilename", pageDto.ImageFilename);
                            cmd.Parameters.AddWithValue("@BitonalImageFilename", pageDto.BitonalImageFilename);
                            cmd.Parameters.AddWithValue("@ImageFileIndex", pageDto.ImageFileIndex);
                            cmd.Parameters.AddWithValue("@TextFilename", pageDto.TextFilename);
                            cmd.Parameters.AddWithValue("@Rotation", pageDto.Rotation);
                            cmd.Parameters.AddWithValue("@Ignore", 0);
                            cmd.Parameters.AddWithValue("@IsBitonalInitialized", pageDto.IsBitonalInitialized);
                            cmd.Parameters.AddWithValue("@XResolution", pageDto.XResolution);
                            cmd.Parameters.AddWithValue("@YResolution", pageDto.YResolution);
                            cmd.Parameters.AddWithValue("@ImageWidth", pageDto.ImageWidth);
                            cmd.Parameters.AddWithValue("@ImageHeight", pageDto.ImageHeight);
                            cmd.Parameters.AddWithValue("@BitsPerPixel", pageDto.BitsPerPixel);
                            cmd.ExecuteNonQuery();
                        }
                    }

                    // The key map goes from name to id; after AddKey it is loaded again so the new
                    // key's database-assigned id can be looked up. Example: with key A already
                    // present and key B new, A is inserted directly while B costs one AddKey plus
                    // one reload.
                    var keyMap = GetKeyMap(connection, transaction);
                    foreach (var kv in dictionary)
                    {
                        if (!keyMap.ContainsKey(kv.Key))
                        {
                            AddKey(connection, transaction, kv.Key);
                            keyMap = GetKeyMap(connection, transaction);
                        }

                        var keyId = keyMap[kv.Key];
                        using (
                            var cmd = new SQLiteCommand(Queries.SQLInsertKeyValueMapping, connection, transaction)
                            )
                        {
                            // Mapping ids are left to the database; each entry links this document
                            // id to the key id and stores the value as given.
                            cmd.Parameters.AddWithValue("@Id", DBNull.Value);
                            cmd.Parameters.AddWithValue("@DocID", globalDocId);
                            cmd.Parameters.AddWithValue("@KeyId", keyId);
                            cmd.Parameters.AddWithValue("@KeyValue", kv.Value);
                            cmd.ExecuteNonQuery();
                        }
                    }

                    transaction.Commit();
                }
            }
        }

        /// <summary>
        /// Yields one PageDto per page of the document, in page index order, through an iterator.
        /// Each page's source file must exist, or a DocumentSetException is thrown. Pages whose
        /// source file has type TEXT keep their path in TextFilename with ImageFileIndex -1; all
        /// other pages keep it in ImageFilename together with the page's index inside that source
        /// file.
        /// </summary>
        private IEnumerable<PageDto> GetPageDtos(CscCDocument cDoc, long globalDocID)
        {
            // The using ties the wrapper's lifetime to the iterator; foreach disposes the
            // iterator, so the wrapper is disposed also when enumeration stops early or throws.
            using (var pages = cDoc.Pages.WrapComObject())
            {
                var pageCount = pages.Com.Count;
                for (var pageDtoIndex = 0; pageDtoIndex < pageCount; ++pageDtoIndex)
                {
                    var pageDto = new PageDto();

                    using (var page = pages.Com.get_ItemByIndex(pageDtoIndex).WrapComObject())
                    {
                        var imageFileName = page.Com.SourceFileName;

                        var isFileNotExist = !File.Exists(imageFileName);

                        if (isFileNotExist)
                        {
                            throw new DocumentSetException(string.Format(DocumentSetException_lng.FileNotFound, imageFileName));
                        }

                        pageDto.GlobalDocId = globalDocID;
                        pageDto.PageIndex = pageDtoIndex;
                        pageDto.Rotation = (int)page.Com.Rotation;
                        // Page paths are stored relative to BaseDir, the same rule AddDocument
                        // applies to the document file.
                        var relativeFileName = DocumentImporter.GenerateRelativePath(BaseDir, imageFileName);

                        // The file type string of the page's source file chooses the branch; only
                        // the exact value TEXT counts as text.
                        var isTextFile = cDoc.SourceFiles.get_ItemByIndex(page.Com.IndexOfSourceFile).FileType == "TEXT";

                        if (isTextFile)
                        {
                            pageDto.TextFilename = relativeFileName;
                            pageDto.ImageFilename = string.Empty;
                            pageDto.ImageFileIndex = -1;
                        }
                        else
                        {
                            pageDto.TextFilename = string.Empty;
                            pageDto.ImageFilename = relativeFileName;
                            pageDto.ImageFileIndex = page.Com.PageIndexInSourceFile;
                            // GetImage is called only when the image is already loaded, so a page
                            // whose image is not loaded keeps IsBitonalInitialized false whatever
                            // its colour depth.
                            var isBinaryImage = page.Com.IsImageLoaded && page.Com.GetImage().IsBinary;

                            if (isBinaryImage)
                            {
                                pageDto.IsBitonalInitialized = true;
                            }
                        }
                        pageDto.XResolution = page.Com.XRes;
                        pageDto.YResolution = page.Com.YRes;
                        pageDto.ImageWidth = page.Com.Width;
                        pageDto.ImageHeight = page.Com.Height;
                        pageDto.BitsPerPixel = page.Com.BitsPerPixel;
                    }

                    // A newly added page has no bitonal file, so this name is always empty here,
                    // even when IsBitonalInitialized is true.
                    pageDto.BitonalImageFilename = string.Empty;
                    yield return pageDto;
                }
            }
        }

        /// <summary>
        /// Returns an opened connection that the caller owns and must dispose. It throws
        /// DocumentSetException when the file is missing, so unlike CreateDocumentSet it never
        /// creates a new store.
        /// </summary>
        internal SQLiteConnection OpenConnection()
        {
            if (!File.Exists(_sqliteFile))
            {
                var error = string.Format(DocumentSetException_lng.SQLiteDBFileNotExisting, _sqliteFile);
                throw new DocumentSetException(error);
            }
            var connection = CreateConnection();
            try
            {
                connection.Open();
            }
            catch (Exception ex)
            {
                connection.Close();
                var error = string.Format(DocumentSetException_lng.FailToConnect, connection.ConnectionString, ex.Message);

                throw new DocumentSetException(error);
            }
            return connection;
        }


        /// <summary>
        /// Each UpgradeDatabaseToVersionN helper runs one script from Queries inside the caller's
        /// transaction and lets any exception propagate, so Load rolls back all steps together.
        /// </summary>
        private static void UpgradeDatabaseToVersion11(SQLiteConnection connection, SQLiteTransaction tsc)
        {
            using (var cmd = new SQLiteCommand(Queries.SQLUpdateTablesFromV10ToV11, connection, tsc))
            {
                cmd.ExecuteNonQuery();
            }
        }

        private static void UpgradeDatabaseToVersion12(SQLiteConnection connection, SQLiteTransaction tsc)
        {
            using (var cmd = new SQLiteCommand(Queries.SQLUpdateTablesFromV11ToV12, connection, tsc))
            {
                cmd.ExecuteNonQuery();
            }
        }


        private static void UpgradeDatabaseToVersion13(SQLiteConnection connection, SQLiteTransaction tsc)
        {
            using (var cmd = new SQLiteCommand(Queries.SQLUpdateTablesFromV12ToV13, connection, tsc))
            {
                cmd.ExecuteNonQuery();
            }
        }

        private static void UpgradeDatabaseToVersion14(SQLiteConnection connection, SQLiteTransaction tsc)
        {
            using (var cmd = new SQLiteCommand(Queries.SQLUpdateTablesFromV13ToV14, connection, tsc))
            {
                cmd.ExecuteNonQuery();
            }
        }

        private static void UpgradeDatabaseToVersion15(SQLiteConnection connection, SQLiteTransaction tsc)
        {
            using (var cmd = new SQLiteCommand(Queries.SQLUpdateTablesFromV14ToV15, connection, tsc))
            {
                cmd.ExecuteNonQuery();
            }
        }

        private static void UpgradeDatabaseToVersion16(SQLiteConnection connection, SQLiteTransaction tsc)
        {
            using (var cmd = new SQLiteCommand(Queries.SQLUpdateTablesFromV15ToV16, connection, tsc))
            {
                cmd.ExecuteNonQuery();
            }
        }

        private static void UpgradeDatabaseToVersion17(SQLiteConnection connection, SQLiteTransaction tsc)
        {
            using (var cmd = new SQLiteCommand(Queries.SQLUpdateTablesFromV16ToV17, connection, tsc))
            {
                cmd.ExecuteNonQuery();
            }
        }

        private static void UpgradeDatabaseToVersion18(SQLiteConnection connection, SQLiteTransaction tsc)
        {
            using (var cmd = new SQLiteCommand(Queries.SQLUpdateTablesFromV17ToV18, connection, tsc))
            {
                cmd.ExecuteNonQuery();
            }
        }

        /// <summary>
        /// Chooses between a plain schema script and a rebuild that keeps the data, based on how
        /// many key-value mappings exist. The count query must return one row with a column named
        /// Count holding a long; a count of 0 takes the script path, and any row at all takes
        /// ConvertKeyValuesMappingTableSchema.
        /// </summary>
        private static void UpgradeDatabaseToVersion19(SQLiteConnection connection, SQLiteTransaction tsc)
        {
            var countDataTable = new DataTable();
            using (var cmd = new SQLiteCommand(Queries.SQLGetKeyValuesMappingsCount, connection,
                                  tsc))
            {
                using (var dataAdapter = new SQLiteDataAdapter(cmd))
                {
                    dataAdapter.Fill(countDataTable);
                }
            }

            var keyValuesCount = (long)countDataTable.Rows[0]["Count"];
            if (keyValuesCount == 0)
            {
                // We may upgrade the schema with no data loss.
                using (
                    var cmd = new SQLiteCommand(Queries.SQLUpdateTablesFromV18ToV19, connection,
                        tsc))
                {
                    cmd.ExecuteNonQuery();
                }
            }
            else
            {
                // We cannot upgrade the schema because of data loss. So we have to convert the data. We will take the
                // first document set mapping of a document if there is multiple subset mapping for one document.
                ConvertKeyValuesMappingTableSchema(connection, tsc);
            }
        }

        private static void UpgradeDatabaseToVersion20(SQLiteConnection connection, SQLiteTransaction tsc)
        {
            using (var cmd = new SQLiteCommand(Queries.SQLUpdateTablesFromV19ToV20, connection, tsc))
            {
                cmd.ExecuteNonQuery();
            }
        }

        private static void UpgradeDatabaseToVersion21(SQLiteConnection connection, SQLiteTransaction tsc)
        {
            using (var cmd = new SQLiteCommand(Queries.SQLUpdateTablesFromV20ToV21, connection, tsc))
            {
                cmd.ExecuteNonQuery();
            }
        }

        private static void UpgradeDatabaseToVersion22(SQLiteConnection connection, SQLiteTransaction tsc)
        {
            using (var cmd = new SQLiteCommand(Queries.SQLUpdateTablesFromV21ToV22, connection, tsc))
            {
                cmd.ExecuteNonQuery();
            }
        }

        /// <summary>
        /// Rebuilds T_KeyValueMapping so each value hangs on a document instead of a subset
        /// mapping. It copies all rows into memory, drops and recreates the table, and moves the
        /// version row from 1.8 to 1.9 itself. It then turns each old subset-mapping id into its
        /// document id and saves the new rows. An old row whose mapping id matches no single subset
        /// mapping, or that would give a document two values for one key, aborts the whole upgrade.
        /// </summary>
        private static void ConvertKeyValuesMappingTableSchema(SQLiteConnection connection, SQLiteTransaction tsc)
        {
            // 1. We read all the key value mappings
            // 2. We create e new table with document id as foreign key instead of document set mapping id
            // 3. We insert a mapping if we do not already have one for a specific document id.
            var readCmdText = "SELECT T_KeyValueMapping.ID AS Id, " +
                              "T_KeyValueMapping.DocSetMappingID AS SubsetMappingId, " +
                              "T_KeyValueMapping.KeyID AS KeyId, " +
                              "T_KeyValueMapping.Value AS Value " +
                              "FROM T_KeyValueMapping; ";
            // read stuff
            var currentValues = new DataTable();

            // The read has to finish before the DROP below, because afterwards the old rows exist
            // only in currentValues.
            using (var cmd = new SQLiteCommand(readCmdText,
                connection,
                tsc))
            {
                using (var dataAdapter = new SQLiteDataAdapter(cmd))
                {
                    dataAdapter.Fill(currentValues);
                }
            }

            // re-create
            var schemaCmdText = @" DROP TABLE T_KeyValueMapping;
                           CREATE TABLE T_KeyValueMapping (
                             ID INTEGER PRIMARY KEY AUTOINCREMENT NOT NULL,
                             DocID INTEGER NOT NULL REFERENCES T_Doc ( ID ) ON DELETE CASCADE,
                             KeyID INTEGER NOT NULL REFERENCES T_Key ( ID ) ON DELETE CASCADE,
                             Value TEXT DEFAULT ( NULL ) 
                           );
                           UPDATE T_Version SET Major='1', Minor='9' WHERE Major='1' AND Minor='8';";
            // This script runs in the caller's transaction, and SQLite schema changes are
            // transactional, so the dropped table comes back if a later check throws and Load
            // rolls back.
            using (var cmd = new SQLiteCommand(schemaCmdText,
                connection,
                tsc))
            {
                cmd.ExecuteNonQuery();
            }

            // reinsert the data in te new schema.
            var subsetsMappingTable = GetSubSetMappingDataTable(connection, tsc);
            var newKeyValueMappings = BackendShared.CreateEmptykeyValuesMappingsTable();
            foreach (DataRow currentValuesRow in currentValues.Rows)
            {
                // Columns are read by position in the SELECT above: 1 is the old subset-mapping
                // id, 2 the key id, 3 the value; the old id in column 0 is not carried over.
                var subsetMappingId = (long)currentValuesRow[1];
                var keyId = (long)currentValuesRow[2];
                var value = (string)currentValuesRow[3];

                var filterString = BackendShared.BuildDataSetFilterString(Constants.Col_SubSetMapping_Id, subsetMappingId);
                var foundSubsets = subsetsMappingTable.Select(filterString);

                // Example: an old row with subset-mapping id 5 needs exactly one mapping row with
                // id 5; none or two throws and stops the upgrade.
                if (foundSubsets.Length != 1)
                {
                    throw new Exception("Internal error: We changed the schema from the keyvaluesmappings table, " +
                                        "you need to do a manual update. DocId not found in szbset mapping!");
                }
                var docId = (long)foundSubsets.First()[Constants.Col_SubSetMapping_GlobalDocId];
                var newRow = newKeyValueMappings.NewRow();
                newRow[Constants.Col_KeyValuesMappings_KeyId] = keyId;
                newRow[Constants.Col_KeyValuesMappings_Value] = value;
                newRow[Constants.Col_KeyValuesMappings_GlobalDocId] = docId;

                // Example: two old rows for key 3, reached through subset mappings 5 and 6 that
                // both belong to document 10, would produce the same (10, 3) pair, so the second
                // one throws instead of being dropped.
                filterString = BackendShared.BuildDataSetFilterString(Constants.Col_KeyValuesMappings_GlobalDocId, docId) + " AND " +
                               BackendShared.BuildDataSetFilterString(Constants.Col_KeyValuesMappings_KeyId, keyId);
                var found = newKeyValueMappings.Select(filterString);

                if (found.Length != 0)
                {
                    throw new Exception("Internal error: We changed the schema from the keyvaluesmappings table, " +
                                        "you need to do a manual update. There is multiple values for the same key for a document!");
                }
                newKeyValueMappings.Rows.Add(newRow);
            }

            // Rows added through Rows.Add are in Added state, so SaveKeyValuesMappings sends every
            // one of them through the insert path.
            SaveKeyValuesMappings(connection, tsc, newKeyValueMappings.AsEnumerable());
        }

        /// <summary>
        /// Reads major and minor from the version query and requires exactly one row: zero rows or
        /// a second row throw DocumentSetException. It runs without a transaction, before Load
        /// starts one.
        /// </summary>
        private static void GetDatabaseVersion(SQLiteConnection connection, out int major, out int minor)
        {
            using (var cmd = new SQLiteCommand(Queries.SQLSelectVersion, connection))
            {
                using (SQLiteDataReader reader = cmd.ExecuteReader())
                {
                    if (reader.Read())
                    {
                        major = reader.GetInt32(0);
                        minor = reader.GetInt32(1);
                    }
                    else
                        throw new DocumentSetException("Inconsistent T_Version table in SQLite database, Row count = 0");
                    if (reader.Read())
                        throw new DocumentSetException("Inconsistent T_Version table in SQLite database, Row count > 1");
                }
            }
        }

        /// <summary>
        /// Each of these table loaders fills an empty table created by BackendShared, so the
        /// columns and types defined there are kept and the adapter only adds rows; they run on the
        /// caller's connection and, when one is given, its transaction.
        /// </summary>
        private static DataTable GetAllDocumentsDatatable(SQLiteConnection connection, SQLiteTransaction transaction)
        {
            using (var cmd = new SQLiteCommand(Queries.SQLSelectAllDocumentSet, connection, transaction))
            {
                using (var dataAdapter = new SQLiteDataAdapter(cmd))
                {
                    var allDocumentsDT = BackendShared.CreateEmptyDocumentsTable();
                    dataAdapter.Fill(allDocumentsDT);
                    return allDocumentsDT;
                }
            }
        }
        /// <summary>
        /// Used both to build the full data set and, during the 1.8 to 1.9 rebuild, to turn
        /// subset-mapping ids into document ids.
        /// </summary>
        private static DataTable GetSubSetMappingDataTable(SQLiteConnection connection, SQLiteTransaction transaction)
        {
            using (var cmd = new SQLiteCommand(Queries.SQLGetAllSubSetMappingsAndSequence, connection, transaction))
            {
                using (var dataAdapter = new SQLiteDataAdapter(cmd))
                {
                    var subSetMap = BackendShared.CreateEmptySubSetMappingsAndSequenceTable();
                    dataAdapter.Fill(subSetMap);
                    return subSetMap;
                }
            }
        }

        private static DataTable GetAllDocumentsPagesDatatable(SQLiteConnection connection, SQLiteTransaction transaction)
        {
            using (var pageInfo = new SQLiteCommand(Queries.SQLAllDocumentsPageInfo, connection, transaction))
            {
                using (var dataAdapter = new SQLiteDataAdapter(pageInfo))
                {
                    var dataTable = BackendShared.CreateEmptyPagesTable();
                    dataAdapter.Fill(dataTable);
                    return dataTable;
                }
            }
        }

        private static DataTable GetKeyValuesTable(SQLiteConnection connection, SQLiteTransaction transaction)
        {
            using (var keyValues = new SQLiteCommand(Queries.SQLSelectKeyValues, connection, transaction))
            {
                using (var dataAdapter = new SQLiteDataAdapter(keyValues))
                {
                    var dataTable = BackendShared.CreateEmptyKeyValuesTable();
                    dataAdapter.Fill(dataTable);
                    return dataTable;
                }
            }
        }

        private static DataTable GetKeyValuesMappingsTable(SQLiteConnection connection, SQLiteTransaction transaction)
        {
            using (var keyValueMappingsCommand = new SQLiteCommand(Queries.SQLSelectKeyValueMappings, connection, transaction))
            {
                using (var dataAdapter = new SQLiteDataAdapter(keyValueMappingsCommand))
                {
                    var dataTable = BackendShared.CreateEmptykeyValuesMappingsTable();
                    dataAdapter.Fill(dataTable);
                    return dataTable;
                }
            }
        }

        private static DataTable GetClassesTable(SQLiteConnection connection, SQLiteTransaction transaction)
        {
            using (var classCommand = new SQLiteCommand(Queries.SQLSelectClasses, connection, transaction))
            {
                using (var dataAdapter = new SQLiteDataAdapter(classCommand))
                {
                    var dataTable = BackendShared.CreateClassesTable();
                    dataAdapter.Fill(dataTable);
                    return dataTable;
                }
            }
        }

        private static DataTable GetFoldersTable(SQLiteConnection connection, SQLiteTransaction transaction)
        {
            using (var folderCommand = new SQLiteCommand(Queries.SQLSelectFolders, connection, transaction))
            {
                using (var dataAdapter = new SQLiteDataAdapter(folderCommand))
                {
                    var dataTable = BackendShared.CreateEmptyFolderTable();
                    dataAdapter.Fill(dataTable);
                    return dataTable;
                }
            }
        }

        private static DataTable GetSubSetsTable(SQLiteConnection connection, SQLiteTransaction transaction)
        {
            using (var subSetCommand = new SQLiteCommand(Queries.SQLSelectDocumentSets, connection, transaction))
            {
                using (var dataAdapter = new SQLiteDataAdapter(subSetCommand))
                {
                    var dataTable = BackendShared.CreateEmptySubSetsTable();
                    dataAdapter.Fill(dataTable);
                    return dataTable;
                }
            }
        }

        private static DataTable GetGlobalTable(SQLiteConnection connection, SQLiteTransaction transaction)
        {
            using (var globalSchemaCommand = new SQLiteCommand(Queries.SQLSelectGlobals, connection, transaction))
            {
                using (var dataAdapter = new SQLiteDataAdapter(globalSchemaCommand))
                {
                    var dataTable = BackendShared.CreateEmptyGlobalTable();
                    dataAdapter.Fill(dataTable);
                    return dataTable;
                }
            }
        }

        public bool SupportsSave => true;

        /// <summary>
        /// Finds the page rows of a document in the same DataSet, deleted ones included; a plain
        /// Select returns current rows only, so deletions would not reach the database. When the
        /// document row itself is deleted, its id is read from the Original row version.
        /// </summary>
        private static IEnumerable<DataRow> GetPagesRowsFromDocumentRow(DataRow documentDataRow)
        {
            var docId = GetDataRowValue<long>(documentDataRow, Constants.Col_Document_GlobalDocID);
            DataTable pages = documentDataRow.Table.DataSet.Tables[Constants.TableName_PageInfo];
            var filterString = BackendShared.BuildDataSetFilterString(Constants.Col_PageInfo_GlobalDocID, docId);
            var foundRows = pages.Select(
                filterString,
                null,
                DataViewRowState.Unchanged | DataViewRowState.Added | DataViewRowState.Deleted | DataViewRowState.ModifiedCurrent | DataViewRowState.ModifiedOriginal
                );

            return foundRows;
        }

        /// <summary>
        /// Same lookup as for pages, on the subset-mapping table, again keeping deleted rows so
        /// removed mappings are written.
        /// </summary>
        private static IEnumerable<DataRow> GetSubSetMappingRowsFromDocumentRow(DataRow documentDataRow)
        {
            var docId = GetDataRowValue<long>(documentDataRow, Constants.Col_Document_GlobalDocID);
            DataTable subSetMapping = documentDataRow.Table.DataSet.Tables[Constants.TableName_SubSetMapping];
            var filterString = BackendShared.BuildDataSetFilterString(Constants.Col_SubSetMapping_GlobalDocId, docId);
            var foundRows = subSetMapping.Select(
                filterString,
                null,
                DataViewRowState.Unchanged | DataViewRowState.Added | DataViewRowState.Deleted | DataViewRowState.ModifiedCurrent | DataViewRowState.ModifiedOriginal
                );

            return foundRows;
        }

        /// <summary>
        /// Writes only the given document rows and what they depend on, leaving other pending
        /// changes in the DataSet alone. Changed classes, subsets, key values and key-value
        /// mappings are collected by id; each one is written the first time a document needs it and
        /// then removed from its dictionary so it is not written twice. All writes share one
        /// transaction; after commit, unreferenced files are deleted and more than 100 rows trigger
        /// a VACUUM.
        /// </summary>
        public void Save(IList<DataRow> documentRows)
        {
            // Counted up front for the VACUUM threshold at the end.
            var docCount = documentRows.Count;
            if (CheckReadOnly())
            {
                var error = string.Format(DocumentSetException_lng.FailSaveCauseReadOnly, _sqliteFile);
                throw new DocumentSetException(error);
            }

            // An empty list returns after the read-only check without opening a connection.
            if (!documentRows.Any())
                return;
            using (var connection = CreateConnection())
            {
                try
                {
                    connection.Open();
                }
                catch (Exception ex)
                {
                    connection.Close();
                    var error = string.Format(DocumentSetException_lng.FailToConnect, connection.ConnectionString, ex.Message);
                    throw new DocumentSetException(error);
                }

                using (var transaction = connection.BeginTransaction())
                {
                    try
                    {
                        EnableForeignKeySupport(connection, transaction);

                        // All rows are taken to belong to one DataSet; the first row supplies it.
                        var dataSet = documentRows.First().Table.DataSet;


                        var subSetTable = dataSet.Tables[Constants.TableName_SubSets];
                        Dictionary<long, DataRow> subSets = GetDSubSetsDictonary(subSetTable);

                        var classTable = dataSet.Tables[Constants.TableName_Classes];
                        var classes = GetClassesDictionary(classTable);

                        var keyValuesMappingTable = dataSet.Tables[Constants.TableName_KeyValuesMappings];
                        // Only rows whose state is not Unchanged enter these dictionaries, so
                        // unchanged classes, subsets, keys and mappings are never rewritten.
                        var keyValueMappings = GetKeyValuesMappingDictionary(keyValuesMappingTable);

                        var keyValuesTables = dataSet.Tables[Constants.TableName_KeyValues];
                        var keyValues = new Dictionary<long, DataRow>();
                        // Built inline by the same rule as the helper dictionaries: unchanged key
                        // rows are skipped, and a second row with the same id throws from
                        // Dictionary.Add.
                        foreach (DataRow keyValue in keyValuesTables.Rows)
                        {
                            if (keyValue.RowState != DataRowState.Unchanged)
                            {
                                var keyValueId = GetDataRowValue<long>(keyValue, Constants.Col_KeyValues_Id);
                                keyValues.Add(keyValueId, keyValue);
                            }
                        }

                        // We handle this before removing retained documents to maintain folder integrity.
                        var parentFolderInfoRows = GetParentFolderInfoRowsRecursive(dataSet, documentRows);
                        // Every folder from the documents' parents up toward the root is passed
                        // in, and SaveFolders writes only those whose state is not Unchanged.
                        SaveFolders(connection, transaction, parentFolderInfoRows);

                        var fileDeletionCandidates = new List<FileDeletionCandidate>();

                        // Reduce operation time by building a lookup table and extracting all KeyValueMapping per document from there.
                        var globalDocId2KeyValueMapping = BuildGlobalDocIdToKeyValueMapping(documentRows);

                        foreach (var documentDataRow in documentRows)
                        {
                            long currentClassId = GetDataRowValue<long>(documentDataRow, Constants.Col_Document_ClassID);

                            // Example: three documents of class 4 whose class row changed write
                            // that row with the first document only; the Remove makes the other
                            // two skip it.
                            if (classes.ContainsKey(currentClassId))
                            {
                                SaveClasses(connection, transaction, new[] { classes[currentClassId] });
                                classes.Remove(currentClassId);
                            }

                            // We need to read the rows in the data set before writing the document row, since we are updating the data set while saving.
                            var subsetMappingRowss = GetSubSetMappingRowsFromDocumentRow(documentDataRow).ToList();
                            // Each subset named by a mapping row is written before the document
                            // and its mappings, so the mapping refers to a subset that already
                            // exists.
                            foreach (var subsetMappingRow in subsetMappingRowss)
                            {
                                var subsetId = GetDataRowValue<long>(subsetMappingRow, Constants.Col_SubSetMapping_SubSetId);
                                if (subSets.ContainsKey(subsetId))
                                {
                                    SaveSubSets(connection, transaction, new[] { subSets[subsetId] });
                                    subSets.Remove(subsetId);
                                }
                            }

                            // The document row is written before its subset mappings, key-value
                            // mappings and pages, which all refer to it; any deletion candidates
                            // it reports are kept until after commit.
                            fileDeletionCandidates.AddRange(SaveDocuments(connection, transaction, new[] { documentDataRow }));
                            SaveSubSetMappings(connection, transaction, subsetMappingRowss);

                            var globalDocumentId = GetDataRowValue<long>(documentDataRow, Constants.Col_Document_GlobalDocID);
                            IList<DataRow> keyValuesMappingRows;
                            // A document with no key-value mapping rows gets an empty list instead
                            // of a failed lookup.
                            if (!globalDocId2KeyValueMapping.TryGetValue(globalDocumentId, out keyValuesMappingRows))
                                keyValuesMappingRows = new List<DataRow>();

                            foreach (var keyValueMappingRow in keyValuesMappingRows)
                            {
                                var keyValueMappingid = GetDataRowValue<long>(keyValueMappingRow, Constants.Col_KeyValuesMappings_Id);
                                // Only mappings with pending changes are written; as with classes,
                                // the key value they refer to is written first and only once.
                                if (keyValueMappings.ContainsKey(keyValueMappingid))
                                {
                                    // The key values mapping references a key value
                                    var keyId = GetDataRowValue<long>(keyValueMappingRow, Constants.Col_KeyValuesMappings_KeyId);
                                    if (keyValues.ContainsKey(keyId))
                                    {
                                        SaveKeyValues(connection, transaction, new[] { keyValues[keyId] });
                                        keyValues.Remove(keyId);

                                    }
                                    SaveKeyValuesMappings(connection, transaction, new DataRow[] { keyValueMappings[keyValueMappingid] });
                                    keyValueMappings.Remove(keyValueMappingid);
                                }
                            }

                            var pageRows = GetPagesRowsFromDocumentRow(documentDataRow);
                            // Pages are written last for each document, deleted page rows
                            // included.
                            SavePages(connection, transaction, pageRows);
                        }

                        dataSet.EnforceConstraints = true; // We need to enforce constraints for the query SQLSelectFolderReferenceCount to work properly.

                        transaction.Commit();

                        // Delete unreferenced files, once the commit has succeeded
                        DeleteUnreferencedFiles(dataSet, fileDeletionCandidates);

                        // Try to VACUUM if we have saved more than 100 documents
                        if (docCount > 100)
                            Vacuum(connection);
                    }
                    catch (Exception ex)
                    {
                        // Any failure inside the try is rethrown as a SQLiteException carrying
                        // only the message text, not the inner exception.
                        var error = string.Format(DocumentSetException_lng.FailSaveInBackend, ex.Message);

                        transaction.Rollback();
                        throw new SQLiteException(error);
                    }
                    finally
                    {
                        connection.Close();
                    }
                }
            }
        }

        /// <summary>
        /// Groups every key-value mapping row of the DataSet by document id, not only those of the
        /// given documents, reading deleted rows by their original id. This one pass replaces a
        /// table scan per document in Save. An empty document list gives an empty dictionary
        /// because the DataSet cannot be reached from it.
        /// </summary>
        private static Dictionary<long, IList<DataRow>> BuildGlobalDocIdToKeyValueMapping(IList<DataRow> documentRows)
        {
            var globalDocId2KeyValueMapping = new Dictionary<long, IList<DataRow>>();
            if (documentRows.Any())
            {
                var keyValueMappingTable = documentRows.First().Table.DataSet.Tables[Constants.TableName_KeyValuesMappings];
                foreach (DataRow keyValueMappingRow in keyValueMappingTable.Rows)
                {
                    var globalDocId = BackendShared.GetDataRowValue<long>(keyValueMappingRow, Constants.Col_KeyValuesMappings_GlobalDocId);
                    if (!globalDocId2KeyValueMapping.ContainsKey(globalDocId))
                        globalDocId2KeyValueMapping[globalDocId] = new List<DataRow>();

                    globalDocId2KeyValueMapping[globalDocId].Add(keyValueMappingRow);
                }
            }
            return globalDocId2KeyValueMapping;
        }

        /// <returns>All parent folder info that the document refer to including all their parents up to the root</returns>
        private IEnumerable<DataRow> GetParentFolderInfoRowsRecursive(
            DataSet parentDataSet,
            IEnumerable<DataRow> documentDataRows
        )
        {
            // Walks upward one level per loop pass. Example: documents in folders 7 and 9, both
            // with parent 4, whose parent is the root folder: the first pass adds 4, the second
            // finds only the root, which is skipped, so the loop stops and rows for 7, 9 and 4 are
            // returned once each.
            IList<long> directDependingFolderIds = GetDirectParentFolderIds(documentDataRows);
            var allDependingFolderIds = new List<long>(directDependingFolderIds);

            var folderTable = parentDataSet.Tables[Constants.TableName_Folder];
            do
            {
                directDependingFolderIds = GetImmediateParentFolderIds(folderTable, directDependingFolderIds);
                RemoveRootFolderParentId(directDependingFolderIds);

                allDependingFolderIds.AddRange(directDependingFolderIds);

            } while (directDependingFolderIds.Any());

            // Distinct matters because different branches can share an ancestor;
            // FolderIdsToFolderRows throws when an id has no row in the folder table.
            return FolderIdsToFolderRows(folderTable, allDependingFolderIds.Distinct());
        }

        /// <summary>
        /// Collects the distinct parent-folder ids of the documents, with the root's parent id
        /// taken out.
        /// </summary>
        private IList<long> GetDirectParentFolderIds(IEnumerable<DataRow> documentDataRows)
        {
            IList<long> directDependingFolderIds =
                documentDataRows.Select(docDataRow => GetDataRowValue<long>(docDataRow, Constants.Col_Document_ParentFolderID))
                    .Distinct()
                    .ToList();

            RemoveRootFolderParentId(directDependingFolderIds);

            return directDependingFolderIds;
        }

        /// <summary>
        /// Returns the distinct parents of the given folders and skips the root folder id, so the
        /// root itself is included only when a document sits directly in it.
        /// </summary>
        private IList<long> GetImmediateParentFolderIds(DataTable folderTable, IList<long> directDependingFolderIds)
        {
            RemoveRootFolderParentId(directDependingFolderIds);

            IList<long> depsParentsFolderIds = new List<long>();
            IEnumerable<DataRow> folderRows = FolderIdsToFolderRows(folderTable, directDependingFolderIds);

            foreach (var folderRow in folderRows)
            {
                long directParentFolderId = GetDataRowValue<long>(folderRow, Constants.Col_Folder_ParentFolderID);

                if (directParentFolderId == Constants.RootFolderID) continue;

                if (!depsParentsFolderIds.Contains(directParentFolderId))
                    depsParentsFolderIds.Add(directParentFolderId);
            }

            return depsParentsFolderIds;
        }

        /// <summary>
        /// List.Remove drops only the first match, which is enough since the callers pass lists
        /// without duplicates.
        /// </summary>
        private static void RemoveRootFolderParentId(IList<long> directDependingFolderIds)
        {
            // RootFolderParentFolderID
            directDependingFolderIds.Remove(Constants.RootFolderParentFolderID);
        }

        /// <summary>
        /// Maps each id to its folder row with First, so an id missing from the table throws
        /// InvalidOperationException; ToList makes all lookups happen here rather than when the
        /// caller enumerates.
        /// </summary>
        private static IEnumerable<DataRow> FolderIdsToFolderRows(DataTable folderTable, IEnumerable<long> folderIDs)
        {
            var folderRows =
                folderIDs.Select(
                    folderId =>
                        folderTable.AsEnumerable()
                            .First(folderRow => GetDataRowValue<long>(folderRow, Constants.Col_Folder_FolderID) == folderId))
                .ToList();
            return folderRows;
        }

        /// <summary>
        /// Indexes pending key-value mapping rows by id; unchanged rows are skipped and a duplicate
        /// id makes Dictionary.Add throw. GetClassesDictionary and GetDSubSetsDictonary below
        /// follow the same rule for classes and subsets.
        /// </summary>
        private Dictionary<long, DataRow> GetKeyValuesMappingDictionary(DataTable keyValuesMappingsTable)
        {
            var keyValueMappings = new Dictionary<long, DataRow>();
            foreach (DataRow keyValueMapping in keyValuesMappingsTable.Rows)
            {
                if (keyValueMapping.RowState != DataRowState.Unchanged)
                {
                    var keyValueMappingId = GetDataRowValue<long>(keyValueMapping, Constants.Col_KeyValuesMappings_Id);
                    keyValueMappings.Add(keyValueMappingId, keyValueMapping);
                }
            }
            return keyValueMappings;
        }

        private static Dictionary<long, DataRow> GetClassesDictionary(DataTable classesTable)
        {
            var classes = new Dictionary<long, DataRow>();
            foreach (DataRow classRow in classesTable.Rows)
            {
                if (classRow.RowState != DataRowState.Unchanged)
                {
                    long id = GetDataRowValue<long>(classRow, Constants.Col_Classes_ClassID);
                    classes.Add(id, classRow);
                }
            }
            return classes;
        }

        private static Dictionary<long, DataRow> GetDSubSetsDictonary(DataTable subsetsTable)
        {
            var subSets = new Dictionary<long, DataRow>();
            foreach (DataRow subsetRow in subsetsTable.Rows)
            {
                if (subsetRow.RowState != DataRowState.Unchanged)
                {
                    long id = GetDataRowValue<long>(subsetRow, Constants.Col_SubSets_ID);
                    subSets.Add(id, subsetRow);
                }
            }
            return subSets;
        }

        /// <summary>
        /// Gets a data row value of type T for the given column. The correct version of the original or current row is chosen based on the row state.
        /// System.Data.DataRowVersion.Original will be chosen if T_Document.RowState == DataRowState.Deleted
        /// System.Data.DataRowVersion.Current will be chosen in all other cases.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="row"></param>
        /// <param name="columnName"></param>
        /// <returns></returns>
        public static T GetDataRowValue<T>(DataRow row, string columnName)
        {
            // Reading the Current version of a deleted row throws, which is why deleted rows fall
            // back to their Original values.
            return row.RowState != DataRowState.Deleted
                     ? row.Field<T>(columnName)
                     : row.Field<T>(columnName, DataRowVersion.Original);
        }

        /// <summary>
        /// Points this backend at the file under toBasePath from now on and then runs the normal
        /// Save, so only rows with pending changes are written and every later call also uses the
        /// new file.
        /// </summary>
        public void SaveAs(DataSet data, string toBasePath)
        {
            _sqliteFile = Path.Combine(toBasePath, Constants.BackendSQLiteFilename);
            Save(data);
        }

        /// <summary>
        /// Writes every pending change of the DataSet in one transaction, table by table: globals,
        /// subsets, classes, documents, folders, key values, key-value mappings, subset mappings,
        /// pages. A DataSet with no changes leaves the file untouched. After commit the DataSet's
        /// changes are accepted, unreferenced files are removed, and VACUUM runs when more than 100
        /// document rows are involved.
        /// </summary>
        public void Save(DataSet data)
        {
            if (CheckReadOnly())
            {
                var error = string.Format(DocumentSetException_lng.FailSaveCauseReadOnly, _sqliteFile);
                throw new DocumentSetException(error);
            }

            using (var connection = CreateConnection())
            {
                try
                {
                    connection.Open();
                }
                catch (Exception ex)
                {
                    connection.Close();
                    var error = string.Format(DocumentSetException_lng.FailToConnect, connection.ConnectionString, ex.Message);
                    throw new DocumentSetException(error);
                }

                using (var transaction = connection.BeginTransaction())
                {
                    try
                    {
                        // GetChanges returns a copy holding only changed rows, or null when there
                        // are none; the save helpers accept changes on that copy, and the DataSet
                        // itself is accepted separately after commit.
                        var changes = data.GetChanges();

                        if (changes != null)
                        {
                            // The VACUUM threshold uses the larger of the full and the changed
                            // document counts. Example: 150 documents with one edit give 150, so
                            // VACUUM runs; a new set of 40 documents gives 40 and it does not.
                            var count = Math.Max(data.Tables[Constants.TableName_Document].Rows.Count,
                                changes.Tables[Constants.TableName_Document].Rows.Count);
                            EnableForeignKeySupport(connection, transaction);

                            SaveGlobals(connection, transaction, changes.Tables[Constants.TableName_Globals].AsEnumerable());
                            SaveSubSets(connection, transaction, changes.Tables[Constants.TableName_SubSets].AsEnumerable());
                            SaveClasses(connection, transaction, changes.Tables[Constants.TableName_Classes].AsEnumerable());
                            var fileDeletionCandidates = SaveDocuments(connection, transaction, changes.Tables[Constants.TableName_Document].AsEnumerable());
                            SaveFolders(connection, transaction, changes.Tables[Constants.TableName_Folder].AsEnumerable());

                            SaveKeyValues(connection, transaction, changes.Tables[Constants.TableName_KeyValues].AsEnumerable());
                            SaveKeyValuesMappings(connection, transaction, changes.Tables[Constants.TableName_KeyValuesMappings].AsEnumerable());

                            SaveSubSetMappings(connection, transaction, changes.Tables[Constants.TableName_SubSetMapping].AsEnumerable());

                            SavePages(connection, transaction, changes.Tables[Constants.TableName_PageInfo].AsEnumerable());
                            // The changes are accepted and files deleted only once the commit has
                            // succeeded, so a failed commit leaves both as they were.
                            transaction.Commit();
                            data.AcceptChanges();

                            // AcceptChanges has just removed deleted rows from data, so the
                            // reference check inside DeleteUnreferencedFiles sees only pages that
                            // still exist.
                            DeleteUnreferencedFiles(data, fileDeletionCandidates);

                            if (count > 100)
                                Vacuum(connection);
                        }
                    }
                    catch (Exception ex)
                    {
                        var error = string.Format(DocumentSetException_lng.FailSaveInBackend, ex.Message);

                        transaction.Rollback();
                        throw new SQLiteException(error);
                    }
                    finally
                    {
                        connection.Close();
                    }
                }
            }
        }

        /// <summary>
        /// Deletes files reported by the document saver, resolved against BaseDir. XDocument files
        /// are removed outright; image, text and bitonal source files only when no PageInfo row
        /// still names them in the matching column. Each candidate has its own try, so one failed
        /// delete does not stop the rest and never fails the save.
        /// </summary>
        private void DeleteUnreferencedFiles(DataSet dataSet, IEnumerable<FileDeletionCandidate> fileDeletionCandidates)
        {
            foreach (var candidate in fileDeletionCandidates)
            {
                try
                {
                    // We only handle the file if it resides inside the BaseDir of the backend.
                    if (candidate.FileSource == FileSource.XDocument)
                    {
                        File.Delete(Path.Combine(BaseDir, candidate.Filename));
                    }
                    if (candidate.FileSource == FileSource.ImageSourcefile)
                    {
                        // The file name is escaped before it goes into the Select filter, so a
                        // quote inside a name does not break the expression.
                        var rows = dataSet.Tables[Constants.TableName_PageInfo]
                            .Select(Constants.Col_PageInfo_ImageFilename + " = '" +
                                    BackendShared.EscapeDataSetValue(candidate.Filename) + "'");

                        if (!rows.Any())
                            File.Delete(Path.Combine(BaseDir, candidate.Filename));
                    }

                    if (candidate.FileSource == FileSource.TxtSourceFile)
                    {
                        var rows = dataSet.Tables[Constants.TableName_PageInfo]
                            .Select(Constants.Col_PageInfo_TextFilename + " = '" +
                                    BackendShared.EscapeDataSetValue(candidate.Filename) + "'");

                        if (!rows.Any())
                            File.Delete(Path.Combine(BaseDir, candidate.Filename));
                    }

                    if (candidate.FileSource == FileSource.BitonalImageFile)
                    {
                        var rows = dataSet.Tables[Constants.TableName_PageInfo]
                            .Select(Constants.Col_PageInfo_BitonalImageFilename + " = '" +
                                    BackendShared.EscapeDataSetValue(candidate.Filename) + "'");

                        if (!rows.Any())
                            File.Delete(Path.Combine(BaseDir, candidate.Filename));
                    }
                }
                catch
                {
                    // We do not throw an exception in case of an IOException, cause the file may be opened by the current host.
                }
            }
        }

        #region Save helpers

        /// <summary>
        /// Delegates to SqlDocumentTableQuery and returns the files it reports as deletion
        /// candidates; the caller deletes them only after commit.
        /// </summary>
        private static List<FileDeletionCandidate> SaveDocuments(SQLiteConnection connection, SQLiteTransaction tsc, IEnumerable<DataRow> docRows)
        {
            var sql = new SqlDocumentTableQuery();
            sql.Save(connection, tsc, docRows);
            var fileDeletionCandidates = sql.GetFileDeletionCandidates();
            return fileDeletionCandidates;
        }

        /// <summary>
        /// Splits folder rows by state and runs deletions, then inserts, then updates; Unchanged
        /// and Detached rows are ignored. SaveClasses, SaveSubSets, SaveKeyValues and
        /// SaveKeyValuesMappings follow the same split and order.
        /// </summary>
        private void SaveFolders(SQLiteConnection connection, SQLiteTransaction tsc, IEnumerable<DataRow> folderDataTable)
        {
            var removed = new List<DataRow>();
            var added = new List<DataRow>();
            var modified = new List<DataRow>();

            foreach (var folderRow in folderDataTable)
            {
                switch (folderRow.RowState)
                {
                    case DataRowState.Added:
                        added.Add(folderRow);
                        break;
                    case DataRowState.Deleted:
                        removed.Add(folderRow);
                        break;
                    case DataRowState.Modified:
                        modified.Add(folderRow);
                        break;
                    case DataRowState.Detached:
                    case DataRowState.Unchanged:
                        break;
                }
            }

            if (removed.Count > 0) RemoveFolders(connection, tsc, removed);
            if (added.Count > 0) AddFolders(connection, tsc, added);
            if (modified.Count > 0) UpdateFolders(connection, tsc, modified);
        }

        /// <summary>
        /// One command serves all rows; values come from the current row version, and each row is
        /// marked accepted once its statement has run inside the still-open transaction.
        /// </summary>
        private static void UpdateFolders(SQLiteConnection connection, SQLiteTransaction tsc, IEnumerable<DataRow> foldersToUpdate)
        {
            using (var cmd = new SQLiteCommand(Queries.SQLUpdateFolder, connection, tsc))
            {
                foreach (var folderRow in foldersToUpdate)
                {
                    cmd.Parameters.AddWithValue("@ParentFolderID", folderRow[Constants.Col_Folder_ParentFolderID]);
                    cmd.Parameters.AddWithValue("@SequenceNumber", folderRow[Constants.Col_Folder_SequenceNumber]);
                    cmd.Parameters.AddWithValue("@DisplayName", folderRow[Constants.Col_Folder_DisplayName]);

                    //where
                    cmd.Parameters.AddWithValue("@FolderID", folderRow[Constants.Col_Folder_FolderID]);
                    cmd.Parameters.AddWithValue("@XmlRepr", folderRow[Constants.Col_Folder_XmlRepr]);

                    cmd.ExecuteNonQuery();
                    folderRow.AcceptChanges();
                }
            }
        }

        private static void AddFolders(SQLiteConnection connection, SQLiteTransaction tsc, IEnumerable<DataRow> foldersToAdd)
        {
            using (var cmd = new SQLiteCommand(Queries.SQLInsertFolder, connection, tsc))
            {
                foreach (var folderRow in foldersToAdd)
                {
                    cmd.Parameters.AddWithValue("@FolderID", folderRow[Constants.Col_Folder_FolderID]);
                    cmd.Parameters.AddWithValue("@ParentFolderID", folderRow[Constants.Col_Folder_ParentFolderID]);
                    cmd.Parameters.AddWithValue("@SequenceNumber", folderRow[Constants.Col_Folder_SequenceNumber]);
                    cmd.Parameters.AddWithValue("@DisplayName", folderRow[Constants.Col_Folder_DisplayName]);
                    cmd.Parameters.AddWithValue("@XmlRepr", folderRow[Constants.Col_Folder_XmlRepr]);
                    cmd.ExecuteNonQuery();
                    folderRow.AcceptChanges();
                }
            }
        }

        /// <summary>
        /// Deletes folders by id in groups of 800, each as one statement made of
        /// Queries.SQLDeleteFolder followed by a parameter list. Example: 1700 rows get indexes 0
        /// to 1699, and integer division by 800 gives groups 0, 1 and 2 of 800, 800 and 100 rows.
        /// Ids come from the Original row version because the rows are deleted.
        /// </summary>
        private static void RemoveFolders(SQLiteConnection connection, SQLiteTransaction tsc, IEnumerable<DataRow> foldersToRemove)
        {
            // Select rows with an e index that when integer divided by some batchSize gives the same e.
            var batchSize = 800;
            var folderRowsDevidedInBatches =
                foldersToRemove.Select((x, i) => new { Index = i, Value = x }).GroupBy(x => x.Index / batchSize, x => x.Value).Select(x => x.ToList()).ToList();

            // We need to delete in batches since we split the deletion up and takes us beyond the Sqlite telementary statement limit.
            foreach (var folderBatch in folderRowsDevidedInBatches)
            {
                using (var removeCmd = new SQLiteCommand(string.Empty, connection, tsc))
                {
                    var commandText = new StringBuilder(Queries.SQLDeleteFolder);

                    foreach (var folderRow in folderBatch)
                    {
                        var index =
                            ((long)folderRow[Constants.Col_Folder_FolderID, DataRowVersion.Original]).ToString(
                                CultureInfo.InvariantCulture);
                        // Each parameter is named after the folder id itself and bound to that id
                        // as text, so id 42 becomes @42 with value '42'.
                        removeCmd.Parameters.AddWithValue("@" + index, index);
                        commandText.Append(string.Format("@{0}, ", index));
                    }

                    // Strips the comma of the last ', ' and keeps its space, turning '@12, @15, '
                    // into '@12, @15 ' before ');' closes the list.
                    commandText.Remove(commandText.Length - 2, 1);
                    commandText.Append(");");

                    removeCmd.CommandText = commandText.ToString();
                    removeCmd.ExecuteNonQuery();
                }
            }
        }

        private void SaveClasses(SQLiteConnection connection, SQLiteTransaction tsc, IEnumerable<DataRow> classesRow)
        {
            var removed = new List<DataRow>();
            var added = new List<DataRow>();
            var modified = new List<DataRow>();

            foreach (var classTow in classesRow)
            {
                switch (classTow.RowState)
                {
                    case DataRowState.Added:
                        added.Add(classTow);
                        break;
                    case DataRowState.Deleted:
                        removed.Add(classTow);
                        break;
                    case DataRowState.Modified:
                        modified.Add(classTow);
                        break;
                    case DataRowState.Detached:
                    case DataRowState.Unchanged:
                        break;
                }
            }

            if (removed.Count > 0) RemoveClasses(connection, tsc, removed);
            if (added.Count > 0) AddClasses(connection, tsc, added);
            if (modified.Count > 0) UpdateClasses(connection, tsc, modified);
        }

        /// <summary>
        /// Checks every row before writing any: a row whose class id differs between its Original
        /// and Current versions aborts with DocumentSetException, while a row with no Original
        /// version is left out of the check. Then each row's class name is written under its id.
        /// </summary>
        private static void UpdateClasses(SQLiteConnection connection, SQLiteTransaction tsc, IList<DataRow> classesToUpdate)
        {
            foreach (var classRow in classesToUpdate)
            {
                long classIdCur = (long)classRow[Constants.Col_Classes_ClassID, DataRowVersion.Current];

                long classIdOrig;
                try
                {
                    // Reading the Original version throws when the row has none, which the catch
                    // treats as nothing to compare.
                    classIdOrig = (long)classRow[Constants.Col_Classes_ClassID, DataRowVersion.Original];
                }
                catch (Exception)
                {
                    continue;
                }
                if (classIdOrig != classIdCur)
                    throw new DocumentSetException("Class Id is not allowed to be modified");
            }


            using (var cmd = new SQLiteCommand(Queries.SQLUpdateClass, connection, tsc))
            {
                foreach (var classRow in classesToUpdate)
                {
                    cmd.Parameters.AddWithValue("@Id", classRow[Constants.Col_Classes_ClassID]);
                    cmd.Parameters.AddWithValue("@Classname", classRow[Constants.Col_Classes_Classname]);
                    cmd.ExecuteNonQuery();
                    classRow.AcceptChanges();
                }
            }
        }

        /// <summary>
        /// Each class goes through the row-based AddClass, which writes the row's own id and
        /// accepts the row.
        /// </summary>
        private static void AddClasses(SQLiteConnection connection, SQLiteTransaction tsc, IEnumerable<DataRow> classesToAdd)
        {
            foreach (var classRow in classesToAdd)
                AddClass(connection, tsc, classRow);
        }

        /// <summary>
        /// Classes are deleted by their Original name, not by id, using the values a deleted row
        /// keeps.
        /// </summary>
        private static void RemoveClasses(SQLiteConnection connection, SQLiteTransaction tsc,
            IEnumerable<DataRow> classesToRemove)
        {
            foreach (var classRow in classesToRemove)
            {
                using (var cmd = new SQLiteCommand(Queries.SQLDeleteClass, connection, tsc))
                {
                    var tempClassName = classRow[Constants.Col_Classes_Classname, DataRowVersion.Original];
                    cmd.Parameters.AddWithValue("@classname", tempClassName);
                    cmd.ExecuteNonQuery();
                    classRow.AcceptChanges();
                }
            }
        }


        private void SaveSubSets(SQLiteConnection connection, SQLiteTransaction tsc, IEnumerable<DataRow> subSetsDataTable)
        {
            var removed = new List<DataRow>();
            var added = new List<DataRow>();
            var modified = new List<DataRow>();

            foreach (var subsetRow in subSetsDataTable)
            {
                switch (subsetRow.RowState)
                {
                    case DataRowState.Added:
                        added.Add(subsetRow);
                        break;
                    case DataRowState.Deleted:
                        removed.Add(subsetRow);
                        break;
                    case DataRowState.Modified:
                        modified.Add(subsetRow);
                        break;
                    case DataRowState.Detached:
                    case DataRowState.Unchanged:
                        break;
                }
            }

            if (removed.Count > 0) RemoveSubSets(connection, tsc, removed);
            if (added.Count > 0) AddSubSets(connection, tsc, added);
            if (modified.Count > 0) UpdateSubSets(connection, tsc, modified);
        }

        /// <summary>
        /// Same id check as UpdateClasses, then the name and ignore flag of each subset are
        /// written, with a new command per row.
        /// </summary>
        private static void UpdateSubSets(SQLiteConnection connection, SQLiteTransaction tsc, IList<DataRow> subSetsToUpdate)
        {
            foreach (var subSetRow in subSetsToUpdate)
            {
                long idCur = (long)subSetRow[Constants.Col_SubSets_ID, DataRowVersion.Current];

                long idOrig;
                try
                {
                    idOrig = (long)subSetRow[Constants.Col_SubSets_ID, DataRowVersion.Original];
                }
                catch (Exception)
                {
                    continue;
                }
                if (idOrig != idCur)
                    throw new DocumentSetException("SubSet Id is not allowed to be modified");
            }



            foreach (var subsetRow in subSetsToUpdate)
            {
                using (var cmd = new SQLiteCommand(Queries.SQLUpdateDocumentSubSet, connection, tsc))
                {
                    cmd.Parameters.AddWithValue("@Id", subsetRow[Constants.Col_SubSets_ID]);
                    cmd.Parameters.AddWithValue("@Name", subsetRow[Constants.Col_SubSets_Name]);
                    cmd.Parameters.AddWithValue("@Ignore", subsetRow[Constants.Col_SubSets_Ignore]);
                    cmd.ExecuteNonQuery();
                    subsetRow.AcceptChanges();
                }
            }
        }


        /// <summary>
        /// Subsets are inserted with their in-memory id, so ids chosen in the DataSet become the
        /// database ids.
        /// </summary>
        private static void AddSubSets(SQLiteConnection connection, SQLiteTransaction tsc, IEnumerable<DataRow> subSetsToAdd)
        {
            using (var cmd = new SQLiteCommand(Queries.SQLInsertDocumentSubSet, connection, tsc))
            {
                foreach (var subsetRow in subSetsToAdd)
                {
                    cmd.Parameters.AddWithValue("@Id", (long)subsetRow[Constants.Col_SubSets_ID]);
                    cmd.Parameters.AddWithValue("@Name", subsetRow[Constants.Col_SubSets_Name]);
                    cmd.Parameters.AddWithValue("@Ignore", (bool)subsetRow[Constants.Col_SubSets_Ignore]);
                    cmd.ExecuteNonQuery();
                    subsetRow.AcceptChanges();
                }
            }
        }

        /// <summary>
        /// Subsets are deleted by their Original name, not by id.
        /// </summary>
        private static void RemoveSubSets(SQLiteConnection connection, SQLiteTransaction tsc, IEnumerable<DataRow> subSetsToRemove)
        {
            using (var cmd = new SQLiteCommand(Queries.SQLDeleteDocumentSubSet, connection, tsc))
            {
                foreach (var subsetRow in subSetsToRemove)
                {
                    var tempSubSetName = subsetRow[Constants.Col_SubSets_Name, DataRowVersion.Original];

                    cmd.Parameters.AddWithValue("@Name", tempSubSetName);
                    cmd.ExecuteNonQuery();
                    subsetRow.AcceptChanges();
                }
            }
        }

        /// <summary>
        /// Looks only at the first globals row. An added row is inserted, a modified row updated,
        /// and a deleted row refused with SQLiteException; Unchanged is not in the switch and
        /// writes nothing. The default subset index is held as long in the row and narrowed to int
        /// for AddGlobals.
        /// </summary>
        private void SaveGlobals(SQLiteConnection connection, SQLiteTransaction tsc, IEnumerable<DataRow> globalTable)
        {
            // Avoids a second enumeration when the caller already passed a list.
            var globalRows = globalTable as IList<DataRow> ?? globalTable.ToList();
            if (!globalRows.Any())
                return;

            var globalRow = globalRows.ElementAt(0);
            switch (globalRow.RowState)
            {
                case DataRowState.Added:
                    var docSubSetName = (string)globalRow[Constants.Col_Globals_AllDocSubSetName];
                    var defaultDocSubSetIndex = (int)((long)globalRow[Constants.Col_Globals_DefaultDocSubSetIndex]);
                    var readOnly = (bool)(globalRow[Constants.Col_Globals_ReadOnly]);
                    AddGlobals(connection, tsc, docSubSetName, defaultDocSubSetIndex, readOnly);
                    break;
                case DataRowState.Deleted:
                    throw new SQLiteException("Internal error: Deletion in the global table is not allowed.");
                case DataRowState.Modified:
                    UpdateGlobals(connection, tsc, globalRow);
                    break;
                case DataRowState.Detached:
                    break;
            }
        }

        /// <summary>
        /// Stores the read-only flag as 1 or 0; the 1.1 upgrade step in Load also calls it with
        /// fixed values.
        /// </summary>
        private static void AddGlobals(SQLiteConnection connection, SQLiteTransaction tsc, string docSubSetName, int defaultDocSubSetIndex, bool readOnly)
        {
            long readOnlyBit = readOnly ? 1 : 0;
            using (var cmd = new SQLiteCommand(Queries.SQLInsertGlobals, connection, tsc))
            {
                cmd.Parameters.AddWithValue("@AllDocumentsDocSetName", docSubSetName);
                cmd.Parameters.AddWithValue("@DefaultDocSubSetIndex", defaultDocSubSetIndex);
                cmd.Parameters.AddWithValue("@ReadOnly", readOnlyBit);
                cmd.ExecuteNonQuery();
            }
        }

        /// <summary>
        /// Writes all three global settings from the row's current values.
        /// </summary>
        private static void UpdateGlobals(SQLiteConnection connection, SQLiteTransaction tsc, DataRow row)
        {
            long readOnlyBit = (bool)row[Constants.Col_Globals_ReadOnly] ? 1 : 0;
            var defaultSubSetId = (long)row[Constants.Col_Globals_DefaultDocSubSetIndex];
            var allDocsSubSetName = (string)row[Constants.Col_Globals_AllDocSubSetName];
            using (var cmd = new SQLiteCommand(Queries.SQLUpdateGlobals, connection, tsc))
            {
                cmd.Parameters.AddWithValue("@ReadOnly", readOnlyBit);
                cmd.Parameters.AddWithValue("@defaultSubSetId", defaultSubSetId);
                cmd.Parameters.AddWithValue("@AllDocsSubSetName", allDocsSubSetName);
                cmd.ExecuteNonQuery();
            }
        }

        /// <summary>
        /// Hands the row-state handling for subset mappings to SqlSubSetMappingTableQuery;
        /// SavePages below does the same with SqlPageTableQuery.
        /// </summary>
        private void SaveSubSetMappings(SQLiteConnection connection, SQLiteTransaction tsc,
            IEnumerable<DataRow> mappingRows)
        {
            var sql = new SqlSubSetMappingTableQuery();
            sql.Save(connection, tsc, mappingRows);
        }

        private void SavePages(SQLiteConnection connection, SQLiteTransaction tsc, IEnumerable<DataRow> pagesRows)
        {
            var sql = new SqlPageTableQuery();
            sql.Save(connection, tsc, pagesRows);
        }

        private static void SaveKeyValues(SQLiteConnection connection, SQLiteTransaction tsc, IEnumerable<DataRow> keyValuesRow)
        {
            var removed = new List<DataRow>();
            var added = new List<DataRow>();
            var modified = new List<DataRow>();

            foreach (var keyValue in keyValuesRow)
            {
                switch (keyValue.RowState)
                {
                    case DataRowState.Added:
                        added.Add(keyValue);
                        break;
                    case DataRowState.Deleted:
                        removed.Add(keyValue);
                        break;
                    case DataRowState.Modified:
                        modified.Add(keyValue);
                        break;
                    case DataRowState.Detached:
                    case DataRowState.Unchanged:
                        break;
                }
            }

            if (removed.Count > 0) RemoveKeyValues(connection, tsc, removed);
            if (added.Count > 0) AddKeyValues(connection, tsc, added);
            if (modified.Count > 0) UpdateKeyValues(connection, tsc, modified);
        }


        /// <summary>
        /// Renames keys: each row's current name is written for its id, and the row is then
        /// accepted.
        /// </summary>
        private static void UpdateKeyValues(SQLiteConnection connection, SQLiteTransaction tsc, IEnumerable<DataRow> keyValuesToUpdate)
        {
            using (var cmd = new SQLiteCommand(Queries.SQLUpdateKeyValues, connection, tsc))
            {
                foreach (var keyValueRow in keyValuesToUpdate)
                {
                    var id = (long)keyValueRow[Constants.Col_KeyValues_Id];
                    var name = (string)keyValueRow[Constants.Col_KeyValues_Name];
                    cmd.Parameters.AddWithValue("@Name", name);

                    //where
                    cmd.Parameters.AddWithValue("@Id", id);
                    cmd.ExecuteNonQuery();
                    keyValueRow.AcceptChanges();
                }
            }
        }

        /// <summary>
        /// Keys are inserted with the DataSet's ids; AddKey further down lets the database choose
        /// the id instead.
        /// </summary>
        private static void AddKeyValues(SQLiteConnection connection, SQLiteTransaction tsc, IEnumerable<DataRow> keyValuesToAdd)
        {
            using (var cmd = new SQLiteCommand(Queries.SQLInsertKeyValue, connection, tsc))
            {
                foreach (var keyValueRow in keyValuesToAdd)
                {
                    var name = (string)keyValueRow[Constants.Col_KeyValues_Name];
                    var id = (long)keyValueRow[Constants.Col_KeyValues_Id];
                    cmd.Parameters.AddWithValue("@Id", id);
                    cmd.Parameters.AddWithValue("@Name", name);
                    cmd.ExecuteNonQuery();
                    keyValueRow.AcceptChanges();
                }
            }
        }

        /// <summary>
        /// Deleted rows are read through their Original version, the only one a deleted row keeps.
        /// </summary>
        private static void RemoveKeyValues(SQLiteConnection connection, SQLiteTransaction tsc, IEnumerable<DataRow> keyValuesToRemove)
        {
            using (var cmd = new SQLiteCommand(Queries.SQLDeleteKeyValue, connection, tsc))
            {
                foreach (var keyValueRow in keyValuesToRemove)
                {
                    cmd.Parameters.AddWithValue("@Id", keyValueRow[Constants.Col_KeyValues_Id, DataRowVersion.Original]);
                    cmd.ExecuteNonQuery();
                    keyValueRow.AcceptChanges();
                }
            }
        }

        private static void SaveKeyValuesMappings(SQLiteConnection connection, SQLiteTransaction tsc,
            IEnumerable<DataRow> keyValuesMappingsRows)
        {
            var removed = new List<DataRow>();
            var added = new List<DataRow>();
            var modified = new List<DataRow>();

            foreach (var keyValueMapping in keyValuesMappingsRows)
            {
                switch (keyValueMapping.RowState)
                {
                    case DataRowState.Added:
                        added.Add(keyValueMapping);
                        break;
                    case DataRowState.Deleted:
                        removed.Add(keyValueMapping);
                        break;
                    case DataRowState.Modified:
                        modified.Add(keyValueMapping);
                        break;
                    case DataRowState.Detached:
                    case DataRowState.Unchanged:
                        break;
                }
            }

            if (removed.Count > 0) RemoveKeyValuesMappings(connection, tsc, removed);
            if (added.Count > 0) AddKeyValuesMappings(connection, tsc, added);
            if (modified.Count > 0) UpdateKeyValuesMappings(connection, tsc, modified);
        }


        /// <summary>
        /// Rewrites key, document and value of each changed mapping under its id; the value is cast
        /// to string, so a DBNull value throws InvalidCastException.
        /// </summary>
        private static void UpdateKeyValuesMappings(SQLiteConnection connection, SQLiteTransaction tsc, IEnumerable<DataRow> keyValuesMappingsToUpdate)
        {
            using (var cmd = new SQLiteCommand(Queries.SQLUpdateKeyValueMappings, connection, tsc))
            {
                foreach (var keyValuesMappingsRow in keyValuesMappingsToUpdate)
                {
                    var id = (long)keyValuesMappingsRow[Constants.Col_KeyValuesMappings_Id];
                    var globalDoc = (long)keyValuesMappingsRow[Constants.Col_KeyValuesMappings_GlobalDocId];
                    var keyId = (long)keyValuesMappingsRow[Constants.Col_KeyValuesMappings_KeyId];
                    var value = (string)keyValuesMappingsRow[Constants.Col_KeyValuesMappings_Value];

                    cmd.Parameters.AddWithValue("@Id", id);
                    cmd.Parameters.AddWithValue("@KeyId", keyId);
                    cmd.Parameters.AddWithValue("@GlobalDocId", globalDoc);
                    cmd.Parameters.AddWithValue("@KeyValue", value);

                    cmd.ExecuteNonQuery();
                    keyValuesMappingsRow.AcceptChanges();
                }
            }
        }

        /// <summary>
        /// Inserts each mapping with the id held in its DataSet row, then accepts the row.
        /// </summary>
        private static void AddKeyValuesMappings(SQLiteConnection connection, SQLiteTransaction tsc, IEnumerable<DataRow> keyValuesMappingsToAdd)
        {
            using (var cmd = new SQLiteCommand(Queries.SQLInsertKeyValueMapping, connection, tsc))
            {
                foreach (var keyValuesMappingsRow in keyValuesMappingsToAdd)
                {
                    var id = (long)keyValuesMappingsRow[Constants.Col_KeyValuesMappings_Id];
                    var globalDocId = (long)keyValuesMappingsRow[Constants.Col_KeyValuesMappings_GlobalDocId];
                    var keyId = (long)keyValuesMappingsRow[Constants.Col_KeyValuesMappings_KeyId];
                    var value = (string)keyValuesMappingsRow[Constants.Col_KeyValuesMappings_Value];

                    cmd.Parameters.AddWithValue("@Id", id);
                    cmd.Parameters.AddWithValue("@KeyId", keyId);
                    cmd.Parameters.AddWithValue("@DocId", globalDocId);
                    cmd.Parameters.AddWithValue("@KeyValue", value);

                    cmd.ExecuteNonQuery();
                    keyValuesMappingsRow.AcceptChanges();
                }
            }
        }

        /// <summary>
        /// Deletes each removed mapping by its Original id.
        /// </summary>
        private static void RemoveKeyValuesMappings(SQLiteConnection connection, SQLiteTransaction tsc, IEnumerable<DataRow> keyValuesMappingsToRemove)
        {
            using (var cmd = new SQLiteCommand(Queries.SQLDeleteKeyValueMapping, connection, tsc))
            {
                foreach (var keyValuesMappingsRow in keyValuesMappingsToRemove)
                {
                    var id = (long)keyValuesMappingsRow[Constants.Col_KeyValuesMappings_Id, DataRowVersion.Original];
                    cmd.Parameters.AddWithValue("@Id", id);
                    cmd.ExecuteNonQuery();
                    keyValuesMappingsRow.AcceptChanges();
                }
            }
        }

        #endregion // of Save helpers

        #region AddClass/Document/SubSet helpers

        /// <summary>
        /// Inserts the class with the row's own id and marks the row accepted; this is the DataSet
        /// path, while the string overload below lets the database choose the id.
        /// </summary>
        private static void AddClass(SQLiteConnection connection, SQLiteTransaction tsc, DataRow classRow)
        {
            using (var cmd = new SQLiteCommand(Queries.SQLInsertClass, connection, tsc))
            {
                cmd.Parameters.AddWithValue("@Classname", classRow[Constants.Col_Classes_Classname]);
                cmd.Parameters.AddWithValue("@Id", classRow[Constants.Col_Classes_ClassID]);
                cmd.ExecuteNonQuery();
                classRow.AcceptChanges();
            }
        }

        private static void EnableForeignKeySupport(SQLiteConnection connection, SQLiteTransaction tsc)
        {
            using (var cmd = new SQLiteCommand("PRAGMA foreign_keys = ON;", connection, tsc))
            {
                cmd.ExecuteNonQuery();
            }
        }
        /// <summary>
        /// Runs VACUUM without a transaction; it is called only after the save transaction has
        /// committed, since SQLite refuses VACUUM inside an open transaction.
        /// </summary>
        private static void Vacuum(SQLiteConnection connection)
        {
            using (var cmd = new SQLiteCommand("VACUUM;", connection))
            {
                cmd.ExecuteNonQuery();
            }
        }

        #endregion // of Add Class/Document/SubSet helpers

        #endregion

        #endregion //IDocumentSetProvider

        #region Backend properties
        /// <summary>
        /// Only the file name, unlike Filename, which holds the full path.
        /// </summary>
        public string StorageFilename => Constants.BackendSQLiteFilename;

        /// <summary>
        /// Evaluated again on each access through CheckReadOnly.
        /// </summary>
        public bool IsBackendReadOnly => CheckReadOnly();

        public bool SupportsMultipleSubSets => true;

        public bool HasStorage => true;
        #endregion

        #region IDocForBe: Refactoring out
        /// <summary>
        /// Get a strongly typed DataSet that can have IDocumentSetProvider.SupportsSave=true implemented,
        /// as long as it is able to do partial update of the DataSet and communicate it back again.
        /// </summary>
        public DataSet GetDocumentSetDataSet()
        {
            // Reads every table of the store into DataTables and combines them with CreateDataSet.
            // For a read-only file no transaction is begun and each query runs with a null
            // transaction; otherwise the reads share one transaction, which is disposed without
            // commit once the data set is built.
            if (!File.Exists(_sqliteFile))
            {
                var error = string.Format(DocumentSetException_lng.SQLiteDBFileDoesNotExist, _sqliteFile);
                throw new DocumentSetException(error);
            }

            using (var connection = CreateConnection())
            {
                try
                {
                    connection.Open();
                }
                catch (Exception ex)
                {
                    connection.Close();
                    var error = String.Format(DocumentSetException_lng.FailToConnect, connection.ConnectionString, ex.Message);
                    throw new DocumentSetException(error);
                }

                // A using statement accepts a null resource, so the read-only path needs no
                // separate branch.
                using (var transaction = CheckReadOnly() ? null : connection.BeginTransaction())
                {
                    var subSetMappingTable = GetSubSetMappingDataTable(connection, transaction);
                    var allDocumentsTable = GetAllDocumentsDatatable(connection, transaction);
                    var pagesTable = GetAllDocumentsPagesDatatable(connection, transaction);
                    var keyValuesTable = GetKeyValuesTable(connection, transaction);
                    var classesTable = GetClassesTable(connection, transaction);
                    var folderTable = GetFoldersTable(connection, transaction);
                    var subsetTable = GetSubSetsTable(connection, transaction);
                    var globalTable = GetGlobalTable(connection, transaction);
                    var keyValuesMappingsTable = GetKeyValuesMappingsTable(connection, transaction);

                    var typedDataSet = CreateDataSet(allDocumentsTable, pagesTable, keyValuesTable, classesTable, folderTable, subSetMappingTable, subsetTable, globalTable, keyValuesMappingsTable);

                    return typedDataSet;
                }
            }
        }

        /// <summary>
        /// Looks up a subset id by name; a missing name gives a null scalar, which Convert.ToInt32
        /// turns into 0. The result passes through int before being widened to long.
        /// </summary>
        internal long GetSubSetId(SQLiteConnection connection, SQLiteTransaction transaction, string subSetName)
        {
            using (var cmd = new SQLiteCommand(Queries.SQLSelectSubSetId, connection, transaction))
            {
                cmd.Parameters.AddWithValue("@DocSubSetName", subSetName);
                var result = cmd.ExecuteScalar();
                return Convert.ToInt32(result);
            }
        }

        /// <summary>
        /// Same lookup by class name, giving 0 for an unknown class, which is why AddDocument first
        /// checks with GetClassExists.
        /// </summary>
        internal long GetClassId(SQLiteConnection connection, SQLiteTransaction transaction, string className)
        {
            using (var cmd = new SQLiteCommand(Queries.SQLSelectClassId, connection, transaction))
            {
                cmd.Parameters.AddWithValue("@ClassName", className);
                var result = cmd.ExecuteScalar();
                return Convert.ToInt32(result);
            }
        }

        /// <summary>
        /// Runs the same class-id query and treats both null, meaning no row, and DBNull as a
        /// missing class.
        /// </summary>
        internal bool GetClassExists(SQLiteConnection connection, SQLiteTransaction transaction, string className)
        {
            using (var cmd = new SQLiteCommand(Queries.SQLSelectClassId, connection, transaction))
            {
                cmd.Parameters.AddWithValue("@ClassName", className);
                var result = cmd.ExecuteScalar();
                return !(result == null || result == DBNull.Value);
            }
        }

        /// <summary>
        /// Inserts a class by name with a null id so the database assigns it; callers then fetch
        /// the id with GetClassId.
        /// </summary>
        internal void AddClass(SQLiteConnection connection, SQLiteTransaction transaction, string className)
        {
            using (
                var cmd = new SQLiteCommand(Queries.SQLInsertClass, connection, transaction)
            )
            {
                cmd.Parameters.AddWithValue("@Id", DBNull.Value);
                cmd.Parameters.AddWithValue("@Classname", className);
                cmd.ExecuteNonQuery();
            }
        }

        /// <summary>
        /// Adds a key by name with a null id, through the same insert query that AddKeyValues uses.
        /// </summary>
        internal void AddKey(SQLiteConnection connection, SQLiteTransaction transaction, string key)
        {
            using (
                var cmd = new SQLiteCommand(Queries.SQLInsertKeyValue, connection, transaction)
            )
            {
                cmd.Parameters.AddWithValue("@Id", DBNull.Value);
                cmd.Parameters.AddWithValue("@Name", key);
                cmd.ExecuteNonQuery();
            }
        }

        /// <summary>
        /// Reads all keys into a name-to-id map: column 1 holds the name, column 0 the id. A name
        /// that appears twice keeps the id of the last row read.
        /// </summary>
        internal IDictionary<string, long> GetKeyMap(SQLiteConnection connection, SQLiteTransaction transaction)
        {
            IDictionary<string, long> retval = new Dictionary<string, long>();
            using (var cmd = new SQLiteCommand(Queries.SQLSelectKeys, connection, transaction))
            using (var reader = cmd.ExecuteReader())
            {
                while (reader.Read())
                    retval[reader.GetString(1)] = reader.GetInt32(0);
            }

            return retval;
        }

        /// <summary>
        /// Returns subset names in the order the query yields them, as a fully built list, so the
        /// reader and connection are closed before the caller enumerates.
        /// </summary>
        public IEnumerable<string> GetDocumentSubSetNames()
        {
            using (var connection = OpenConnection())
            {
                using (var cmd = new SQLiteCommand(Queries.SQLSelectSubSetNames, connection))
                using (var reader = cmd.ExecuteReader())
                {
                    IList<string> retval = new List<string>();
                    while (reader.Read()) retval.Add(reader.GetString(0));
                    return retval;
                }
            }
        }
        #endregion

        #region UpgradePageInfoTableWithResolutionDetails
        /// <summary>
        /// Builds a separate DataSet of documents and pages, tied together by a foreign-key
        /// constraint and a relation on the document id, and passes it to
        /// DocumentStorageUpgradeHelper. All page rows are then handed to SavePages within the
        /// upgrade transaction.
        /// </summary>
        internal void UpgradePageInfoTableWithResolutionDetails(SQLiteConnection connection, SQLiteTransaction transaction)
        {
            var resultSet = new System.Data.DataSet();
            DataTable allDocumentsTable = GetAllDocumentsDatatable(connection, transaction);
            DataTable pagesTable = GetAllDocumentsPagesDatatable(connection, transaction);
            resultSet.Tables.Add(allDocumentsTable);
            resultSet.Tables.Add(pagesTable);

            var documentsPagesConstraint = new ForeignKeyConstraint(Constants.ForeignKeyConstraint_DocID,
                                                                    allDocumentsTable.Columns[
                                                                        Constants.Col_Document_GlobalDocID],
                                                                    pagesTable.Columns[
                                                                        Constants.Col_PageInfo_GlobalDocID]);
            // Adding the constraint checks the rows already loaded, so a page whose document id
            // has no document row throws here.
            pagesTable.Constraints.Add(documentsPagesConstraint);

            var documentsPagesRelation = new DataRelation(Constants.TableRelationPages,
                                                          allDocumentsTable.Columns[
                                                              Constants.Col_Document_GlobalDocID],
                                                          pagesTable.Columns[Constants.Col_PageInfo_GlobalDocID]);

            resultSet.Relations.Add(documentsPagesRelation);


            DocumentStorageUpgradeHelper.UpdatePageInfoWithResolutionDetails(resultSet);

            SavePages(connection, transaction, pagesTable.AsEnumerable());
        }
        #endregion

        /// <summary>
        /// Carries one page's values from the COM document to the page insert in AddDocument;
        /// fields that GetPageDtos does not set keep their defaults, such as false for
        /// IsBitonalInitialized.
        /// </summary>
        private struct PageDto
        {
            public long GlobalDocId;
            public int PageIndex;
            public long Rotation;
            public string TextFilename;
            public string ImageFilename;
            public string BitonalImageFilename;
            public int ImageFileIndex;
            public bool IsBitonalInitialized;
            public int XResolution;
            public int YResolution;
            public int ImageWidth;
            public int ImageHeight;
            public int BitsPerPixel;
        }
    }
}
