' Part of the main form: it switches menu tools on or off for the project kind, shows loading
' progress from a file document set, and builds result (error) matrices by classifying a reference
' set or a training set and timing the run. It also manages result-matrix exceptions and adds new
' classes and folders to the trees through in-place editing. A right click on a matrix cell fills
' m_destExceptionItem, and the add, remove and check routines later read that pending item. During
' classification, m_bIgnoreToolEvents is raised and the toolbar is disabled; both are restored on
' success and in each Catch.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports System.IO

Imports Galtarix.Cascade.Stat
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.AFC

Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade
Imports Galtarix.Cascade.Image
Imports Galtarix.Verification
Imports Galtarix.Cascade.TableLoc
Imports Galtarix.Mailroom.Common
Imports Galtarix.Locator
Imports Galtarix.Shared
Imports Galtarix.Mailroom.Classification.Common
Imports Galtarix.Validation
Imports Galtarix.Transformation.DocumentSet
Imports Galtarix.ProjectExtension


Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Enable MenuItems"

    Private Sub EnableInvoiceMenuItems(ByVal bEnable As Boolean)

        Dim bExistClass As Boolean
        ' AndAlso short-circuits, so BaseClasses(1) is read only when a project exists and has at
        ' least one base class. Template editing needs the first base class to have subclasses.
        bExistClass = Not m_Project Is Nothing AndAlso m_Project.BaseClasses.Count > 0 AndAlso m_Project.BaseClasses(1).SubClasses.Count > 0

        ' Adding a template stays enabled even with no project classes, because it is how the
        ' first subclass gets created.
        utmMain.Tools("Add Template").SharedProps.Enabled = True
        utmMain.Tools("Rename Template").SharedProps.Enabled = bEnable And bExistClass
        utmMain.Tools("Delete Template").SharedProps.Enabled = bEnable And bExistClass
        utmMain.Tools("Template Properties").SharedProps.Enabled = bEnable And bExistClass

        utmMain.Tools("SaveasMailroomProject").SharedProps.Enabled = bEnable
    End Sub

    ''' <summary>
    ''' bEnable controls the classification tools and bAllowInvoiceFeatures controls the extraction
    ''' tools. The two are independent, so a project can show either set, both or neither.
    ''' </summary>
    Private Sub EnableMailroomMenuItems(ByVal bEnable As Boolean, ByVal bAllowInvoiceFeatures As Boolean)
        utmMain.Tools.Item("AddClassNode").SharedProps.Visible = bEnable
        utmMain.Tools.Item("CutClass").SharedProps.Visible = bEnable
        utmMain.Tools.Item("PasteClass").SharedProps.Visible = bEnable
        utmMain.Tools.Item("RenameClass").SharedProps.Visible = bEnable
        utmMain.Tools.Item("DeleteClass").SharedProps.Visible = bEnable
        utmMain.Tools.Item("ClassProperties").SharedProps.Visible = bEnable

        utmMain.Tools.Item("New Invoice Project...").SharedProps.Visible = bAllowInvoiceFeatures

        utmMain.Tools.Item(MENUKEY_MODE_CLASSIFICATION_RESULT).SharedProps.Visible = bEnable
        utmMain.Tools.Item(MENUKEY_MODE_CLASSIFICATION_DESIGN).SharedProps.Visible = bEnable
        utmMain.Tools.Item(MENUKEY_MODE_RESULT_MATRIX).SharedProps.Visible = bEnable

        utmMain.Tools.Item("ChooseDetails").SharedProps.Visible = bEnable

        ' Document separation testing stays visible in a non-mailroom layout when the loaded
        ' project has separation switched on.
        utmMain.Tools.Item("Test Document Separation").SharedProps.Visible = bEnable Or _
                (Not m_Project Is Nothing AndAlso m_Project.ActivateDocumentSeparation)

        utmMain.Tools.Item("Result Matrix").SharedProps.Visible = bEnable
        utmMain.Tools.Item("OptimizeParameters").SharedProps.Visible = bEnable

        utmMain.Tools.Item("Use for context classification").SharedProps.Visible = bEnable
        utmMain.Tools.Item("Use for both classification types").SharedProps.Visible = bEnable

        utmMain.Tools.Item("Use for Extraction").SharedProps.Visible = bAllowInvoiceFeatures

        utmMode.Tools.Item(MENUKEY_MODE_CLASSIFICATION_RESULT).SharedProps.Visible = bEnable
        utmMode.Tools.Item(MENUKEY_MODE_CLASSIFICATION_DESIGN).SharedProps.Visible = bEnable
        ' The document-review rules mode is shown whatever the flags are.
        utmMode.Tools.Item(MENUKEY_MODE_DOCUMENTREVIEW_RULES).SharedProps.Visible = True

        utmFileList.Tools.Item("Training Set (Extraction)").SharedProps.Visible = bAllowInvoiceFeatures
    End Sub

#End Region

#Region "FileDocSet Events"

    ''' <summary>
    ''' Runs as each document is inserted. Documents that belong to the base directory are
    ''' subtracted from the count, so with count 12 and m_IgnoreDocInBaseDirCount 2 the panel shows
    ''' 10. DoEvents lets a Cancel click set CancelAction before the check below.
    ''' </summary>
    Private Sub m_FDSEvent_InsertingDocument(ByVal count As Integer, ByRef bCancel As Boolean)
        StatusBar.Panels(1).Text = CStr(count - m_IgnoreDocInBaseDirCount) & " " & FrmMainResources.frmMain_lng.STATUS_Files
        System.Windows.Forms.Application.DoEvents()
        If CancelAction Then
            ' Setting bCancel tells the loader to stop, and calling InsertingDone directly
            ' restores the status bar, because the set may not raise Done after a cancel.
            bCancel = True
            m_FDSEvent_InsertingDone(0)
        End If
    End Sub

    Private Sub m_FDSEvent_InsertingDone(ByVal DocCount As Integer)
        DisplayStatusMessage()
        DisplayFilename()
    End Sub


    Private Sub m_FDSEvent_InsertingStarted()
        DisplayStatusMessage(FrmMainResources.frmMain_lng.STATUS_LoadingFiles)
        StatusBar.Panels(1).Text = ""
        DisplayFilename()
        ' CancelAction is cleared here so that a cancel left over from an earlier run does not
        ' stop the new load at its first document.
        CancelAction = False
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Shows the loader's progress message in the filename panel and offers the same cancel point
    ''' as InsertingDocument.
    ''' </summary>
    Private Sub m_FDSEvent_StatusChanged(ByVal Message As String, ByRef bCancel As Boolean)
        DisplayFilename(Message)
        System.Windows.Forms.Application.DoEvents()
        If CancelAction Then
            bCancel = True
            m_FDSEvent_InsertingDone(0)
        End If
    End Sub

#End Region


#Region "Result Matrix"
    ''' <summary>
    ''' FilterDocNodes returns the documents of the clicked cell, meaning those of source class
    ''' SrcClassId that were classified as ClsClassId. They are copied into the file list for the
    ''' view that produced the matrix.
    ''' </summary>
    Private Sub CtlResultMatrix1_BoxClicked1(ByVal e As ctlResultMatrix.BoxClickArgs) Handles CtlResultMatrix.BoxClicked
        Dim FileNodes() As Galtarix.Cascade.Project.ICscDocNode = Nothing

        e.ResMatrix.FilterDocNodes(e.SrcClassId, e.ClsClassId, FileNodes)

        ' no document numbers
        CtlFileLists.CopySelNodes(FileNodes, e.IsTrainingSet, e.SrcClassId, e.SelectedViewIndex)

        'open dialog (only if right mouse button was clicked)
        If e.MouseButton = 2 Then
            'Added for bug #1016
            m_destExceptionItem = New CscResultMatrixExceptionClass()
            ' Right button (value 2): the cell's class pair is stored as a pending exception. The
            ' popup's add or remove commands then act on this pending item.
            m_destExceptionItem.DestinationClassID = e.ClsClassId
            m_destExceptionItem.SourceClassID = e.SrcClassId
            m_destExceptionItem.Comment = String.Empty
            utmMain.ShowPopup("ctxResultMenu")
        End If
    End Sub

    ''' <summary>
    ''' Stores the pending exception from the last right-clicked cell with the chosen status, then
    ''' marks the project dirty and redraws so the cell reflects the change.
    ''' </summary>
    Private Sub OnAddException(ByVal excStatus As CscResultMatrixExceptionStatus)
        m_destExceptionItem.ExceptionStatus = excStatus
        m_Project.ResultMatrixExceptions.Add(m_destExceptionItem)
        ProjectModified()
        CtlResultMatrix.RefreshResultMatrix()
    End Sub

    ''' <summary>
    ''' Removes only the first exception that matches both the source and destination of the pending
    ''' item. Exit For is needed because RemoveByIndex shifts later items, and the loop bound was
    ''' fixed when the loop started.
    ''' </summary>
    Private Sub OnRemoveException()
        Dim i As Integer
        Dim resultMatrixException As CscResultMatrixException
        For i = 0 To m_Project.ResultMatrixExceptions.Count - 1
            resultMatrixException = m_Project.ResultMatrixExceptions.ItemByIndex(i)
            If resultMatrixException.DestinationClassID = m_destExceptionItem.DestinationClassID And resultMatrixException.SourceClassID = m_destExceptionItem.SourceClassID Then
                m_Project.ResultMatrixExceptions.RemoveByIndex(i)
                ProjectModified()
                CtlResultMatrix.RefreshResultMatrix()
                Exit For
            End If
        Next
    End Sub

#End Region

#Region "Error Matrices"

    ''' <summary>
    ''' Counts leaf nodes recursively, treating a node with no subnodes as one document. For
    ''' example, a root with one leaf child and one child holding three leaves gives 1 + 3 = 4.
    ''' Nothing gives 0.
    ''' </summary>
    Private Function CountDocs(ByVal DocNode As Galtarix.Cascade.Project.CscDocNode) As Integer
        If DocNode Is Nothing Then
            CountDocs = 0
        Else
            Dim Cnt As Integer
            Cnt = DocNode.Subnodes.Count
            If Cnt = 0 Then
                CountDocs = 1
            Else
                Dim I As Integer
                CountDocs = 0
                For I = 0 To Cnt - 1
                    CountDocs = CountDocs + CountDocs(DocNode.Subnodes.Item(I))
                Next
            End If
        End If
    End Function

    ''' <summary>
    ''' Switches the form to the matrix view before the control draws the matrix from the classified
    ''' tree.
    ''' </summary>
    Private Sub DisplayErrorMatrix(ByVal RootDoc As Galtarix.Cascade.Project.CscDocNode, ByVal Proj As CscProject, ByVal SpeedPerDoc As Single, ByVal bUseHierarchicalClassification As Boolean, ByVal bIsTrainingSet As Boolean)
        OnShowMatrix()
        CtlResultMatrix.DisplayErrorMatrix(RootDoc, Proj, SpeedPerDoc, bUseHierarchicalClassification, bIsTrainingSet)
    End Sub


    ''' <summary>
    ''' Asks for a reference folder, loads it into m_ReferenceFDS, classifies it with the progress
    ''' dialog, and shows the error matrix with the average time per document. Returns False when
    ''' the dialog is cancelled, when the folder type is PDF, or when an error is caught.
    ''' </summary>
    Public Function OnRefSetResultMatrix(ByVal bUseHierarchicalClassification As Boolean) As Boolean
        Dim TestFldr As New clsTestFolder(False, False)
        Dim DocCount As Integer
        Dim SpeedPerDoc As Single
        Dim StartTime As Single
        Dim EndTime As Single
        Dim GetFolderDlg As dlgGetFolder

        Try
            If m_ReferenceFDS Is Nothing Then m_ReferenceFDS = New CscFileDocSet
            ' The last reference-set path is preferred and the project base path is the fallback.
            ' The dialog's result replaces TestFldr below.
            If Len(m_ProjOptions.ProjRefsetPath) > 0 Then
                TestFldr.Path = m_ProjOptions.ProjRefsetPath
            Else
                TestFldr.Path = m_ProjOptions.ProjBasePath
            End If


            GetFolderDlg = New dlgGetFolder

            GetFolderDlg.SetPositionStartup(MousePosition.X, MousePosition.Y)
            If bUseHierarchicalClassification Then
                GetFolderDlg.Mode = dlgGetFolder.eMode.modeMatrixWithXDoc
            Else
                GetFolderDlg.Mode = dlgGetFolder.eMode.modeMatrixWithoutXDoc
            End If

            If bUseHierarchicalClassification Then
                TestFldr = GetFolderDlg.GetFolder(FrmMainResources.frmMain_lng.MESSAGE_OpenFolderWithReferenceSet_Hierarchical, m_RecentRefSet, Me, m_Project.FolderingEnabled)
            Else
                TestFldr = GetFolderDlg.GetFolder(FrmMainResources.frmMain_lng.MESSAGE_OpenFolderWithReferenceSet_NotHierarchical, m_RecentRefSet, Me, m_Project.FolderingEnabled)
            End If
            ' A cancelled dialog (Nothing) and an empty path are both treated as a user cancel,
            ' with no message.
            If TestFldr Is Nothing OrElse Len(TestFldr.Path) = 0 Then
                OnRefSetResultMatrix = False
                Exit Function
            Else
                PushRecentRefSet(TestFldr)
                Cursor = Cursors.WaitCursor

                ' m_FDSEvent points at the reference set only while it loads. It is cleared after
                ' the Select and on the PDF and error exits.
                m_FDSEvent = m_ReferenceFDS

                ' The file type and the hierarchical flag together pick the document-type string
                ' passed to LoadTrainingSet. XDoc folders load the same way whichever mode is
                ' chosen.
                Select Case TestFldr.DocType
                    Case clsTestFolder.eFileType.ftTXT
                        m_ReferenceFDS.SetPathInfo(TestFldr.Path, TestFldr.Extensions(0))
                        If bUseHierarchicalClassification Then
                            m_ReferenceFDS.LoadTrainingSet(m_Project, "XAsc")
                        Else
                            m_ReferenceFDS.LoadTrainingSet(m_Project, "Asci")
                        End If
                    Case clsTestFolder.eFileType.ftTIF
                        m_ReferenceFDS.SetPathInfo(TestFldr.Path, TestFldr.Extensions(0))
                        If bUseHierarchicalClassification Then
                            m_ReferenceFDS.LoadTrainingSet(m_Project, "XTif")
                        Else
                            m_ReferenceFDS.LoadTrainingSet(m_Project, "Tiff")
                        End If
                    Case clsTestFolder.eFileType.ftXDC
                        m_ReferenceFDS.SetPathInfo(TestFldr.Path, TestFldr.Extensions(0))
                        m_ReferenceFDS.LoadTrainingSet(m_Project, "XDoc")
                    Case clsTestFolder.eFileType.ftPDF
                        ' PDF reference folders are not loaded. State is restored and the function
                        ' reports failure.
                        m_FDSEvent = Nothing
                        Cursor = Cursors.Default
                        OnRefSetResultMatrix = False
                        Exit Function
                    Case clsTestFolder.eFileType.ftXFD
                        MsgBox("TODO")
                End Select

                m_FDSEvent = Nothing

                StartTime = CSng(DateAndTime.Timer)

                'classify training set
                Dim dlgProgress As dlgProgress
                dlgProgress = New dlgProgress
                DisplayStatusMessage(FrmMainResources.frmMain_lng.STATUS_ClassifyingMatrix)

                ' Disabling the toolbar and ignoring tool events stops menu commands from running
                ' while the progress dialog classifies. Both are restored after classification and
                ' in the Catch.
                utmMain.Enabled = False
                m_bIgnoreToolEvents = True
                If bUseHierarchicalClassification Then
                    dlgProgress.ClassifyXDocs(m_Project, m_ReferenceFDS, FrmMainResources.frmMain_lng.CAPTION_ClassifyRefSet, FrmMainResources.frmMain_lng.STATUS_ClassifyingFiles, Me)
                Else
                    dlgProgress.ClassifyDocSet(m_Project, m_ReferenceFDS, FrmMainResources.frmMain_lng.CAPTION_ClassifyRefSet, FrmMainResources.frmMain_lng.STATUS_ClassifyingFiles, Me)
                End If
                utmMain.Enabled = True
                m_bIgnoreToolEvents = False
                EndTime = CSng(DateAndTime.Timer)
                DisplayStatusMessage()

                ' The path is remembered only after classification completes, so the next run
                ' starts from the same folder.
                m_ProjOptions.ProjRefsetPath = TestFldr.Path

                DocCount = CountDocs(m_ReferenceFDS.RootDoc)
                If DocCount > 0 Then
                    ' Timer is in seconds and the result is in milliseconds per document. For
                    ' example, 2.5 s over 50 documents gives 2500 / 50 = 50 ms. A count of zero
                    ' gives 0 instead of dividing by zero.
                    SpeedPerDoc = ((EndTime - StartTime) * 1000) / DocCount
                Else
                    SpeedPerDoc = 0
                End If
                Cursor = Cursors.Default

                ' False marks the matrix as coming from a reference set rather than a training
                ' set.
                DisplayErrorMatrix(m_ReferenceFDS.RootDoc, m_Project, SpeedPerDoc, bUseHierarchicalClassification, False)

            End If
        Catch ex As Exception
            utmMain.Enabled = True
            m_bIgnoreToolEvents = False
            DisplayStatusMessage()
            m_FDSEvent = Nothing
            Cursor = Cursors.Default
            ' For these two error numbers the function fails silently. Any other error shows its
            ' message as a warning.
            If Err.Number = -2147479532 Or Err.Number = -2147479530 Then
                OnRefSetResultMatrix = False
                Exit Function
            End If
            Cursor = Cursors.Default
            MessageBox.Show(ex.Message, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            OnRefSetResultMatrix = False
            Exit Function
        End Try
        OnRefSetResultMatrix = True
    End Function

    ''' <summary>
    ''' Builds the matrix for the view selected in the matrix control. An index below 1 means no
    ''' usable training set, and a message is shown instead.
    ''' </summary>
    Public Sub OnTSResultMatrix()
        Dim ViewIndex As Integer

        ViewIndex = CtlResultMatrix.GetSelectedViewIndex

        If ViewIndex < 1 Then
            MessageBox.Show(FrmMainResources.frmMain_lng.ERROR_NoValidTrainingset, m_IOEM.MsgBoxTitle)
        Else
            OnTSResultMatrix(ViewIndex)
        End If
    End Sub


    ''' <summary>
    ''' Classifies the training set of the given view in place and shows its error matrix with
    ''' per-document timing. It fails with a message when no views exist, when the view has no
    ''' learnset, or when the learnset has no root.
    ''' </summary>
    Public Function OnTSResultMatrix(ByVal ViewIndex As Integer) As Boolean
        Dim DocCount As Integer
        Dim SpeedPerDoc As Single
        Dim StartTime As Single
        Dim EndTime As Single
        Dim FileDocSet As CscFileDocSet
        Dim dlgProgress As dlgProgress

        Try
            OnShowMatrix()
            If m_ViewOptions.Count = 0 Then
                MessageBox.Show(FrmMainResources.frmMain_lng.WARNING_NoTrainingsetLoaded, m_IOEM.MsgBoxTitle)
                OnTSResultMatrix = False
                Exit Function
            End If
            FileDocSet = CType(m_ViewOptions.Item(ViewIndex), clsViewOptions).Learnset
            If FileDocSet Is Nothing Then
                MessageBox.Show(FrmMainResources.frmMain_lng.WARNING_NoTrainingsetLoaded, m_IOEM.MsgBoxTitle)
                OnTSResultMatrix = False
                Exit Function
            End If
            If FileDocSet.RootDoc Is Nothing Then
                MessageBox.Show("No training set loaded.", m_IOEM.MsgBoxTitle)
                OnTSResultMatrix = False
                Exit Function
            End If

            Cursor = Cursors.WaitCursor

            dlgProgress = New dlgProgress
            DisplayStatusMessage(FrmMainResources.frmMain_lng.STATUS_ClassifyingMatrix)

            utmMain.Enabled = False
            m_bIgnoreToolEvents = True
            ' Timing starts here, after the dialog is set up, so only classification is measured.
            ' The speed formula matches the reference-set path.
            StartTime = CSng(DateAndTime.Timer)
            dlgProgress.ClassifyDocSet(m_Project, FileDocSet, FrmMainResources.frmMain_lng.CAPTION_ClassifyLearnSet, FrmMainResources.frmMain_lng.STATUS_ClassifyingFiles, Me)
            EndTime = CSng(DateAndTime.Timer)
            utmMain.Enabled = True
            m_bIgnoreToolEvents = False
            DisplayStatusMessage()

            DocCount = CountDocs(FileDocSet.RootDoc)
            If DocCount > 0 Then
                SpeedPerDoc = ((EndTime - StartTime) * 1000) / DocCount
            Else
                SpeedPerDoc = 0
            End If


            Cursor = Cursors.Default

            ' Training-set matrices are always non-hierarchical and are flagged as training sets
            ' (True).
            DisplayErrorMatrix(FileDocSet.RootDoc, m_Project, SpeedPerDoc, False, True)
        Catch ex As Exception
            utmMain.Enabled = True
            m_bIgnoreToolEvents = False
            DisplayStatusMessage()

            Cursor = Cursors.Default
            ' Only this error number is swallowed without a dialog. Any other exception goes to
            ' the error dialog.
            If Err.Number = -2147479532 Then
                OnTSResultMatrix = False
                Exit Function
            End If

            ' now MsgBox will be shown from the libraries
            dlgErrorMessage.ShowErrorEx(ex, "", "", False)

            OnTSResultMatrix = False
            Exit Function
        End Try
        OnTSResultMatrix = True
    End Function
#End Region

#Region "Learnset Handling"

    ''' <summary>
    ''' Returns True only when an exception exists for the pending item's destination and source
    ''' pair, and that exception's source is not the all-derived-classes entry.
    ''' </summary>
    Private Function ExistMatrixException(ByVal srcId As Integer, ByVal destId As Integer) As Boolean
        Dim resultMatrixException As CscResultMatrixException = m_Project.ResultMatrixExceptions.Item(m_destExceptionItem.DestinationClassID, m_destExceptionItem.SourceClassID)

        If Not resultMatrixException Is Nothing Then
            If Not resultMatrixException.SourceClassID.Equals(dlgClassExceptions.ALL_DERIVED_CLASSES_ITEM) Then
                Return True
            End If
        End If

        Return False
    End Function

    Private Function AllowedInsertMatrixException() As Boolean
        ' An exception whose destination is the project's default class is always allowed. A
        ' default id of 0 or less counts as no default.
        If m_Project.DefaultClassId > 0 AndAlso m_Project.DefaultClassId.Equals(m_destExceptionItem.DestinationClassID) Then Return True
        ' Otherwise it is allowed only when one of the two class ids is 0. For example, source 3
        ' and destination 5 with default 5 is allowed, but the same pair with default 0 is
        ' refused.
        If m_destExceptionItem.SourceClassID <> 0 AndAlso m_destExceptionItem.DestinationClassID <> 0 Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Removes every exception whose destination is destId. An empty or missing collection is a
    ''' no-op.
    ''' </summary>
    Private Sub RemoveMatrixExceptionByDestId(ByVal destId As Integer)
        If m_Project.ResultMatrixExceptions Is Nothing OrElse m_Project.ResultMatrixExceptions.Count = 0 Then
            Exit Sub
        End If

        ' Walks backwards so each removal shifts only items already visited. A forward loop would
        ' skip the item after each one removed.
        For i As Integer = m_Project.ResultMatrixExceptions.Count - 1 To 0 Step -1
            If m_Project.ResultMatrixExceptions.ItemByIndex(i).DestinationClassID.Equals(destId) Then
                m_Project.ResultMatrixExceptions.RemoveByIndex(i)
            End If
        Next
    End Sub

    Private Sub RefreshLearnsetTree(ByVal ViewOpt As clsViewOptions)

        ' The file list shows learnset documents only when both a class is selected and the view
        ' has a loaded learnset. Otherwise it is emptied.
        If (Not m_SelectedClass Is Nothing) And (Not ViewOpt.Learnset Is Nothing) Then
            CtlFileLists.DisplayLearnsetDocs(m_SelectedClass.ClassID, 0)
        Else
            CtlFileLists.ClearTrainset()
        End If
    End Sub

    ''' <summary>
    ''' Returns the document set for a view. Shared views reuse another view's learnset object, with
    ''' no loading. Otherwise a new set is filled from the copied, referenced or own learnset path.
    ''' </summary>
    Private Function SetupLearnset(ByVal pPreviousDlg As System.Windows.Forms.Form, ByVal ViewOptions As clsViewOptions) As CscFileDocSet
        Dim strPath As String = ""
        Dim FileDocSet As CscFileDocSet

        ' In share mode the returned set is the same object as the other view's, so changes made
        ' through one view are seen by both.
        If ViewOptions.LearnsetManagement = clsViewOptions.eLSManagement.eLSMShareWithExView Then
            FileDocSet = CType(m_ViewOptions.Item(ViewOptions.LearnsetSharedView), clsViewOptions).Learnset
            Return FileDocSet
        End If
        FileDocSet = New CscFileDocSet
        If ViewOptions.bUseExistingLearnset Then

            Select Case ViewOptions.LearnsetManagement

                ' Copy mode copies the existing learnset into the view's own LearnsetPath first,
                ' then loads from that copy.
                Case clsViewOptions.eLSManagement.eLSMCopy
                    DisplayStatusMessage(FrmMainResources.frmMain_lng.TOOLTIP_CopyLearnset3Dots)
                    StatusBar.Panels(1).Text = CStr(0)


                    Dim dlgProgress As dlgProgress
                    dlgProgress = New dlgProgress
                    dlgProgress.CopyLearnSet(m_Project, ViewOptions, FrmMainResources.frmMain_lng.TOOLTIP_CopyLearnset, FrmMainResources.frmMain_lng.TOOLTIP_CopyFiles, pPreviousDlg)
                    DisplayFilename()
                    DisplayStatusMessage()

                    strPath = ViewOptions.LearnsetPath
                Case clsViewOptions.eLSManagement.eLSMReference
                    strPath = ViewOptions.ExistingLearnsetPath
            End Select

            FileDocSet.SetPathInfo(strPath, ViewOptions.ExistingLearnsetFilemask)

            ' Classes are created from the folder before loading, so documents in new subfolders
            ' have a class to load into.
            If ViewOptions.bCreateAddClasses Then
                AddClassesFromDir(strPath, m_Project, "")
            End If

            ' m_FDSEvent and m_ViewOpt are set only for the duration of the load and cleared right
            ' after it.
            m_FDSEvent = FileDocSet
            m_ViewOpt = ViewOptions
            FileDocSet.LoadTrainingSet(m_Project, ViewOptions.ClassifierDocType)
            m_ViewOpt = Nothing
            m_FDSEvent = Nothing

        Else
            ' Without an existing learnset, the view's own path is loaded. The file mask still
            ' comes from ExistingLearnsetFilemask.
            FileDocSet.SetPathInfo(ViewOptions.LearnsetPath, ViewOptions.ExistingLearnsetFilemask)
            FileDocSet.LoadTrainingSet(m_Project, ViewOptions.ClassifierDocType)
        End If
        SetupLearnset = FileDocSet
    End Function

    Private Sub OnAddClass()
        ClassTree_DisplayAddItem(UltraTreeExtensionCommands.InsertClass)
    End Sub

    ''' <summary>What a new row of the class tree is for.</summary>
    Private Enum UltraTreeExtensionCommands
        InsertClass
    End Enum

    ''' <summary>
    ''' Adds a row for a new class below the selected class (at the top level when none is selected), with the
    ''' first free numbered name, and starts editing its name; ending the edit (ClassTree_AfterEdit) adds the class.
    ''' </summary>
    Private Sub ClassTree_DisplayAddItem(ByVal Command As UltraTreeExtensionCommands)
        Dim i As Integer = 0
        Dim index As Integer
        Dim newIndex As Integer

        ClassTree.EndEdit()
        ' Picks the first free name. If the first numbered name already exists, the suffix is
        ' incremented until ClassByName returns Nothing.
        Do
            i = i + 1
            m_CurrentAddClass = FrmMainResources.frmMain_lng.NAME_NewClass & i.ToString
        Loop While Not m_Project.ClassByName(m_CurrentAddClass) Is Nothing
        ' m_bAddClass and m_CurrentAddClass carry the pending addition to the end of the edit.
        m_bAddClass = True
        index = ClassTree.ListIndex
        newIndex = ClassTree.InsertItem(index + 1, m_CurrentAddClass)
        ClassTree.set_ItemPicture(newIndex, My.Resources.ClassNode_New_16_256.ToBitmap)
        ' With no selection ListIndex is -1, so the row goes in at position 0 at level 1.
        ' Otherwise it goes right below the selected row, one level deeper.
        ClassTree.set_ItemLevel(newIndex, If(index >= 0, ClassTree.get_ItemLevel(index) + 1, 1))
        ClassTree.StartEdit(newIndex, 0)
    End Sub

    ''' <summary>
    ''' Adds a row for a new folder under the selected folder and starts editing its name, with
    ''' m_bAddFolder marking the pending addition. Nothing happens when no row is selected.
    ''' </summary>
    Private Sub OnAddFolder()
        Dim FolderDef As CscFolderDef, i As Integer, newIndex As Integer, index As Integer
        Dim strName As String

        i = 0
        FolderTree.EndEdit()

        index = FolderTree.ListIndex
        If index >= 0 Then

            ' Row 0 is the project's root folder. Other rows are looked up by the text in their
            ' first column.
            If index = 0 Then
                FolderDef = m_Project.RootFolder
            Else
                strName = FolderTree.get_CellText(index, 0)
                FolderDef = m_Project.FolderByName(strName)
            End If
            If FolderDef Is Nothing Then Exit Sub
            ' No row is added when the folder already has a child folder, or when the name lookup
            ' returned no folder.
            If Not FolderDef.ChildFolder Is Nothing Then Exit Sub

            ' Same free-name search as for classes, using the new-folder name with an increasing
            ' number.
            Do
                i = i + 1
                m_CurrentAddFolder = FrmMainResources.frmMain_lng.NAME_NewFolder & i.ToString
            Loop While Not m_Project.FolderByName(m_CurrentAddFolder) Is Nothing
            m_bAddFolder = True
            newIndex = FolderTree.InsertItem(index + 1, m_CurrentAddFolder)
            FolderTree.set_ItemPicture(newIndex, My.Resources.Folder_16_New.ToBitmap)
            FolderTree.set_ItemLevel(newIndex, (FolderTree.get_ItemLevel(index) + 1))
            FolderTree.StartEdit(newIndex, 0)
        End If
    End Sub

    ''' <summary>
    ''' Sets the horizontal scroll extent to the total width of all columns, so each column can be
    ''' scrolled into view. For example, columns of 120 and 80 give an extent of 200.
    ''' </summary>
    Private Sub SetFolderTreeWidth()
        Dim i As Integer, iWidth As Integer
        Dim currentColumnWidth As Integer

        For i = 0 To FolderTree.Columns - 1
            currentColumnWidth = FolderTree.get_ColumnWidth(i)

            iWidth = iWidth + currentColumnWidth
        Next
        FolderTree.HorizontalExtent = iWidth

    End Sub
#End Region

End Class
