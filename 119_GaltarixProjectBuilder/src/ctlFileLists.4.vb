' Partial code of the ctlFileLists user control, which shows documents from several sources (the
' batch folder view, the classification training set, the extraction training folders, new samples
' and a selection) and keeps its toolbar in step with what is shown. The ViewMode setter switches
' BatchView between Document and Batch behaviour and reloads it through InitBatch. SetClass and
' UpdateViews reload the training-set display when the class or the project's views change.
' EnableTools then recomputes enabled and visible states for whichever FileListSource is active.
' On load, InitTrees must run before ViewMode is first set, because the setter calls
' BatchView.InitBatch and BatchView.Init is called during InitTrees.
Imports System.Collections.Generic
Imports System.Runtime.InteropServices
Imports System.Resources
Imports Galtarix.Cascade.Project
Imports Galtarix.Shared

Partial Friend Class ctlFileLists
    Inherits System.Windows.Forms.UserControl


#Region "Public properties"

    Public ReadOnly Property RootFolderInitialDocsCount As Integer
        Get
            Return m_rootFolderInitialDocsCount
        End Get
    End Property

    ''' <summary>
    ''' The setter enables the RecentTestFolder tool straight away. EnableTools applies the same
    ''' flag again in the XFolder case, so both paths give the same result.
    ''' </summary>
    Public Property NoRecentTestFolder() As Boolean
        Get
            Return m_bNoRecentTestFolder
        End Get
        Set(value As Boolean)
            m_bNoRecentTestFolder = value
            utmFileLists.Tools("RecentTestFolder").SharedProps.Enabled = m_bNoRecentTestFolder
        End Set
    End Property

#End Region

    ''' <summary>
    ''' m_bViewModeUpdate is True for the whole setter and is reset to False only at its end. It
    ''' marks the tool Checked changes and BatchView updates below as coming from this setter.
    ''' </summary>
    Private Property ViewMode() As eViewMode
        Get
            Return m_ViewMode
        End Get
        Set(value As eViewMode)
            m_bViewModeUpdate = True
            m_ViewMode = value
            Dim btnBatch As Infragistics.Win.UltraWinToolbars.StateButtonTool
            Dim btnDocument As Infragistics.Win.UltraWinToolbars.StateButtonTool = CType(utmFileLists.Tools("ViewMode.Document"), Infragistics.Win.UltraWinToolbars.StateButtonTool)
            btnBatch = CType(utmFileLists.Tools("ViewMode.Batch"), Infragistics.Win.UltraWinToolbars.StateButtonTool)
            ' Document mode shows a read-only view with no batch node and no delete. Batch mode
            ' turns on batch editing, delete and the batch node. Any other enum value leaves the
            ' buttons and BatchView flags as they were.
            Select Case m_ViewMode
                Case eViewMode.Document
                    btnDocument.Checked = True
                    btnBatch.Checked = False
                    BatchView.ViewMode = Galtarix.Validation.ViewMode.Document
                    BatchView.AllowBatchEditing = False
                    BatchView.AllowDelete = False
                    BatchView.DisplayBatchNode = False
                Case eViewMode.Batch
                    btnDocument.Checked = False
                    btnBatch.Checked = True
                    BatchView.ViewMode = Galtarix.Validation.ViewMode.Batch
                    BatchView.AllowBatchEditing = True
                    BatchView.AllowDelete = True
                    BatchView.DisplayBatchNode = True
            End Select
            ' Script runtime events can only be tested in Batch mode. The same tool is toggled in
            ' this control's toolbar and in the main form's toolbar so the two stay in agreement.
            utmFileLists.Tools("TestScriptRuntimeEvents").SharedProps.Enabled = m_ViewMode = eViewMode.Batch
            pfrmMain.utmMain.Tools("TestScriptRuntimeEvents").SharedProps.Enabled = m_ViewMode = eViewMode.Batch
            ' The BVShowPages button is not toggled here; its check state is copied from
            ' BatchView.DisplayPages so it shows the view's current setting.
            CType(utmFileLists.Tools("BVShowPages"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = BatchView.DisplayPages
            ' InitBatch reloads BatchView from the root folder and project after the mode flags
            ' are set. The self-assignment on the next line pushes the current ViewMode into
            ' BatchView again after the reload.
            BatchView.InitBatch(m_XRootFolder, m_oProject)
            BatchView.ViewMode = BatchView.ViewMode
            m_bViewModeUpdate = False
        End Set
    End Property

    ''' <summary>
    ''' Stores the class, clears the load flags and the trainset, and rebuilds the field locator
    ''' mapping. It then refreshes only the display of the active source. A Nothing class and a
    ''' ClassID of 0 are both shown as "no class selected".
    ''' </summary>
    Public Sub SetClass(ByVal oClass As CscClass)
        m_oClass = oClass
        m_bTrainsetLoaded = False
        m_bExtractionTrainingsetLoaded = False
        ClearTrainset()
        InitFieldLocatorMapping()
        If FileListSource = DocViewerSource.DocViewerFromTrainset Then
            If m_oClass Is Nothing OrElse m_oClass.ClassID = 0 Then
                ' For example, with no class the header reads " " + the "Training Set" resource +
                ' " - " + the "NoClassSelected" resource, as built by SetHeaderText.
                SetHeaderText(m_oResMgr.GetString("Training Set"), m_oResMgr.GetString("NoClassSelected"))
            Else
                SetHeaderText(m_oResMgr.GetString("Training Set"), m_oClass.Name)
                ' The learn-set documents are only loaded for a real class. The oClass argument is
                ' the same object just stored in m_oClass.
                DisplayLearnsetDocs(oClass.ClassID, 0)
            End If
            ' If a row is still current after the reload (ListIndex is -1 when none), the
            ' caret-change handler is called by hand with that index. Views that depend on the
            ' current row then follow the new content without a user click.
            If Tree_Trainset.ListIndex >= 0 Then
                Tree_Trainset_CaretChange(Tree_Trainset, New Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_CaretChangeEvent(Tree_Trainset.ListIndex))
            End If
        End If
        If FileListSource = DocViewerSource.DocViewerFromExtrationTrainset Then
            If m_oClass Is Nothing OrElse m_oClass.ClassID = 0 Then
                SetHeaderText(m_oResMgr.GetString("Training Set Extr"), m_oResMgr.GetString("NoClassSelected"))
            Else
                SetHeaderText(m_oResMgr.GetString("Training Set Extr"), m_oClass.Name)
            End If
            ' The extraction folder list is rebuilt for every class change, even when no class is
            ' selected.
            InitialzeFolderList(True, "")
        End If
        ' Called last so the tool states reflect the trees as they are after the reload.
        EnableTools()
    End Sub

    ''' <summary>
    ''' The options are stored even when there is no project, and the method returns early in that
    ''' case. m_ViewOptions is a 1-based VB Collection and must hold at least as many items as the
    ''' project has views.
    ''' </summary>
    Public Sub UpdateViews(ByVal ViewOptions As Microsoft.VisualBasic.Collection)
        m_ViewOptions = ViewOptions
        If m_oProject Is Nothing Then Exit Sub
        Dim cmbViews As Infragistics.Win.UltraWinToolbars.ComboBoxTool
        Dim nViewCount As Integer = m_oProject.Views.Count
        ' Trainset objects are cleared only when a train list exists and the project has no views.
        ' And evaluates both sides here, which is harmless because neither side has side effects.
        If Not IsNothing(m_TrainList) And nViewCount = 0 Then ClearTrainSetObjects()
        cmbViews = CType(utmFileLists.Tools("cmbViews"), Infragistics.Win.UltraWinToolbars.ComboBoxTool)
        cmbViews.ValueList.ValueListItems.Clear()
        ' m_ViewMapping turns a 0-based combo position into a 1-based project view index. Example:
        ' with three views where only views 1 and 3 support the learnset, the combo gets two items
        ' and the mapping is [1, 3].
        m_ViewMapping = New List(Of Integer)(nViewCount)
        Dim i As Integer
        Dim sViewName As String
        Dim oViewOption As clsViewOptions
        Dim sTypeName As String
        For i = 1 To nViewCount
            oViewOption = CType(m_ViewOptions(i), clsViewOptions)
            If oViewOption.bSupportLearnset Then
                sViewName = m_oProject.Views.Item(i).Name
                sTypeName = m_oProject.Views.Item(i).TypeDisplayName
                cmbViews.ValueList.ValueListItems.Add(String.Format("{0} - {1}", sTypeName, sViewName))
                m_ViewMapping.Add(i)
            End If
        Next
        ' The first listed view is preselected only when at least one view qualifies. Otherwise
        ' the combo stays empty, and EnableTools disables it in the trainset case.
        If cmbViews.ValueList.ValueListItems.Count > 0 Then
            cmbViews.SelectedIndex = 0
            m_SelViewIndex = 1
        End If
        ' Raised even when no view qualifies, with the number of rows currently in the trainset
        ' tree.
        RaiseEvent LearnSetChanged(Tree_Trainset.ListCount)
    End Sub

    ''' <summary>
    ''' Reloads the selected extraction folder only if it is the class's default training folder.
    ''' UpdateCurrentExtractionTrainingFolder below reloads it unconditionally. Both do nothing
    ''' without a class.
    ''' </summary>
    Public Sub UpdateDefaultExtractionTrainingFolder()
        If m_oClass Is Nothing Then Exit Sub
        If m_oClass.DefaultTrainingFolder = m_SelectedFolderName Then LoadExractionTrainingFolder(m_SelectedFolderName)
    End Sub

    Public Sub UpdateCurrentExtractionTrainingFolder()
        If m_oClass Is Nothing Then Exit Sub
        LoadExractionTrainingFolder(m_SelectedFolderName)
    End Sub

    ''' <summary>
    ''' The icon is converted to an OLE IPictureDisp on first read and cached in the field, so later
    ''' reads return the same object without converting again.
    ''' </summary>
    Private ReadOnly Property Doc_NotClassified_Icon() As Object
        Get
            If m_oInternalDoc_NotClassified Is Nothing Then
                m_oInternalDoc_NotClassified = OLECvt.ToOLE_IPictureDisp(My.Resources.Doc_NotClassified_16_256.ToBitmap())
            End If
            Return m_oInternalDoc_NotClassified
        End Get
    End Property

    Private ReadOnly Property Doc_Classfied_Icon() As Object
        Get
            If m_oInternalDoc_Classified Is Nothing Then
                m_oInternalDoc_Classified = OLECvt.ToOLE_IPictureDisp(My.Resources.Doc_Classified_16_256.ToBitmap())
            End If
            Return m_oInternalDoc_Classified
        End Get
    End Property


#Region "Commands"

    ''' <summary>
    ''' Enable or disable command buttons
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub EnableTools()
        ' A project counts as saved only when its FileName is non-empty. Auto-foldering is only
        ' considered for a saved project, so an unsaved or missing project leaves both flags
        ' False.
        Dim bProjectSaved As Boolean = False
        Dim bAutoFoldering As Boolean = False

        With utmFileLists

            If Not m_oProject Is Nothing Then
                If Len(m_oProject.FileName) > 0 Then
                    bProjectSaved = True
                End If
            End If
            If bProjectSaved Then
                bAutoFoldering = m_oProject.FolderingEnabled
            End If

            ' Each case sets only the tools that belong to that source. Tools not named in a case
            ' keep whatever state an earlier call gave them.
            Select Case Me.FileListSource
                Case DocViewerSource.DocViewerFromXFolder
                    .Tools("OpenFile").SharedProps.Enabled = Not BatchView.XRootFolder Is Nothing
                    .Tools("Select All").SharedProps.Enabled = Not BatchView.XRootFolder Is Nothing
                    ' Not binds to the Is test before And applies, so this reads "root folder
                    ' present and project saved".
                    .Tools(TOOLNAME_PERFORMOCRWITH).SharedProps.Enabled = Not BatchView.XRootFolder Is Nothing And bProjectSaved
                    .Tools("AddToTrainingSet").SharedProps.Enabled = Not BatchView.XRootFolder Is Nothing And bProjectSaved
                    .Tools("Train for Extraction").SharedProps.Enabled = Not BatchView.XRootFolder Is Nothing And m_bAllowInvoiceFeatures And bProjectSaved


                    ' The auto-foldering tool is both enabled and shown only when the saved
                    ' project has foldering enabled. The recognition tools below are hidden, not
                    ' merely disabled, when there is no root folder or the project is unsaved.
                    .Tools("PerformAutoFoldering").SharedProps.Enabled = bAutoFoldering
                    .Tools(TOOLNAME_PERFORMOCRRECWITH).SharedProps.Enabled = Not BatchView.XRootFolder Is Nothing And bProjectSaved
                    .Tools("BVClassifyRec").SharedProps.Enabled = Not BatchView.XRootFolder Is Nothing And bProjectSaved
                    .Tools("BVExtractRec").SharedProps.Enabled = Not BatchView.XRootFolder Is Nothing And bProjectSaved
                    .Tools("BVProcessRec").SharedProps.Enabled = Not BatchView.XRootFolder Is Nothing And bProjectSaved

                    .Tools("PerformAutoFoldering").SharedProps.Visible = bAutoFoldering
                    .Tools(TOOLNAME_PERFORMOCRRECWITH).SharedProps.Visible = Not BatchView.XRootFolder Is Nothing And bProjectSaved
                    .Tools("BVClassifyRec").SharedProps.Visible = Not BatchView.XRootFolder Is Nothing And bProjectSaved
                    .Tools("BVExtractRec").SharedProps.Visible = Not BatchView.XRootFolder Is Nothing And bProjectSaved
                    .Tools("BVProcessRec").SharedProps.Visible = Not BatchView.XRootFolder Is Nothing And bProjectSaved


                    ' Script commands
                    .Tools("OpenTestFolder").SharedProps.Enabled = True
                    .Tools("RecentTestFolder").SharedProps.Enabled = m_bNoRecentTestFolder
                    .Tools("TestScriptRuntimeEvents").SharedProps.Enabled = Not BatchView.XRootFolder Is Nothing And m_ViewMode = eViewMode.Batch And bProjectSaved

                    ' BatchView commands
                    .Tools("BVShowPages").SharedProps.Visible = True
                    .Tools("BVShowPages").SharedProps.Enabled = Not BatchView.XRootFolder Is Nothing
                    .Tools("BVSaveSelectedItems").SharedProps.Visible = True
                    .Tools("BVSaveAll").SharedProps.Visible = True

                Case DocViewerSource.DocViewerFromMyNewSamples
                    ' While specific samples are displayed, filtering, table creation, adding to
                    ' training and state changes are disabled. Deleting stays possible whenever
                    ' the list has rows.
                    .Tools("FilterOption").SharedProps.Enabled = m_oNewSamplesDB.IsOpen AndAlso Not m_bDisplaySpecificSamples
                    .Tools("CreateTable").SharedProps.Enabled = Tree_NewSamples.ListCount > 0 AndAlso Not m_bDisplaySpecificSamples
                    .Tools("DeleteDocuments").SharedProps.Enabled = Tree_NewSamples.ListCount > 0
                    .Tools("DeleteAllDocuments").SharedProps.Enabled = Tree_NewSamples.ListCount > 0
                    .Tools("AddToTrainingSet").SharedProps.Enabled = Tree_NewSamples.ListCount > 0 AndAlso Not m_bDisplaySpecificSamples
                    .Tools("Train for Extraction").SharedProps.Enabled = Tree_NewSamples.ListCount > 0 AndAlso m_bAllowInvoiceFeatures AndAlso Not m_bDisplaySpecificSamples
                    .Tools("ChangeStateToCompleted").SharedProps.Enabled = Tree_NewSamples.ListCount > 0 AndAlso Not m_bDisplaySpecificSamples

                    ' The display and close commands depend only on a saved project with online
                    ' learning enabled, not on whether the samples database is open.
                    .Tools("Display Generic New Samples").SharedProps.Enabled = bProjectSaved AndAlso m_oProject.OLEnabled
                    .Tools("Display Specific New Samples").SharedProps.Enabled = bProjectSaved AndAlso m_oProject.OLEnabled
                    .Tools("Close New Samples").SharedProps.Enabled = bProjectSaved AndAlso m_oProject.OLEnabled
                    .Tools("Refresh").SharedProps.Enabled = m_oNewSamplesDB.IsOpen
                    .Tools("Import Documents from Specific Online Learning...").SharedProps.Enabled = m_oNewSamplesDB.IsOpen AndAlso m_bDisplaySpecificSamples

                    ' BatchView commands
                    .Tools("BVShowPages").SharedProps.Visible = False
                    .Tools("BVSaveSelectedItems").SharedProps.Visible = False
                    .Tools("BVSaveAll").SharedProps.Visible = False

                Case DocViewerSource.DocViewerFromTrainset
                    .Tools("OpenFile").SharedProps.Enabled = Me.Tree_Trainset.ListCount > 0
                    .Tools("Select All").SharedProps.Enabled = Me.Tree_Trainset.ListCount > 0
                    .Tools(TOOLNAME_PERFORMOCRWITH).SharedProps.Enabled = Me.Tree_Trainset.ListCount > 0
                    .Tools("DeleteDocuments").SharedProps.Enabled = Me.Tree_Trainset.ListCount > 0
                    .Tools("DeleteAllDocuments").SharedProps.Enabled = Me.Tree_Trainset.ListCount > 0
                    .Tools("MoveDocument").SharedProps.Enabled = Me.Tree_Trainset.ListCount > 0
                    If Not m_oProject Is Nothing Then
                        .Tools("AddDocuments").SharedProps.Enabled = Len(m_oProject.FileName) > 0
                    Else
                        .Tools("AddDocuments").SharedProps.Enabled = False
                    End If

                    ' BatchView commands
                    .Tools("BVShowPages").SharedProps.Visible = False
                    .Tools("BVSaveSelectedItems").SharedProps.Visible = False
                    .Tools("BVSaveAll").SharedProps.Visible = False

                    ' The views combo is usable only when UpdateViews has listed at least one
                    ' view.
                    Dim combo As Infragistics.Win.UltraWinToolbars.ComboBoxTool = CType(utmFileLists.Tools("cmbViews"), Infragistics.Win.UltraWinToolbars.ComboBoxTool)
                    combo.SharedProps.Enabled = combo.ValueList.ValueListItems.Count > 0

                Case DocViewerSource.DocViewerFromExtrationTrainset
                    .Tools("DeleteDocuments").SharedProps.Enabled = Me.Tree_Extraction.ListCount > 0
                    .Tools("DeleteAllDocuments").SharedProps.Enabled = Me.Tree_Extraction.ListCount > 0

                    If Not m_oProject Is Nothing Then
                        ' And and AndAlso have equal precedence and evaluate left to right. When
                        ' m_oClass is Nothing the left part is False, so AndAlso short-circuits
                        ' and ClassID is never read.
                        .Tools("NewTrainingFolder").SharedProps.Enabled = Len(m_oProject.FileName) > 0 And Not m_oClass Is Nothing AndAlso m_oClass.ClassID <> 0
                    Else
                        .Tools("NewTrainingFolder").SharedProps.Enabled = False
                    End If
                    Dim cmbFolder As Infragistics.Win.UltraWinToolbars.ComboBoxTool = CType(utmFileLists.Tools("cmbFolders"), Infragistics.Win.UltraWinToolbars.ComboBoxTool)
                    cmbFolder.SharedProps.Enabled = cmbFolder.ValueList.ValueListItems.Count > 0
                    ' SetAsDefault is disabled when the selected folder is already the default.
                    .Tools("SetAsDefault").SharedProps.Enabled = Not IsTrainFolderDefault(m_SelectedFolderName)
                    .Tools("ExcludeFolderFromTraining").SharedProps.Enabled = cmbFolder.ValueList.ValueListItems.Count > 0
                    ' Rename and delete need a selected folder name, and an empty name disables
                    ' both.
                    .Tools("RenameFolder").SharedProps.Enabled = Len(m_SelectedFolderName) > 0
                    .Tools("DeleteTrainingFolder").SharedProps.Enabled = Len(m_SelectedFolderName) > 0
                    .Tools("MoveDocument").SharedProps.Enabled = Me.Tree_Extraction.ListCount > 0

                    ' BatchView commands
                    .Tools("BVShowPages").SharedProps.Visible = False
                    .Tools("BVSaveSelectedItems").SharedProps.Visible = False
                    .Tools("BVSaveAll").SharedProps.Visible = False

                Case DocViewerSource.DocViewerFromSelection
                    .Tools("OpenFile").SharedProps.Enabled = Me.Tree_Selection.ListCount > 0
                    .Tools("Select All").SharedProps.Enabled = Me.Tree_Selection.ListCount > 0
                    .Tools(TOOLNAME_PERFORMOCRWITH).SharedProps.Enabled = Me.Tree_Selection.ListCount > 0
                    .Tools("Train for Extraction").SharedProps.Enabled = Me.Tree_Selection.ListCount > 0 And m_bAllowInvoiceFeatures
                    .Tools("AddToTrainingSet").SharedProps.Enabled = Me.Tree_Selection.ListCount > 0

                    ' A selection that is the training set itself allows move and delete, provided
                    ' it has rows.
                    If m_bSelectionIsTrainingSet AndAlso Me.Tree_Selection.ListCount > 0 Then
                        .Tools("MoveDocument").SharedProps.Enabled = True
                        .Tools("DeleteDocuments").SharedProps.Enabled = True
                    Else
                        .Tools("MoveDocument").SharedProps.Enabled = False
                        .Tools("DeleteDocuments").SharedProps.Enabled = False
                    End If

                    ' This overrides the AddToTrainingSet value set a few lines above. Documents
                    ' already in the training set cannot be added to it again.
                    If m_bSelectionIsTrainingSet Then
                        .Tools("AddToTrainingSet").SharedProps.Enabled = False
                    Else
                        .Tools("AddToTrainingSet").SharedProps.Enabled = Me.Tree_Selection.ListCount > 0
                    End If

                    ' BatchView commands
                    .Tools("BVShowPages").SharedProps.Visible = False
                    .Tools("BVSaveSelectedItems").SharedProps.Visible = False
                    .Tools("BVSaveAll").SharedProps.Visible = False
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Handles form load
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ctlFileLists_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Skipped in the designer so tree and BatchView setup do not run there.
        If Me.DesignMode Then Exit Sub

        ' InitTrees runs BatchView.Init and sets the default source before the ViewMode setter
        ' reloads BatchView through InitBatch.
        InitTrees()
        If Not m_IOEM Is Nothing Then
            ' Invoice-only commands such as "Train for Extraction" stay disabled unless the OEM
            ' object reports support.
            m_bAllowInvoiceFeatures = m_IOEM.SupportInvoiceEdition
        End If

        ' Assigning the property runs the full setter: buttons, BatchView flags, script tools and
        ' a BatchView reload.
        ViewMode = eViewMode.Document
    End Sub

    ''' <summary>
    ''' Example: ("Training Set", "Invoices") gives " Training Set - Invoices" with a leading space.
    ''' An empty or missing addon leaves just " Training Set".
    ''' </summary>
    Private Sub SetHeaderText(sMainHeader As String, Optional sAddon As String = "")
        lblHeader.Text = $" {sMainHeader}"
        If Not String.IsNullOrEmpty(sAddon) Then
            lblHeader.Text = $"{lblHeader.Text} - {sAddon}"
        End If
    End Sub

    ''' <summary>
    ''' Initialize/setup tree objects
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitTrees()
        ' Every list control fills the same area.
        Tree_Selection.Dock = DockStyle.Fill
        Tree_Trainset.Dock = DockStyle.Fill
        Tree_Extraction.Dock = DockStyle.Fill
        Tree_NewSamples.Dock = DockStyle.Fill
        BatchView.Dock = DockStyle.Fill

        ' Only the selection and trainset trees get the shared column setup here. The new-samples
        ' tree, BatchView and the extraction tree have their own initialisers.
        InitTree(Tree_Selection, DocViewerSource.DocViewerFromSelection)
        InitTree(Tree_Trainset, DocViewerSource.DocViewerFromTrainset)


        InitNewSamplesTree()

        InitBatchView()
        InitExtractionTree()

        ' Set/reset to default filelist mode
        FileListSource = DocViewerSource.DocViewerFromXFolder
    End Sub

    ''' <summary>
    ''' Init/set general tree options common for all trees
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitTree(ByVal pTree As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid, ByVal FileListMode As DocViewerSource)
        With pTree
            ' Clearing first lets the tree be set up again without duplicated rows or columns.
            .Clear()

            'Creates columns for file name, class name and confidence
            .Columns = 3
            .set_ColumnText(0, m_oResMgr.GetString("Filename"))
            .set_ColumnText(1, m_oResMgr.GetString("Classname"))
            .set_ColumnText(2, m_oResMgr.GetString("Confidence"))
            .OpenEnded = True
            .ColHeaderAppearance = Galtarix.Memphis.TreeGrid.HeaderAppearanceConstants.mpsFlatHeader
            .NoFocusStyle = Galtarix.Memphis.TreeGrid.NoFocusStyleConstants.mpsDotHighlight
            .RowColText = ""
            .MultiSelect = Galtarix.Memphis.TreeGrid.MultiSelectConstants.mpsAnyLevel

            ' Selection and folder lists act as manual OLE drag sources. The trainset tree is set
            ' up as a drop target that highlights the cell under the cursor.
            Select Case FileListMode
                Case DocViewerSource.DocViewerFromSelection, DocViewerSource.DocViewerFromXFolder
                    .DragMethod = Galtarix.Memphis.TreeGrid.DragMethodConstants.mpsOLEDragManual
                Case DocViewerSource.DocViewerFromTrainset
                    'HACK prevents abortion dragging animation
                    .OLEDropMode = 1
                    .DropHighlightStyle = Galtarix.Memphis.TreeGrid.DropHighlightStyleConstants.mpsDropHighlightTextFocusCell
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Init/setup BatchView object
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitBatchView()
        ' Each invalid-state icon is set to its normal counterpart, so invalid batches, folders
        ' and documents look the same as valid ones.
        BatchView.BatchInvalidIcon = BatchView.BatchIcon
        BatchView.FolderInvalidIcon = BatchView.FolderIcon
        BatchView.FolderInvalidCutIcon = BatchView.FolderCutIcon
        BatchView.DocumentInvalidIcon = BatchView.DocumentIcon
        BatchView.DocumentInvalidCutIcon = BatchView.DocumentCutIcon
        ' At load m_ViewMode has not been set yet, so this uses its current value. The ViewMode
        ' setter later sets batch editing explicitly.
        BatchView.AllowBatchEditing = (m_ViewMode = eViewMode.Batch)
        BatchView.AllowMultiSelect = True
        BatchView.AllowDrag = True
        BatchView.ScriptEventsEnabled = False

        ' Init receives the OEM message-box title and runs before any InitBatch call.
        BatchView.Init(m_IOEM.MsgBoxTitle)

        ' Assign field chooser control
        m_FieldChooser.Render(BatchView, False)
    End Sub

    ''' <summary>
    ''' Reloads BatchView from the current root folder and project without touching the view-mode
    ''' flags or toolbar states.
    ''' </summary>
    Public Sub UpdateBatchView()
        BatchView.InitBatch(m_XRootFolder, m_oProject)
    End Sub

#End Region

End Class
