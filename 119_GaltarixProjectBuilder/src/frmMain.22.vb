' Runs the main form's document commands against the loaded project: OCR, classification, clearing
' information, folder extraction, and configuring and raising script events. The batch actions
' share one pattern. They collect the selected XDocs or doc nodes and handle a single item inline.
' For several items they hand the list to a dlgProgress instance while utmMain is disabled and
' m_bIgnoreToolEvents is set, then re-enable the toolbar and refresh CtlFileLists. Folder access
' permissions on an XDoc or the root folder are read first, overridden while the work runs, and
' restored in a Finally block. Script event execution reads its module, mode and instance from
' user settings through InitScriptProperties, raises the chosen event, and then restores the
' project's previous mode and instance.
Option Strict Off
Option Explicit On

Imports Galtarix.ProjectBuilder.FrmMainResources.frmMain_lng

Imports Galtarix.OEM
Imports Galtarix.Shared
Imports Galtarix.Mailroom.Shared
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.Project
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Memphis.TreeGrid
Imports Galtarix.Cascade.Stat
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.AFC
Imports Galtarix.Mailroom.Common
Imports Galtarix.Cascade.PDFDocument
Imports Galtarix.Cascade.TableLoc

Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win
Imports Galtarix.Validation

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
    Implements Galtarix.Locator.IApplicationWindow

    ' This is used to ignore events after pressing some buttons
    '    (causing a disabling/enabling of the whole form)
    ' If a tool event occurs when this flag is set to false the handler
    '    should ignore the event and just return
    ' (We use this approach because it seems that the framework cannot
    '    cancel the button press so the event is raised on the disabled button
    '    pressed at the time it is released which is a little more difficult to handle).
    Public Sub OnOCRSelectedItems(ByVal bRecursive As Boolean, ByVal ProfileId As Integer)
        ' Collects the selected XDocs and OCRs them with ProfileId. If a non-recursive selection
        ' yields nothing while a root folder is loaded, it offers to repeat the collection
        ' recursively. For example, one XDoc is read directly through ReadDocNode, and three go
        ' through dlgProgress.OCRFolder.
        Dim aXDocsList As New List(Of CscXDocInfo)
        'IPTR 492886 Here is where we get both XDocs and sub-batch folders
        If m_Project Is Nothing Then Return
        ' A False result from SelectedItems_GetList ends the command silently, without a message.
        If SelectedItems_GetList(Nothing, aXDocsList, bRecursive) = False Then Return
        If aXDocsList.Count = 0 Then
            ' An empty selection with no files in the list means there is nothing anywhere to OCR.
            If CtlFileLists.GetFileListCount() = 0 Then
                MessageBox.Show(WARNING_NoDocuments, m_IOEM.MsgBoxTitle)
                Return
            End If
            ' A recursive request has already searched subfolders, so an empty result is final.
            ' Without a root folder there is nothing to recurse into.
            If bRecursive Or CtlFileLists.XRootFolder Is Nothing Then
                MessageBox.Show(WARNING_NoDocuments, m_IOEM.MsgBoxTitle)   ' Nothing to OCR
                Return
            End If
            ' Cancel aborts. OK fills the same still-empty list again with recursion forced on.
            If MessageBox.Show(MESSAGE_WantRecursiveOCR, m_IOEM.MsgBoxTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.Cancel Then Return
            If SelectedItems_GetList(Nothing, aXDocsList, True) = False Then Return
            If aXDocsList.Count = 0 Then
                MessageBox.Show(WARNING_NoDocuments, m_IOEM.MsgBoxTitle)   ' Nothing to OCR
                Return
            End If
        End If
        ' A single document is converted to a doc node and its "XDoc" representation is read in
        ' place, with no progress dialog and no toolbar lock.
        If aXDocsList.Count = 1 Then
            ReadDocNode(CType(ConvertXDocInfo2DocNode(m_Project, aXDocsList.Item(0)).GetRepresentation("XDoc"), CscXDocNode).XDoc, ProfileId)
            CtlFileLists.RefreshCurrentDocument()
            Return
        End If
        Dim dlgProgress As dlgProgress = New dlgProgress
        ' The toolbar is locked and tool events are ignored for the run. Both are reset after the
        ' Try whether OCR succeeded or not, because the Catch only reports the error.
        Me.utmMain.Enabled = False
        m_bIgnoreToolEvents = True
        Try
            dlgProgress.OCRFolder(m_Project, ProfileId, aXDocsList, CAPTION_PerformingOCR, STATUS_OCRFiles, Me)
        Catch ex As Exception
            MessageBox.Show(WARNING_OCRFailedBecause & ex.Message, m_IOEM.MsgBoxTitle)
        End Try
        CtlFileLists.RefreshCurrentDocument()
        Me.utmMain.Enabled = True
        m_bIgnoreToolEvents = False
        dlgProgress.Dispose()
    End Sub
    ''' <summary>
    ''' Resolves a document's class name for display and returns the node's classification result
    ''' through Res. The first final class ID of the result wins. If that ID is not positive, the
    ''' node's own ClsClassID is used. An ID whose class is no longer in the project gives "&lt;"
    ''' plus the deleted message plus "&gt;", and no positive ID gives an empty string. Example:
    ''' FinalClassCount 0 and ClsClassID 7 give the name of class 7.
    ''' </summary>
    Private Sub GetClassInfo(ByVal oDocNode As CscDocNode, _
                               ByRef Res As CscResult, ByRef sClassname As String)
        ' This method is called when one document has been selected from a batch or group

        Res = oDocNode.GetResult(m_Project.ClsResultRepTag)
        Dim ID As Integer = 0
        ' A missing result or zero final classes leaves ID at 0, which sends the lookup to the
        ' node's ClsClassID.
        If Res IsNot Nothing AndAlso Res.FinalClassCount > 0 Then
            ID = Res.FinalClassId(0)
        End If
        If ID > 0 Then
            If m_Project.ClassByID(ID) Is Nothing Then
                sClassname = "<" & MESSAGE_ClassDeleted & ">"
            Else
                sClassname = m_Project.ClassByID(ID).Name
            End If
        Else
            ' Classification inconsistent when running BP vs Cascade IPTR 367189
            If oDocNode.ClsClassID > 0 Then
                If m_Project.ClassByID(oDocNode.ClsClassID) Is Nothing Then
                    sClassname = "<" & MESSAGE_ClassDeleted & ">"
                Else
                    sClassname = m_Project.ClassByID(oDocNode.ClsClassID).Name
                End If
            Else
                sClassname = ""
            End If
        End If
    End Sub
    ''' <summary>
    ''' Uses the same lookup order as GetClassInfo but returns the class object itself. It returns
    ''' Nothing when no positive ID exists or when the result's class is gone from the project.
    ''' </summary>
    Private Function GetClass(ByVal oDocNode As CscDocNode) As CscClass
        ' This method is called when one document has been selected from a batch or group

        Dim Res As CscResult = oDocNode.GetResult(m_Project.ClsResultRepTag)
        Dim ID As Integer = 0
        If Res IsNot Nothing AndAlso Res.FinalClassCount > 0 Then
            ID = Res.FinalClassId(0)
        End If
        If ID > 0 Then
            If m_Project.ClassByID(ID) Is Nothing Then
                Return Nothing
            Else
                Return m_Project.ClassByID(ID)
            End If
        Else
            ' Classification inconsistent when running BP vs Cascade IPTR 367189
            If oDocNode.ClsClassID > 0 Then   ' always give priority to "original" classification
                Return m_Project.ClassByID(oDocNode.ClsClassID)
            Else
                Return Nothing
            End If
        End If
    End Function

    ''' <summary>
    ''' Classifies one doc node. With an XDoc representation, it classifies the XDoc under a toolbar
    ''' lock and restricted folder permissions, then copies the result onto the doc node through
    ''' CopyClsResult. Without one, the node is classified directly through ClassifyNode. A missing
    ''' project or node returns without doing anything.
    ''' </summary>
    Public Sub ClassifyDocument(ByVal oDocNode As CscDocNode)
        If m_Project Is Nothing OrElse oDocNode Is Nothing Then Return
        Dim oXDocNode As CscXDocNode = oDocNode.GetRepresentation("XDoc")
        If oXDocNode IsNot Nothing Then
            Dim oXDoc As Galtarix.Cascade.XDoc.CscXDocument = oXDocNode.XDoc
            If oXDoc IsNot Nothing Then
                ' Classify its image
                Dim ToolEnabled As Boolean = utmMain.Enabled
                utmMain.Enabled = False
                m_bIgnoreToolEvents = True
                ' Backup permissions to reply on them
                ' Disallow renaming or deleting the XDoc or the folder while it is classified
                Dim originalPermission As UInteger = oXDoc.GetFolderAccessPermissions()
                Dim oRootFolder As Galtarix.Cascade.XDoc.CscXFolder = HelperFunctions.GetRootFolder(oXDoc)
                If oRootFolder IsNot Nothing Then
                    oRootFolder.SetFolderAccessPermission(Galtarix.Cascade.XDoc.CscXFolderAccessPermissions.XferAccess_None)
                Else
                    oXDoc.SetFolderAccessPermission(Galtarix.Cascade.XDoc.CscXFolderAccessPermissions.XferAccess_None)
                End If
                Try
                    m_Project.ClassifyXDoc(oXDoc)
                    ' The toolbar state is restored here on success and again after the Try, so
                    ' the failure path restores it too.
                    utmMain.Enabled = ToolEnabled
                    m_bIgnoreToolEvents = Not ToolEnabled
                    CopyClsResult(m_Project, oDocNode, oXDocNode)
                Catch ex As Exception
                    ' The cursor is switched to the arrow while the error box is shown, since a
                    ' caller may have set a wait cursor, and is then put back.
                    Dim OriginalCursor As Cursor
                    OriginalCursor = MyBase.Cursor
                    MyBase.Cursor = Cursors.Default 'Default = ARROW
                    MessageBox.Show(WARNING_ClassificationFailedBecause & ex.Message, m_IOEM.MsgBoxTitle)
                    MyBase.Cursor = OriginalCursor
                Finally
                    ' Restore original permissions
                    If oRootFolder IsNot Nothing Then
                        oRootFolder.SetFolderAccessPermissions(originalPermission)
                    Else
                        oXDoc.SetFolderAccessPermissions(originalPermission)
                    End If
                End Try

                ' The images are unloaded only after permissions and toolbar state are back in
                ' place.
                utmMain.Enabled = ToolEnabled
                m_bIgnoreToolEvents = Not ToolEnabled
                ' Free memory - but only when safe to do so
                oXDoc.CDoc.UnloadImages()
            End If
        Else
            ' No XDoc representation.
            ' Let's assume it is an image that we don't want to load.
            m_Project.ClassifyNode(oDocNode, Nothing, False)
        End If
    End Sub

    ''' <summary>
    ''' Classifies the selection along one of two paths chosen by the file list source. An XFolder
    ''' source works on XDoc infos, with the same empty-selection and recursion prompts as OCR.
    ''' Other sources work on doc nodes from SelectedItems_GetList2, which can include image nodes
    ''' that ClassifyDocument passes to ClassifyNode.
    ''' </summary>
    Public Sub OnClassifySelectedItems(ByVal bRecursive As Boolean)
        If m_Project Is Nothing Then Return
        If CtlFileLists.FileListSource = DocViewerSource.DocViewerFromXFolder Then
            'IPTR 458045
            Dim aXDocsList As New List(Of CscXDocInfo)
            If SelectedItems_GetList(Nothing, aXDocsList, bRecursive) = False Then Return
            If aXDocsList.Count = 0 Then
                ' The empty check here looks at batch multi-selection and the selected folder
                ' count rather than the file count.
                If CtlFileLists.BatchView.IsBatchMultiSelected = False And CtlFileLists.BatchView.GetSelectedFolderCount = 0 Then
                    MessageBox.Show(WARNING_NoDocuments, m_IOEM.MsgBoxTitle)
                    Return
                End If
                If bRecursive Then
                    MessageBox.Show(WARNING_NoDocuments, m_IOEM.MsgBoxTitle)
                    Return
                End If
                If MessageBox.Show(MESSAGE_WantRecursiveClassify, m_IOEM.MsgBoxTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.Cancel Then Return
                If SelectedItems_GetList(Nothing, aXDocsList, True) = False _
                Then Return 'IPTR 492886
                If aXDocsList.Count = 0 Then
                    MessageBox.Show(WARNING_NoDocuments, m_IOEM.MsgBoxTitle)
                    Return
                End If
            End If
            ' The flag is cleared before classifying. If it is True afterwards, one information
            ' message is shown and the flag is cleared again.
            m_bOCRRequired = False
            ' A single XDoc is classified inline through ClassifyDocument, with no progress
            ' dialog.
            If aXDocsList.Count = 1 Then
                Dim ResOri As CScResult = Nothing
                Dim clsOri As String = ""
                Dim oDocNode As CscDocNode = ConvertXDocInfo2DocNode(m_Project, aXDocsList.Item(0))
                ClassifyDocument(oDocNode)
                GetClassInfo(oDocNode, ResOri, clsOri)
                CtlFileLists.RefreshCurrentDocument()
                If (m_bOCRRequired) Then
                    MessageBox.Show(MESSAGE_OCRRequired, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    m_bOCRRequired = False
                End If
                Return
            End If
            ' Create new instance of dlgProgress form and display modelessly
            Dim dlgProgress As dlgProgress = New dlgProgress
            Me.utmMain.Enabled = False
            m_bIgnoreToolEvents = True
            Try
                dlgProgress.ClassifyMulti(m_Project, aXDocsList, TOOLTIP_ClassifySelectedDocuments, STATUS_ClassifyingXDocs, Me)
            Catch ex As Exception
                MessageBox.Show(WARNING_ClassificationFailedBecause & ex.Message, m_IOEM.MsgBoxTitle)
            End Try
            Me.utmMain.Enabled = True
            m_bIgnoreToolEvents = False
            dlgProgress.Dispose()
            ' The classified XDoc list is passed so that the file list can update those entries.
            CtlFileLists.UpdateAfterClassify(aXDocsList, False)
            CtlFileLists.RefreshCurrentDocument()
            If m_bOCRRequired Then
                MessageBox.Show(MESSAGE_OCRRequired, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                m_bOCRRequired = False
            End If
        Else
            '  CSdM_00001755 allow classification of XDoc and Images
            Dim aDocNodeList As New List(Of CscDocNode)
            Dim strProfileName As String = ""
            Dim ResOri As CScResult = Nothing
            Dim objClass As CscClass = New CscClass
            SelectedItems_GetList2(aDocNodeList)
            ' An empty doc node selection returns without any message, unlike the XFolder path.
            If aDocNodeList.Count = 0 Then Return
            If aDocNodeList.Count = 1 Then
                Dim oDocNode As CscDocNode = aDocNodeList.Item(0)
                ' A wait cursor covers single-document classification. ClassifyDocument switches
                ' to the arrow only around its own error box.
                Me.Cursor = Cursors.WaitCursor
                ClassifyDocument(oDocNode)
                Me.Cursor = Cursors.Default ' = Cursors.Arrow
                ' strProfileName receives the class name resolved by GetClassInfo. That name is
                ' then pushed to the file list, document viewer and field view.
                GetClassInfo(oDocNode, ResOri, strProfileName)
                CtlFileLists.UpdateFileList(strProfileName, ResOri)
                CtlClassificationResults.DisplayClassificationResult(oDocNode, m_Project)
                DisplayClassName(oDocNode, m_Project)
                m_DocViewer.ClassName = strProfileName
                CtlFieldView.ClassName = strProfileName
                CtlFieldView.SetDocnode(oDocNode, strProfileName, m_Project)
                ' Highlighting is optional. A missing "CDeb" representation leaves through Exit
                ' Try, and any exception from displaying it is swallowed so the rest of the
                ' single-document path still completes.
                Try
                    Dim oHilight As CscTextHighlighting = oDocNode.GetRepresentation("CDeb")
                    If oHilight Is Nothing Then Exit Try  ' No highlighting rectangles for displayed text
                    m_DocViewer.DisplayTextHighlighting(oHilight, 0)
                Catch ex As Exception
                End Try
                Return
            End If
            ' Create new instance of dlgProgress form and display modelessly
            Dim dlgProgress As dlgProgress = New dlgProgress
            Me.utmMain.Enabled = False
            m_bIgnoreToolEvents = True
            Try
                dlgProgress.ClassifySelectedDocNodes(m_Project, aDocNodeList, TOOLTIP_ClassifySelectedDocuments, STATUS_ClassifyingXDocs, Me)
            Catch ex As Exception
                MessageBox.Show(WARNING_ClassificationFailedBecause & ex.Message, m_IOEM.MsgBoxTitle)
            End Try

            Me.utmMain.Enabled = True
            m_bIgnoreToolEvents = False
            dlgProgress.Dispose()
            ' This overload receives no document list, unlike the XFolder path.
            CtlFileLists.UpdateAfterClassify(False)
            CtlFileLists.RefreshCurrentDocument()
            If m_bOCRRequired Then
                MessageBox.Show(MESSAGE_OCRRequired, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                m_bOCRRequired = False
            End If
        End If
    End Sub


    ''' <summary>
    ''' Clears information recursively through the file list control. It does nothing when no root
    ''' folder is loaded.
    ''' </summary>
    Public Sub OnClearInfo()
        If CtlFileLists.XRootFolder Is Nothing Then Return
        CtlFileLists.OnBVClearInfoRecursive()
    End Sub


    ''' <summary>
    ''' Extracts folders recursively over the whole root folder in the progress dialog. The root's
    ''' access permission is set to none for the duration and restored in the Finally, even if
    ''' extraction throws.
    ''' </summary>
    Public Sub OnExtractBatchFoldersRecursive()
        Dim originalPermission As UInteger 'IPTR 651323
        ' The early return comes before the toolbar is disabled, so exiting here leaves the form
        ' usable.
        If CtlFileLists.XRootFolder Is Nothing Then Return
        Dim dlgProgress As dlgProgress
        Me.utmMain.Enabled = False
        m_bIgnoreToolEvents = True
        dlgProgress = New dlgProgress
        originalPermission = CtlFileLists.XRootFolder.GetFolderAccessPermissions()
        CtlFileLists.XRootFolder.SetFolderAccessPermissions(Galtarix.Cascade.XDoc.CscXFolderAccessPermissions.XferAccess_None)
        Try
            dlgProgress.ExtractFolderRecursive(m_Project, CtlFileLists.XRootFolder, CAPTION_ExtractingFolders, STATUS_ExtractingXFolders, Me)
        Catch ex As Exception
            MessageBox.Show(WARNING_ExtractionFailedBecause & ex.Message, m_IOEM.MsgBoxTitle)
        Finally
            CtlFileLists.XRootFolder.SetFolderAccessPermissions(originalPermission)
        End Try
        dlgProgress.Dispose()
        Me.utmMain.Enabled = True
        m_bIgnoreToolEvents = False
    End Sub
    ''' <summary>
    ''' Shows the script events dialog modally, then reads the chosen event from user settings,
    ''' defaulting to m_sAPPINITIALIZESCRIPT, and pushes it to the file list and the test tool
    ''' caption. The dialog field holds a value only while the dialog is open.
    ''' </summary>
    Public Sub OnConfigureScriptEvents()
        m_oDlgScriptEvents = New dlgScriptEvents
        m_oDlgScriptEvents.ShowDialog(Me, m_Project, m_IOEM)
        m_oDlgScriptEvents.Dispose()
        m_oDlgScriptEvents = Nothing
        m_sScriptPropEvent = Registry.Instance.GetUserSettings(RegRoot, "Settings", "ScriptPropEvent", m_sAPPINITIALIZESCRIPT)
        CtlFileLists.SetScriptEvent(m_sScriptPropEvent)

        ' For example, event "Batch_Open" gives a caption of TOOL_TestScriptRuntimeEvents followed
        ' by " (Batch_Open)", while an empty event gives the bare caption. Both branches
        ' re-initialize the test tools.
        If Len(m_sScriptPropEvent) > 0 Then
            utmMain.Tools("TestScriptRuntimeEvents").SharedProps.Caption = TOOL_TestScriptRuntimeEvents & " (" & m_sScriptPropEvent & ")"
            InitTestScriptRuntimeEventsTools()
        Else
            utmMain.Tools("TestScriptRuntimeEvents").SharedProps.Caption = TOOL_TestScriptRuntimeEvents
            InitTestScriptRuntimeEventsTools()
        End If

        ' Accelerator keys are defined again after the caption change.
        modToolbar.DefineAcceleratorKeys(utmMain, "SOFTWARE\Galtarix\Transformation\4.0\Languages")
    End Sub

    ''' <summary>
    ''' Raises the script event named by m_sScriptPropEvent against the loaded root folder, with the
    ''' execution settings applied by InitScriptProperties. The project's instance and mode are
    ''' saved first and restored at the end. XRootFolderInfo records what the script changed, and
    ''' those changes decide whether the batch is validated, the batch view rebuilt, or
    ''' classification display refreshed.
    ''' </summary>
    Public Sub OnExecuteScriptEvents()
        If CtlFileLists.XRootFolder Is Nothing Then
            MessageBox.Show(ErrorNoXRootFolderLoaded, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If
        Dim sScriptPropCloseMode As String
        ' The close mode is used only for Batch_Close and defaults to "Final".
        sScriptPropCloseMode = Registry.Instance.GetUserSettings(RegRoot, "Settings", "ScriptPropCloseMode", "Final")
        m_OrgScriptExecutionInstance = m_Project.ScriptExecutionInstance
        m_OrgScriptExecutionMode = m_Project.ScriptExecutionMode

        Dim ModifiedInfo As ModifiedInfo = Nothing
        Dim XRootFolderInfo As New XRootFolderInfo
        Dim ValidateAfterBatchRestructuring As Boolean = False
        ' Permissions are captured before any event branch changes them and are restored in the
        ' Finally for every event, including one that throws.
        Dim originalPermission As UInteger = CtlFileLists.XRootFolder.GetFolderAccessPermissions()
        Try
            InitScriptProperties()

            ' Tracking of the root folder starts here, before the event runs, so that ModifiedInfo
            ' afterwards reports what the script changed.
            XRootFolderInfo.Initialize(CtlFileLists.XRootFolder, _
                                       True, True, True, False)

            ' allow script to call ValidateBatch/ValidateDocument
            m_Project.ValidateAfterBatchRestructuring = True

            Select Case m_sScriptPropEvent
                Case m_sAPPINITIALIZESCRIPT
                    m_Project.RaiseEventApplicationInitializeScript()
                Case "Application_InitializeBatch"
                    ' InitializeBatch runs with access set to none and single-document mode on.
                    ' The inner Finally turns single-document mode off even if the event throws.
                    CtlFileLists.XRootFolder.SetFolderAccessPermissions(Galtarix.Cascade.XDoc.CscXFolderAccessPermissions.XferAccess_None)
                    CtlFileLists.XRootFolder.SetSingleDocumentMode(True)
                    Try
                        m_Project.RaiseEventApplicationInitializeBatch(CtlFileLists.XRootFolder)
                    Finally
                        CtlFileLists.XRootFolder.SetSingleDocumentMode(False)
                    End Try
                Case "Batch_Open"
                    ' Batch_Open and Batch_Close run with full access so the script can
                    ' restructure the batch. Reading ValidateAfterBatchRestructuring back lets the
                    ' script decide whether validation follows. Every other event leaves the local
                    ' flag False.
                    CtlFileLists.XRootFolder.SetFolderAccessPermissions(Galtarix.Cascade.XDoc.CscXFolderAccessPermissions.XferAccess_Full)
                    m_Project.RaiseEventBatchOpen(CtlFileLists.XRootFolder)
                    ValidateAfterBatchRestructuring = m_Project.ValidateAfterBatchRestructuring
                Case "Batch_Close"
                    Dim eCloseMode As CscBatchCloseMode
                    ' Maps the stored close-mode string to the enum. For example, "Suspend" gives
                    ' BatchCloseModeSuspend and "Child" gives BatchCloseModeChildSplit.
                    Select Case sScriptPropCloseMode
                        Case "Final"
                            eCloseMode = CscBatchCloseMode.BatchCloseModeFinal
                        Case "Suspend"
                            eCloseMode = CscBatchCloseMode.BatchCloseModeSuspend
                        Case "Error"
                            eCloseMode = CscBatchCloseMode.BatchCloseModeError
                        Case "Child"
                            eCloseMode = CscBatchCloseMode.BatchCloseModeChildSplit
                        Case "Parent"
                            eCloseMode = CscBatchCloseMode.BatchCloseModeParentSplit
                    End Select
                    CtlFileLists.XRootFolder.SetFolderAccessPermissions(Galtarix.Cascade.XDoc.CscXFolderAccessPermissions.XferAccess_Full)
                    m_Project.RaiseEventBatchClose(CtlFileLists.XRootFolder, eCloseMode)
                    ValidateAfterBatchRestructuring = m_Project.ValidateAfterBatchRestructuring
                Case "Application_DeinitializeScript"
                    m_Project.RaiseEventApplicationDeinitializeScript()
            End Select
        Catch ex As System.Exception
            MessageBox.Show(ex.Message, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            CtlFileLists.XRootFolder.SetFolderAccessPermissions(originalPermission)
            ' ModifiedInfo is read before Clear, because XRootFolderInfo is released right
            ' afterwards.
            ModifiedInfo = XRootFolderInfo.ModifiedInfo
            XRootFolderInfo.Clear()
            XRootFolderInfo = Nothing

            ' The batch is validated only when Batch_Open or Batch_Close left the flag True and
            ' the script modified something.
            If ValidateAfterBatchRestructuring And ModifiedInfo.IsSomethingModified Then
                m_Project.ValidateBatch(CtlFileLists.XRootFolder)
            End If

            ' The batch view is rebuilt only for structural changes, and class changes trigger a
            ' classification refresh.
            If ModifiedInfo.BatchStructureModified Or ModifiedInfo.DocumentsStructureModified Then
                CtlFileLists.UpdateBatchView()
            End If
            If ModifiedInfo.DocumentClassChanged Then
                CtlFileLists.UpdateAfterClassify(True)
            End If
        End Try

        ' Placed after the Try so the original instance and mode come back after the Finally's
        ' validation and view updates, including when the event threw.
        m_Project.SetScriptExecutionInstance(m_OrgScriptExecutionInstance)
        m_Project.ScriptExecutionMode = m_OrgScriptExecutionMode
    End Sub

    ''' <summary>
    ''' Translates the stored runtime module name, defaulting to m_IOEM.RuntimeModuleServerInst1,
    ''' into an execution mode and instance index. It translates the module type string into Rich or
    ''' Classic, then writes all three settings to m_Project before an event is raised.
    ''' </summary>
    Private Sub InitScriptProperties()
        Dim eScriptExecutionMode As CscScriptExecutionMode = CType(0, CscScriptExecutionMode)
        Dim eScriptExecutionModuleType As CscScriptExecutionModuleType = CscScriptExecutionModuleType.Rich ' CSDMBP-21 Ability to run Classic events
        ' The instance stays -1 for DocumentReview, Verification and any name that matches no
        ' validation step.
        Dim iScriptExecutionInstance As Integer = -1
        Dim sScriptPropModule As String = Registry.Instance.GetUserSettings(RegRoot, "Settings", "ScriptPropModule", m_IOEM.RuntimeModuleServerInst1)
        Dim sScriptPropModuleType As String = Registry.Instance.GetUserSettings(RegRoot, "Settings", "ScriptPropModuleType", "Rich")

        Dim i As Integer
        ' CSDMBP-21 Ability to run Classic events
        ' Change next section initialize execution mode, instance, and model
        ' when sScriptPropModule is one of ServerInst1, ServerInst2, DocumentReview, Verification and Validation and ValidationStepN
        ' also paritally implement enhancing validation step to have its own script
        Select Case sScriptPropModule
            Case m_IOEM.RuntimeModuleServerInst1
                eScriptExecutionMode = CscScriptExecutionMode.ServerMode
                iScriptExecutionInstance = 0
            Case m_IOEM.RuntimeModuleDocumentReview
                eScriptExecutionMode = CscScriptExecutionMode.ReviewMode
            Case m_IOEM.RuntimeModuleServerInst2
                eScriptExecutionMode = CscScriptExecutionMode.ServerMode
                iScriptExecutionInstance = 1
            Case m_IOEM.RuntimeModuleVerification
                eScriptExecutionMode = CscScriptExecutionMode.VerificationMode
            Case m_IOEM.RuntimeModuleValidation
                eScriptExecutionMode = CscScriptExecutionMode.ValidationMode
                iScriptExecutionInstance = 0
            ' Any other name is compared with RuntimeModuleValidationStepN formatted for each i
            ' from 2 to ValidationInstances, and a match gives instance i - 1. Example: with
            ' ValidationInstances 3, the name for step 3 gives instance 2. With no match, the mode
            ' is ValidationMode with instance -1.
            Case Else
                eScriptExecutionMode = CscScriptExecutionMode.ValidationMode
                For i = 2 To m_Project.ValidationInstances
                    If sScriptPropModule = String.Format(m_IOEM.RuntimeModuleValidationStepN, i.ToString) Then iScriptExecutionInstance = (i - 1)
                Next
        End Select

        ' Only the exact string "Rich" selects Rich. Any other value, including an empty one,
        ' selects Classic.
        Select Case sScriptPropModuleType
            Case "Rich"
                eScriptExecutionModuleType = CscScriptExecutionModuleType.Rich
            Case Else
                eScriptExecutionModuleType = CscScriptExecutionModuleType.Classic
        End Select

        m_Project.ScriptExecutionMode = eScriptExecutionMode
        m_Project.SetScriptExecutionInstance(iScriptExecutionInstance)
        m_Project.ScriptExecutionModuleType = eScriptExecutionModuleType

    End Sub
End Class
