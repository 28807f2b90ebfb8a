' Collects the string keys and path lookups used across the Mailroom code: module IDs, registry
' roots, format patterns, batch-class setting names and XValue keys. Server, local and exe paths
' are read once from the Ascent Capture key under HKLM and cached in private fields. DbPath and
' PublishPath build on ServerPath in a chain and create each folder the first time its path is
' computed. CreateGUIDStr fills a 16-byte structure through OLE32 and formats it as a braced GUID
' string. LoadProject resolves a project file, prompting with a file dialog when none is given,
' and GetTimeStampAsFileTime turns a file's last write time into a Long.
Imports Galtarix.Capture.Backend
Imports Galtarix.Cascade.Project
Imports Microsoft.Win32
Imports Galtarix.Mailroom.Logger
Imports Galtarix.Mailroom.Common
Imports System.Windows.Forms

''' <summary>
''' As a VB module, every public member here is reachable unqualified from importing code. The
''' cached path fields live for the whole process, so a path read once is not read again even if the
''' registry changes.
''' </summary>
Public Module [Global]

    '*******************************************************************
    ' General constants
    '*******************************************************************
    ' Modules
    Public Const MODULE_MAILROOM_UNIQUEID_INST1 = "LCI.Mailroom"
    Public Const MODULE_MAILROOM_UNIQUEID_INST2 = "LCI.MailroomInst2"
    Public Const MODULE_VALIDATION_UNIQUEID = "LCI.Validation"
    Public Const MODULE_VERIFICATION_UNIQUEID = "Galtarix.Verification"
    Public Const MODULE_DOCUMENTREVIEW_UNIQUEID = "Galtarix.DocumentReview"
    Public Const MODULE_KBMODULE_UNIQUEID = "LCI.KBModule"
    Public Const MODULE_CORRECTION_UNIQUEID = "Galtarix.Correction"

    ' Field Delimiters
    Public Const FIELD_DELIMITER_1 = "__FIELDS1__"
    Public Const FIELD_DELIMITER_2 = "__FIELDS2__"

    ' Registry path for the current transformation 4.0 version
    Public Const HKLM_REG_ROOT_ASCENT = "SOFTWARE\Galtarix Image Products\Ascent Capture\3.0"
    ''' <summary>
    ''' The locator and server keys sit under REG_ROOT_TRANSFORMATION, as do the validation,
    ''' verification, correction and document review roots below. The path functions in this module
    ''' read only HKLM_REG_ROOT_ASCENT.
    ''' </summary>
    Public Const HKLM_REG_KEY_LOCATOR As String = "SOFTWARE\Galtarix\Transformation\4.0\Locators"
    Public Const HKLM_REG_ROOT_SERVER As String = "SOFTWARE\Galtarix\Transformation\4.0\Server"
    Public Const REG_ROOT_TRANSFORMATION As String = "SOFTWARE\Galtarix\Transformation\4.0"
    Public Const REG_ROOT_TRANSFORMATION_WITHOUTVERSION As String = "SOFTWARE\Galtarix\Transformation"
    Public Const REG_ROOT_VALIDATION As String = "SOFTWARE\Galtarix\Transformation\4.0\Validation"
    Public Const REG_ROOT_VERIFICATION As String = "SOFTWARE\Galtarix\Transformation\4.0\Verification"
    Public Const REG_ROOT_CORRECTION As String = "SOFTWARE\Galtarix\Transformation\4.0\Correction"
    Public Const REG_ROOT_DOCUMENTREVIEW As String = "SOFTWARE\Galtarix\Transformation\4.0\DocumentReview"
    Public Const REG_USERNAME_AC As String = "Username"
    ''' <summary>
    ''' These two are value names to read inside a key, not key paths.
    ''' </summary>
    Public Const REG_PASSWORD_AC As String = "PasswordAC"

    'minutes & seconds
    Public Const FORMAT_MIN_SEC As String = "nn:ss"

    'hours minutes & seconds
    Public Const FORMAT_HOUR_MIN_SEC As String = "hh:mm:ss"
    ''' <summary>
    ''' "T" is the .NET standard long-time pattern, so its output follows the current culture,
    ''' whereas "hh:mm:ss" above is fixed and uses a 12-hour hour.
    ''' </summary>
    Public Const FORMAT_LOCAL_HOUR_MIN_SEC As String = "T"

    'hours minutes.sec.millsec
    Public Const FORMAT_LOCAL_HOUR_MIN_SEC_MILLISEC As String = "HH:mm:ss.fff"

    'maximum number of digits
    Public Const FORMAT_8 As String = "00000000"
    ''' <summary>
    ''' Zero-padding patterns: 7.ToString(FORMAT_4) gives "0007", while a wider number such as 12345
    ''' is printed in full rather than cut to four digits.
    ''' </summary>
    Public Const FORMAT_4 As String = "0000"
    Public Const FORMAT_2 As String = "00"

    'number format
    Public Const FORMAT_PERCENT As String = "Percent"
    ''' <summary>
    ''' Both percent constants hold the VB named format "Percent", so Format(0.25, FORMAT_PERCENT2)
    ''' gives the same "25.00%" as the first.
    ''' </summary>
    Public Const FORMAT_PERCENT2 As String = "Percent"

    'format of time progress
    Public Const FORMAT_SEC As String = "s"

    'Source types
    Public Const SOURCE_TYPE_PDF As String = "PDF"
    Public Const SOURCE_TYPE_TIFF As String = "TIFF"

    ' Log file
    Public Const LOGFILEEXTENSION As String = ".txt"
    Public Const LOGFILEPREFIX As String = "ktm_log"
    Public Const KBMLOGFILEPREFIX As String = "kbmodule_log"
    ''' <summary>
    ''' LogFilePath joins this folder name to LocalPath; with a LocalPath of C:\Local the log folder
    ''' is C:\Local\Logs.
    ''' </summary>
    Public Const LOGFILEFOLDER As String = "Logs"
    Public Const TOURMALET_FIELDTYPE As String = "ExtractionFieldType"
    Public Const AEX_FILE As String = "Mailroom.aex"

    '*******************************************************************
    ' Batch class constants
    '*******************************************************************

    ' CSS' Batch class
    Public Const CSS_BC_PROJECT As String = "TM.Project"
    ''' <summary>
    ''' Each string here is a lookup name, so changing one changes which stored entry is read.
    ''' </summary>
    Public Const CSS_BC_PROJECT_TMP As String = "TM.ProjectTemp"
    Public Const CSS_BC_PROJECTIMPORTED As String = "TM.ProjectImported"
    Public Const CSS_BC_PROJECTEXPORTED As String = "TM.ProjectExported"
    Public Const CSS_BC_PUBLISHFOLDER As String = "TM.PublishFolder"
    Public Const CSS_BC_SYNC_TIMESTAMP As String = "TM.SyncTimeStamp"
    Public Const CSS_BC_PROJECT_LASTTIMESAVED As String = "TM.ProjectLastSaved"
    ''' <summary>
    ''' The same string is defined again as CSS_BATCH_PROJECTCHECKSUM, so both constants address one
    ''' entry.
    ''' </summary>
    Public Const CSS_BC_PROJECTCHECKSUM As String = "TM.ProjectCheckSum"

    Public Const CSS_BC_GUID As String = "TM.GUID"

    Public Const CSS_BC_COPYPROJECT As String = "TM.COPYPROJECT"
    Public Const CSS_BC_CREATEFIELDXVALUES As String = "TM.CreateFieldXValues"
    Public Const CSS_BC_EXPOSEUNIQUEID As String = "TM.ExposeUniqueID"
    Public Const CSS_BC_SUPPRESSREPORTING As String = "TM.SuppressReporting"

    Public Const CSS_BC_ALLOWBATCHEDITING As String = "TM.AllowBatchEditing"

    Public Const CSS_BC_ALLOWDELETE As String = "TM.AllowDelete"
    Public Const CSS_BC_DRALLOWDELETE As String = "TM.DRAllowDelete"
    Public Const CSS_BC_DRALLOWSCRIPTING As String = "TM.DRAllowScripting"
    Public Const CSS_BC_DRALLOWCOPYPASTE As String = "TM.AllowCopyPaste"
    Public Const CSS_BC_DRENABLEDOCSORT As String = "TM.EnableDocSort"
    Public Const CSS_BC_ALLOWANNOTATIONS As String = "TM.AllowAnnotations"
    Public Const CSS_BC_DRALLOWANNOTATIONS As String = "TM.DRAllowAnnotations"
    Public Const CSS_BC_VERALLOWANNOTATIONS As String = "TM.VERAllowAnnotations"
    Public Const CSS_BC_ALLOWADD As String = "TM.AllowAddDoc"
    Public Const CSS_BC_ALLOWCOPY As String = "TM.AllowCopyDoc"
    Public Const CSS_BC_ALLOWAUTOFOLDERING As String = "TM.AllowAutoFoldering"
    Public Const CSS_BC_ALLOWONLINELEARNING As String = "TM.AllowOnlineLearning"
    Public Const CSS_BC_ALLOWSCRIPTING As String = "TM.AllowScripting"
    Public Const CSS_BC_SUPPORTACIS As String = "TM.SupportACIS"
    Public Const CSS_BC_VERALLOWSCRIPTING As String = "TM.VERAllowScripting"

    Public Const CSS_BC_DELIMITERVER As String = "TM.DELVER"
    Public Const CSS_BC_MAXFOLDERLEVEL As String = "TM.MaxFolderLevel"
    Public Const CSS_BC_ASSIGNEDFOLDERS As String = "TM.AssignedFolders"
    Public Const CSS_BC_BATCHFIELDS As String = "TM.BatchFields"
    Public Const CSS_BC_BATCHDISPLAYFIELDS As String = "TM.BatchDisplayFields"

    Public Const CSS_BC_CAPTUREVERSION As String = "TM.PublishCaptureVersion"

    Public Const CSS_BC_DELETEEMPTYBATCHONCLOSE As String = "TM.DeleteEmptyBatchOnClose"
    Public Const CSS_BC_IMPORTBARCODESONCLOSE As String = "TM.ImportBarcodesOnClose"

    Public Const CSS_BC_1ST_SERVER_DO_EXTRACTION As String = "TM.1stServer.DoExtraction"
    Public Const CSS_BC_2ND_SERVER_REPEAT_AUTO_FOLDERING As String = "TM.2ndServer.RepeatAutoFoldering"

    Public Const CSS_IMPORT_PDF As String = "TM.ImportPDF"

    ' Flags
    Public Const FLAG_BATCH_SEPARATED As String = "BatchSeparated.Flag"

    ' Filenames
    Public Const FOLDER_FILENAME As String = "Folder.xfd"

    ' Document Class
    Public Const CSS_DC_CLASSES As String = "TM.DocClass_Classes"
    Public Const CSS_DC_EXTRACTIONFIELDS As String = "TM.ExtractionFields"
    Public Const CSS_DC_TABLES As String = "TM.Tables"
    Public Const CSS_DC_CLASSIFICATIONRESULT_INDEXFIELD As String = "TM.ClassificationResultIndexField"
    Public Const CSS_DC_DISPLAYFIELDS As String = "TM.DocumentClassDisplayFields"

    ' Batch Fields
    Public Const CSS_FC_DISPLAYFIELDS As String = "TM.FolderClassDisplayFields"
    Public Const CSS_FC_FOLDERLEVEL = "TM.FolderLevel"
    Public Const CSS_FC_FOLDERFIELDS = "TM.FolderFields"
    
    ' Folder
    Public Const CSS_FT_TMCLASS As String = "TM.Class"

    ' Indicius Independant Batch Level
    Public Const CSS_BATCH_INDICIUS As String = "Neurascript.Global.BatchOpenedByINDICIUS"
    Public Const INDICIUS_RECOGNITION As String = "Neurascript.IForm"

    'Project Sync Related
    Public Const CSS_BATCH_PROJECTCHECKSUM As String = "TM.ProjectCheckSum"

    'Encoding setting
    Public Const CSS_BATCH_ENCODING As String = "TM.Encoding"

    'Reporting setting
    Public Const CSS_BATCH_REPORTING As String = "TM.Reporting"

    ' CSS' Field definition
    Public Const CSS_FLD_XGUID As String = "TM.XGUID"
    Public Const CSS_FLD_VALID As String = "TM.Valid"
    Public Const CSS_FLD_VERIFIED As String = "TM.Verified"

    ' CSS' Document
    Public Const CSS_DOC_CLASSIFIED As String = "TM.Classified"
    Public Const CSS_DOC_EXTRACTED As String = "TM.Extracted"
    ''' <summary>
    ''' The document-level valid, verified and XGUID keys reuse the field-level strings TM.Valid,
    ''' TM.Verified and TM.XGUID, so documents and fields use identical names.
    ''' </summary>
    Public Const CSS_DOC_ISVALID As String = "TM.Valid"
    Public Const CSS_DOC_VERIFIED As String = "TM.Verified"
    Public Const CSS_DOC_MUSTBESEPARATED As String = "TM.MustBeSeparated"
    Public Const CSS_DOC_CREATEDFROMLOOSEPAGES As String = "TM.DocForLoosePages"
    Public Const CSS_DOC_XGUID As String = "TM.XGUID"
    Public Const CSS_DOC_INDICIUS_SYSTEM_DOCUMENT_TYPE As String = "Neurascript.Global.DocumentType"
    '*******************************************************************
    ' XValues
    '*******************************************************************

    'shared xvalues with mobile
    Public Const CSS_TRANSFORMATION_REPORTS_CLASSIFICATION_CONFIDENT As String = "Galtarix.Transformation.Reports.ClassificationIsConfident"
    ''' <summary>
    ''' These report keys are fully qualified dotted names rather than entries under the TM. prefix.
    ''' </summary>
    Public Const CSS_TRANSFORMATION_REPORTS_CLASSIFICATION_CONFIDENCE As String = "Galtarix.Transformation.Reports.ClassificationConfidence"
    Public Const CSS_TRANSFORMATION_REPORTS_SUGGESTED_DOC_TYPE As String = "Galtarix.Transformation.Reports.SuggestedDocumentType"
    Public Const CSS_TRANSFORMATION_REPORTS_CLASSIFICATION_REVIEW_OUTCOME As String = "Galtarix.Transformation.Reports.ClassificationReviewOutcome"

    ' Doc Level
    Public Const XVALUE_DOCGUID As String = "__DOCGUID"

    ' Folder Level
    Public Const XVALUE_FLDGUID As String = "__FLDGUID"

    ' OnClose AC
    Public Const XVALUE_AC_FORMTYPE As String = "AC_FORMTYPE"
    ''' <summary>
    ''' These prefixes end in an underscore, so any text appended to them stays visibly separated
    ''' from the prefix.
    ''' </summary>
    Public Const XVALUE_AC_FIELD_PREFIX As String = "AC_FIELD_"
    Public Const XVALUE_AC_CSS_PREFIX As String = "AC_CSS_"
    Public Const XVALUE_AC_CSS_PAGE As String = "PAGE"
    ''' <summary>
    ''' Composite format string: String.Format(XVALUE_AC_CSS_PAGE_SUFFIX, 3) yields "PAGE3_".
    ''' </summary>
    Public Const XVALUE_AC_CSS_PAGE_SUFFIX As String = "PAGE{0}_"
    Public Const XVALUE_AC_TABLE_PREFIX As String = "AC_TABLE_"
    Public Const XVALUE_AC_ROW_PREFIX As String = "_ROW_"
    Public Const XVALUE_AC_REJECTED_PREFIX As String = "AC_REJECTED_"
    ''' <summary>
    ''' The full rejection keys for documents and pages all begin with XVALUE_AC_REJECTED_PREFIX, so
    ''' a prefix match on that constant also finds them.
    ''' </summary>
    Public Const XVALUE_AC_REJECTED_DOCUMENT As String = "AC_REJECTED_DOCUMENT"
    Public Const XVALUE_AC_REJECTED_DOCUMENT_NOTE As String = "AC_REJECTED_DOCUMENT_NOTE"
    Public Const XVALUE_AC_REJECTED_PAGE As String = "AC_REJECTED_PAGE"
    Public Const XVALUE_AC_REJECTED_PAGE_NOTE As String = "AC_REJECTED_PAGE_NOTE"

    Public Const XVALUE_AC_BATCHNAME As String = "AC_BATCH_NAME"
    Public Const XVALUE_AC_BATCHCLASSNAME As String = "AC_BATCH_CLASS_NAME"
    Public Const XVALUE_AC_BATCHPRIORITY As String = "AC_BATCH_PRIORITY"
    Public Const XVALUE_AC_BATCHIMAGEDIRECTORY As String = "AC_IMAGE_DIRECTORY"
    Public Const XVALUE_AC_EXTERNALBATCHID As String = "AC_EXTERNAL_BATCHID"
    Public Const XVALUE_AC_BATCHGUID As String = "AC_BATCH_GUID"
    Public Const XVALUE_AC_BATCHCREATIONDATETIME As String = "AC_BATCH_CREATIONDATETIME"
    Public Const XVALUE_AC_BATCHCREATIONSITENAME As String = "AC_BATCH_CREATIONSITENAME"
    Public Const XVALUE_AC_BATCHCREATIONUSERID As String = "AC_BATCH_CREATIONUSERID"
    Public Const XVALUE_AC_BATCHOPERATORUSERID As String = "AC_BATCH_OPERATORUSERID"
    Public Const XVALUE_AC_BATCHWINDOWSUSERNAME As String = "AC_BATCH_WINDOWSUSERNAME"
    Public Const XVALUE_AC_BATCHUSERNAME As String = "AC_BATCH_USERNAME"
    Public Const XVALUE_AC_BATCHUSERID As String = "AC_BATCH_USERID"
    Public Const XVALUE_AC_UNIQUEID As String = "AC_UNIQUEID"

    ' Indicate that the Document, Folder, Batch should be sent to a specific Queue (DocumentRouting script, instead of a specific Folder)
    Public Const XVALUE_DOCROUTING As String = "KTM_DOCUMENTROUTING"
    ' Value is the name of the Queue
    Public Const XVALUE_DOCROUTING_QUEUE As String = "KTM_DOCUMENTROUTING_QUEUE_"
    ' Calculated value of __ROUTEQUEUE_ to send all documents The folder to in the existing batch (or batchclass)
    Public Const XVALUE_DOCROUTING_QUEUE_THISBATCH As String = "KTM_DOCUMENTROUTING_QUEUE_THISBATCH"
    ' Indicate that the Document / Folder should be sent to another Batch
    ' Value is the name of the Batch class
    Public Const XVALUE_DOCROUTING_BATCHNAME As String = "KTM_DOCUMENTROUTING_BATCHNAME_"
    ''' <summary>
    ''' This key ends in an underscore, like the queue and batch-name prefixes above.
    ''' </summary>
    Public Const XVALUE_DOCROUTING_NEWBATCHCLASS As String = "KTM_DOCUMENTROUTING_NEWBATCHCLASS_"

    Public Const XVALUE_ROOTFOLDER_NOT_INITIALIZED As String = "KTM_ROOTFOLDER_NOT_INITIALIZED"

    ' indicate that the css's messages should be refreshed after change of project's configured batch class 
    Public Const XVALUE_AC_CSS_PROJECTCHECKSUM_FOR_BATCHCLASS_REFRESH As String = "AC_CSS_PROJECTCHECKSUM"

    ' AC
    Public Const LOCAL_DB_FOLDER As String = "TransformationDB"
    ''' <summary>
    ''' PublishPath places this folder under DbPath, which gives
    ''' ServerPath\TransformationDB\Projects.
    ''' </summary>
    Public Const PUBLISH_FOLDER As String = "Projects"

    ''' <summary>
    ''' These are per-process caches for the path functions. Len treats Nothing as 0, so a field
    ''' that is Nothing or empty triggers a fresh lookup on the next call.
    ''' </summary>
    Private _aexPath As String
    Private _dbPath As String
    Private _exePath As String
    Private _serverPath As String
    Private _publishPath As String
    Private _localPath As String
    Private _logFilePath As String

    'GUID
    Private Structure GUID
        ''' <summary>
        ''' The marshaler copies this field as an inline block of exactly 16 bytes, matching the
        ''' native GUID layout. The array must therefore be allocated before the structure is
        ''' passed.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=16)> Public Bytes() As Byte
    End Structure

    'Delcaration for GUID
    Private Declare Function CoCreateGuid Lib "OLE32.dll" (ByRef tGUID As GUID) As Integer
    ''' <summary>
    ''' The last argument is the buffer capacity in characters. The return value counts the
    ''' characters written, including the terminating null, or is 0 when the buffer is too small.
    ''' </summary>
    Private Declare Unicode Function StringFromGUID2 Lib "OLE32.dll" (ByRef tGUID As GUID, ByVal lpszString As String, ByVal lMax As Integer) As Integer

    ''' <summary>
    ''' Members take the default values 0, 1 and 2 in declaration order, so reordering them changes
    ''' their numeric values.
    ''' </summary>
    Public Enum Tasks As Integer
        Tasknext
        TaskAbort
        TaskContinuous
    End Enum


    '************************************************************************
    '   Creates GUIDs with Galtarix compliant formatting
    '************************************************************************
    Public Function CreateGUIDStr() As String
        Dim GUID As GUID
        Dim sGUID As String
        Dim ucLength As Integer

        ' ReDim to 15 gives the 16 elements (indexes 0 to 15) that the SizeConst marshaling
        ' requires before CoCreateGuid is called.
        ReDim GUID.Bytes(15)
        ' A braced GUID needs 38 characters plus a null, so a 78-character buffer leaves ample
        ' room.
        sGUID = Space$(78)
        CoCreateGuid(GUID)
        ucLength = StringFromGUID2(GUID, sGUID, Len(sGUID))
        ' The returned length includes the terminating null, so subtracting 1 keeps only the text.
        ' A return of 39 yields the 38-character form {xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx}.
        CreateGUIDStr = Left$(sGUID, ucLength - 1)

    End Function

    Public Function ServerPath() As String
        ' With an empty cache, the call opens the key read-only and Using closes it. GetValue
        ' returns Nothing for a missing value, which leaves the cache empty so the next call reads
        ' the registry again.
        If Len(_serverPath) = 0 Then
            Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(HKLM_REG_ROOT_ASCENT)
                _serverPath = key.GetValue("ServerPath")
            End Using
        End If
        ServerPath = _serverPath
    End Function

    Public Function LocalPath() As String
        ' Same read-once pattern as ServerPath, using the LocalPath value; LogFilePath is derived
        ' from this result.
        If Len(_localPath) = 0 Then
            Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(HKLM_REG_ROOT_ASCENT)
                _localPath = key.GetValue("LocalPath")
            End Using
        End If
        LocalPath = _localPath
    End Function

    Public Function ExePath() As String
        ' Same read-once pattern as ServerPath, using the ExePath value.
        If Len(_exePath) = 0 Then
            Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(HKLM_REG_ROOT_ASCENT)
                _exePath = key.GetValue("ExePath")
            End Using
        End If
        ExePath = _exePath
    End Function

    Public Function DbPath() As String
        If Len(_dbPath) = 0 Then
            ' The path is derived from ServerPath, so \\server\share becomes
            ' \\server\share\TransformationDB. The directory check runs only when the path is
            ' first computed, so a folder removed later is not recreated here.
            _dbPath = ServerPath() & "\" & LOCAL_DB_FOLDER
            If Not System.IO.Directory.Exists(_dbPath) Then System.IO.Directory.CreateDirectory(_dbPath)
        End If
        DbPath = _dbPath
    End Function

    Public Function LogFilePath() As String
        If Len(_logFilePath) = 0 Then
            ' Unlike DbPath and PublishPath, this builds the path without creating the folder.
            _logFilePath = LocalPath() & "\" & LOGFILEFOLDER
        End If
        LogFilePath = _logFilePath
    End Function

    Public Function PublishPath() As String
        If Len(_publishPath) = 0 Then
            ' Calling DbPath first ensures the TransformationDB folder exists before its Projects
            ' subfolder is checked and created.
            _publishPath = DbPath() & "\" & PUBLISH_FOLDER
            If Not System.IO.Directory.Exists(_publishPath) Then System.IO.Directory.CreateDirectory(_publishPath)
        End If
        PublishPath = _publishPath
    End Function

    ''' <summary>
    ''' Returns Nothing in two cases. If the user cancels the dialog, sError is left as passed in;
    ''' if loading throws, sError is set to the exception message. Callers can tell the two apart by
    ''' checking sError.
    ''' </summary>
    Public Function LoadProject(ByVal loadOptions As CscLoadOptions, Optional ByVal sProjectFilename As String = "", Optional ByRef sError As String = "") As CscProject
        ' The dialog object is created even when a file name is supplied. It is disposed on the
        ' cancel path, and otherwise right after the prompt step.
        Dim fd As New OpenFileDialog

        If Len(sProjectFilename) = 0 Then
            With fd
                .CheckFileExists = True
                .DefaultExt = "fpr"
                .Filter = modMain.ProjectFileFilter
                .FilterIndex = 1
                .Multiselect = False
                .Title = My.Resources.modGlobal_lng.OpenProjectDlgTitle
                ' Any result other than OK, such as Cancel, ends the call with Nothing.
                If .ShowDialog() = DialogResult.OK Then
                    sProjectFilename = .FileName
                Else
                    fd.Dispose()
                    Return Nothing
                End If
            End With
        End If
        fd.Dispose()

        Try
            Dim project As New CscProjectClass
            project.LoadOptions = loadOptions
            ' Start and End entries bracket a successful load; if LoadConfiguration throws, only
            ' the error entry in the handler is written.
            ApplicationLogger.LogInformation("modGlobal", "LoadProject", String.Format("Loading project: {0}", sProjectFilename), MethodStartEnd.Start)
            ' The project is loaded against whichever configuration set the default CaptureBackend
            ' reports as active at the moment of the call.
            project.LoadConfiguration(sProjectFilename, CaptureBackend.Default.Configuration.ActiveConfigurationSet)
            ApplicationLogger.LogInformation("modGlobal", "LoadProject", String.Format("Loading project: {0}", sProjectFilename), MethodStartEnd.[End])
            Return project
        Catch ex As Exception
            ApplicationLogger.LogInformation("modGlobal", "LoadProject", String.Format("Error while loading project: {0}, Error: {1}", sProjectFilename, ex.Message), MethodStartEnd.None)
            sError = ex.Message
            Return Nothing
        End Try
    End Function

    Public Function GetTimeStampAsFileTime(path As String) As Long
        ' FileInfo does not require the file to exist; the constructor throws only for malformed
        ' paths.
        Dim fInfo As System.IO.FileInfo = New System.IO.FileInfo(path)
        If fInfo Is Nothing Then
            Return Nothing
        End If

        ' ToFileTime counts 100-nanosecond ticks from the Windows file-time epoch in UTC, so two
        ' results compare directly as Long values. For a missing file, .NET reports the epoch
        ' itself, so the result is 0.
        Return fInfo.LastWriteTime.ToFileTime()
    End Function

End Module
