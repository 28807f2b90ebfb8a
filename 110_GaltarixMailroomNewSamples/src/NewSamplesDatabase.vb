' Keeps records of sample documents in a password-protected Jet (.mdb) database and copies each
' document and its images into a samples folder on disk. A caller first runs Open or Create, which
' set the shared connection and file name. The export, query, delete and count methods then run
' SQL over that one connection, and Close releases it. Open reads the stored schema version and
' upgrades it step by step to version 3, raising DBUpdate before each step. Compaction runs only
' while no connection is held.
Imports System.IO
Imports Galtarix.Cascade.Project
Imports System.Data.oledb
Imports Galtarix.Mailroom.NewSamples.FilterOption
Imports System.Globalization
Imports System.Resources



Namespace Galtarix.Mailroom.NewSamples

''' <summary>
''' Holds at most one connection, in m_Connection. IsOpen, CheckConnection and
''' InternalCompactDatabase all test that field for Nothing, so Close must reset it before a later
''' compaction can run.
''' </summary>
Public Class NewSamplesDatabase
    Implements INewSamplesDatabase

    ' ============================================================================
    '  Constants
    ' ============================================================================
    '

    Public Const GALTARIX_NS_DB_DFLT_FNAME As String = "MyNewSamplesDB.mdb"
    Public Const GALTARIX_NS_ERRORLOG_CONVERSION As String = "ErrorConvertMDB.log"
    Public Const GALTARIX_NS_DB_KEY As String = "MyNewSamplesDB"
    Public Const GALTARIX_NS_DB_ENABLED As String = "NSDBReleaseEnabled"
    Public Const GALTARIX_NS_DB_IFIELD As String = "NS_IndexFieldKey"
    Public Const GALTARIX_NS_DB_GROUPBY As String = "NS_DB_GROUPBY"
    Public Const GALTARIX_NS_DB_GROUPBY_IFIELD As String = "NS_DB_GROUPBY_IFIELD"
    Public Const GALTARIX_NS_DB_GROUPBY_CFIRESULT As String = "NS_DB_GROUPBY_CFIRESULT"
    Public Const TD_BATCHISVERIFIED As String = "[BatchIsVerified]"


    ' ============================================================================
    '  Private properties
    ' ============================================================================
    Private m_Connection As OleDbConnection
    ''' <summary>
    ''' Set by CreateDatabaseFile and OpenDatabase and cleared by Close. DBFilePath derives the
    ''' folder from it.
    ''' </summary>
    Private m_DBFilename As String
    ''' <summary>
    ''' Read from the database after Create or Open, and read again after the upgrade steps in
    ''' CheckForUpdate.
    ''' </summary>
    Private m_DBVersion As Version
    Private m_MsgBoxTitle As String
    ' ============================================================================
    '  Private constants
    ' ============================================================================
    Private Const UPDATE_TO_VERSION As Integer = 3 ' current version, you can update to
    ''' <summary>
    ''' Used in every connection string built here: create, open and both sides of compaction. A
    ''' file made by Create therefore opens only with this same value.
    ''' </summary>
    Private Const PASSWORD As String = "<db-password>"

    ''' <summary>
    ''' Supplies the localized message texts that OpenDatabase formats with the file name.
    ''' </summary>
    Private Shared m_oResMgr As New ResourceManager("Galtarix.Mailroom.NewSamples.clsNewSamplesDatabase_lng", GetType(NewSamplesDatabase).Module.Assembly)

    ' ============================================================================
    '   Functions
    ' ============================================================================
    '

    Private Sub InternalCompactDatabase(ByVal sDBFileName As String)
        'Compacts the database inplace
        Dim strOleDbPrevCon As String
        Dim strOleDbCurrCon As String
        Dim sDBTmpFname As String
        Dim sDBLckFname As String
        Dim oFileStream As FileStream
        Dim oJetEngine As JRO.JetEngine

        ' When this instance still holds a connection, the method returns without doing anything
        ' and without an error.
        If m_Connection Is Nothing Then

            ' Everything after the last dot is replaced, so "C:\db\My.mdb" gives "C:\db\My.tmp"
            ' and "C:\db\My.lck". With no dot, LastIndexOf returns -1 and the prefix is empty,
            ' giving just "tmp" and "lck".
            sDBTmpFname = sDBFileName.Substring(0, sDBFileName.LastIndexOf(".") + 1)
            sDBTmpFname = sDBTmpFname & "tmp"
            sDBLckFname = sDBFileName.Substring(0, sDBFileName.LastIndexOf(".") + 1)
            sDBLckFname = sDBLckFname & "lck"
            ' The source string points at the live file and the destination at the temp file. Both
            ' use engine type 5 and the same password.
            strOleDbCurrCon = "Provider=Microsoft.Jet.OLEDB.4.0" & _
                                ";Data Source=" & sDBFileName & _
                                ";Jet OLEDB:Engine Type=5;Jet OLEDB:Database Password=" & PASSWORD & ";"
            strOleDbPrevCon = "Provider=Microsoft.Jet.OLEDB.4.0" & _
                                ";Data Source=" & sDBTmpFname & _
                                ";Jet OLEDB:Engine Type=5;Jet OLEDB:Database Password=" & PASSWORD & ";"
            oFileStream = Nothing
            Try

                oJetEngine = New JRO.JetEngine
                ' The lock file acts as a guard between runs. If it already exists, compaction is
                ' skipped silently.
                If File.Exists(sDBLckFname) = False Then
                    ' DeleteOnClose removes the lock file as soon as the stream is closed, on the
                    ' success path and in the Catch alike.
                    oFileStream = File.Create(sDBLckFname, 1024, FileOptions.DeleteOnClose)
                    ' The compacted copy is written to the temp file first. The original is
                    ' deleted and replaced only after compaction returns without an exception.
                    oJetEngine.CompactDatabase(strOleDbCurrCon, strOleDbPrevCon)

                    File.Delete(sDBFileName)
                    File.Move(sDBTmpFname, sDBFileName)
                    oFileStream.Close()
                    oFileStream = Nothing
                End If
            Catch ex As Exception
                ' Closing here deletes the lock file, so a failed run does not block later ones.
                ' The bare Throw then passes the original exception on.
                If oFileStream IsNot Nothing Then
                    oFileStream.Close()
                End If
                Throw
            End Try
            oJetEngine = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Copies an XDoc and its image data into TargetPath under unique names that share one base
    ''' name. It repoints the XDoc object itself at the copies, saves it at the new location and
    ''' returns the new XDoc path.
    ''' </summary>
    Private Function CopyXdocToFolder(ByVal XDoc As Galtarix.Cascade.XDoc.CscXDocument, ByVal TargetPath As String) As String
        Dim sFilename As String
        Dim sTargetFilename As String
        Dim oFileInfo As FileInfo
        Dim sExtension As String
        Dim sNewExtension As String
        Dim sName As String
        Dim sOldFileName As String
        Dim sNewFileName As String
        Dim oImage As Cascade.Image.CscImage
        Dim i As Integer

        sTargetFilename = ""
        sOldFileName = XDoc.FileName

        sFilename = ""
        sNewFileName = ""
        sNewExtension = ""
        sName = ""
        sExtension = ""

        oFileInfo = New FileInfo(XDoc.FileName)

        'Build new unique Xdoc name
        sTargetFilename = GetUniqueFilename(TargetPath, oFileInfo.Name)
        oFileInfo = New FileInfo(sTargetFilename)
        sName = oFileInfo.Name.Substring(0, oFileInfo.Name.Length - oFileInfo.Extension.Length)


        'Copy all files
        If (XDoc.CDoc.SourceFiles.Count = 1) Or XDoc.CDoc.ReadOnly Then
            sFilename = XDoc.CDoc.SourceFiles(0).FileName
            ' The extension is the text after the last dot: "scan.pdf" gives "pdf", so the image
            ' copy is named "Inv_1.pdf", made unique again in TargetPath.
            sExtension = sFilename.Substring(sFilename.LastIndexOf("."c) + 1)
            sNewExtension = sName & "." & sExtension
            sNewFileName = GetUniqueFilename(TargetPath, sNewExtension)
            ' Overwrite is False, but GetUniqueFilename has just chosen a name that did not exist
            ' when checked.
            File.Copy(sFilename, sNewFileName, False)
            XDoc.CDoc.SourceFiles(0).FileName = sNewFileName

            'Change XDC filename property
            XDoc.FileName = sTargetFilename
        Else
            'build cp tif
            oImage = New Cascade.Image.CscImage

            ' Otherwise every page is merged into one multi-page TIFF. The INIT call on page 0
            ' starts the single-file save, each page is loaded from its own source file and index
            ' and saved into it, and the END call below finishes the file.
            For i = 0 To XDoc.CDoc.Pages.Count - 1

                sFilename = XDoc.CDoc.Pages(i).SourceFileName
                sExtension = sFilename.Substring(sFilename.LastIndexOf("."c) + 1)
                sNewExtension = sName & "." & sExtension

                ' The output name is fixed once, from the first page's source extension, and
                ' reused for every later page.
                If i = 0 Then
                    ' create new filename for the cp tiff
                    sNewFileName = GetUniqueFilename(TargetPath, sNewExtension)
                    oImage.StgFilterControl(Cascade.XDoc.CscImageFileFormat.CI_TIFF, Cascade.XDoc.CscStgControlOptions.CI_STG_SINGLEFILE_SAVE_INIT, sNewFileName, 0, 0)
                End If
                'Concat the pages
                oImage.Load(XDoc.CDoc.Pages(i).SourceFileName, XDoc.CDoc.Pages(i).SourceFileIndex)
                oImage.Save(sNewFileName, Cascade.XDoc.CscImageFileFormat.CI_TIFF)
            Next
            oImage.StgFilterControl(Cascade.XDoc.CscImageFileFormat.CI_TIFF, Cascade.XDoc.CscStgControlOptions.CI_STG_SINGLEFILE_SAVE_END, sNewFileName, 0, 0)
            ' The source list is replaced by the single merged TIFF, so the saved XDoc refers only
            ' to the copied file.
            XDoc.CDoc.SourceFiles.Clear()

            XDoc.FileName = sTargetFilename

            XDoc.CDoc.SourceFiles.AppendFile(sNewFileName, "TIFF")
        End If

        ' Writes the XDoc to the FileName just assigned, which is the returned sTargetFilename.
        XDoc.Save()

        Return sTargetFilename

    End Function
    ''' <summary>
    ''' Appends _1, _2 and so on before the extension until no such file exists. For "a.xdc" with
    ''' a.xdc and a_1.xdc present, it returns Folder\a_2.xdc. Folder is joined with a literal
    ''' backslash.
    ''' </summary>
    Private Function GetUniqueFilename(ByVal Folder As String, ByVal Name As String) As String
        Dim oFileInfo As FileInfo
        Dim sFilename As String
        Dim sExtension As String
        Dim sName As String
        Dim nIndex As Integer

        nIndex = 0

        sFilename = Folder & "\" & Name
        oFileInfo = New FileInfo(sFilename)
        sExtension = oFileInfo.Extension
        sName = Name.Substring(0, Name.Length - sExtension.Length)

        Do While oFileInfo.Exists
            nIndex += 1
            sFilename = Folder & "\" & sName & "_" & nIndex.ToString & sExtension
            oFileInfo = New FileInfo(sFilename)
        Loop
        Return sFilename

    End Function
    ''' <summary>
    ''' Swaps the last three characters for "err", so "doc.xdc" becomes "doc.err". A name shorter
    ''' than three characters throws.
    ''' </summary>
    Private Function GetValidationErrorFilename(ByVal XDocFilename As String) As String
        Return XDocFilename.Substring(0, XDocFilename.Length - 3) & "err"
    End Function

    Public Sub New()


    End Sub

    ''' <summary>
    ''' Copies the document into the GenericSamples subfolder of sNSPath and inserts a record. The
    ''' learning flags come from oOllData, and TrainSpecific is always False here.
    ''' </summary>
    Public Sub ExportNewSample(ByVal xDoc As Galtarix.Cascade.XDoc.CscXDocument, ByVal sGroupValue As String, ByVal sNSPath As String, ByVal sBatchClassname As String, ByVal sBatchName As String, ByVal oOllData As OnlineLearningInfo) Implements INewSamplesDatabase.ExportNewSample
        Dim sLearnFullPath As String
        Dim oTrainDoc As New TrainDoc(Me)

        sLearnFullPath = CopyXdocToFolder(xDoc, sNSPath & Path.DirectorySeparatorChar & "GenericSamples")

        oTrainDoc.BatchClassName = sBatchClassname
        oTrainDoc.BatchName = sBatchName
        oTrainDoc.TrainClassification = oOllData.OLClassification
        oTrainDoc.TrainExtraction = oOllData.OLExtraction
        oTrainDoc.TrainSpecific = False
        oTrainDoc.TrainComment = oOllData.OLComment
        oTrainDoc.NTStation = oOllData.NTStation
        oTrainDoc.NTUsername = oOllData.NTUser
        oTrainDoc.GroupValue = sGroupValue
        oTrainDoc.InsertDate = Date.Now
        oTrainDoc.PageCount = xDoc.CDoc.Pages.Count

        ' The stored path is relative to sNSPath and keeps only the file name of the copy. It has
        ' to fit the TEXT(64) XDCFilename column.
        oTrainDoc.XDCFilename = "GenericSamples" + Path.DirectorySeparatorChar + Path.GetFileName(sLearnFullPath)
        oTrainDoc.Insert()

    End Sub

    ''' <summary>
    ''' Unlike ExportNewSample, the copy goes straight into sNSPath, while the recorded path is
    ''' built as SpecificSamples\DefClassName\file. Record and file agree only when sNSPath is that
    ''' class folder.
    ''' </summary>
    Public Sub ExportSpecificSample(ByVal xDoc As Galtarix.Cascade.XDoc.CscXDocument, ByVal sGroupValue As String, ByVal sNSPath As String, ByVal DefClassName As String, ByVal sBatchClassname As String, ByVal sBatchName As String, ByVal oOllData As OnlineLearningInfo) Implements INewSamplesDatabase.ExportSpecificSample
        Dim sLearnFullPath As String

        Dim oTrainDoc As New TrainDoc(Me)

        sLearnFullPath = CopyXdocToFolder(xDoc, sNSPath)


        oTrainDoc.BatchClassName = sBatchClassname
        oTrainDoc.BatchName = sBatchName
        oTrainDoc.TrainClassification = False
        oTrainDoc.TrainExtraction = False
        oTrainDoc.TrainSpecific = True
        oTrainDoc.TrainComment = oOllData.OLComment
        oTrainDoc.NTStation = oOllData.NTStation
        oTrainDoc.NTUsername = oOllData.NTUser
        oTrainDoc.GroupValue = sGroupValue
        oTrainDoc.InsertDate = Date.Now
        oTrainDoc.PageCount = xDoc.CDoc.Pages.Count

        oTrainDoc.XDCFilename = "SpecificSamples" + Path.DirectorySeparatorChar + DefClassName + Path.DirectorySeparatorChar + Path.GetFileName(sLearnFullPath)
        oTrainDoc.Insert()

    End Sub

    ''' <summary>
    ''' Raised with the target version just before each upgrade step in CheckForUpdate runs.
    ''' </summary>
    Public Event DBUpdate(ByVal nVersion As Integer) Implements INewSamplesDatabase.DBUpdate

    ''' <summary>
    ''' Formats with a fixed en-US culture, so stored text does not depend on the machine's regional
    ''' settings. "G" gives month/day/year followed by time with AM/PM.
    ''' </summary>
    Public Shared Function DateTimeToInternalString(ByVal d As Date) As String
        Dim l As New Globalization.CultureInfo("en-US", True)
        Return d.ToString("G", l)
    End Function

    Public Shared Function DateToInternalString(ByVal d As Date) As String
        Dim l As New Globalization.CultureInfo("en-US", True)
        Return d.ToString("d", l)
    End Function

    ''' <summary>
    ''' Nothing, an empty string or unparsable text all return Today, the current date at midnight,
    ''' instead of throwing.
    ''' </summary>
    Private Shared Function InternalStringToDate(ByVal s As String) As Date
        Dim l As New Globalization.CultureInfo("en-US", True)

        Try
            If Len(s) > 0 Then
                Return Date.Parse(s, l)
            End If
        Catch ex As Exception
        End Try
        Return Today
    End Function

    ''' <summary>
    ''' Doubles each single quote so the text can sit inside a quoted SQL literal: "it's" becomes
    ''' "it''s".
    ''' </summary>
    Private Shared Function InternalStringParsed(ByVal s As String) As String
        'Parse String for TSQL
        Return s.Replace("'", "''")
    End Function

    ' ============================================================================
    ' IsOpen
    ' ============================================================================

#Region "INewSamplesDatabase"

    Public ReadOnly Property IsOpen() As Boolean
        Get
            Return (Not (m_Connection Is Nothing))
        End Get
    End Property

    ''' <summary>
    ''' Each filter appends its condition text and adds its parameters to one shared list, in order.
    ''' Jet OLE DB parameters are positional, so the order of the ? markers must match the list
    ''' passed to AddRange.
    ''' </summary>
    Function GetTrainDocs(Optional ByVal oFilterOptions As List(Of FilterOption) = Nothing) As List(Of TrainDoc) Implements INewSamplesDatabase.GetTrainDocs
        Dim sSQL As String
        Dim oReader As OleDbDataReader
        Dim oCommand As OleDbCommand
        Dim oTrainDoc As TrainDoc
        Dim oTrainDocs As List(Of TrainDoc)
        Dim oOleDbparams As New List(Of OleDbParameter)

        sSQL = "SELECT " & GetColStr("[ID]", "[XDCFilename]", "[NTUsername]", _
                                      "[NTStation]", "[GroupValue]", "[Completed]", "[BatchName]", "[BatchClassName]", _
                                      "[TrainClassification]", "[TrainExtraction]", "[Comment]", "[InsertDate]", _
                                      "[PageCount]", "[TrainSpecific]") & " FROM [T_TrainDoc]"

        If oFilterOptions IsNot Nothing AndAlso oFilterOptions.Count > 0 Then
            sSQL = sSQL & " WHERE "
            For Each oFilterOption As FilterOption In oFilterOptions
                sSQL = sSQL & oFilterOption.GetWhereCondition(oOleDbparams) & " AND "
            Next
            ' Each condition is followed by " AND ", five characters, so two filters give "WHERE
            ' c1 AND c2" once the last one is cut.
            sSQL = sSQL.Substring(0, sSQL.Length - 5) ' Cut off last AND (incl. blanks)
        End If

        sSQL = sSQL & ";"
        oCommand = New OleDbCommand(sSQL, m_Connection)
        oCommand.Parameters.AddRange(oOleDbparams.ToArray)
        oReader = oCommand.ExecuteReader(CommandBehavior.Default)
        oTrainDocs = New List(Of TrainDoc)
        ' Values are read by ordinal in the same order as the SELECT list. ID and XDCFilename are
        ' read without a null check, since the schema declares them as key and NOT NULL. Every
        ' other field keeps the TrainDoc default when its column is DBNull.
        If oReader.HasRows Then
            Do While oReader.Read
                oTrainDoc = New TrainDoc(Me)
                oTrainDoc.m_ID = oReader.GetInt32(0)
                oTrainDoc.m_XDCFilename = oReader.GetString(1)

                If oReader.GetValue(2) IsNot DBNull.Value Then
                    oTrainDoc.m_NTUserName = oReader.GetString(2)
                End If


                If oReader.GetValue(3) IsNot DBNull.Value Then
                    oTrainDoc.m_NTStation = oReader.GetString(3)
                End If

                If oReader.GetValue(4) IsNot DBNull.Value Then
                    oTrainDoc.m_GroupValue = oReader.GetString(4)
                End If

                If oReader.GetValue(5) IsNot DBNull.Value Then
                    oTrainDoc.m_Completed = oReader.GetBoolean(5)
                End If

                If oReader.GetValue(6) IsNot DBNull.Value Then
                    oTrainDoc.m_BatchName = oReader.GetString(6)
                End If

                If oReader.GetValue(7) IsNot DBNull.Value Then
                    oTrainDoc.m_BatchClassName = oReader.GetString(7)
                End If

                If oReader.GetValue(8) IsNot DBNull.Value Then
                    oTrainDoc.m_TrainClassification = oReader.GetBoolean(8)
                End If

                If oReader.GetValue(9) IsNot DBNull.Value Then
                    oTrainDoc.m_TrainExtraction = oReader.GetBoolean(9)
                End If

                If oReader.GetValue(10) IsNot DBNull.Value Then
                    oTrainDoc.m_TrainComment = oReader.GetString(10)
                End If

                If oReader.GetValue(11) IsNot DBNull.Value Then
                    oTrainDoc.m_InsertDate = oReader.GetDateTime(11)
                End If

                If oReader.GetValue(12) IsNot DBNull.Value Then
                    oTrainDoc.m_PageCount = oReader.GetInt32(12)
                End If
                If oReader.GetValue(13) IsNot DBNull.Value Then
                    oTrainDoc.m_TrainSpecific = oReader.GetBoolean(13)
                End If

                oTrainDocs.Add(oTrainDoc)
            Loop
        End If
        oReader.Close()
        Return oTrainDocs
    End Function


    ''' <summary>
    ''' Returns the distinct non-null values of one column, newest first by that column's sort.
    ''' sColName is pasted into the SQL text, not passed as a parameter.
    ''' </summary>
    Public Function GetTrainDocFilter(ByVal sColName As String) As String() Implements INewSamplesDatabase.GetTrainDocFilter
        Dim sSQL As String
        Dim oReader As OleDbDataReader
        Dim oCommand As OleDbCommand
        Dim asFilter(0) As String
        Dim nIndex As Integer


        sSQL = "SELECT DISTINCT " & sColName & " FROM [T_TrainDoc]" & "ORDER BY " & sColName & "DESC;"

        oCommand = New OleDbCommand(sSQL, m_Connection)
        oReader = oCommand.ExecuteReader(CommandBehavior.Default)
        ' With no rows, the result is Nothing. If rows exist but all are null, asFilter keeps its
        ' initial single element, which is Nothing.
        If oReader.HasRows Then


            nIndex = 0
            Do While oReader.Read
                If Not oReader.IsDBNull(0) Then
                    ' Grows the array by one slot for each non-null value.
                    ReDim Preserve asFilter(nIndex)
                    asFilter(nIndex) = oReader.GetString(0)
                    nIndex += 1
                End If
            Loop
            oReader.Close()
            Return asFilter
        Else
            oReader.Close()
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Errors while creating the tables or reading the version are passed on to the caller.
    ''' </summary>
    Public Sub Create(ByVal filename As String) Implements INewSamplesDatabase.Create
        ' CreateDatabaseFile already assigns the connection and m_DBFilename. If table creation
        ' then fails, the connection stays assigned and IsOpen stays True.
        m_Connection = CreateDatabaseFile(filename)
        Try
            CreateDBTables(m_Connection)
            ' A new file is written at UPDATE_TO_VERSION, so Create runs no upgrade steps.
            m_DBVersion = New Version(Me)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub Close() Implements INewSamplesDatabase.Close
        If Not (m_Connection Is Nothing) Then
            m_Connection.Close()
            m_Connection.Dispose()
            ' Releases pooled OLE DB objects and runs pending finalizers before returning, so
            ' objects still holding the file are cleaned up.
            System.Data.OleDb.OleDbConnection.ReleaseObjectPool()
            GC.Collect()
            GC.WaitForPendingFinalizers()
            m_Connection = Nothing
        End If
        ' Cleared even when no connection was open.
        m_DBFilename = ""
    End Sub

    Public Sub Open(ByVal filename As String) Implements INewSamplesDatabase.Open
        ' The order matters here. The connection must exist before Version reads through Me, and
        ' CheckForUpdate relies on the version just read.
        m_Connection = OpenDatabase(filename)
        m_DBVersion = New Version(Me)
        CheckForUpdate(m_Connection)
    End Sub

    Public ReadOnly Property DBFilename() As String Implements INewSamplesDatabase.DBFilename
        Get
            Return m_DBFilename
        End Get
    End Property

    Public ReadOnly Property DBFilePath() As String Implements INewSamplesDatabase.DBFilePath
        Get
            If Len(m_DBFilename) = 0 Then
                Return ""
            Else
                ' Returns everything before the last backslash: "C:\db\My.mdb" gives "C:\db". A
                ' name with no backslash makes Substring throw.
                Return m_DBFilename.Substring(0, m_DBFilename.LastIndexOf("\"))
            End If
        End Get
    End Property


    Public ReadOnly Property Connection() As OleDbConnection Implements INewSamplesDatabase.Connection
        Get
            ' Throws when closed, unlike the query methods, which hand m_Connection to
            ' OleDbCommand directly.
            CheckConnection()
            Return m_Connection
        End Get
    End Property

    Public Property MsgBoxTitle() As String Implements INewSamplesDatabase.MsgBoxTitle
        Get
            Return CStr(m_MsgBoxTitle)
        End Get
        Set(ByVal title As String)
            m_MsgBoxTitle = title
        End Set
    End Property

    ''' <summary>
    ''' Only has an effect after Close, because InternalCompactDatabase skips its work while a
    ''' connection is held.
    ''' </summary>
    Public Sub CompactDatabase(ByVal sDBFileName As String) Implements INewSamplesDatabase.CompactDatabase
        InternalCompactDatabase(sDBFileName)
    End Sub

    Public Function DeleteAllSpecificSamples() As Integer Implements INewSamplesDatabase.DeleteAllSpecificSamples
        Dim sSQL As String
        Dim oCommand As OleDbCommand
        Dim nResult As Integer

        ' True.ToString() yields "True", which Jet SQL reads as a boolean literal.
        sSQL = "DELETE FROM [T_TrainDoc] WHERE [TrainSpecific] = " & (True.ToString()) & ";"

        oCommand = New OleDbCommand(sSQL, m_Connection)
        nResult = oCommand.ExecuteNonQuery()
        Return nResult
    End Function

    Public Function DeleteSpecificSample(ByVal filename As String) As Integer Implements INewSamplesDatabase.DeleteSpecificSample
        Dim sSQL As String
        Dim nResult As Integer
        Dim oCommand As OleDbCommand

        ' filename is compared with the stored relative path, such as
        ' "SpecificSamples\Class\x.xdc", not a full path. Nothing is sent as an empty string.
        sSQL = "DELETE FROM [T_TrainDoc] WHERE [TrainSpecific] = " & (True.ToString()) & " AND XDCFilename = ?;"

        oCommand = New OleDbCommand(sSQL, m_Connection)
        oCommand.Parameters.AddWithValue("@XDCFilename", If(filename, ""))

        nResult = oCommand.ExecuteNonQuery()
        Return nResult
    End Function

    ''' <summary>
    ''' Any failure, including a closed connection, is reported as 0. The scalar result is converted
    ''' to Integer implicitly.
    ''' </summary>
    Public Function CountAllSpecificSamples() As Integer Implements INewSamplesDatabase.CountAllSpecificSamples
        Dim sSQL As String
        Dim nCount As Integer
        Dim oCommand As OleDbCommand

        Try

            sSQL = "SELECT COUNT(ID) FROM [T_TrainDoc] WHERE [TrainSpecific] = " & (True.ToString()) & ";"

            oCommand = New OleDbCommand(sSQL, m_Connection)
            nCount = oCommand.ExecuteScalar
        Catch ex As Exception
            nCount = 0
        End Try
        Return nCount
    End Function

#End Region

    ' ============================================================================
    ' "Private functions"
    ' ============================================================================
    '

    Private Sub CheckForUpdate(ByVal oConnection As OleDbConnection)
        ' A version 1 file runs both steps, a version 2 file runs only the second, and version 3
        ' runs neither. Values below 1 also take only the 2-to-3 step.
        If (m_DBVersion.DatabaseVersion = 1) Then
            RaiseEvent DBUpdate(2)
            Update_From_1_To_2(oConnection)
        End If
        If (m_DBVersion.DatabaseVersion <= 2) Then
            RaiseEvent DBUpdate(3)
            Update_From_2_To_3(oConnection)
        End If
        ' The version is read again after the steps. Anything other than exactly 3, including a
        ' higher version, aborts Open.
        m_DBVersion = New Version(Me)
        If (m_DBVersion.DatabaseVersion <> 3) Then
            Throw New Exception("ErrorDBUpdateFailed")
        End If
    End Sub

    ''' <summary>
    ''' Adds the TrainSpecific column, then sets the Database row to 2. That update must affect
    ''' exactly one row. Each failure is rethrown as a new Exception carrying the original message
    ''' and the original's inner exception.
    ''' </summary>
    Private Sub Update_From_1_To_2(ByVal oConnection As OleDbConnection)
        Dim sSQL As String
        Dim oCommand As OleDbCommand
        Dim nResult As Integer

        sSQL = String.Format("ALTER TABLE [T_TrainDoc]" & _
                             "Add [TrainSpecific] LOGICAL ")
        Try
            oCommand = New OleDbCommand(sSQL, oConnection)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
        Try
            oCommand.ExecuteNonQuery()
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try

        sSQL = String.Format("UPDATE [T_Version] SET [Value] = '" & 2 & "' WHERE [Version] = 'Database';")
        Try
            oCommand = New OleDbCommand(sSQL, oConnection)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
        Try
            nResult = oCommand.ExecuteNonQuery()
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try

        If (nResult <> 1) Then
            Throw New Exception("ErrorDBUpdateToNewVersionFailed")
        End If
    End Sub

    ''' <summary>
    ''' Widens BatchName to TEXT(128), the size CreateDBTables uses. The Database row is then set to
    ''' 3, under the same one-row check.
    ''' </summary>
    Private Sub Update_From_2_To_3(ByVal oConnection As OleDbConnection)
        Dim sSQL As String
        Dim oCommand As OleDbCommand
        Dim nResult As Integer

        sSQL = String.Format("ALTER TABLE [T_TrainDoc] " & _
                             "ALTER COLUMN [BatchName] TEXT(128)")
        Try
            oCommand = New OleDbCommand(sSQL, oConnection)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
        Try
            oCommand.ExecuteNonQuery()
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try

        sSQL = String.Format("UPDATE [T_Version] SET [Value] = '" & 3 & "' WHERE [Version] = 'Database';")
        Try
            oCommand = New OleDbCommand(sSQL, oConnection)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
        Try
            nResult = oCommand.ExecuteNonQuery()
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try

        If (nResult <> 1) Then
            Throw New Exception("ErrorDBUpdateToNewVersionFailed")
        End If
    End Sub

    ''' <summary>
    ''' Friend so that code outside this class in the same assembly can test the connection before
    ''' using it.
    ''' </summary>
    Friend Sub CheckConnection()
        If m_Connection Is Nothing Then
            Throw New Exception("ErrorDBConnectionClosed")
        End If
    End Sub

    ''' <summary>
    ''' Catalog.Create builds the empty .mdb file. A separate OleDbConnection is then opened with
    ''' the same string and becomes the instance's connection.
    ''' </summary>
    Private Function CreateDatabaseFile(ByVal Filename As String) As OleDbConnection
        Dim oCatalog As New ADOX.Catalog
        Dim sConStr As String

        sConStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Filename & _
                    ";Jet OLEDB:Engine Type=5;Jet OLEDB:Database Password=" & PASSWORD & ";"

        oCatalog.Create(sConStr)
        Dim oConnection As OleDbConnection = New OleDbConnection(sConStr)
        oConnection.Open()
        m_DBFilename = Filename
        Return oConnection


    End Function

    ''' <summary>
    ''' Checks that the file exists and is not read-only first, so both cases fail with a localized
    ''' message before any connection attempt.
    ''' </summary>
    Private Function OpenDatabase(ByVal Filename As String) As OleDbConnection

        Dim sConStr As String
        Dim oFileInfo As FileInfo
        Dim oConnection As OleDbConnection = Nothing
        Dim blnContinue As Boolean
        Dim oStartTime As DateTime
        Dim oCurrentTime As DateTime
        Dim oElapsedTime As TimeSpan
        Dim dblElapsedTime As Double
        Dim oHighAvailability As CscHighAvailability

        If Not File.Exists(Filename) Then
            Throw New Exception(String.Format(m_oResMgr.GetString("ErrorDatabaseNotExists"), Filename))
        End If

        oFileInfo = New FileInfo(Filename)
        If (oFileInfo.Attributes And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
            Throw New Exception(String.Format(m_oResMgr.GetString("ErrorDatabaseIsReadOnly"), Filename))
        End If

        sConStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Filename & _
                    ";Jet OLEDB:Engine Type=5;OLE DB Services = -2;Persist Security Info=False;Jet OLEDB:Database Password=" & PASSWORD & ";"

        oStartTime = Now
        blnContinue = True
        oHighAvailability = New CscHighAvailability
        Dim blnHA_active As Boolean = oHighAvailability.IsActive

        ' Without high availability, the first failure is rethrown. With it, the method sleeps and
        ' retries. For example, with 1000 ms between retries and a 5-second limit, attempts run
        ' about once a second until a failure after the sleep finds more than 5 seconds elapsed,
        ' and then Timeout is thrown.
        Do While blnContinue
            Try
                oConnection = New OleDbConnection(sConStr)
                oConnection.Open()
                blnContinue = False
            Catch ex As Exception
                ' Each failed connection is disposed before the next attempt creates a new one.
                If oConnection IsNot Nothing Then
                    oConnection.Dispose()
                End If

                blnContinue = blnHA_active
                If blnContinue Then
                    System.Threading.Thread.Sleep(oHighAvailability.MilliSecondsBetweenRetries)
                Else
                    Throw ex
                End If
            End Try
            oCurrentTime = Now()
            oElapsedTime = oCurrentTime.Subtract(oStartTime)
            dblElapsedTime = oElapsedTime.TotalSeconds
            ' The retry budget counts from the first attempt, not from the last retry; it is
            ' checked only after a failed attempt that is about to be retried.
            If blnContinue AndAlso dblElapsedTime > oHighAvailability.MaxRetrySeconds Then
                Throw New Exception(m_oResMgr.GetString("Timeout"))
            End If
        Loop

        m_DBFilename = Filename
        Return oConnection

    End Function

    ''' <summary>
    ''' Builds the version-3 schema directly: BatchName TEXT(128) and a TrainSpecific column, the
    ''' same state the upgrade steps produce. T_Version holds name/value pairs with a unique Version
    ''' key.
    ''' </summary>
    Private Sub CreateDBTables(ByVal oConnection As OleDbConnection)
        Dim sSQL As String
        Dim oCommand As OleDbCommand

        sSQL = "CREATE TABLE " & "[T_Version] ( [Version] " & _
                 "TEXT(100) NOT NULL CONSTRAINT T_Version_Version UNIQUE, " & _
                 "[Value] Text(100) NOT NULL);"

        oCommand = New OleDbCommand(sSQL, oConnection)
        oCommand.ExecuteNonQuery()

        sSQL = "CREATE TABLE [T_TrainDoc] ( [ID] AUTOINCREMENT PRIMARY KEY, " & _
                 "[XDCFilename] TEXT(" & 64 & ") NOT NULL, " & _
                 "[Completed] LOGICAL,  " & _
                 "[BatchClassName] TEXT(" & 32 & "), " & _
                 "[BatchName] TEXT(" & 128 & "), " & _
                 "[NTUsername] TEXT(" & 64 & "), " & _
                 "[NTStation] TEXT(" & 32 & "), " & _
                 " " & _
                 "[TrainExtraction] LOGICAL,  " & _
                 "[TrainClassification] LOGICAL,  " & _
                 "[TrainSpecific] LOGICAL,  " & _
                 "[Comment] Memo,  " & _
                 "[GroupValue] TEXT(" & 64 & "), " & _
                 "[InsertDate] Date,  " & _
                 "[PageCount] Integer );"

        oCommand = New OleDbCommand(sSQL, oConnection)
        oCommand.ExecuteNonQuery()

        ' The upgrade steps only ever update the row whose Version is 'Database'.
        sSQL = "INSERT INTO [T_Version] ([Version], [Value]) VALUES ('Product', 'Tourmalet 4.0');"
        oCommand = New OleDbCommand(sSQL, oConnection)
        oCommand.ExecuteNonQuery()

        ' Written from UPDATE_TO_VERSION, while CheckForUpdate requires exactly 3. The two must
        ' agree.
        sSQL = "INSERT INTO [T_Version] ([Version], [Value]) VALUES ('Database', '" & UPDATE_TO_VERSION.ToString & "');"
        oCommand = New OleDbCommand(sSQL, oConnection)
        oCommand.ExecuteNonQuery()

    End Sub

End Class
End Namespace
