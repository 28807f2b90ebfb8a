' Drives the form's extraction, classification and auto-foldering commands over the loaded batch
' or over the user's current selection. The selection commands take one of two paths depending on
' the file list's source: loose document nodes, or XDoc infos and folders from a batch. A single
' item is handled inline by ExtractDocument, while several go through a dlgProgress dialog. While
' work runs, the toolbar utmMain is disabled and m_bIgnoreToolEvents is set, and both are reset
' afterwards. ExtractDocument raises m_bOCRRequired, which callers clear beforehand and report
' once at the end.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
    Implements IDisable
    Implements Galtarix.ProjectExtension.IApplication
    Implements Galtarix.Locator.IApplicationWindow

#Region " Project independent Code "
#Region " ProjectBuilder specific overrides of IEXTCallingApplication "


#Region " IEXTCallingApplication routines related to AutoFoldering "
    ''' <summary>
    ''' Processes every document in the batch and then reruns auto-foldering. Documents are
    ''' collected by global index from 0 to GetTotalDocumentCount()-1, so a root folder holding 3
    ''' documents spread over nested folders yields indices 0, 1 and 2 in one flat list.
    ''' </summary>
    Public Sub OnProcessBatch()

        If (CtlFileLists.XRootFolder Is Nothing) Then
            Return
        End If

        Dim XDocInfos As List(Of Galtarix.Cascade.XDoc.CscXDocInfo) = New List(Of Galtarix.Cascade.XDoc.CscXDocInfo)
        Dim i As Integer
        For i = 0 To CtlFileLists.XRootFolder.GetTotalDocumentCount() - 1
            XDocInfos.Add(CtlFileLists.XRootFolder.GetDocInfoByGlobalIndex(i))
        Next

        ' Scripts run in single-line mode with instance 0 during processing, and these project
        ' settings are left in place after the method returns.
        m_Project.ScriptExecutionMode = CscScriptExecutionMode.SEM_ScriptLine
        m_Project.SetScriptExecutionInstance(0)

        ' The toolbar is disabled and tool events are ignored so no other command can start while
        ' the dialog runs; the Finally block undoes both.
        utmMain.Enabled = False
        Me.m_bIgnoreToolEvents = True
        Dim frm As dlgProgress = New dlgProgress
        Try
            If Not XDocInfos Is Nothing Then
                Try
                    ' A processing failure is reported in a message box but does not stop the
                    ' auto-foldering below.
                    frm.ProcessMulti(m_Project, XDocInfos, FrmMainResources.frmMain_lng.CAPTION_ProcessingDocuments, FrmMainResources.frmMain_lng.STATUS_ProcessingXDocs, Me)
                Catch ex As Exception
                    System.Windows.Forms.MessageBox.Show(FrmMainResources.frmMain_lng.WARNING_ExtractionFailedBecause + ex.Message, m_IOEM.MsgBoxTitle)
                End Try
            End If

            ' Auto-foldering runs after processing even if processing failed. An exception
            ' escaping it lands in the empty Catch and is discarded, while Finally still disposes
            ' the dialog, re-enables the UI and refreshes the current document.
            OnPerformAutoFoldering()

        Catch ex As Exception

        Finally
            frm.Dispose()
            utmMain.Enabled = True
            Me.m_bIgnoreToolEvents = False
            Me.CtlFileLists.RefreshCurrentDocument()
        End Try
    End Sub

    ''' <summary>
    ''' Extracts fields for the current selection without classifying it first. With a docnode-based
    ''' file list the selected nodes are extracted. With an XFolder-based list, eObjectType chooses
    ''' between extracting the selected documents and extracting the selected folders, and
    ''' bRecursive is passed on when the selection is collected.
    ''' </summary>
    Public Sub OnExtractSelectedItems(ByVal bRecursive As Boolean, ByVal eObjectType As Galtarix.Mailroom.Common.BatchEditing.ObjectType)
        Dim frm As dlgProgress
        Dim XFolders As List(Of Galtarix.Cascade.XDoc.CscXFolder) = New List(Of Galtarix.Cascade.XDoc.CscXFolder)
        Dim XDocInfos As List(Of Galtarix.Cascade.XDoc.CscXDocInfo) = New List(Of Galtarix.Cascade.XDoc.CscXDocInfo)

        If m_Project Is Nothing Then
            Exit Sub
        End If

        ' Any source other than DocViewerFromXFolder is treated as a list of document nodes.
        If (Not (CtlFileLists.FileListSource = DocViewerSource.DocViewerFromXFolder)) Then
            Dim oDocNode As CscDocNode
            Dim oDocNodes As List(Of CscDocNode) = New List(Of CscDocNode)
            Dim sClassName As String = ""
            Dim oClassInfo As CscResult = Nothing
            Dim oClass As CscClass = New CscClass

            SelectedItems_GetList2(oDocNodes)
            If oDocNodes.Count = 0 Then
                Exit Sub
            End If

            ' A single node is extracted with a null class, so ExtractDocument falls back to the
            ' selected class or to the project's root class.
            If oDocNodes.Count = 1 Then
                'only a single selected docnode
                'extract it like a single document- which means: with a wait cursor and before the progress box
                oDocNode = oDocNodes(0)

                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                ExtractDocument(oDocNode, Nothing)
                Me.Cursor = System.Windows.Forms.Cursors.Default
                CtlFileLists.RefreshCurrentDocument()

                ' The name shown is the selected class, or the project label when none is
                ' selected. It is not necessarily the class that extraction ended up validating
                ' with.
                If Not m_SelectedClass Is Nothing Then
                    sClassName = m_SelectedClass.Name
                Else
                    sClassName = FrmMainResources.frmMain_lng.NAME_Project
                End If

                DisplayClassName(oDocNode, m_Project)
                m_DocViewer.ClassName = sClassName
                CtlFieldView.SetDocnode(oDocNode, sClassName, m_Project)
            Else
                frm = New dlgProgress
                '7) show the progress box and process/extract the documents
                utmMain.Enabled = False
                Me.m_bIgnoreToolEvents = True
                Try
                    ' With several nodes, an exception from the dialog is shown as a warning, and
                    ' the toolbar and event flag are reset afterwards in either case.
                    frm.ExtractSelectedDocNodes(m_Project, oDocNodes, FrmMainResources.frmMain_lng.TOOLTIP_ExtractSelectedDocuments, FrmMainResources.frmMain_lng.STATUS_ExtractingXDocs, Me)
                Catch ex As Exception
                    System.Windows.Forms.MessageBox.Show(FrmMainResources.frmMain_lng.WARNING_ExtractionFailedBecause + ex.Message, m_IOEM.MsgBoxTitle)
                End Try
                utmMain.Enabled = True
                Me.m_bIgnoreToolEvents = False
                frm.Dispose()

                CtlFileLists.UpdateAfterClassify(False)
                CtlFileLists.RefreshCurrentDocument()

                ' After the batch run, the file list's current node, rather than any particular
                ' selected node, drives the class name display and the field view.
                oDocNode = CtlFileLists.DocNode

                If Not m_SelectedClass Is Nothing Then
                    sClassName = m_SelectedClass.Name
                Else
                    sClassName = FrmMainResources.frmMain_lng.NAME_Project
                End If

                DisplayClassName(oDocNode, m_Project)

                m_DocViewer.ClassName = sClassName
                CtlFieldView.SetDocnode(oDocNode, sClassName, m_Project)
            End If
        Else
            '1) first: get a list of folders & documents
            If SelectedItems_GetList(XFolders, XDocInfos, bRecursive) = False Then
                ' A False result from SelectedItems_GetList ends the command without any message.
                Exit Sub
            End If
            ' The warning appears only when both lists are empty. With Document chosen, 0
            ' documents and some folders, the Else path below extracts nothing and only updates
            ' the file list.
            If XDocInfos.Count = 0 And XFolders.Count = 0 Then
                System.Windows.Forms.MessageBox.Show(FrmMainResources.frmMain_lng.WARNING_NoDocumentsOrFolders, m_IOEM.MsgBoxTitle)
            ElseIf eObjectType = Galtarix.Mailroom.Common.BatchEditing.ObjectType.Document Then
                '2) in any case: extract and verify the documents
                '   a) if there is only a single document: just extract/display; no progress displayed
                '   b) else: show a progress bar while processing
                m_bOCRRequired = False
                ' Exactly one document is extracted inline without a dialog. Every other count
                ' takes the Else path, where the dialog is created only for more than one
                ' document.
                If XDocInfos.Count = 1 Then
                    'special case:
                    'just a single selected docnode

                    '4,5,6)
                    Dim pDocNode As CscDocNode
                    ' The XDoc info is converted to a docnode because ExtractDocument takes one;
                    ' the null class again means the selected class or the root class.
                    pDocNode = ConvertXDocInfo2DocNode(m_Project, XDocInfos(0)) 'actually, it's an IscPrjDocNode, but for our purposes it doesn't matter
                    ExtractDocument(pDocNode, Nothing)
                    CtlFileLists.RefreshCurrentDocument()
                    ' m_bOCRRequired was cleared before this branch, so the message reflects only
                    ' pages flagged during this command; it is cleared again once shown.
                    If (m_bOCRRequired = True) Then
                        System.Windows.Forms.MessageBox.Show(FrmMainResources.frmMain_lng.MESSAGE_OCRRequired, m_IOEM.MsgBoxTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                        m_bOCRRequired = False
                    End If
                Else
                    If XDocInfos.Count > 1 Then
                        frm = New dlgProgress
                        '3) show the progress box and process/extract the documents
                        utmMain.Enabled = False
                        Me.m_bIgnoreToolEvents = True
                        Try
                            frm.ExtractMulti(m_Project, XDocInfos, FrmMainResources.frmMain_lng.TOOLTIP_ExtractSelectedDocuments, FrmMainResources.frmMain_lng.STATUS_ExtractingXDocs, Me)
                        Catch ex As Exception
                            System.Windows.Forms.MessageBox.Show(FrmMainResources.frmMain_lng.WARNING_ExtractionFailedBecause + ex.Message, m_IOEM.MsgBoxTitle)
                        End Try
                        utmMain.Enabled = True
                        Me.m_bIgnoreToolEvents = False
                        frm.Dispose()

                        '4) update the UI
                    End If

                    ' This path passes the processed XDocInfos to UpdateAfterClassify, whereas the
                    ' docnode path calls the overload without a list.
                    CtlFileLists.UpdateAfterClassify(XDocInfos, False)
                    '5) update the field data and update the UI a bit
                    '6) sync with the docviewer

                    CtlFileLists.RefreshCurrentDocument()
                    If (m_bOCRRequired = True) Then
                        System.Windows.Forms.MessageBox.Show(FrmMainResources.frmMain_lng.MESSAGE_OCRRequired, m_IOEM.MsgBoxTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                        m_bOCRRequired = False
                    End If
                End If
            ElseIf eObjectType = Galtarix.Mailroom.Common.BatchEditing.ObjectType.Folder Then
                'a-b) extract the fields of the folders 
                ExtractAndValidateFolders(XFolders)
                'c) update the UI
                CtlFileLists.RefreshCurrentDocument()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Extracts and validates one document against a class. It returns False only when the node has
    ''' no XDoc representation or the class has no fields. A null node, a completed extraction and a
    ''' failed one that was reported in a message box all return True. A null pClass means: use
    ''' m_SelectedClass, else the project's root class, and clear the XDoc's classification result
    ''' before extracting.
    ''' </summary>
    Public Function ExtractDocument(ByVal pDocNode As CscDocNode, ByVal pClass As CscClass) As Boolean
        Dim bPrevUIState As Boolean
        Dim bTriedClass As Boolean = False

        If pDocNode Is Nothing Then Return True

        If pClass Is Nothing Then
            bTriedClass = True
            If Not m_SelectedClass Is Nothing Then
                pClass = m_SelectedClass
            Else
                pClass = m_Project.RootClass
            End If
        End If

        Dim XDoc As CscXDocument
        Dim xRepXDoc As CscXDocNode = pDocNode.GetRepresentation("XDoc")
        ' Nothing returned from a Boolean function converts to False.
        If xRepXDoc Is Nothing Then Return Nothing
        XDoc = xRepXDoc.XDoc

        'Anytime we are in a value extraction we should expect that folder fields can change
        Dim iOldFolderAccessPerm As UInt32
        ' Folder access is set to no access on the batch root folder, or on the XDoc itself when
        ' there is no root folder. The earlier value is saved so every exit path below can write
        ' it back.
        Dim RootFolder As CscXFolder = Galtarix.Mailroom.Common.HelperFunctions.GetRootFolder(XDoc)
        If Not RootFolder Is Nothing Then
            iOldFolderAccessPerm = RootFolder.GetFolderAccessPermissions()
            RootFolder.SetFolderAccessPermission(CscXFolderAccessPermissions.FAP_NoAccess)
        Else
            iOldFolderAccessPerm = XDoc.GetFolderAccessPermissions()
            XDoc.SetFolderAccessPermission(CscXFolderAccessPermissions.FAP_NoAccess)
        End If

        ' A class with no fields has nothing to extract, so permissions are restored and False is
        ' returned before the UI is touched.
        If pClass.Fields.Count = 0 Then
            If Not RootFolder Is Nothing Then
                RootFolder.SetFolderAccessPermissions(iOldFolderAccessPerm)
            Else
                XDoc.SetFolderAccessPermissions(iOldFolderAccessPerm)
            End If
            Return False
        Else
            ' The toolbar's previous state is kept so that a caller which already disabled it,
            ' such as a batch run, finds it still disabled afterwards.
            bPrevUIState = Me.utmMain.Enabled
            Me.utmMain.Enabled = False
            Me.m_bIgnoreToolEvents = True

            Try
                'allow extraction even if no project is in the memory, 
                'this is done by creating a new project or loading a PRJ
                pClass.MarkPagesForOCR(XDoc)
                Dim iPage As Integer
                Dim iField As Integer
                'When the docviewer is working with an XDoc, then we can 
                'just check the pages to find out if an OCR is required
                If XDoc.Representations.Count = 0 Then
                    ' Without representations, every CDoc page whose LongTag is 1 after
                    ' MarkPagesForOCR sets m_bOCRRequired.
                    For iPage = 0 To XDoc.CDoc.Pages.Count - 1
                        If (XDoc.CDoc.Pages.ItemByIndex(iPage).LongTag = 1) Then
                            m_bOCRRequired = True
                        End If
                    Next
                Else
                    For iPage = 0 To XDoc.Pages.Count - 1
                        ' Here only pages not yet OCRed are counted, and pages whose source file
                        ' type is PDF are skipped. For example, two tagged pages, one from a PDF
                        ' and one from another file type not yet OCRed, set the flag because of
                        ' the second page.
                        If (XDoc.CDoc.Pages.ItemByIndex(iPage).LongTag = 1) And Not XDoc.Pages.ItemByIndex(iPage).OCRPerformed Then    'OCR necessary for this page?
                            If (Not XDoc.CDoc.SourceFiles.ItemByIndex(XDoc.CDoc.Pages.ItemByIndex(iPage).IndexOfSourceFile).FileType = "PDF") Then
                                m_bOCRRequired = True
                            End If
                        End If
                    Next
                End If
                ' Only when the class was chosen inside this method is the old classification
                ' result cleared, so no earlier result remains on the XDoc when Extract runs.
                If bTriedClass Then
                    XDoc.ClassificationResult = Nothing
                End If
                pClass.Extract(XDoc)
                ' Extraction can leave a different ExtractionClass on the XDoc. Validation then
                ' uses that class, looked up by name, instead of the one passed in.
                If pClass.Name <> XDoc.ExtractionClass Then
                    pClass = m_Project.ClassByName(XDoc.ExtractionClass)
                End If
                pClass.ValidateAll(XDoc)
                'set OriginalValid OriginalText and OriginalVerified
                For iField = 0 To XDoc.Fields.Count - 1
                    ' Copying after validation records each field's validated state as its
                    ' original values.
                    Dim xField As Galtarix.Cascade.XDoc.CscXDocField = XDoc.Fields.ItemByIndex(iField)
                    xField.OriginalValid = xField.Valid
                    xField.OriginalText = xField.Text
                    xField.OriginalVerified = xField.Verified
                Next
            Catch ex As Exception
                ' The cursor switches to the default only while the message box is open and is
                ' then put back, so a wait cursor set by the caller survives.
                Dim sCursor As Windows.Forms.Cursor = Me.Cursor
                Me.Cursor = System.Windows.Forms.Cursors.Default
                System.Windows.Forms.MessageBox.Show(FrmMainResources.frmMain_lng.WARNING_ExtractionFailedBecause + ex.Message, m_IOEM.MsgBoxTitle)
                Me.Cursor = sCursor
            Finally
                If Not RootFolder Is Nothing Then
                    RootFolder.SetFolderAccessPermissions(iOldFolderAccessPerm)
                Else
                    XDoc.SetFolderAccessPermissions(iOldFolderAccessPerm)
                End If
            End Try
            Me.utmMain.Enabled = bPrevUIState
            ' Tool events are ignored again exactly when the toolbar stays disabled, keeping the
            ' two in step with the caller's state.
            Me.m_bIgnoreToolEvents = Not bPrevUIState
        End If

        Return True
    End Function

    ''' <summary>
    ''' Restructures the batch folders through the auto-foldering event, then validates the batch if
    ''' something changed and the project asks for it. The batch's deepest folder level must not
    ''' exceed the project's deepest folder definition. For example, folders at levels 0, 1 and 2
    ''' against a project maximum of 1 give 2 &gt; 1, and the method stops with a level-mismatch
    ''' message.
    ''' </summary>
    Public Sub OnPerformAutoFoldering()

        If (Nothing Is CtlFileLists.BatchView.XRootFolder) Then
            Return
        End If

        Dim nMaxPrjLevel As Integer
        Dim nTmp As Integer
        Dim nMaxBatchLevel As Integer = 0
        Dim i As Integer

        Dim XFolder As Galtarix.Cascade.XDoc.CscXFolder = CtlFileLists.BatchView.XRootFolder

        ' nMaxBatchLevel starts at 0 and only grows, so a batch whose folders are all at level 0
        ' compares as level 0.
        For i = 0 To CtlFileLists.BatchView.XRootFolder.GetTotalFolderCount() - 1
            nTmp = CtlFileLists.BatchView.XRootFolder.GetFolderByGlobalIndex(i).Level
            If (nTmp > nMaxBatchLevel) Then
                nMaxBatchLevel = nTmp
            End If
        Next
        nMaxPrjLevel = m_Project.GetMaxFolderLevel()
        If (nMaxBatchLevel > nMaxPrjLevel) Then
            ' Batch has more levels than Project
            System.Windows.Forms.MessageBox.Show(FrmMainResources.frmMain_lng.ERROR_LevelMismatch, m_IOEM.MsgBoxTitle)
            Exit Sub
        End If

        Dim modifiedInfo As Galtarix.Mailroom.Common.ModifiedInfo

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        modifiedInfo = Nothing
        Try
            ' modifiedInfo goes into the call as Nothing and is read afterwards to decide whether
            ' to validate.
            Galtarix.Mailroom.Common.modMain.RaiseEventPerformAutoFoldering(m_Project, XFolder, True, modifiedInfo, False)

            ' VB's And evaluates both operands, so IsSomethingModified is called even when
            ' ValidateAfterBatchRestructuring is False.
            If (m_Project.ValidateAfterBatchRestructuring = True) And modifiedInfo.IsSomethingModified() Then
                Galtarix.Mailroom.Common.modMain.ValidateBatch(m_Project, XFolder)
            End If
        Catch ex As Exception
            ' Failures in foldering or validation are shown with their message; the cursor reset
            ' and batch view update below run in either case.
            System.Windows.Forms.MessageBox.Show(ex.Message, m_IOEM.MsgBoxTitle)
        End Try
        Me.Cursor = System.Windows.Forms.Cursors.Default
        CtlFileLists.UpdateBatchView()
    End Sub

    ''' <summary>
    ''' Classifies and then extracts the current selection, unlike OnExtractSelectedItems, which
    ''' only extracts. In the XFolder-based path, selected folders are extracted too, after the
    ''' documents; with no documents, only the folders are handled.
    ''' </summary>
    Public Sub OnProcessSelectedItems(ByVal bRecursive As Boolean)
        Dim XFolders As List(Of Galtarix.Cascade.XDoc.CscXFolder) = New List(Of Galtarix.Cascade.XDoc.CscXFolder)
        Dim XDocInfos As List(Of Galtarix.Cascade.XDoc.CscXDocInfo) = New List(Of Galtarix.Cascade.XDoc.CscXDocInfo)
        Dim frm As dlgProgress

        If m_Project Is Nothing Then
            Exit Sub
        End If

        If (Not (CtlFileLists.FileListSource = DocViewerSource.DocViewerFromXFolder)) Then
            '---- Docnode based ----

            Dim oDocNode As CscDocNode
            Dim oDocNodes As List(Of CscDocNode) = New List(Of CscDocNode)
            Dim sClassName As String = ""
            Dim oClassInfo As CscResult = Nothing
            Dim oClass As CscClass = New CscClass

            SelectedItems_GetList2(oDocNodes)

            If oDocNodes.Count = 0 Then
                Exit Sub
            End If

            If oDocNodes.Count = 1 Then
                'only a single selected docnode
                'extract it like a single document- which means: with a wait cursor and before the progress box
                oDocNode = oDocNodes(0)

                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

                ' Classification comes first so GetClass can return the class to extract with.
                ' When no class comes back, the node is classified but not extracted.
                ClassifyDocument(oDocNode)
                oClass = GetClass(oDocNode)
                GetClassInfo(oDocNode, oClassInfo, sClassName)
                If Not oClass Is Nothing Then
                    ExtractDocument(oDocNode, oClass)
                End If

                Me.Cursor = System.Windows.Forms.Cursors.Default

                CtlFileLists.RefreshCurrentDocument()


                DisplayClassName(oDocNode, m_Project)
                ' The viewer and the field view take their class name from
                ' frmPrecisionRecall_lng.Classname, not from sClassName filled just above.
                Me.m_DocViewer.ClassName = frmPrecisionRecall_lng.Classname
                CtlFieldView.SetDocnode(oDocNode, frmPrecisionRecall_lng.Classname, m_Project)
            Else
                frm = New dlgProgress
                '7) show the progress box and process/extract the documents
                utmMain.Enabled = False
                Me.m_bIgnoreToolEvents = True
                Try
                    ' Doubled ampersands in the tooltip text are collapsed to one for the dialog
                    ' caption, since "&&" is the WinForms escape for a literal ampersand in menu
                    ' and tool text.
                    frm.ProcessSelectedDocNodes(m_Project, oDocNodes, FrmMainResources.frmMain_lng.TOOLTIP_ProcessSelectedDocuments.Replace("&&", "&"), FrmMainResources.frmMain_lng.STATUS_ProcessingXDocs, Me)
                Catch ex As Exception
                    System.Windows.Forms.MessageBox.Show(FrmMainResources.frmMain_lng.WARNING_ExtractionFailedBecause + ex.Message, m_IOEM.MsgBoxTitle)
                End Try
                utmMain.Enabled = True
                Me.m_bIgnoreToolEvents = False
                frm.Dispose()

                CtlFileLists.UpdateAfterClassify(False)
                CtlFileLists.RefreshCurrentDocument()

                oDocNode = CtlFileLists.DocNode

                GetClassInfo(oDocNode, oClassInfo, sClassName)
                DisplayClassName(oDocNode, m_Project)

                Me.m_DocViewer.ClassName = frmPrecisionRecall_lng.Classname
                CtlFieldView.SetDocnode(oDocNode, frmPrecisionRecall_lng.Classname, m_Project)
            End If
        Else
            '---- Xdoc based ----

            '1) first: get a list of folders & documents
            If SelectedItems_GetList(XFolders, XDocInfos, bRecursive) = False Then
                Exit Sub
            End If
            ' There are three cases. Nothing selected gives a warning; only folders extracts those
            ' folders; any documents are classified and extracted first, then the folders. An
            ' exception from a folder is rethrown by ExtractAndValidateFolder and is not caught
            ' here.
            If XDocInfos.Count = 0 And XFolders.Count = 0 Then
                System.Windows.Forms.MessageBox.Show(FrmMainResources.frmMain_lng.WARNING_NoDocumentsOrFolders, m_IOEM.MsgBoxTitle)
                '2) in any case: classify the documents & extract the folders
            ElseIf XDocInfos.Count = 0 Then
                'extract the fields of the folders 
                ExtractAndValidateFolders(XFolders)

                'c) update the UI
                CtlFileLists.RefreshCurrentDocument()
            Else
                '2) in any case: classify and extract the documents
                '   a) if there is only a single document: just extract/display; no progress displayed
                '   b) else: show a progress bar while processing
                m_bOCRRequired = False
                If XDocInfos.Count = 1 Then

                    'special case:
                    'just a single selected docnode

                    '4,5,6)
                    Dim oClassInfo As CscResult = Nothing
                    Dim sClassName As String = ""
                    Dim pDocNode As CscDocNode
                    Dim pClass As CscClass
                    pDocNode = ConvertXDocInfo2DocNode(m_Project, XDocInfos(0)) 'actually, it's an IscPrjDocNode, but for our purposes it doesn't matter
                    ' The sequence is the same classify, get class and extract steps as the
                    ' single-docnode case, run on a node converted from the XDoc info.
                    ClassifyDocument(pDocNode)
                    pClass = GetClass(pDocNode)
                    GetClassInfo(pDocNode, oClassInfo, sClassName)
                    If Not pClass Is Nothing Then
                        ExtractDocument(pDocNode, pClass)
                    End If

                    'extract the fields of the folders 
                    ExtractAndValidateFolders(XFolders)

                    'c) update the UI
                    CtlFileLists.RefreshCurrentDocument()

                    If (m_bOCRRequired = True) Then
                        System.Windows.Forms.MessageBox.Show(FrmMainResources.frmMain_lng.MESSAGE_OCRRequired, m_IOEM.MsgBoxTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                        m_bOCRRequired = False
                    End If

                Else
                    frm = New dlgProgress
                    '3) show the progress box and process/extract the documents
                    utmMain.Enabled = False
                    Me.m_bIgnoreToolEvents = True
                    Try
                        ' A processing failure is reported, but the selected folders are still
                        ' extracted afterwards.
                        frm.ProcessMulti(m_Project, XDocInfos, FrmMainResources.frmMain_lng.TOOLTIP_ProcessSelectedDocuments.Replace("&&", "&"), FrmMainResources.frmMain_lng.STATUS_ProcessingXDocs, Me)
                    Catch ex As Exception
                        System.Windows.Forms.MessageBox.Show(FrmMainResources.frmMain_lng.WARNING_ProcessingFailedBecause + ex.Message, m_IOEM.MsgBoxTitle)
                    End Try
                    utmMain.Enabled = True
                    Me.m_bIgnoreToolEvents = False
                    frm.Dispose()

                    'extract the fields of the folders 
                    ExtractAndValidateFolders(XFolders)

                    '4) update the UI

                    CtlFileLists.UpdateAfterClassify(XDocInfos, False)
                    '5) update the field data and update the UI a bit
                    '6) sync with the docviewer

                    CtlFileLists.RefreshCurrentDocument()

                    ' The OCR notice is shown once for the whole run, then the flag is cleared for
                    ' the next command.
                    If (m_bOCRRequired = True) Then
                        System.Windows.Forms.MessageBox.Show(FrmMainResources.frmMain_lng.MESSAGE_OCRRequired, m_IOEM.MsgBoxTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                        m_bOCRRequired = False
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Extracts each folder with the project's folder definition for its level, skipping folders
    ''' whose level has no definition. The loop has no handler, so an exception for one folder stops
    ''' the remaining ones and reaches the caller.
    ''' </summary>
    Private Sub ExtractAndValidateFolders(ByVal XFolders As List(Of Galtarix.Cascade.XDoc.CscXFolder))
        Dim XFolder As CscXFolder
        Dim FolderDef As CscFolderDef
        Dim idx As Integer

        For idx = 0 To XFolders.Count - 1
            XFolder = XFolders(idx)

            'get all needed objects or skip
            FolderDef = m_Project.FolderByLevel(XFolder.Level)
            If FolderDef Is Nothing Then Continue For

            ExtractAndValidateFolder(FolderDef, XFolder)
        Next
    End Sub

    ''' <summary>
    ''' Extracts, validates and verifies one folder, then copies each field's Valid, Text and
    ''' Verified into its Original values. The root folder's access permissions are read first and
    ''' written back in Finally whether or not a step throws. Any exception is rethrown unchanged to
    ''' the caller.
    ''' </summary>
    Public Sub ExtractAndValidateFolder(ByVal oFolderDef As CscFolderDef, ByVal oXFolder As CscXFolder)
        Dim iOldFolderAccessPerm As UInt32

        Dim RootFolder As CscXFolder = Galtarix.Mailroom.Common.HelperFunctions.GetRootFolder(oXFolder)
        iOldFolderAccessPerm = RootFolder.GetFolderAccessPermissions()
        Try
            oFolderDef.Extract(oXFolder)
            oFolderDef.ValidateAll(oXFolder)
            oFolderDef.Verify(oXFolder)

            Dim iField As Integer
            For iField = 0 To oXFolder.Fields.Count - 1
                Dim xFolderField = oXFolder.Fields.ItemByIndex(iField)
                xFolderField.OriginalValid = xFolderField.Valid
                xFolderField.OriginalText = xFolderField.Text
                xFolderField.OriginalVerified = xFolderField.Verified
            Next
        Catch ex As Exception
            Throw
        Finally
            RootFolder.SetFolderAccessPermissions(iOldFolderAccessPerm)
        End Try
    End Sub
#End Region

#Region "Properties"

#End Region

#End Region
#End Region
End Class
