' Builds and maintains the in-memory XML folder tree (Folder.xfd in the batch image path) so that
' it matches the batch's documents and folders, and checks whether the batch was created with the
' current project. InitializeRootFolder drives the flow: it loads the folder file, compares
' project checksums, strips rejection values and runs the GUID-based consistency check. If the
' check passes, field values are copied from the batch into the existing tree. If it fails, the
' tree is rebuilt from the batch and orphaned .xdc and .oll files are deleted. The shared state is
' m_oXRootFolder, m_Project and m_bXFolderReInitialized; the last one decides whether the result
' is written back to disk.
Imports System.IO
Imports System.Reflection

Imports Galtarix.Cascade.XDoc

Imports Galtarix.AC7.BatchData
Imports Galtarix.AC7.Mailroom.Common
Imports Galtarix.AC7.Mailroom.Common.Global
Imports Galtarix.Mailroom.Common.HAFileOperations

Partial Public Class MailroomBatch
    Inherits ACBatch

#Region "Member Variables"

    ''' <summary>
    ''' Supplies the checksums (ProjectCheckSum, ProjectCheckSumForBatchclassRefresh) and the
    ''' recursive field initialisation that InitializeRootFolder and the checksum comparison rely
    ''' on.
    ''' </summary>
    Private m_Project As Galtarix.Cascade.Project.CscProject
    ''' <summary>
    ''' Passed to InternalConsistencyCheck as bDoDocumentConsistencyCheck, so per-document checks
    ''' run only when this is True.
    ''' </summary>
    Private m_bIsModuleUserInteractive As Boolean
    ''' <summary>
    ''' Reset to False at the start of InitializeRootFolder and set to True whenever the tree is
    ''' rebuilt from the batch; when True it forces a save at the end of InitializeRootFolder.
    ''' </summary>
    Private m_bXFolderReInitialized As Boolean


#End Region

#Region "Eventdeclarations/Eventcallbacks of this class"

#End Region


#Region "Private methods"

    ''' <summary>
    ''' Strips routing data: the KTM_DOCUMENTROUTING value from every document and folder reached by
    ''' global index, which covers nested levels, plus the per-queue, batch-name and new-batch-class
    ''' routing keys on the root. The file is written only when something actually changed.
    ''' </summary>
    Private Sub RemoveDocumentRoutingInformation(ByVal oXRootFolder As CscXFolder)
        Dim i As Integer

        For i = 0 To oXRootFolder.GetTotalDocumentCount - 1
            Dim oXDocument As CscXDocInfo
            oXDocument = oXRootFolder.GetDocInfoByGlobalIndex(i)
            If oXDocument.XValues.ItemExists("KTM_DOCUMENTROUTING") Then
                oXDocument.XValues.Delete("KTM_DOCUMENTROUTING")
            End If
        Next

        For i = 0 To oXRootFolder.GetTotalFolderCount - 1
            Dim oXFolder As CscXFolder
            oXFolder = oXRootFolder.GetFolderByGlobalIndex(i)
            If oXFolder.XValues.ItemExists("KTM_DOCUMENTROUTING") Then
                oXFolder.XValues.Delete("KTM_DOCUMENTROUTING")
            End If
        Next

        ' Runs backwards because each Delete shifts the later indexes down; a forward loop would
        ' skip the value that follows each deleted one.
        For i = oXRootFolder.XValues.Count - 1 To 0 Step -1
            Dim oXValue As CscXValue
            oXValue = oXRootFolder.XValues.ItemByIndex(i)
            ' Only keys with the trailing underscore match these branches, so a key equal to a
            ' bare prefix such as KTM_DOCUMENTROUTING_BATCHNAME is kept.
            If oXValue.Key.StartsWith("KTM_DOCUMENTROUTING_QUEUE" & "_") Or oXValue.Key = "KTM_DOCUMENTROUTING_QUEUE" & "_THISBATCH" Then
                oXRootFolder.XValues.Delete(oXValue.Key)
            ElseIf oXValue.Key.StartsWith("KTM_DOCUMENTROUTING_BATCHNAME" & "_") Then
                oXRootFolder.XValues.Delete(oXValue.Key)
            ElseIf oXValue.Key.StartsWith("KTM_DOCUMENTROUTING_NEWBATCHCLASS" & "_") Then
                oXRootFolder.XValues.Delete(oXValue.Key)
            End If
        Next

        If oXRootFolder.Modified Then
            HA_SaveRootXFolder(oXRootFolder)
        End If
    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Reverse lookup in the module list: if sValue is stored as a value, its key is returned,
    ''' otherwise sValue comes back unchanged. For example, with a list containing "B" -&gt; "x",
    ''' "x" gives "B" and "y" gives "y". With duplicate values, IndexOfValue picks the first in key
    ''' order.
    ''' </summary>
    Public Function GetNextModuleID(ByVal sValue As String) As String
        Dim DefModules As SortedList(Of String, String)
        DefModules = GetDefinedBatchModules()
        If DefModules.ContainsValue(sValue) Then
            Dim sKey As String
            sKey = DefModules.Keys(DefModules.IndexOfValue(sValue))
            Return sKey
        Else : Return sValue
        End If
    End Function

    ''' <summary>
    ''' Returns True on success, and also when a server module has nothing to process (ErrorMessage
    ''' then carries an info text). It returns False with ErrorMessage set when the checksum,
    ''' synchronisation or rebuild step fails, or when a non-server module finds no folder file.
    ''' CLng in the checksum comparison can throw on non-numeric stored values, and that exception
    ''' is not caught here.
    ''' </summary>
    Public Function InitializeRootFolder(ByRef ErrorMessage As String) As Boolean
        m_bXFolderReInitialized = False

        If m_bIsModuleServer Then
            ' Early exit for an empty work list: the folder is neither loaded nor saved in this
            ' case.
            If CreateDocumentListToProcess(False) = 0 Then
                ErrorMessage = My.Resources.clsMailroomBatch_lng.Info_NoDocumentsToProcess
                Return True
            End If
        End If

        ' Makes sure an instance exists so the no-file branch below can set FileName on it before
        ' rebuilding.
        If m_oXRootFolder Is Nothing Then
            m_oXRootFolder = New CscXFolder
        End If

        If HA_DirectoryExists(Me.BatchImagePath) AndAlso System.IO.File.Exists(Me.BatchImagePath & "\Folder.xfd") Then
            m_oXRootFolder = HA_LoadRootXFolder(Me.BatchImagePath & "\Folder.xfd")
            'PM-1125
            Dim isInternalConsistencyCheck As Boolean = True
            ' The marker means the folder was created but never filled: fields are initialised
            ' from the project, the marker is removed, and the consistency result is forced to
            ' False so the tree is rebuilt from the batch.
            If m_oXRootFolder.XValues.ItemExists("KTM_ROOTFOLDER_NOT_INITIALIZED") Then
                m_Project.InitializeFolderFieldsRecursive(m_oXRootFolder)
                m_oXRootFolder.XValues.Delete("KTM_ROOTFOLDER_NOT_INITIALIZED")
                isInternalConsistencyCheck = False
            Else
                'The Project CheckSum was introduced in PM-1125
                If Not Me.CompareProjectChecksum_BatchProjectCheckSum(ErrorMessage) Then
                    ' On a checksum mismatch only the Server1 module recovers, by reloading the
                    ' batch class and storing the current checksum in the CSS; every other module
                    ' type aborts with ErrChecksumHasChanged.
                    If Me.m_ModuleType = eModuleType.ModuleTypeServer1 Then
                        InternalLog(ErrorTypes.None, "InitializeRootFolder", "The project checksum has changed.")
                        'The batch class needs to be reloaded.
                        CreateDocumentListToProcess(True)

                        'Set checksum to actual value
                        SetCSSValue("TM.ProjectCheckSum", m_Project.ProjectCheckSum.ToString())

                    Else
                        InternalLog(ErrorTypes.None, "CompareProjectChecksum_BatchProjectCheckSum", "The project checksum has changed because the project structure changed.")
                        ErrorMessage = My.Resources.clsMailroomBatch_lng.ErrChecksumHasChanged
                        Return False
                    End If
                End If


                'PM-1233
                Dim DocumentCount As Integer
                ' Rejection values (AC_REJECTED_*) are removed from every document at any depth
                ' before the consistency check runs.
                For DocumentCount = 0 To m_oXRootFolder.GetTotalDocumentCount - 1
                    DeleteDocumentXValuesWithPrefix("AC_REJECTED_", m_oXRootFolder.GetDocInfoByGlobalIndex(DocumentCount))
                Next

                ' The result picks the path below: True keeps the loaded tree and refreshes its
                ' values, False discards it and rebuilds.
                isInternalConsistencyCheck = MyClass.InternalConsistencyCheck(m_oXRootFolder, m_bIsModuleUserInteractive)
            End If

            ' Consistent structure: the loaded tree is kept and only values are copied from the
            ' batch.
            If isInternalConsistencyCheck Then
                'Batch structure is consistent -> Reload from KC Batch
                If SynchronizeKCBatchToXFolder(m_oXRootFolder, ErrorMessage) = False Then
                    Return False
                End If
            Else
                'Batch was changed within Mailroom -> Initialize from KC and add RootFolder Data
                Dim oXRootFolder_Temp As CscXFolder

                ' The old tree is handed to InitializeXFolderFromKCBatch as a data source. The new
                ' tree keeps the same file name, so the later save overwrites Folder.xfd.
                oXRootFolder_Temp = m_oXRootFolder
                m_oXRootFolder = New CscXFolder
                'Namen und Pfad der Datei holen den Sie bisher benutzt haben und neu initialisieren
                m_oXRootFolder.FileName = Me.BatchImagePath & "\Folder.xfd"
                If InitializeXFolderFromKCBatch(oXRootFolder_Temp, ErrorMessage) = False Then
                    Return False
                End If

                ' Only the KB module deletes .xdc files that no longer belong to any document in
                ' the rebuilt tree.
                If m_ModuleType = eModuleType.ModuleTypeKBModule Then
                    'ALL Files which are no longer present in the XDoc must be deleted
                    Dim FileList As SortedList(Of String, String)
                    FileList = New SortedList(Of String, String)

                    Dim iCount As Integer
                    ' FileList is keyed by the lower-cased file name, so matching ignores case.
                    ' Add throws if two documents have names that differ only by case. A file is
                    ' kept only when its stored name has the same form as the path returned by
                    ' Directory.GetFiles.
                    For iCount = 0 To m_oXRootFolder.GetTotalDocumentCount - 1
                        Dim oXDocument As CscXDocInfo
                        Dim sVal As String

                        oXDocument = m_oXRootFolder.GetDocInfoByGlobalIndex(iCount)
                        sVal = oXDocument.FileName.ToLower
                        FileList.Add(sVal, oXDocument.FileName)
                    Next

                    'Now get all XDC files
                    Dim XDCFiles() As String
                    XDCFiles = System.IO.Directory.GetFiles(Me.BatchImagePath, "*.xdc", SearchOption.AllDirectories)
                    For Each sFile As String In XDCFiles
                        'Alle Dateien die nicht in der Dokumentliste stehen altes Online Learning löschen
                        If Not FileList.ContainsKey(sFile.ToLower) Then
                            HA_DeleteFile(sFile)
                        End If
                    Next
                End If

                Dim OLLFiles() As String
                ' Runs for every module type after the .xdc cleanup, so online-learning files of
                ' .xdc files deleted just above are removed too.
                OLLFiles = System.IO.Directory.GetFiles(Me.BatchImagePath, "*.oll", SearchOption.AllDirectories)

                For Each sOLLFile As String In OLLFiles

                    ' An .oll file is kept only if a sibling with the same base name and an .xdc
                    ' extension still exists. For example, a\doc1.oll survives only while
                    ' a\doc1.xdc exists.
                    Dim sXDCFileName As String = System.IO.Path.ChangeExtension(sOLLFile, "xdc")
                    If Not System.IO.File.Exists(sXDCFileName) Then
                        HA_DeleteFile(sOLLFile)
                        InternalLog(ErrorTypes.Warning, MethodBase.GetCurrentMethod.Name, String.Format(My.Resources.clsMailroomBatch_lng.Warning_DeleteUnreferencedOnlineLearningData, sOLLFile))
                    End If

                Next

                m_bXFolderReInitialized = True

                ' The rebuilt tree may hold more or fewer documents, so the work list is
                ' recreated.
                If m_bIsModuleServer Then
                    'A new batchclass may contain more/less documents. We have to reinitialize the documentlist.
                    CreateDocumentListToProcess(False)
                End If


            End If
        Else
            ' With no Folder.xfd, only the server module may create one; it does so from the batch
            ' alone, with Nothing as the previous tree.
            If Not m_bIsModuleServer Then
                ErrorMessage = String.Format(My.Resources.clsMailroomBatch_lng.Error_XRootFolderFileNotPresent, Me.BatchImagePath & "\Folder.xfd")
                Return False
            Else
                m_oXRootFolder.FileName = Me.BatchImagePath & "\Folder.xfd"
                If InitializeXFolderFromKCBatch(Nothing, ErrorMessage) = False Then
                    Return False
                End If
                m_bXFolderReInitialized = True
            End If
        End If

        'Save the folder to disk (scripting creates it when not present).
        If m_bIsModuleServer OrElse m_bIsWeb OrElse m_bXFolderReInitialized Then
            SaveXRootFolder(m_oXRootFolder)
        End If

        Return True
    End Function

#End Region

#Region "Synchronize KC Batch to XFolder"

    ''' <summary>
    ''' Returns True when the batch's stored checksum and the project checksum differ by at most 2,
    ''' or when the project side is 0. It returns False on a larger difference or on a failure. The
    ''' batch value comes first from the CSS entry TM.ProjectCheckSum and otherwise from the legacy
    ''' folder value AC_CSS_PROJECTCHECKSUM. Only a CSS hit counts as "batch has checksum".
    ''' </summary>
    Private Function CompareProjectChecksum_BatchProjectCheckSum(ByRef ErrorMessage As String) As Boolean
        Dim bBatchHasChecksum As Boolean = False
        Dim bProjectChecksumsAreDifferent As Boolean

        Dim lBatchProjectChecksum As Long
        Dim sBatchProjectCheckSum As String = String.Empty


        'First, we need the project checksum of the batch class which was initialized to the batch by the scan module.
        lBatchProjectChecksum = 0

        'Try to get it in the CSS of the batch
        sBatchProjectCheckSum = GetCSSValue("TM.ProjectCheckSum")
        If Not (String.IsNullOrEmpty(sBatchProjectCheckSum)) Then
            ' CLng throws on a non-numeric value; this is outside any Try, so the exception
            ' reaches the caller.
            lBatchProjectChecksum = CLng(sBatchProjectCheckSum)
            bBatchHasChecksum = True
        End If

        'If we didn't get a checksum from the CSS value try to get it from the root folder
        'PM-1125
        If (bBatchHasChecksum = False) Then
            'Lade die aktuelle Summe vom Folder
            'PM-1125 -> We don't save the checksum on the folder anymore. Maybe we will need it for some time.
            If Me.XRootFolder.XValues.ItemExists("AC_CSS_PROJECTCHECKSUM") Then
                sBatchProjectCheckSum = Me.XRootFolder.XValues.ItemByName("AC_CSS_PROJECTCHECKSUM").Value
                If Not String.IsNullOrEmpty(sBatchProjectCheckSum) Then
                    lBatchProjectChecksum = CLng(sBatchProjectCheckSum)
                End If
            End If
        End If

        'Get the actual project checksum
        Dim lKFIProjectCheckSum As Long = 0
        ' Batches without the CSS value are compared against the refresh checksum, while batches
        ' with it use the normal project checksum.
        If bBatchHasChecksum = False Then
            'We repair batches without a checksum in the CSS area.
            'PM-1125
            'We need to use ProjectCheckSumForBatchclassRefresh to prevent that batches without the CSS values for the checksum will be reloaded.
            'PM-6660
            lKFIProjectCheckSum = m_Project.ProjectCheckSumForBatchclassRefresh


        Else
            lKFIProjectCheckSum = m_Project.ProjectCheckSum
        End If


        'Save the projectcheksum to the CSS value because file may be deleted.
        If (lBatchProjectChecksum = 0) OrElse (bBatchHasChecksum = False) Then

            Try
                SetCSSValue("TM.ProjectCheckSum", m_Project.ProjectCheckSum.ToString)

            Catch ex As System.Exception
                ErrorMessage &= My.Resources.clsMailroomBatch_lng.ErrMsgFailedSavedChecksum
                Return False
            End Try
        End If

        bProjectChecksumsAreDifferent = False

        'Compare the checksum from the batch with the checksum of the batchclass to check if the batch is outdated
        If lKFIProjectCheckSum <> 0 Then
            Try
                ' Tolerance of 2. For example, batch 1000 vs project 1002 gives 2 and counts as
                ' equal, while 1003 gives 3 and returns False. The subtraction of two Long values
                ' can overflow under checked arithmetic, and the Catch turns that into an error
                ' message.
                If (Math.Abs(lBatchProjectChecksum - lKFIProjectCheckSum) > 2) Then
                    bProjectChecksumsAreDifferent = True
                End If
            Catch ex As System.Exception
                ErrorMessage &= My.Resources.clsMailroomBatch_lng.ErrMsgFailedCompareChecksums
                Return False
            End Try

            'The checksum has changed
            If bProjectChecksumsAreDifferent Then
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' True whenever the project file's timestamp differs from the given FILETIME value, whether it
    ''' is newer or older.
    ''' </summary>
    Private Function ProjectHasChanged(ByVal ProjName As String, ByVal LastTimeSavedAsFileTime As Long) As Boolean
        Dim lProjectLastSaved As Long
        lProjectLastSaved = Galtarix.AC7.Mailroom.Common.Global.GetTimeStampAsFileTime(ProjName)

        If lProjectLastSaved = LastTimeSavedAsFileTime Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Copies batch fields into oRootXFolder and AC properties into m_oXRootFolder;
    ''' InitializeRootFolder passes the same object for both. Documents and folders are then paired
    ''' by position at the top level only. Any exception becomes ErrorMessage with a False result.
    ''' </summary>
    Private Function SynchronizeKCBatchToXFolder(ByVal oRootXFolder As CscXFolder, ByRef ErrorMessage As String) As Boolean
        Try
            CopyBatchFields(oRootXFolder)

            'Copy the AC_xxx values from batch to root folder
            CopyACBatchProperties(m_oXRootFolder)

            Dim i As Integer
            ' Batch items are 1-based and folder items 0-based. The guard skips batch items that
            ' have no counterpart in the tree instead of indexing past its end.
            For i = 1 To ACDocumentCount
                If i - 1 < m_oXRootFolder.DocInfos.Count Then
                    Dim oKCDocument As MailroomDocument
                    Dim oXDocument As CscXDocInfo

                    oXDocument = m_oXRootFolder.DocInfos.ItemByIndex(i - 1)
                    oKCDocument = CType(GetACDocument(i), MailroomDocument)

                    Me.MapDocument(oKCDocument, oXDocument)
                End If
            Next

            For i = 1 To ACFolderCount
                If i - 1 < m_oXRootFolder.Folders.Count Then
                    Dim oKCFolder As MailroomFolder
                    Dim oXFolder As CscXFolder

                    oXFolder = m_oXRootFolder.Folders.ItemByIndex(i - 1)
                    oKCFolder = CType(GetACFolder(i), MailroomFolder)
                    Me.MapFolder(oKCFolder, oXFolder)
                End If
            Next

            GC.Collect()


            Dim cEncoding As String

            cEncoding = GetCSSValue("TM.Encoding")

            ' The encoding is only reported in the debug log here. "UTF7" is just the default used
            ' when the CSS value is empty.
            If String.IsNullOrEmpty(cEncoding) Then
                cEncoding = "UTF7"
            End If

            RaiseEvent LogDebug(ErrorTypes.Info, "SynchronizeKCBatchToXFolder", String.Format(My.Resources.clsMailroomBatch_lng.CSSEncodingIs, cEncoding))

            Return True
        Catch ex As System.Exception
            ErrorMessage = ex.Message
            Return False
        End Try

    End Function
#End Region

#Region "Consistency check"
    ''' <summary>
    ''' Wrapper that logs the outcome through LogDebug. On failure the inner call leaves the error
    ''' type at None, so failures are logged as None and success as Info.
    ''' </summary>
    Public Function InternalConsistencyCheck(ByVal oRootXFolder As CscXFolder, ByVal bDoDocumentConsistencyCheck As Boolean) As Boolean
        Dim eErrorType As ErrorTypes
        Dim sMessage As String
        Dim retVal As Boolean

        sMessage = String.Empty

        retVal = MyClass.InternalConsistencyCheck(oRootXFolder, sMessage, eErrorType, bDoDocumentConsistencyCheck)

        RaiseEvent LogDebug(eErrorType, "InternalConsistencyCheck", sMessage)

        Return retVal
    End Function

    ''' <summary>
    ''' Stops at the first mismatch in document count, folder count, a document GUID or a folder
    ''' GUID, and writes the reason to sErr. Subfolders are checked recursively. The optional
    ''' per-document checks do not change the returned value.
    ''' </summary>
    Public Function InternalConsistencyCheck(ByVal oRootXFolder As CscXFolder, ByRef sErr As String, ByRef eErrorType As ErrorTypes, ByVal bDoDocumentConsistencyCheck As Boolean) As Boolean
        Dim i As Integer
        Dim j As Integer
        Dim sXFolderValue As String
        Dim sMailroomFolderValue As String

        eErrorType = ErrorTypes.None

        If oRootXFolder.DocInfos.Count <> ACDocumentCount Then
            sErr = String.Format("Document count not equal: XRootFolder [{0}], ACBatch [{1}]", oRootXFolder.DocInfos.Count, ACDocumentCount)
            Return False
        End If

        If oRootXFolder.Folders.Count <> ACFolderCount Then
            sErr = String.Format("Folder count not equal: XRootFolder [{0}], ACBatch [{1}]", oRootXFolder.Folders.Count, ACFolderCount)
            Return False
        End If

        For i = 1 To ACDocumentCount
            Dim oXDoc As CscXDocInfo
            Dim oDoc As MailroomDocument

            oXDoc = oRootXFolder.DocInfos.ItemByIndex(i - 1)
            oDoc = CType(GetDocumentByIndex(i), MailroomDocument)

            sXFolderValue = oXDoc.XValues("__DOCGUID")
            sMailroomFolderValue = oDoc.GUID

            ' An empty stored GUID always fails, even if the batch GUID is empty as well.
            If Len(sXFolderValue) = 0 OrElse sXFolderValue <> sMailroomFolderValue Then
                ' File names go into the message only when both objects and the document's
                ' XDocInfo exist; otherwise a generic text is used.
                If Not oXDoc Is Nothing AndAlso (Not oDoc Is Nothing) AndAlso Not (oDoc.XDocInfo Is Nothing) Then
                    sErr = String.Format("GUID of document not equal: XDocInfo [{0}], ACDoc [{1}]", oXDoc.FileName, oDoc.Filename)
                Else
                    sErr = "GUID of document not equal"
                End If

                Return False
            End If

            If bDoDocumentConsistencyCheck Then

                InternalConsistencyCheckForDocument(oXDoc, oDoc)
            End If

        Next

        For j = 1 To ACFolderCount
            Dim oXFolder As CscXFolder
            Dim oMailroomFolder As MailroomFolder

            oXFolder = oRootXFolder.Folders.ItemByIndex(j - 1)
            oMailroomFolder = CType(GetFolderByIndex(j), MailroomFolder)

            sXFolderValue = oXFolder.XValues("__FLDGUID")
            sMailroomFolderValue = oMailroomFolder.GUID

            If Len(sXFolderValue) = 0 OrElse sXFolderValue <> sMailroomFolderValue Then
                sErr = String.Format("GUID of folder not equal: XFolder.GlobalIndex [{0}]", oXFolder.GlobalIndex)

                Return False
            End If

            ' A failure inside the subfolder check leaves sErr unchanged; its detail appears only
            ' in the warning that the recursive method logs.
            If Not InternalConsistencyCheckForFolder(oXFolder, oMailroomFolder, bDoDocumentConsistencyCheck) Then
                Return False

            End If

        Next

        eErrorType = ErrorTypes.Info
        sErr = "Internal consistency check was successful"
        Return True
    End Function

    ''' <summary>
    ''' Repeats the count and GUID checks for one folder level and recurses into each subfolder, so
    ''' the depth follows the folder nesting. Mismatches are reported as Warning log entries rather
    ''' than through a message parameter. Any exception, for example a cast failure or a missing
    ''' index, yields False without logging.
    ''' </summary>
    Private Function InternalConsistencyCheckForFolder(ByVal oParentXFolder As CscXFolder, ByVal oParentMailFolder As MailroomFolder, ByVal bDoDocumentConsistencyCheck As Boolean) As Boolean
        Dim i As Integer
        Dim j As Integer
        Dim sXFolderValue As String
        Dim sMailroomFolderValue As String

        Try

            If oParentXFolder.DocInfos.Count <> oParentMailFolder.ACDocumentCount Then

                RaiseEvent LogDebug(ErrorTypes.Warning, "InternalConsistencyCheckForFolder", String.Format("Document count not equal: XFolder [{0}], ACFolder [{1}]", oParentXFolder.DocInfos.Count, oParentMailFolder.ACDocumentCount))

                Return False
            End If

            If oParentXFolder.Folders.Count <> oParentMailFolder.ACFolderCount Then

                RaiseEvent LogDebug(ErrorTypes.Warning, "InternalConsistencyCheckForFolder", String.Format("Folder count not equal: XFolder [{0}], ACFolder [{1}]", oParentXFolder.Folders.Count, oParentMailFolder.ACFolderCount))

                Return False

            End If

            For i = 1 To oParentMailFolder.ACDocumentCount
                Dim oXDoc As CscXDocInfo
                Dim oDoc As MailroomDocument

                ' Positions must match: the i-th batch document is compared with the (i-1)-th tree
                ' entry, just as at the root level.
                oXDoc = oParentXFolder.DocInfos.ItemByIndex(i - 1)
                oDoc = CType(oParentMailFolder.GetDocumentByIndex(i), MailroomDocument)

                sXFolderValue = oXDoc.XValues("__DOCGUID")
                sMailroomFolderValue = oDoc.GUID

                If Len(sXFolderValue) = 0 OrElse sXFolderValue <> sMailroomFolderValue Then

                    RaiseEvent LogDebug(ErrorTypes.Warning, "InternalConsistencyCheckForFolder", String.Format("GUID of document not equal: XDocInfo [{0}], ACDoc [{1}]", oXDoc.FileName, oDoc.Filename))

                    Return False

                End If

                If bDoDocumentConsistencyCheck Then
                    InternalConsistencyCheckForDocument(oXDoc, oDoc)

                End If

            Next

            For j = 1 To oParentMailFolder.ACFolderCount

                Dim oXFolder As CscXFolder
                Dim oMailroomFolder As MailroomFolder

                oXFolder = oParentXFolder.Folders.ItemByIndex(j - 1)
                oMailroomFolder = CType(oParentMailFolder.GetFolderByIndex(j), MailroomFolder)

                sXFolderValue = oXFolder.XValues("__FLDGUID")
                sMailroomFolderValue = oMailroomFolder.GUID

                If Len(sXFolderValue) = 0 OrElse sXFolderValue <> sMailroomFolderValue Then

                    RaiseEvent LogDebug(ErrorTypes.Warning, "InternalConsistencyCheckForFolder", String.Format("GUID of folder not equal: XFolder.GlobalIndex [{0}]", oXFolder.GlobalIndex))

                    Return False

                End If

                ' The first failing subfolder ends the walk, so the siblings after it are not
                ' checked.
                If Not InternalConsistencyCheckForFolder(oXFolder, oMailroomFolder, bDoDocumentConsistencyCheck) Then
                    Return False

                End If

            Next

            Return True

        Catch ex As System.Exception
            Return False

        End Try

    End Function

#End Region

End Class
