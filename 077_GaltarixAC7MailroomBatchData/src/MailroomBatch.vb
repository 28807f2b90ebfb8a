Imports System.IO
Imports Galtarix.AC7.BatchData
Imports Galtarix.AC7.Mailroom.Common
Imports Galtarix.AC7.Mailroom.Common.Global
Imports Galtarix.Mailroom.Common
Imports Galtarix.Cascade.XDoc

Partial Public Class MailroomBatch
    Inherits ACBatch
    ''' <summary>
    ''' CSS key holding the next validation instance number. It is written by SaveXRootFolder in
    ''' validation modules.
    ''' </summary>
    Public Const CSS_NextValidationStep As String = "TM.BatchNextValidationStep"
    Private m_bApplyKTMforFormsLicense As Boolean
    Private m_oXRootFolder As CscXFolder
    Private m_oACBatchMapping As ACBatchMapping
    Private m_ModuleType As eModuleType
    Private m_sModuleID As String
    Private m_bIsModuleServer As Boolean
    Private m_bPartialBatchRelease As Boolean
    Private m_bIsWeb As Boolean
    Private m_bExendedLogging As Boolean
    Private m_sModuleIDs As SortedList(Of String, String)
    Private m_bSaveTextOfFieldsOnly As Boolean

    ''' <summary>
    ''' Documents to process
    ''' </summary>
    ''' <remarks></remarks>
    Private m_oDocsToProcess As List(Of MailroomDocument)
    Private m_listVolumeIDs As List(Of Integer)

    Public Event DelegateRaiseEventBatchClose As DelegateRaiseEventBatchCloseEventHandler
    Public Event LogDebug As LogDebugEventHandler

    ''' <summary>
    ''' Function is called by TM when suspending the batch
    ''' </summary>
    ''' <param name="oBatchManager"></param>
    ''' <param name="oModifiedInfo"></param>
    ''' <remarks></remarks>
    Public Sub SuspendBatch(ByVal oBatchManager As ACBatchManager, ByVal oModifiedInfo As ModifiedInfo)
        Dim bBatchComplete As Boolean
        Dim iDocCount As Integer
        Dim sError As String

        Try
            ' Server and web modules skip this synchronisation. A failure is only logged, and
            ' suspension goes on with the current root folder.
            If m_bIsModuleServer = False And m_bIsWeb = False Then
                'we synchronise the xdoc folder class and the KC batch class here
                SynchronizeXRootFolderToKCBatch(oModifiedInfo, False)
            End If
        Catch oEx As Exception
            InternalLog(ErrorTypes.Information, "SuspendBatch", oEx.Message)
        End Try

        ' The count is taken before routing so that the comparison after routing can tell whether
        ' any documents left the batch.
        iDocCount = m_oXRootFolder.GetTotalDocumentCount
        sError = String.Empty
        Try
            ' A non-empty return is logged in Finally, and suspension then continues. An exception
            ' closes the batch as DB_ERROR and exits, and Finally still logs the message after
            ' that close.
            sError = PerformDocumentRouting(Galtarix.Cascade.Project.CscBatchCloseMode.eCscBatchSuspend)
        Catch oEx As Exception
            sError = oEx.Message
            UpdateDocumentStatistics(False)
            oBatchManager.BatchClose(PartialBatchReleaseResolved, ACDB.DorvolinDbState.DB_ERROR, 0, sError)
            Exit Sub
        Finally
            If (sError.Length <> 0) Then
                InternalLog(ErrorTypes.Information, "InternalSuspendBatch: DocumentRouting", sError)
            End If
        End Try

        ' True only when routing changed the total document count, which is the sign that
        ' documents were moved out of this batch. Restructuring, saving and the delete check below
        ' depend on this value.
        bBatchComplete = Not iDocCount = m_oXRootFolder.GetTotalDocumentCount

        ' On suspend the batch is deleted only when no undeleted documents remain and routing
        ' changed the count. CloseBatch deletes on the first condition alone.
        If (TotalACDocumentCountNotDeleted = 0) And bBatchComplete Then
            oBatchManager.BatchDelete()
        Else
            If (bBatchComplete) Then
                Dim oaddModInfo As ModifiedInfo = Nothing
                Dim bRefreshBatch As Boolean = False
                Dim bValidateAfterRestructuring As Boolean = False
                Try
                    ' The module server path reloads the batch and root folder before raising the
                    ' restructure event. If the folder cannot be initialised, the batch is closed
                    ' as DB_ERROR and no routing close follows.
                    If (m_bIsModuleServer) Then
                        Refresh()
                        Dim sMsg As String = String.Empty
                        If InitializeRootFolder(sMsg) = False Then
                            UpdateDocumentStatistics(False)
                            oBatchManager.BatchClose(PartialBatchReleaseResolved, ACDB.DorvolinDbState.DB_ERROR, 0, sMsg)
                            Exit Sub
                        Else
                            Dim sError_Renamed As String = String.Empty
                            Dim bCancelClose As Boolean = False

                            ' A handler may request cancellation through bCancelClose, and its
                            ' message is used as the error text of the DB_ERROR close.
                            RaiseEvent DelegateRaiseEventBatchClose(Me, Galtarix.Cascade.Project.CscBatchCloseMode.eCscBatchRestructure, oaddModInfo, bCancelClose, sError_Renamed)
                            If bCancelClose Then
                                UpdateDocumentStatistics(False)
                                'cancel the batch close
                                oBatchManager.BatchClose(PartialBatchReleaseResolved, ACDB.DorvolinDbState.DB_ERROR, 0, sError_Renamed)
                            End If
                        End If
                    Else
                        ' Order matters here: restructure first, then optionally validate, then
                        ' save, and only then resynchronise the KC batch from the saved folder.
                        modMain.RaiseEventBatchClose(CascadeProject, XRootFolder, oaddModInfo, True, True, Galtarix.Cascade.Project.CscBatchCloseMode.eCscBatchRestructure)
                        If (CascadeProject.ValidateAfterBatchRestructuring) Then
                            CascadeProject.ValidateBatch(XRootFolder)
                        End If
                        modMain.SaveBatch(XRootFolder, True, True, sError)
                        SynchronizeXRootFolderToKCBatch(oaddModInfo, False)
                    End If
                Catch oEx As Exception
                    InternalLog(ErrorTypes.Information, "SuspendBatch - BatchCloseParentBatch", oEx.Message)
                End Try
            End If

            ' When routing stored a queue for this batch, the batch is closed to the module
            ' derived from that queue instead of the default next step.
            If (m_oXRootFolder.XValues.ItemExists("KTM_DOCUMENTROUTING_QUEUE_THISBATCH")) Then
                Dim sLastFolderRouting As String = m_oXRootFolder.XValues.Item("KTM_DOCUMENTROUTING_QUEUE_THISBATCH")
                If Len(sLastFolderRouting) > 0 Then
                    Dim sBatchModuleID As String = GetNextModuleID(sLastFolderRouting)
                    Try
                        'close the batch for the next module
                        UpdateDocumentStatistics(False)
                        ' Suspend passes the batch on as DB_SUSPENDED, while CloseBatch uses
                        ' DB_READY.
                        oBatchManager.BatchCloseWithModuleID(sBatchModuleID, ACDB.DorvolinDbState.DB_SUSPENDED)
                    Catch oEx As Exception
                        InternalLog(ErrorTypes.Information, "InternalSuspendBatch", String.Format(My.Resources.clsMailroomBatch_lng.Msg_Err_ClosingThisBatchWithModuleIDFailed, sBatchModuleID, oEx.Message))
                    End Try
                End If
            Else
                UpdateDocumentStatistics(False)
                oBatchManager.BatchClose(PartialBatchReleaseResolved, ACDB.DorvolinDbState.DB_SUSPENDED, 0, "")
            End If
            ' Runs on both closing branches, after the close call.
            RemoveDocumentRoutingInformation(m_oXRootFolder)
        End If
    End Sub
    ''' <summary>
    ''' Function is called when TM closes the batch
    ''' </summary>
    ''' <param name="oBatchManager"></param>
    ''' <param name="bModifiedInfo"></param>
    ''' <remarks></remarks>
    Public Sub CloseBatch(ByVal oBatchManager As ACBatchManager, ByVal bModifiedInfo As ModifiedInfo)
        Dim bBatchComplete As Boolean
        Dim iDocCount As Integer
        Dim oXRootFolder As CscXFolder
        Dim sError As String

        Try
            If m_bIsModuleServer = False And m_bIsWeb = False Then
                'we synchronise the xdoc folder class and the KC batch class here
                SynchronizeXRootFolderToKCBatch(bModifiedInfo, False)
            End If
        Catch ex As Exception
            InternalLog(ErrorTypes.Information, "CloseBatch", ex.Message)
        End Try

        iDocCount = m_oXRootFolder.GetTotalDocumentCount
        sError = String.Empty
        Try
            sError = PerformDocumentRouting(Galtarix.Cascade.Project.CscBatchCloseMode.eCscBatchClose)
        Catch ex As Exception
            sError = ex.Message
            ' Unlike SuspendBatch, this error close leaves the document statistics untouched.
            oBatchManager.BatchClose(PartialBatchReleaseResolved, ACDB.DorvolinDbState.DB_ERROR, 0, sError)
            Exit Sub
        Finally
            If (sError.Length <> 0) Then
                InternalLog(ErrorTypes.Information, "InternalCloseBatch: DocumentRouting", sError)
            End If
        End Try

        bBatchComplete = Not iDocCount = m_oXRootFolder.GetTotalDocumentCount

        'verify if all ac documents has been deleted
        oXRootFolder = XRootFolder
        If (TotalACDocumentCountNotDeleted = 0) Then
            oBatchManager.BatchDelete()
        Else
            If (bBatchComplete) Then
                Dim oaddModInfo As ModifiedInfo = Nothing
                Try
                    If (m_bIsModuleServer) Then
                        Refresh()
                        Dim sMsg As String = String.Empty
                        If InitializeRootFolder(sMsg) = False Then
                            'cancel the batch close
                            oBatchManager.BatchClose(PartialBatchReleaseResolved, ACDB.DorvolinDbState.DB_ERROR, 0, sMsg)
                            Exit Sub
                        Else
                            Dim sError_Renamed As String = String.Empty
                            Dim bCancelClose As Boolean = False
                            RaiseEvent DelegateRaiseEventBatchClose(Me, Galtarix.Cascade.Project.CscBatchCloseMode.eCscBatchRestructure, oaddModInfo, bCancelClose, sError_Renamed)
                            If bCancelClose Then
                                'cancel the batch close
                                oBatchManager.BatchClose(PartialBatchReleaseResolved, ACDB.DorvolinDbState.DB_ERROR, 0, sError_Renamed)
                            End If
                        End If
                    Else
                        modMain.RaiseEventBatchClose(CascadeProject, XRootFolder, oaddModInfo, True, True, Galtarix.Cascade.Project.CscBatchCloseMode.eCscBatchRestructure)
                        If (CascadeProject.ValidateAfterBatchRestructuring) Then
                            CascadeProject.ValidateBatch(XRootFolder)
                        End If
                        modMain.SaveBatch(XRootFolder, True, True, sError)
                        SynchronizeXRootFolderToKCBatch(oaddModInfo, False)
                    End If
                Catch oEx As Exception
                    InternalLog(ErrorTypes.Information, "CloseBatch - BatchCloseParentBatch", oEx.Message)
                End Try
            End If

            ' Unlike suspend, completion is set once here, after restructuring, for both closing
            ' branches that follow.
            UpdateDocumentStatistics(True)

            If (oXRootFolder.XValues.ItemExists("KTM_DOCUMENTROUTING_QUEUE_THISBATCH")) Then
                Dim sLastFolderRouting As String = oXRootFolder.XValues.Item("KTM_DOCUMENTROUTING_QUEUE_THISBATCH")
                If Len(sLastFolderRouting) > 0 Then
                    Dim sBatchModuleID As String = GetNextModuleID(sLastFolderRouting)
                    Try
                        'close the batch for the next module
                        oBatchManager.BatchCloseWithModuleID(sBatchModuleID, ACDB.DorvolinDbState.DB_READY)
                    Catch ex As Exception
                        InternalLog(ErrorTypes.Information, "InternalCloseBatch", String.Format(My.Resources.clsMailroomBatch_lng.Msg_Err_ClosingThisBatchWithModuleIDFailed, sBatchModuleID, ex.Message))
                    End Try
                End If
            Else
                oBatchManager.BatchClose(PartialBatchReleaseResolved, ACDB.DorvolinDbState.DB_READY, 0, "")
            End If
            RemoveDocumentRoutingInformation(m_oXRootFolder)
        End If
    End Sub

    ''' <summary>
    ''' Updates the KC documents in the KC batche for statistics reasons.
    ''' </summary>
    ''' <param name="SetCompleted">Sets the KC document to complete.</param>
    ''' <remarks></remarks>
    Public Sub UpdateDocumentStatistics(ByVal SetCompleted As Boolean)
        Dim i As Integer
        Dim oDoc As MailroomDocument
        Dim sModuleID As String

        ' Each call adds the active session keystrokes to every document that has XDocInfo,
        ' whether deleted or not. A second call for the same close counts them again. Indexing is
        ' 1-based up to TotalACDocumentCount, which includes deleted documents.
        For i = 1 To TotalACDocumentCount
            oDoc = CType(GetIndexedACDocument(i), Galtarix.AC7.Mailroom.BatchData.MailroomDocument)
            If (SetCompleted AndAlso oDoc.IsDeleted = False) Then
                'set completed ON for all documents which have not been deleted
                sModuleID = m_sModuleID
                ' Validation instances after the first get their number appended, so instance 3
                ' completes under "LCI.Validation3". Instance 1 keeps the plain module ID.
                If (m_sModuleID = "LCI.Validation") And CascadeProject.ScriptExecutionInstance > 1 Then
                    sModuleID &= CascadeProject.ScriptExecutionInstance
                End If
                ' With partial release resolved, documents that are rejected, have rejected pages
                ' or are already released are not marked complete.
                If Me.PartialBatchReleaseResolved Then
                    If Not (oDoc.IsRejected Or oDoc.HasRejectedPages Or oDoc.Released) Then
                        oDoc.SetCompleted(sModuleID)
                    End If
                Else
                    oDoc.SetCompleted(sModuleID)
                End If


            End If
            If (oDoc.XDocInfo IsNot Nothing) Then
                oDoc.IncrementManualKeyStrokes(oDoc.XDocInfo.ActiveSessionStatistics.Keystrokes)
            End If
        Next
    End Sub
    Public ReadOnly Property GetDefinedModuleIDs() As SortedList(Of String, String)
        Get
            Return m_sModuleIDs
        End Get
    End Property

    Public Property ExtendedLogging() As Boolean
        Get
            Return m_bExendedLogging
        End Get
        Set(ByVal Value As Boolean)
            m_bExendedLogging = Value
        End Set
    End Property
    ''' <summary>
    ''' Saves the applicaiton specific data, containing information about the current batch.
    ''' Called when leaving an ModuleUI, after completeing a functional step.
    ''' </summary>
    ''' <param name="oXRootFolder">Root XDoc.Net folder.</param>
    Public Sub SaveXRootFolder(ByVal oXRootFolder As CscXFolder)
        Dim dStart As DateTime
        Dim tsSpan As TimeSpan

        If (oXRootFolder Is Nothing) Then
            Exit Sub
        End If

        ' Folders without a file name are not written to disk.
        If oXRootFolder.FileName.Length <> 0 Then
            dStart = Now

            'save root folder
            HAFileOperations.HA_SaveRootXFolder(oXRootFolder)
        End If
        If (m_ModuleType = eModuleType.ModuleTypeValidation) Then
            ' Stored as the following instance number, so NextValidationInstance 2 is written as
            ' "3". This happens even when the folder has no file name and is not saved.
            MyBase.SetCSSValue(CSS_NextValidationStep, (oXRootFolder.NextValidationInstance + 1).ToString)
        End If

        tsSpan = Now.Subtract(dStart)
        If (m_bExendedLogging) Then
            RaiseEvent LogDebug(ErrorTypes.Debug, "HA_SaveXRootFolder", "MailroomBatch.HA_SaveXRootFolder: " & tsSpan.TotalMilliseconds & " ms")
        End If
    End Sub
    Public Property PartialBatchReleaseResolved() As Boolean
        Get
            Return m_bPartialBatchRelease
        End Get
        Set(ByVal Value As Boolean)
            m_bPartialBatchRelease = Value
        End Set
    End Property
    ''' <summary>
    ''' Sets the display text for the specified folder
    ''' </summary>
    ''' <param name="oXRootFolder">oXRootFolder to set the display text for</param>
    ''' <returns>true if the display text was changed</returns>
    ''' <remarks></remarks>
    Public Function SetDisplayText(ByVal oXRootFolder As CscXFolder) As Boolean
        Dim dAC7SortedList As SortedList(Of String, String)
        Dim sDisplayName As String = ""
        Dim sValue As String = String.Empty

        If (oXRootFolder Is Nothing) Then
            Return (False)
        End If

        '1. Get document display text for the folder
        dAC7SortedList = BatchMapping.GetDisplayTextTemplatesPerFolder
        ' Templates are keyed by folder level as a string, for example "0". With no template for
        ' the level the display name becomes empty, which clears a non-empty display text and
        ' returns True.
        If (dAC7SortedList.ContainsKey(oXRootFolder.Level.ToString)) Then
            sValue = dAC7SortedList(oXRootFolder.Level.ToString)
            sDisplayName = HelperFunctions.GetDisplayTextForFolder(sValue, oXRootFolder)
        End If

        '3. Set batch display text
        If (oXRootFolder Is Nothing = False And Not oXRootFolder.Displayname = sDisplayName) Then
            oXRootFolder.Displayname = sDisplayName
            Return (True)
        End If

        Return (False)
    End Function
    ''' <summary>
    ''' Sets the display text for the root Xdoc xfolder object
    ''' </summary>
    ''' <returns>True if the display text changed</returns>
    ''' <remarks></remarks>
    Public Function SetDisplayText() As Boolean
        Return (SetDisplayText(m_oXRootFolder))
    End Function
    ''' <summary>
    ''' Gets the batch mapping object. 
    ''' It contains many CSS keys, so ACBatch does not have to contain all of them.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public ReadOnly Property BatchMapping() As ACBatchMapping
        Get
            Return m_oACBatchMapping
        End Get
    End Property
    ''' <summary>
    ''' Returns true if there is at least one document to separate. Otherwise returns false.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function HasDocsToSeparate() As Boolean
        Dim i As Integer
        ' Requires m_oDocsToProcess to be set. An empty list returns False.
        For i = 0 To m_oDocsToProcess.Count - 1
            If (m_oDocsToProcess(i).ToSeparate) Then Return (True)
        Next
        Return (False)
    End Function

    Public ReadOnly Property CanApplyKtmForFormsLicense() As Boolean
        Get
            Return (m_bApplyKTMforFormsLicense)
        End Get
    End Property
    ''' <summary>
    ''' A batch may not apply all cache types but may save OCR data only. 
    ''' There may be consequences on the way in which fields are collected.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public ReadOnly Property SaveTextOfFieldsOnly() As Boolean
        Get
            Return (m_bSaveTextOfFieldsOnly)
        End Get
    End Property
    Public ReadOnly Property FirstServerDoesExtraction() As Boolean
        Get
            Return (m_oACBatchMapping.CSS_1stServerDoExtraction)
        End Get
    End Property
    Public ReadOnly Property RepeatAutoFolderingIn2ndServer() As Boolean
        Get
            Return (m_oACBatchMapping.CSS_2ndServerRepeatAutoFoldering)
        End Get
    End Property
    Public ReadOnly Property ImportPDF() As Boolean
        Get
            Return (m_oACBatchMapping.CSS_ImportPDF)
        End Get
    End Property
    Public ReadOnly Property DocsToProcess() As List(Of MailroomDocument)
        Get
            Return (m_oDocsToProcess)
        End Get
    End Property
    ''' <summary>
    ''' Returns a list of Galtarix.DO.BO.VOLUME database IDs. The volume IDs belong to the batch. 
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public ReadOnly Property KCVolumeIDs() As List(Of Integer)
        Get
            ' Created on first access, so this never returns Nothing, and all callers share and
            ' modify the same list.
            If m_listVolumeIDs Is Nothing Then
                m_listVolumeIDs = New List(Of Integer)
            End If
            Return (m_listVolumeIDs)
        End Get
    End Property

    ''' <summary>
    ''' XDocNet Root folder
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public ReadOnly Property XRootFolder() As CscXFolder
        Get
            Return m_oXRootFolder
        End Get
    End Property

    ''' <summary>
    ''' Loads the Xdoc root folder from disk and calls the SynchronizeXRootFolderToKCBatch function on the module that is it invoked on
    ''' </summary>
    ''' <param name="oModifiedInfo">Specifies whether or not to update particular fields or properties in CascadeExchange table</param>
    ''' <param name="bBatchOpenedEvent">True if this call originates from within a "OnBatchOpened" event TM implementation</param>
    ''' <returns>True if the folder was loaded and the batch was synchronized</returns>
    ''' <remarks></remarks>
    Public Function ReloadRootFolder(ByVal oModifiedInfo As ModifiedInfo, Optional ByVal bBatchOpenedEvent As Boolean = False) As Boolean
        ' The root folder file is always "Folder.xfd" directly under BatchImagePath.
        ' m_oXRootFolder is replaced before synchronising, even if the load result is then used by
        ' a failing synchronisation.
        m_oXRootFolder = HAFileOperations.HA_LoadRootXFolder(BatchImagePath & System.IO.Path.DirectorySeparatorChar & "Folder.xfd")

        Return SynchronizeXRootFolderToKCBatch(oModifiedInfo, bBatchOpenedEvent)
    End Function

    Private Function IsChildPathOf(rootPath As String, pathToCheck As String) As Boolean
        ' The root is ended with a directory separator, and the check compares path prefixes
        ' case-insensitively. For root "D:\Data\Batch" and path "D:\Data\Other\f.xfd",
        ' the path does not start with "D:\Data\Batch\", so the result is False.
        Dim fullRoot = Path.GetFullPath(rootPath).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
        Dim fullChild = Path.GetFullPath(pathToCheck)

        Return fullChild.StartsWith(fullRoot, System.StringComparison.CurrentCultureIgnoreCase)
    End Function

End Class
