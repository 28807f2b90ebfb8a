/*
 * Keeps a password-protected Jet database of training-sample records, and copies exported
 * documents with their image files into a sample folder. Create or Open must run first. Each one
 * sets the shared connection and file name, then builds a Version reader over the T_Version table.
 * Open also upgrades older schemas step by step to version 3 and raises DBUpdate before each step.
 * Both export methods copy the document through CopyXdocToFolder and then insert one TrainDoc row
 * whose path is relative to the sample folder. GetTrainDocs reads every row back into TrainDoc
 * objects, and Close releases the connection and clears the file name.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using System.IO;
using System.Threading;
using Galtarix.Cascade.XDoc;
using Galtarix.Transformation.Shared.IO;

namespace Galtarix.Mailroom.NewSamples.DatabaseConversion
{

public class NewSamplesDatabase : INewSamplesDatabase
    {
        public const string GALTARIX_NS_DB_DFLT_FNAME = "MyNewSamplesDB.mdb";
        public const string GALTARIX_NS_ERRORLOG_CONVERSION = "ErrorConvertMDB.log";

        public const string GALTARIX_NS_DB_KEY = "MyNewSamplesDB";
        public const string GALTARIX_NS_DB_ENABLED = "NSDBReleaseEnabled";
        public const string GALTARIX_NS_DB_IFIELD = "NS_IndexFieldKey";
        public const string GALTARIX_NS_DB_GROUPBY = "NS_DB_GROUPBY";
        public const string GALTARIX_NS_DB_GROUPBY_IFIELD = "NS_DB_GROUPBY_IFIELD";
        public const string GALTARIX_NS_DB_GROUPBY_CFIRESULT = "NS_DB_GROUPBY_CFIRESULT";

        /// <summary>
        /// Set by Create or Open and cleared by Close. Most query methods here use the field
        /// directly rather than the Connection property, so they need an open database.
        /// </summary>
        private OleDbConnection m_Connection;
        /// <summary>
        /// Full path of the open file. DBFilePath derives the folder from it, and Close resets it
        /// to an empty string.
        /// </summary>
        private string m_DBFilename;
        /// <summary>
        /// Rebuilt after creation, after opening and after upgrades, because Version caches its
        /// values when it is constructed.
        /// </summary>
        private Version m_DBVersion;
        private string m_MsgBoxTitle;

        #region CopyXdocToFolder
        /// <summary>
        /// Copies the document's image data into TargetPath under names that do not collide with
        /// existing files. It points the document at the copy, saves the document there under its
        /// new name, and returns that .XDC path. The image copy takes the new .XDC base name plus
        /// the source extension. For example, a reserved X.xdc with source a.pdf gives X.pdf,
        /// before that name is made unique too.
        /// </summary>
        private string CopyXdocToFolder(Galtarix.Cascade.XDoc.CscXDocument XDoc, string TargetPath)
        {
            string sDestXDocFileName = null;    // Path of new .XDC file created
            string sNewXDocFileName = null;     // Path of existing .XDC file
            // Create a unique .XDC path+filename in the target folder.
            System.IO.FileInfo fiXdoc = new System.IO.FileInfo(XDoc.FileName);
            string sSourcePath = "";
            string sDestPath = "";
            string fileNameWithoutXDCExtension = null;
            string sExtFileExt = null;
            string sExtFileName = "";   // Path or name of external .TIF or .PDF file
            sNewXDocFileName = XDoc.FileName;
            // Create new (unique) .XDC filename
            sDestXDocFileName = FileFunctions.CreateUniqueFilename(Path.Combine(TargetPath, fiXdoc.Name));
            fiXdoc = new System.IO.FileInfo(sDestXDocFileName);

            // From sPathAndFileName remove the directory and the .XDC extension 
            fileNameWithoutXDCExtension = Path.GetFileNameWithoutExtension(fiXdoc.Name);

            // Check if this .XDC uses an external BLOB (just one source file), or if this .XDC uses multi-page .XDC Tiff (many source files).
            if ((XDoc.CDoc.SourceFiles.Count == 1) | (XDoc.CDoc.ReadOnly))
            {
                sSourcePath = XDoc.CDoc.SourceFiles[0].FileName;
                // The extension is the text after the last dot. For example, C:\in\scan.tif gives
                // tif.
                int iDotIndex = sSourcePath.LastIndexOf('.');
                string Extension = sSourcePath.Substring(iDotIndex + 1);
                string extFile = fileNameWithoutXDCExtension + "." + Extension;
                sDestPath = FileFunctions.CreateUniqueFilename(Path.Combine(TargetPath, extFile));
                // The overwrite argument is false, so File.Copy throws instead of replacing an
                // existing file.
                File.Copy(sSourcePath, sDestPath, false);
                // The document now refers to the copy, so the Save below stores the new location.
                XDoc.CDoc.SourceFiles[0].FileName = sDestPath;

                // Save .XDC under NNNN.XDC NEW name
                XDoc.FileName = sDestXDocFileName;
            }
            else
            {
                // Documents with several source files are rebuilt into one TIFF. Each page is
                // loaded from its own source file and page index, then saved into the shared
                // destination.
                Galtarix.Cascade.Image.CscImage TempImage = new Galtarix.Cascade.Image.CscImageClass();

                // Export the pages from each source file to the new destination (single TIF)
                for (int iPageNo = 0; iPageNo <= XDoc.CDoc.Pages.Count - 1; iPageNo++)
                {
                    sSourcePath = XDoc.CDoc.Pages[iPageNo].SourceFileName;
                    int iDotIndex = sSourcePath.LastIndexOf('.');
                    string Extension = sSourcePath.Substring(iDotIndex + 1);
                    string sTimeStampFileName = fileNameWithoutXDCExtension + "." + Extension;

                    // The first page determines the output filename for all pages.
                    if (iPageNo == 0)
                    {
                        // The destination name is reserved once, from the first page's extension.
                        // Every later page goes into this same file, even if its source has
                        // another extension.
                        sDestPath = FileFunctions.CreateUniqueFilename(Path.Combine(TargetPath, sTimeStampFileName));
                        // Creation of a new destination .TIF per page of the original .XDC, because we cant append
                        // when the source TIF has only 8 bit bitonal depth. (only 2, 4, 8, 16 or 24 possible with Append
                        TempImage.StgFilterControl(Galtarix.Cascade.XDoc.CscImageFileFormat.CiffTIFF, Galtarix.Cascade.XDoc.CscStgControlOptions.CscSctForceDelete, sDestPath);
                    }

                    // AppendPage did not work anymore when using this .XDC, because TifCodec desides that it has only
                    // 8bit depth (bitonal), and needs 24bit. So we just create new .TIF and copy without changing resol
                    TempImage.Load(XDoc.CDoc.Pages[iPageNo].SourceFileName, XDoc.CDoc.Pages[iPageNo].SourceFileIndex);

                    // Append this page into the new single page TIF-File
                    TempImage.Save(sDestPath, Galtarix.Cascade.XDoc.CscImageFileFormat.CiffTIFF);
                }

                // Ends the storage control that was set up for sDestPath on the first page, after
                // the last page has been written.
                TempImage.StgFilterControl(Galtarix.Cascade.XDoc.CscImageFileFormat.CiffTIFF, Galtarix.Cascade.XDoc.CscStgControlOptions.CscSctDeallocateInformation, sDestPath);

                // The old source list is emptied before the combined TIFF is appended, so the
                // saved document refers to that one file only.
                XDoc.CDoc.SourceFiles.Clear();

                // Save .XDC under NNNN.XDC NEW name
                XDoc.FileName = sDestXDocFileName;   // NEW filename

                XDoc.CDoc.SourceFiles.AppendFile(sDestPath, "TIFF");
            }

            // Save .XDC under NNNN.XDC NEW name
            XDoc.Save();

            // Both export methods keep only the file-name part of this path.
            return sDestXDocFileName;
        }

        #endregion

        #region INewSamplesDatabase Members
        /// <summary>
        /// Stores the document in the GenExtractionSamples subfolder of sNSPath. It records the
        /// classification and extraction flags from olDto and sets TrainSpecific to false. The
        /// files are copied before the row is inserted, so an insert that fails leaves the copied
        /// files in place.
        /// </summary>
        public void ExportNewSample(CscXDocument xDoc, string sGroupValue, string sNSPath, string sBatchClassname, string sBatchName, ClientLogic.NewSamples.OnlineLearningInfoDto olDto)
        {
            TrainDoc td = new TrainDoc(this);
            // Copy sLocal & sFilename.XDC to xDocNewSamples path
            string sNewXDocFileName = CopyXdocToFolder(xDoc, sNSPath + System.IO.Path.DirectorySeparatorChar + "GenExtractionSamples");

            td.BatchClassName = sBatchClassname;
            td.BatchName = sBatchName;
            td.TrainClassification = olDto.OlClassification;
            td.TrainExtraction = olDto.OlExtraction;
            td.TrainSpecific = false;
            td.TrainComment = olDto.OlComment;
            td.NTStation = olDto.NtStation;
            td.NTUsername = olDto.NtUser;
            td.GroupValue = sGroupValue;
            td.InsertDate = System.DateTime.Now;
            td.PageCount = xDoc.CDoc.Pages.Count;
            // Relative to sNSPath, for example GenExtractionSamples\X.xdc on Windows, so it
            // matches where CopyXdocToFolder wrote the file.
            td.XDCFilename = "GenExtractionSamples" + System.IO.Path.DirectorySeparatorChar + System.IO.Path.GetFileName(sNewXDocFileName);
            td.Insert();
        }

        /// <summary>
        /// Unlike ExportNewSample, this copies straight into sNSPath, yet the recorded path is
        /// SpecExtractionSamples\DefClassName\file. The two agree only when the caller passes that
        /// class folder as sNSPath.
        /// </summary>
        public void ExportSpecificSample(CscXDocument xDoc, string sGroupValue, string sNSPath, string DefClassName, string sBatchClassname, string sBatchName, ClientLogic.NewSamples.OnlineLearningInfoDto olDto)
        {
            TrainDoc td = new TrainDoc(this);
            // Copy sLocal & sFilename.XDC to xDocNewSamples path
            string sNewXDocFileName = CopyXdocToFolder(xDoc, sNSPath);

            td.BatchClassName = sBatchClassname;
            td.BatchName = sBatchName;
            // Specific samples never train classification or extraction. Only TrainSpecific is
            // set.
            td.TrainClassification = false;
            td.TrainExtraction = false;
            td.TrainSpecific = true;
            td.TrainComment = olDto.OlComment;
            td.NTStation = olDto.NtStation;
            td.NTUsername = olDto.NtUser;
            td.GroupValue = sGroupValue;
            td.InsertDate = System.DateTime.Now;
            td.PageCount = xDoc.CDoc.Pages.Count;
            td.XDCFilename = "SpecExtractionSamples" + System.IO.Path.DirectorySeparatorChar + DefClassName + System.IO.Path.DirectorySeparatorChar + System.IO.Path.GetFileName(sNewXDocFileName);
            td.Insert();
        }

        /// <summary>
        /// Delegate and event for calling code to notify it that the database is
        /// updating itself.
        /// </summary>
        public event DBUpdateEventHandler DBUpdate;

        /// <summary>
        /// Reads every row of T_TrainDoc into a TrainDoc, filling its fields directly instead of
        /// through its properties. The column order in the SELECT fixes the ordinals 0 to 13 used
        /// below, so the list and the reads must change together. An empty table gives an empty
        /// list.
        /// </summary>
        public List<TrainDoc> GetTrainDocs()
        {
            List<OleDbParameter> lParameters = new List<OleDbParameter>();

            // GetColStr joins these names with commas, which gives SELECT [ID], [XDCFilename], ...
            // [TrainSpecific] FROM [T_TrainDoc].
            string sSQL = "SELECT " + GetColStr("[ID]", "[XDCFilename]",
                "[NTUsername]", "[NTStation]",
                "[GroupValue]", "[Completed]", "[BatchName]", "[BatchClassName]",
                "[TrainClassification]", "[TrainExtraction]", "[Comment]", "[InsertDate]", "[PageCount]", "[TrainSpecific]") +
                " FROM [T_TrainDoc]";

            sSQL = sSQL + ";";
            // QUERY DB and OBTAIN ALL TO LAZY LOAD SUBSTRUCTURES
            OleDbCommand oCommand = new OleDbCommand(sSQL, m_Connection);

            oCommand.Parameters.AddRange(lParameters.ToArray());
            OleDbDataReader oReader = oCommand.ExecuteReader();
            List<TrainDoc> lTrainDocs = new List<TrainDoc>();

            TrainDoc tmpTrainDoc;

            if (oReader.HasRows)
            {
                while (oReader.Read())
                {
                    tmpTrainDoc = new TrainDoc(this);

                    // ID and XDCFilename are read with no null check. CreateDBTables defines ID as
                    // an autoincrement primary key and XDCFilename as NOT NULL.
                    tmpTrainDoc.m_ID = oReader.GetInt32(0);
                    tmpTrainDoc.m_XDCFilename = oReader.GetString(1);
                    // For NULL values, keep the default values of the class variables.
                    // Even if they are definied as non-null, the value in the database
                    // can be null
                    if (oReader.GetValue(2) != DBNull.Value)
                    {
                        tmpTrainDoc.m_NTUserName = oReader.GetString(2);
                    }

                    if (oReader.GetValue(3) != DBNull.Value)
                    {
                        tmpTrainDoc.m_NTStation = oReader.GetString(3);
                    }

                    if (oReader.GetValue(4) != DBNull.Value)
                    {
                        tmpTrainDoc.m_GroupValue = oReader.GetString(4);
                    }

                    if (oReader.GetValue(5) != DBNull.Value)
                    {
                        // Logical columns come back as booleans, and a NULL leaves the TrainDoc
                        // default in place.
                        tmpTrainDoc.m_Completed = oReader.GetBoolean(5);
                    }

                    if (oReader.GetValue(6) != DBNull.Value)
                    {
                        tmpTrainDoc.m_BatchName = oReader.GetString(6);
                    }

                    if (oReader.GetValue(7) != DBNull.Value)
                    {
                        tmpTrainDoc.m_BatchClassName = oReader.GetString(7);
                    }

                    if (oReader.GetValue(8) != DBNull.Value)
                    {
                        tmpTrainDoc.m_TrainClassification = oReader.GetBoolean(8);
                    }

                    if (oReader.GetValue(9) != DBNull.Value)
                    {
                        tmpTrainDoc.m_TrainExtraction = oReader.GetBoolean(9);
                    }

                    if (oReader.GetValue(10) != DBNull.Value)
                    {
                        tmpTrainDoc.m_TrainComment = oReader.GetString(10);
                    }

                    if (oReader.GetValue(11) != DBNull.Value)
                    {
                        // InsertDate holds DateTime.Now from the export, so it is local time.
                        tmpTrainDoc.m_InsertDate = oReader.GetDateTime(11);
                    }

                    if (oReader.GetValue(12) != DBNull.Value)
                    {
                        tmpTrainDoc.m_PageCount = oReader.GetInt32(12);
                    }

                    if (oReader.GetValue(13) != DBNull.Value)
                    {
                        tmpTrainDoc.m_TrainSpecific = oReader.GetBoolean(13);
                    }

                    lTrainDocs.Add(tmpTrainDoc);

                    tmpTrainDoc = null;
                }
            }

            oReader.Close();
            return lTrainDocs;
        }

        /// <summary>
        /// Joins the names with a comma and a space, then cuts the two trailing characters. For
        /// example, ([ID], [XDCFilename]) builds "[ID], [XDCFilename], " and returns "[ID],
        /// [XDCFilename]". With no names, sTemp stays null and the method returns null.
        /// </summary>
        internal static string GetColStr(params string[] sCol)
        {
            string sTemp = null;
            for (int i = 0; i <= sCol.Length - 1; i++)
            {
                sTemp = sTemp + sCol[i] + ", ";
            }
            if (sTemp != null && sTemp.Length > 2)
            {
                return sTemp.Substring(0, sTemp.Length - 2);
            }
            return null;
        }
        
        /// <summary>
        /// Creates a new database file and its tables. A failure during table creation or the
        /// version read is passed on to the caller.
        /// </summary>
        public void Create(string filename)
        {
            // The connection is assigned before any table exists, so the Version constructor below
            // can reach it through the Connection property.
            m_Connection = CreateDatabaseFile(filename);
            try
            {
                CreateDBTables(m_Connection);
                // A new file already carries the current schema version, so Create runs no
                // upgrade, unlike Open.
                m_DBVersion = new Version(this);
            }
            catch (Exception)
            {
                throw;
            }
        }
        
        /// <summary>
        /// Closes and disposes the connection, releases the OLE DB object pool, and forces a
        /// collection that waits for finalizers, so lingering objects let go of the database file.
        /// Calling it with no connection only clears the file name.
        /// </summary>
        public void Close()
        {
            if (m_Connection != null)
            {
                m_Connection.Close();
                m_Connection.Dispose();
                OleDbConnection.ReleaseObjectPool();
                // Garbage collection
                GC.Collect();
                GC.WaitForPendingFinalizers();
                m_Connection = null;
            }

            m_DBFilename = "";
        }
        /// <summary>
        /// The order is required. The connection must exist before Version reads T_Version, and the
        /// version must be known before CheckForUpdate picks its steps. If an upgrade throws, the
        /// connection stays open and assigned.
        /// </summary>
        public void Open(string filename)
        {
            m_Connection = OpenDatabase(filename);
            m_DBVersion = new Version(this);
            CheckForUpdate(m_Connection);
        }
        
        public string DBFilename
        {
            get { return m_DBFilename; }
        }
        
        public string DBFilePath
        {
            // Cuts at the last backslash, so C:\Data\MyNewSamplesDB.mdb gives C:\Data. A name
            // without a backslash makes LastIndexOf return -1, and Substring then throws.
            get { return string.IsNullOrEmpty(m_DBFilename) ? "" : m_DBFilename.Substring(0, m_DBFilename.LastIndexOf("\\", StringComparison.Ordinal)); }
        }
        
        /// <summary>
        /// Throws ErrorDBConnectionClosed instead of returning null when no database is open.
        /// Version reads its rows through this getter.
        /// </summary>
        public OleDbConnection Connection
        {
            get
            {
                CheckConnection();
                return m_Connection;
            }
        }
        public string MsgBoxTitle
        {
            get { return m_MsgBoxTitle; }
            set { m_MsgBoxTitle = value; }
        }

        /// <summary>
        /// true.ToString() gives True, so the SQL compares TrainSpecific with the literal True. Any
        /// failure, including having no open connection, returns 0 instead of throwing.
        /// </summary>
        public int CountAllSpecificSamples()
        {
            OleDbCommand oCommand = null;
            string sSQL = null;
            int iCount = 0;
            try
            {
                sSQL = "SELECT COUNT(ID) FROM [T_TrainDoc] WHERE [TrainSpecific] = " + true.ToString() + ";";
                oCommand = new OleDbCommand(sSQL, m_Connection);
                // COUNT returns one value, and Convert.ToInt32 turns that boxed result into an
                // int.
                iCount = Convert.ToInt32(oCommand.ExecuteScalar());
            }
            catch (Exception)
            {
                iCount = 0;
            }

            return iCount;
        }
        #endregion

        #region "Local functions"

        /// <summary>
        /// Runs the upgrades in sequence. Version 1 runs both steps, because the cached m_DBVersion
        /// still reads 1 after the first step and so passes the &lt;= 2 test. Version 2 runs only
        /// the second step, and version 3 runs neither. The version is then reread, and any value
        /// other than 3 throws. A database above 3 therefore skips both steps and is rejected.
        /// </summary>
        private void CheckForUpdate(OleDbConnection oConnection)
        {
            if (Convert.ToDouble(m_DBVersion.DatabaseVersion) == 1)
            {
                if (DBUpdate != null)
                {
                    // Listeners hear about each step before it starts, along with the version it
                    // moves to.
                    DBUpdate.Invoke(2);
                }
                Update_From_1_To_2(oConnection);
            }

            if (Convert.ToDouble(m_DBVersion.DatabaseVersion) <= 2)
            {
                if (DBUpdate != null)
                {
                    DBUpdate.Invoke(3);
                }
                Update_From_2_To_3(oConnection);
            }
            // Rereads T_Version so that the check below sees what the upgrade steps actually
            // wrote.
            m_DBVersion = new Version(this);

            if (Convert.ToDouble(m_DBVersion.DatabaseVersion) != 3)
                throw new Exception("ErrorDBUpdateFailed");
        }

        /// <summary>
        /// Adds the TrainSpecific logical column, then sets the Database row of T_Version to 2.
        /// Each statement runs on its own, so if the version update fails, the new column stays in
        /// place.
        /// </summary>
        private void Update_From_1_To_2(OleDbConnection oConnection)
        {
            string sSQL = null;
            OleDbCommand oCommand = null;
            int iRes = 0;
            sSQL = string.Format("ALTER TABLE [T_TrainDoc]" +
                "Add [TrainSpecific] LOGICAL ");

            try
            {
                oCommand = new OleDbCommand(sSQL, oConnection);
            }
            catch (Exception e)
            {
                // The new exception keeps the message and the inner exception, but its type is
                // plain Exception, so callers cannot catch it by the original type.
                throw new Exception(e.Message, e.InnerException);
            }
            try
            {
                oCommand.ExecuteNonQuery();
            }
            catch (Exception e)
            {
                throw new Exception(e.Message, e.InnerException);
            }

            sSQL = string.Format("UPDATE [T_Version] " +
                "SET [Value] = '" + Convert.ToString(2) + "' " +
                "WHERE [Version] = 'Database';");

            try
            {
                oCommand = new OleDbCommand(sSQL, oConnection);
            }
            catch (Exception e)
            {
                throw new Exception(e.Message, e.InnerException);
            }
            try
            {
                iRes = oCommand.ExecuteNonQuery();
            }
            catch (Exception e)
            {
                throw new Exception(e.Message, e.InnerException);
            }

            // Exactly one Version row must change. Zero rows means the Database row is missing.
            if (iRes != 1)
                throw new Exception("ErrorDBUpdateToNewVersionFailed");
        }

        private void Update_From_2_To_3(OleDbConnection oConnection)
        {
            string sSQL = null;
            OleDbCommand oCommand = null;
            int iRes = 0;
            // Sets BatchName to TEXT(128), the same size CreateDBTables gives new files.
            sSQL = String.Format("ALTER TABLE [T_TrainDoc] ALTER COLUMN [BatchName] " + "TEXT(" + Convert.ToString(128) + ")");

            try
            {
                oCommand = new OleDbCommand(sSQL, oConnection);
            }
            catch (Exception e)
            {
                throw new Exception(e.Message, e.InnerException);
            }
            try
            {
                oCommand.ExecuteNonQuery();
            }
            catch (Exception e)
            {
                throw new Exception(e.Message, e.InnerException);
            }

            sSQL = string.Format("UPDATE [T_Version] " +
                "SET [Value] = '" + Convert.ToString(3) + "' " +
                "WHERE [Version] = 'Database';");

            try
            {
                oCommand = new OleDbCommand(sSQL, oConnection);
            }
            catch (Exception e)
            {
                throw new Exception(e.Message, e.InnerException);
            }
            try
            {
                iRes = oCommand.ExecuteNonQuery();
            }
            catch (Exception e)
            {
                throw new Exception(e.Message, e.InnerException);
            }

            // As in the first step, a changed row count other than one means the version was not
            // recorded.
            if (iRes != 1)
                throw new Exception("ErrorDBUpdateToNewVersionFailed");
        }

        /// <summary>
        /// Checks only that a connection object is assigned, not that it is open.
        /// </summary>
        internal void CheckConnection()
        {
            if (m_Connection == null)
                throw new Exception("ErrorDBConnectionClosed");
        }

        #endregion
        #region "CreationLocal functions"

        // Creates the physical database file

        private const int UPDATE_TO_VERSION = 3;
        /// <summary>
        /// Used in the connection strings for both creation and opening, so a file created here
        /// opens with Open only while this value stays the same.
        /// </summary>
        private const string PASSWORD = "DB_PASSWORD_PLACEHOLDER";

        /// <summary>
        /// ADOX Catalog.Create builds the new Jet file with Engine Type 5 and the password, and a
        /// connection with the same string is then opened on it.
        /// </summary>
        private OleDbConnection CreateDatabaseFile(string Filename)
        {
            ADOX.Catalog oCatalog = new ADOX.CatalogClass();
            OleDbConnection oConnection = null;
            string sConnection = null;
            
            sConnection = "Provider=Microsoft.Jet.OLEDB.4.0;" + "Data Source=" + Filename + ";" + "Jet OLEDB:Engine Type=5;" + "Jet OLEDB:Database Password=" + PASSWORD + ";";
            oCatalog.Create(sConnection);

            // Open connection
            oConnection = new OleDbConnection(sConnection);
            oConnection.Open();

            // The file name is recorded only after the file exists and the connection has opened.
            m_DBFilename = Filename;
            return oConnection;
        }

        // Opens the physical database file
        private OleDbConnection OpenDatabase(string Filename)
        {
            FileInfo oFile = null;
            // A missing file fails here with a message that names it, before any connection
            // attempt.
            if (!File.Exists(Filename))
                throw new Exception(string.Format(NewSamplesDatabase_lng.ErrorDatabaseNotExists,
                                                  Filename));

            // Check if the file is read-only
            oFile = new FileInfo(Filename);
            // Any file with the ReadOnly attribute set fails this check, whatever other
            // attributes it has.
            if ((oFile.Attributes & FileAttributes.ReadOnly) == FileAttributes.ReadOnly)
                throw new Exception(string.Format(NewSamplesDatabase_lng.ErrorDatabaseIsReadOnly,
                                                  Filename));

            // Set the connection
            string sConnection = null;
            OleDbConnection oConnection = null;
            // Unlike creation, this string sets OLE DB Services to -2, which keeps the other
            // services but turns off pooling for this connection.
            sConnection = "Provider=Microsoft.Jet.OLEDB.4.0;" + "Data Source=" + Filename + ";" + "Jet OLEDB:Engine Type=5;" + "OLE DB Services = -2;" +"Persist Security Info=False;" +"Jet OLEDB:Database Password=" + PASSWORD + ";";

            // If we are working with HighAvailability set through the ini file we need to connect
            // multiple times in case there is risk for timeout
            // In this case we're going to connect with a loop untill success or untill the Timeout has been reached
            // Timeout  = HighAvailConnectTimeoutSeconds
            // Loop duration in miliseconds defined by HighAvailSleepSecondsBetweenRetries
            DateTime StartTime = DateTime.Now;
            Boolean blnContinue = true;

            Galtarix.Cascade.Project.CscHighAvailability theHighAvailabilityClass = new Galtarix.Cascade.Project.CscHighAvailabilityClass();
            // Read once before the loop. The retry interval and the maximum duration are read from
            // the same object on each pass.
            Boolean blnHighAvailabilityIsActive = theHighAvailabilityClass.IsActive;
            // Retries only when high availability is active. The elapsed-time check runs only
            // after a failed pass that is about to be retried.
            while (blnContinue)
            {
                try
                {
                    // Open connection
                    oConnection = new OleDbConnection(sConnection);
                    oConnection.Open();
                    blnContinue = false;
                }
                catch (Exception ex)
                {
                    // The failed connection object is disposed before the next pass builds a new
                    // one.
                    if (oConnection != null)
                    {
                        oConnection.Dispose();
                    }
                    // Retry only in the case we have High Availabiliy set through the .ini and
                    // the time has not run out yet
                    blnContinue = blnHighAvailabilityIsActive;
                    if (blnContinue == true)
                    {
                        Thread.Sleep(theHighAvailabilityClass.MilliSecondsBetweenRetries);
                    }
                    else
                    {
                        // Without high availability, the first failure ends the method with that
                        // connection error.
                        throw ex;
                    }
                }
                TimeSpan thespan = DateTime.Now.Subtract(StartTime);
                Double timepassed = thespan.TotalSeconds;
                // For example, with MaxRetrySeconds 30 and a 5000 ms pause, attempts repeat about
                // every 5 seconds. Once a failed attempt finds more than 30 seconds gone, the
                // Timeout message is thrown instead of the last connection error.
                if (blnContinue && timepassed > theHighAvailabilityClass.MaxRetrySeconds)
                {
                    throw new Exception(NewSamplesDatabase_lng.Timeout);
                }
            }
            // Set only after a successful open, so a failed open leaves DBFilename at its previous
            // value.
            m_DBFilename = Filename;

            return oConnection;
        }

        // Creates all tables
        private void CreateDBTables(OleDbConnection oConnection)
        {
            OleDbCommand oCommand = null;
            string sSQL = null;

            // T_Version is a key-value table. The UNIQUE constraint allows one Product row and one
            // Database row, which Version reads by key.
            sSQL = "CREATE TABLE " +
                "[T_Version] ( " +
                "[Version] TEXT(100) NOT NULL CONSTRAINT T_Version_Version UNIQUE," +
                "[Value] Text(100) NOT NULL" +
                ");";
            oCommand = new OleDbCommand(sSQL, oConnection);
            oCommand.ExecuteNonQuery();

            // These columns are the ones GetTrainDocs reads. XDCFilename is limited to 64
            // characters, so the relative paths from the export methods must fit in that length.
            sSQL = "CREATE TABLE [T_TrainDoc] ( [ID] AUTOINCREMENT PRIMARY KEY, " + "[XDCFilename] TEXT(" + Convert.ToString(64) + ") NOT NULL," + "[Completed] LOGICAL, " +
                   " [BatchClassName] TEXT(" + Convert.ToString(32) + "), " +
                   " [BatchName] TEXT(" + Convert.ToString(128) + "), " +
                   " [NTUsername] TEXT(" + Convert.ToString(64) + "), " + " [NTStation] TEXT(" + Convert.ToString(32) + "), " +
                   " [TrainExtraction] LOGICAL, " +
                   " [TrainClassification] LOGICAL, " +
                   " [TrainSpecific] LOGICAL, " +
                   " [Comment] Memo, " + " [GroupValue] TEXT(" + Convert.ToString(64) + "), " +
                   " [InsertDate] Date, " + " [PageCount] Integer " + ");";
            oCommand = new OleDbCommand(sSQL, oConnection);
            oCommand.ExecuteNonQuery();

            // This row is what Version.ProductVersion reads back.
            sSQL = "INSERT INTO [T_Version] " + "([Version], [Value]) " + "VALUES ('Product', 'Tourmalet 4.0');";
            oCommand = new OleDbCommand(sSQL, oConnection);
            oCommand.ExecuteNonQuery();

            // UPDATE_TO_VERSION must equal the version CheckForUpdate accepts, 3. Otherwise a file
            // just created here would fail its first Open.
            sSQL = "INSERT INTO [T_Version] " + "([Version], [Value]) " + "VALUES ('Database', '" + Convert.ToString(UPDATE_TO_VERSION) + "');";
            oCommand = new OleDbCommand(sSQL, oConnection);
            oCommand.ExecuteNonQuery();
        }
        #endregion
    }

    /// <summary>
    /// Reads both rows of T_Version once, in its constructor, and caches them. A new instance is
    /// needed to see later changes, which is why NewSamplesDatabase rebuilds it after creation and
    /// after upgrades.
    /// </summary>
    internal class Version
    {
        #region "Constant variables"
        public const string T_TABLE = "[T_Version]";
        public const string COL_VERSION = "[Version]";
        public const string COL_VALUE = "[Value]";
        public const string VERSION_PRODUCT = "Product";
        public const string VERSION_DATABASE = "Database";
        #endregion

        #region "Fields"
        private int m_DatabaseVersion;
        private string m_ProductVersion;
        private readonly INewSamplesDatabase m_oNewSamplesDB;
        #endregion

        #region "Properties"
        public string DatabaseVersion
        {
            get { return Convert.ToString(m_DatabaseVersion); }
        }
        public string ProductVersion
        {
            get { return m_ProductVersion; }
        }
        #endregion

        #region "Constructors"
        /// <summary>
        /// Both reads go through the Connection property, so constructing this with no open
        /// database throws ErrorDBConnectionClosed.
        /// </summary>
        public Version(INewSamplesDatabase newSamplesDatabase)
        {
            m_oNewSamplesDB = newSamplesDatabase;
            InternalGetProductVersion();
            InternalGetDatabaseVersion();
        }
        #endregion

        #region "Local functions"

        private void InternalGetProductVersion()
        {
            OleDbCommand oCommand = null;
            string sSQL = null;
            OleDbDataReader oReader = null;
            sSQL = "SELECT [Value] FROM [T_Version] " + "WHERE [Version] = 'Product';";
            oCommand = new OleDbCommand(sSQL, m_oNewSamplesDB.Connection);

            oReader = oCommand.ExecuteReader(CommandBehavior.SingleResult);
            if (oReader.Read())
            {
                // If no Product row exists, the field stays null.
                m_ProductVersion = oReader.GetString(0);
            }
            oReader.Close();
        }

        private void InternalGetDatabaseVersion()
        {
            OleDbCommand oCommand = null;
            string sSQL = null;
            OleDbDataReader oReader = null;
            sSQL = "SELECT [Value] FROM [T_Version] " + "WHERE [Version] = 'Database';";
            oCommand = new OleDbCommand(sSQL, m_oNewSamplesDB.Connection);

            oReader = oCommand.ExecuteReader(CommandBehavior.SingleResult);
            if (oReader.Read())
            {
                // The column is text, so a value that is not numeric makes Convert.ToInt32 throw a
                // FormatException.
                m_DatabaseVersion = Convert.ToInt32(oReader.GetString(0));
            }
            oReader.Close();
        }
#endregion
    }
}
