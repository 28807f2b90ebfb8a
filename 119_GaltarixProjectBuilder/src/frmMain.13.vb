' Keeps a project's per-view learnsets, its stored options and the main form's status bar and
' tools in step with the open project. m_Project_OnLoad fills m_ViewOptions from the project XML,
' and LoadAllViews then builds default entries if none were read. LoadAllViews loads each learnset
' in two passes: copy and reference views first, then views that take their learnset from another
' view. SaveAllViews, AskForSavingProject and m_Project_OnSave write this state back.
' m_ViewOptions is 1-based and keyed by view name, while the project's per-view arrays are
' 0-based, so entry N pairs with project index N - 1 throughout.
Option Strict Off
Option Explicit On


Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.AFC
Imports Galtarix.Shared
Imports Galtarix.OEM
Imports Galtarix.Mailroom.NewSamples
Imports Galtarix.Mailroom.Common
Imports Galtarix.Mailroom.Shared
Imports Galtarix.ProjectBuilder.FrmMainResources.frmMain_lng
Imports Galtarix.Validation.Design
Imports Galtarix.Licensing
Imports Galtarix.Locator
Imports Galtarix.Memphis.TreeGrid
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinDataSource
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinGrid

Imports Infragistics.Win
Imports Galtarix.ProjectExtension
Imports Galtarix.Cascade.Stat
Imports Galtarix.Cascade.AxStat
Imports System.Resources
Imports System.ComponentModel


Partial Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Variables"
	' Current project class

	' current application mode (Invoice/AP project)

#End Region

#Region "automatic cleanup methods"
    ' Remove document subnodes if class is unavailable
    Private Function InternalCleanDocNode(ByVal oDocNode As CscDocNode) As Boolean
        ' Walks the subtree depth first and returns True if any node anywhere below oDocNode was
        ' removed. Children are visited from the last index down to 0, so Remove(c) only shifts
        ' entries that were already checked. For example, with children 0..2, removing index 2
        ' leaves 0 and 1 where they were. Each child's own subtree is cleaned before the child
        ' itself is tested against the project's classes.
        Dim Child As CscDocNode
        Dim c As Integer
        Dim ClassParent As CscClass
        Dim bRemoved As Boolean

        InternalCleanDocNode = False

        ' Check childs
        For c = oDocNode.Subnodes.Count - 1 To 0 Step -1
            Child = oDocNode.Subnodes.ItemByIndex(c)
            If InternalCleanDocNode(Child) Then
                InternalCleanDocNode = True
            End If

            ' A DefClassID that the project no longer resolves to a class marks the child for
            ' removal.
            ClassParent = m_Project.ClassByID(Child.DefClassID)
            If ClassParent Is Nothing Then
                ' We must delete this subnode
                Child.Parent.Subnodes.Remove(c)
                bRemoved = True
                InternalCleanDocNode = True
            End If
        Next
    End Function
#End Region

#Region "Load/Save view options"
    Private Sub SaveAllViews()
        ' Saves only views that manage their own learnset (copy or reference) and have one loaded.
        ' Shared views are skipped because their Learnset is taken from another entry in
        ' LoadAllViews.
        Dim x As clsViewOptions
        Dim xL As Integer
        Dim cDocset As CscFileDocSet

        DisplayStatusMessage(STATUS_SavingLearnset)
        ' m_ViewOptions is 1-based, so xL - 1 is the matching project view index used for the
        ' stored XML path.
        For xL = 1 To m_ViewOptions.Count
            x = CType(m_ViewOptions(xL), clsViewOptions)
            If x.Learnset IsNot Nothing Then
                If x.LearnsetManagement = clsViewOptions.eLSManagement.eLSMCopy Or _
                    x.LearnsetManagement = clsViewOptions.eLSManagement.eLSMReference Then
                    cDocset = x.Learnset
                    Try
                        ' Written to the same XML path the view is loaded from. A failure is
                        ' reported and the loop continues with the next view.
                        cDocset.Save(ViewLearnsetXmlPath(xL - 1, x.ViewName))
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
                    End Try
                End If
            End If
        Next
        ' Passing an empty string puts the status panel back to the ready text.
        DisplayStatusMessage("")

    End Sub

    ''' <summary>
    ''' The XML file of a view's learnset, which it is loaded from and saved to: the project's stored
    ''' path for the view (0-based index) under the base path, else ViewName.xml there.
    ''' </summary>
    Private Function ViewLearnsetXmlPath(ByVal nViewIndex As Integer, ByVal sViewName As String) As String
        ' With no stored path, a base path P and view name Main give P\Main.xml. Otherwise the
        ' stored relative path is appended to P after a backslash.
        If Len(m_Project.ViewFDSXmlPath(nViewIndex)) = 0 Then
            Return m_ProjOptions.ProjBasePath & "\" & sViewName & ".xml"
        End If
        Return m_ProjOptions.ProjBasePath & "\" & m_Project.ViewFDSXmlPath(nViewIndex)
    End Function

    Private Sub LoadAllViews()
        Dim c As clsViewOptions
        Dim cL As Integer
        Dim sPath As String
        Dim ex As Exception
        Dim ex2 As Exception
        Dim ex3 As Exception

        ' When the stored base path does not exist as a folder, it is replaced by the folder that
        ' holds the project file. Every learnset path built below starts from that base path.
        DisplayStatusMessage(STATUS_LoadingLearnset)

        ' Adjust basepath
        If System.IO.Directory.Exists(m_ProjOptions.ProjBasePath) = False Then
            'only adjust if project is actually on another machine, not if basepath is deleted on projectmachine
            Dim projectFileName As System.IO.FileInfo = New System.IO.FileInfo(m_Project.FileName)
            'set to directory where project resides
            m_ProjOptions.ProjBasePath = projectFileName.DirectoryName
        End If


        ' Default options are created only when m_Project_OnLoad found no View entries and the
        ' project has views. Project Views are read 1-based, and the ViewLearnset* values 0-based.
        ' Adding a second view with the same name raises, because the collection key must be
        ' unique.
        If m_ViewOptions.Count = 0 And m_Project.Views.Count > 0 Then
            For cL = 1 To m_Project.Views.Count
                c = New clsViewOptions
                ' Galtarix Locator only supports the Classifier or Instruction Classifier
                If m_Project.Views.Item(cL).TypeName = "Instruction Classifier" Then
                    c.bSupportInstructions = True
                    c.bSupportLearnset = False
                Else
                    c.bSupportInstructions = False
                    c.bSupportLearnset = True
                End If
                c.ClassifierDocType = m_Project.Views.Item(cL).ExternalRepTag
                c.LearnsetManagement = m_Project.ViewLearnsetManagement(cL - 1)
                c.LearnsetSharedView = m_Project.ViewLearnsetSharedView(cL - 1)
                c.ViewName = m_Project.Views.ItemName(cL)
                m_ViewOptions.Add(c, c.ViewName)
            Next
        End If

        ' Load views
        For cL = 1 To m_ViewOptions.Count
            c = CType(m_ViewOptions(cL), clsViewOptions)
            ' Copy mode: the learnset folder lies under the base path, either the stored learnset
            ' path appended directly to it or base\Learn\ViewName. Any load failure shows a
            ' warning and the loop continues with the next view.
            If c.LearnsetManagement = clsViewOptions.eLSManagement.eLSMCopy Then
                If c.Learnset Is Nothing Then
                    c.Learnset = New CscFileDocSet
                End If

                ' Load learnset
                Try
                    sPath = ViewLearnsetXmlPath(cL - 1, c.ViewName)
                    If Len(m_Project.ViewLearnsetPath(cL - 1)) > 0 Then
                        c.Learnset.SetPathInfo(m_ProjOptions.ProjBasePath & m_Project.ViewLearnsetPath(cL - 1), c.ExistingLearnsetFilemask)
                    Else
                        c.Learnset.SetPathInfo(m_ProjOptions.ProjBasePath & "\Learn\" & c.ViewName, c.ExistingLearnsetFilemask)
                    End If
                    c.Learnset.Load(sPath)
                    If Err.Number <> 0 Then
                        MessageBox.Show(String.Format(WARNING_LoadLearnset, c.ViewName, sPath), m_IOEM.MsgBoxTitle)
                    End If
                Catch ex
                    MessageBox.Show(String.Format(WARNING_LoadLearnset, c.ViewName, sPath), m_IOEM.MsgBoxTitle)
                End Try
            End If
            ' Reference mode: unlike copy mode, the stored learnset path is used as it stands,
            ' without the base path. Without a stored path, the view's own ExistingLearnsetPath is
            ' used. The XML path still comes from ViewLearnsetXmlPath.
            If c.LearnsetManagement = clsViewOptions.eLSManagement.eLSMReference Then
                ' Create docset and display location absolute or relative to project
                If c.Learnset Is Nothing Then
                    c.Learnset = New CscFileDocSet
                End If
                ' Load learnset from xml path
                sPath = ViewLearnsetXmlPath(cL - 1, c.ViewName)
                Try
                    If Len(m_Project.ViewLearnsetPath(cL - 1)) > 0 Then
                        c.Learnset.SetPathInfo(m_Project.ViewLearnsetPath(cL - 1), c.ExistingLearnsetFilemask)
                    Else
                        c.Learnset.SetPathInfo(c.ExistingLearnsetPath, c.ExistingLearnsetFilemask)
                    End If
                    c.Learnset.Load(sPath)
                    If Err.Number <> 0 Then
                        MessageBox.Show(String.Format(WARNING_LoadLearnset, c.ViewName, sPath), m_IOEM.MsgBoxTitle)
                    End If
                Catch ex2
                    MessageBox.Show(String.Format(WARNING_LoadLearnset, c.ViewName, sPath), m_IOEM.MsgBoxTitle)
                End Try
            End If
            ' Each view flagged for instructions assigns m_oInstructionClassifier in turn, so if
            ' several were flagged, the last one in collection order would be kept.
            If c.bSupportInstructions Then
                ' There is one Instruction Classifier per Project
                m_oInstructionClassifier = CType(m_Project.Views.ItemByName(c.ViewName), CscInstructionClassifier)
            End If
        Next

        ' set shared learnset for slave view
        For cL = 1 To m_ViewOptions.Count
            ' Runs only after the loop above, so the copy and reference learnsets that shared
            ' views point at are already loaded. The view named by LearnsetSharedView is looked up
            ' in m_ViewOptions, and a failed lookup shows the shared-trainset warning.
            c = CType(m_ViewOptions(cL), clsViewOptions)
            If c.LearnsetManagement = clsViewOptions.eLSManagement.eLSMShareWithExView Then
                Try
                    c.Learnset = CType(m_ViewOptions(c.LearnsetSharedView), clsViewOptions).Learnset
                    If Err.Number <> 0 Then
                        MessageBox.Show(String.Format(WARNING_SharedTrainset, c.ViewName, c.LearnsetSharedView), m_IOEM.MsgBoxTitle)
                    End If
                Catch ex3
                    MessageBox.Show(String.Format(WARNING_SharedTrainset, c.ViewName, c.LearnsetSharedView), m_IOEM.MsgBoxTitle)
                End Try
            End If
        Next
        DisplayStatusMessage("")
    End Sub

    ''' <summary>
    ''' Handles the project load event. Exactly one ProjectOptions child is required, or the options
    ''' are left untouched. The base path is set before LoadXML so option loading sees it. View
    ''' entries are appended to m_ViewOptions in file order and never cleared here, so LoadAllViews
    ''' later treats their positions as project view indexes.
    ''' </summary>
    Private Sub m_Project_OnLoad(ByVal pXmlAppNode As CscXmlNode) Handles m_Project.OnLoad
        Dim xChild As CscXmlNode
        Dim xNodes As CscXmlNodes
        Dim xL As Integer

        With pXmlAppNode
            ' Load ops options
            xNodes = .FilterChildNodes("ProjectOptions")
            If xNodes.Count = 1 Then
                xChild = xNodes.Item(0)
                m_ProjOptions.ProjBasePath = Me.ProjectBasePath
                m_ProjOptions.LoadXML(xChild)
            End If

            ' Load view options
            xNodes = .FilterChildNodes("Views")
            If xNodes.Count = 1 Then
                xChild = xNodes.Item(0)
                xNodes = xChild.FilterChildNodes("View")
                For xL = 0 To xNodes.Count - 1
                    xChild = xNodes.Item(xL)
                    Dim xNewView As New clsViewOptions
                    'set learnset path for backwards compatibility with older projects
                    xNewView.ProjectLearnPath = m_ProjOptions.ProjLearnsetPath
                    xNewView.LoadXML(xChild)
                    m_ViewOptions.Add(xNewView, xNewView.ViewName)
                Next
            End If
        End With
    End Sub

    ''' <summary>
    ''' Writes one ProjectOptions node and one Views node holding a View child per entry, in
    ''' collection order. That order is the order m_Project_OnLoad reads back, and LoadAllViews
    ''' pairs each position with the project's 0-based per-view settings.
    ''' </summary>
    Private Sub m_Project_OnSave(ByVal pXmlAppNode As CscXmlNode) Handles m_Project.OnSave
        Dim xChild As CscXmlNode
        Dim xNodes As CscXmlNode
        Dim xL As Integer
        Dim xView As clsViewOptions

        With pXmlAppNode
            ' Save project option
            xChild = .CreateChild("ProjectOptions")
            m_ProjOptions.SaveXML(xChild)

            ' Save views
            xNodes = .CreateChild("Views")
            For xL = 1 To m_ViewOptions.Count
                xChild = xNodes.CreateChild("View")
                xView = CType(m_ViewOptions.Item(xL), clsViewOptions)
                xView.SaveXML(xChild)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Returns No without asking when nothing was modified. It returns Cancel when the user cancels
    ''' or when the version check, validation or project save fails. It returns Yes only after the
    ''' project file and then all view learnsets were saved, and No when the user declines saving.
    ''' </summary>
    Private Function AskForSavingProject() As DialogResult
        Dim resp As DialogResult

        ' Check modification flag if validation is active
        If m_ProjModified = False Then
            AskForSavingProject = DialogResult.No
            Exit Function
        End If

        resp = MessageBox.Show(MESSAGE_SaveProject, m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNoCancel)
        If resp = DialogResult.Cancel Then
            AskForSavingProject = resp
        Else
            If resp = DialogResult.Yes Then
                If Not CheckVersion() Then
                    AskForSavingProject = DialogResult.Cancel
                    Exit Function
                End If
                ' Project must be validated (for example fields must be defined)
                If ValidateProject() = True Then
                    If Not SaveProject(m_Project.FileName) Then
                        AskForSavingProject = DialogResult.Cancel
                        Exit Function
                    End If
                    ' Save view
                    SaveAllViews()
                Else
                    AskForSavingProject = DialogResult.Cancel
                    Exit Function
                End If
            End If

            AskForSavingProject = resp
        End If
    End Function

    Private Sub LoadClassifySettings()
        Try
            ' Falls back to C:\ when no value is stored. Any error is swallowed, leaving
            ' m_LastTSPath as it was.
            m_LastTSPath = Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "LastLearnsetPath", "C:\")
        Catch ex As System.Exception
        End Try
    End Sub
    Private Sub SaveClassifySettings()
        ' Stores the project base path, not m_LastTSPath, under the same key that
        ' LoadClassifySettings reads.
        Call Registry.Instance.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "LastLearnsetPath", m_ProjOptions.ProjBasePath)
    End Sub

#End Region
#Region "Class properties setup"
    Public ReadOnly Property Project() As CscProject
        Get
            Return m_Project
        End Get
    End Property

    ''' <summary>
    ''' The dialog is disposed even when no class is selected and it was never shown. After the
    ''' dialog, the tree picture of the selected row is recomputed from the class, since its options
    ''' may have changed.
    ''' </summary>
    Public Sub OnClassProperties()
        Dim dialog As New dlgClassOptions

        If Not m_SelectedClass Is Nothing Then
            dialog.ShowClassOptionsDialog(m_SelectedClass, m_Project, Me)

            ClassTree.ItemPicture(ClassTree.ListIndex) = GetClassPicture(m_SelectedClass)
        End If
        dialog.Dispose()
    End Sub
    Public Sub OnClassLevelThresholds()
        Dim dialog As New dlgClassLevelThresholds(m_Project)
        ' The project is marked modified only when the dialog returns Yes.
        If (dialog.ShowDialog = DialogResult.Yes) Then
            ProjectModified()
        End If
        dialog.Dispose()
    End Sub
#End Region

#Region "Project Options"
    ''' <summary>
    ''' Snapshots the default class, foldering, new-sample settings, validation instance count and
    ''' class count before the dialog. Afterwards it compares each one to refresh only the affected
    ''' parts of the form. Returns False on Cancel, otherwise the value bAllowUpdateDocuments holds
    ''' after the dialog call.
    ''' </summary>
    Public Function OnProjectSettings(Optional ByVal sStartTab As String = "General", Optional ByVal bCalledByMenu As Boolean = False) As Boolean

        Dim foldering As Boolean
        Dim oldFoldering As Boolean
        Dim oldNewSamples As Boolean
        Dim NewSamplePath As String
        Dim OldValidationInstances As Integer
        Dim classCount As Integer
        Dim oldClassCount As Integer
        Dim oldDefClassId As Integer
        Dim dialog As New dlgProjectSettings
        Dim bAllowUpdateDocuments As Boolean
        Dim dlgResult As DialogResult
        Dim cXDocNode As CscXDocNode = Nothing
        Dim cXDoc As CscXDocument = Nothing
        Dim cDocNode As CscDocNode

        ' The table dialog and the script window are closed before the settings dialog opens.
        CtlFieldView.CloseTableDialog()

        If m_Script.Visible = True Then
            m_Script.Close()
        End If

        oldDefClassId = m_Project.DefaultClassId
        oldFoldering = m_Project.FolderingEnabled
        oldNewSamples = m_Project.OLEnabled
        NewSamplePath = m_Project.OLPath
        OldValidationInstances = m_Project.ValidationInstances

        ' An XDocument is passed to the dialog only when a class is selected and the current
        ' document node has an XDoc representation; otherwise Nothing is passed.
        If Not m_SelectedClass Is Nothing Then
            cDocNode = CtlFileLists.DocNode
            If Not cDocNode Is Nothing Then
                cXDocNode = CType(cDocNode.GetRepresentation("XDoc"), CscXDocNode)
                If Not cXDocNode Is Nothing Then
                    cXDoc = cXDocNode.XDoc
                End If
            End If
        End If

        oldClassCount = m_Project.ClassCount

        bAllowUpdateDocuments = False
        dlgResult = dialog.ShowOptionsDialog(m_Project, m_ViewOptions, New MetaWindowWinForms(Me), sStartTab, cXDoc, m_DRMenuCustomization, bAllowUpdateDocuments)
        dialog.Dispose()
        ' On Cancel none of the refresh steps below run.
        If dlgResult = DialogResult.Cancel Then
            Return False
        End If
        If dialog.Changed Then ProjectModified()

        utmMain.Tools.Item("Test Document Separation").SharedProps.Enabled = m_Project.ActivateDocumentSeparation

        If OldValidationInstances <> m_Project.ValidationInstances Then
            InitTestValidationTools()
        End If

        ' Open new samples are closed when new samples are switched on or off or their path
        ' changes.
        If m_Project.OLEnabled <> oldNewSamples OrElse _
           NewSamplePath <> m_Project.OLPath Then
            CtlFileLists.CloseNewSamples()
        End If

        foldering = m_Project.FolderingEnabled

        classCount = m_Project.ClassCount

        CtlFileLists.UpdateViews(m_ViewOptions)
        CtlResultMatrix.UpdateViews(m_Project, m_ViewOptions)
        RefreshInstructionClassifier()

        'update costrategies for assigned field definitions!
        CtlInstructions.SetClass(m_SelectedClass)

        If m_Project.FolderingEnabled <> oldFoldering Then
            If foldering <> oldFoldering Then
                CtlFileLists.CheckFoldering()
                UpdateFolderingEnabled()
                If foldering = False Then
                    ClassTree.Focus()
                Else
                    UpdateFolderTree()
                End If
            End If
        End If

        ' When the default class changes, both the old and the new default class rows get their
        ' pictures recomputed. A class ID of 0 or less stands for no default class here. Matrix
        ' exceptions that target the new default class are removed before the result matrix is
        ' refreshed.
        If (m_Project.DefaultClassId <> oldDefClassId) Then
            If (oldDefClassId > 0) Then
                Dim classChanged As CscClass = m_Project.ClassByID(oldDefClassId)
                If (classChanged IsNot Nothing) Then
                    Dim index As Integer = ClassTree.FindStringExact(0, 0, classChanged.Name)
                    If (index > -1) Then
                        ClassTree.ItemPicture(index) = GetClassPicture(classChanged)
                    End If
                End If 
            End If
            If (m_Project.DefaultClassId > 0) Then
                Dim classChanged As CscClass = m_Project.ClassByID(m_Project.DefaultClassId)
                If (classChanged IsNot Nothing) Then
                    Dim index As Integer = ClassTree.FindStringExact(0, 0, classChanged.Name)
                    If (index > -1) Then
                        ClassTree.ItemPicture(index) = GetClassPicture(classChanged)
                    End If
                End If
                RemoveMatrixExceptionByDestId(m_Project.DefaultClassId)
            End If
            CtlResultMatrix.RefreshResultMatrix()
        End If

        'add AP or Processed-Documents-Folder-support
        If m_ApplicationMode = ApplicationMode.AppModeInvoice Then
            UpdateProjectDetails()
        End If

        ' A changed class count reloads all views and rebuilds both trees. Views are cleaned only
        ' for a writable project. Otherwise the field definitions are reset for the selected
        ' class, but only when the call came from the menu.
        If classCount <> oldClassCount Then
            LoadAllViews()
            If (Not m_Project.ReadOnly) Then
                CleanAllViews(False)
            End If
            UpdateFolderTree()
            UpdateClassTree()
            UpdateFolderingEnabled()
        Else
            If Not m_SelectedClass Is Nothing And bCalledByMenu Then
                CtlFieldDef.SetClass(m_SelectedClass)
            End If
        End If
        Return bAllowUpdateDocuments
    End Function

    ''' <summary>
    ''' The folder panel is shown only while foldering is on. The folder tools are enabled only when
    ''' the file list also comes from an XFolder; in every other case all of them are disabled.
    ''' Turning foldering off also forces class tree mode and its focus styles.
    ''' </summary>
    Private Sub UpdateFolderingEnabled()

        If m_Project.FolderingEnabled = True Then
            SplitContainerClasses.Panel1Collapsed = False
            If CtlFileLists.FileListSource = DocViewerSource.DocViewerFromXFolder Then
                utmMain.Tools.Item("Perform Auto-Foldering").SharedProps.Enabled = True
                utmMain.Tools.Item("OCRSelectedDocumentsRecursive").SharedProps.Enabled = True
                utmMain.Tools.Item("ClassifySelectedDocumentsRecursive").SharedProps.Enabled = True
                utmMain.Tools.Item("ProcessSelectedDocumentsRecursive").SharedProps.Enabled = True
                utmMain.Tools.Item("ExtractSelectedFolders").SharedProps.Enabled = True
                utmMain.Tools.Item("ExtractBatchFoldersRecursive").SharedProps.Enabled = True
                utmMain.Tools.Item("ProcessBatch").SharedProps.Enabled = True
            Else
                utmMain.Tools.Item("Perform Auto-Foldering").SharedProps.Enabled = False
                utmMain.Tools.Item("OCRSelectedDocumentsRecursive").SharedProps.Enabled = False
                utmMain.Tools.Item("ClassifySelectedDocumentsRecursive").SharedProps.Enabled = False
                utmMain.Tools.Item("ProcessSelectedDocumentsRecursive").SharedProps.Enabled = False
                utmMain.Tools.Item("ExtractSelectedFolders").SharedProps.Enabled = False
                utmMain.Tools.Item("ExtractBatchFoldersRecursive").SharedProps.Enabled = False
                utmMain.Tools.Item("ProcessBatch").SharedProps.Enabled = False
            End If
        Else
            SplitContainerClasses.Panel1Collapsed = True

            m_TreeMode = TreeMode.TreeModeClass
            ClassTree.NoFocusStyle = NoFocusStyleConstants.FileNoFocusStyleNone
            FolderTree.NoFocusStyle = NoFocusStyleConstants.FileNoFocusStyleDotted

            utmMain.Tools.Item("Perform Auto-Foldering").SharedProps.Enabled = False
            utmMain.Tools.Item("OCRSelectedDocumentsRecursive").SharedProps.Enabled = False
            utmMain.Tools.Item("ClassifySelectedDocumentsRecursive").SharedProps.Enabled = False
            utmMain.Tools.Item("ProcessSelectedDocumentsRecursive").SharedProps.Enabled = False
            utmMain.Tools.Item("ExtractSelectedFolders").SharedProps.Enabled = False
            utmMain.Tools.Item("ExtractBatchFoldersRecursive").SharedProps.Enabled = False
            utmMain.Tools.Item("ProcessBatch").SharedProps.Enabled = False
        End If

    End Sub

#End Region

#Region "View all options"
    Public Sub OnViewImage()
        m_DocViewer.Visible = True
    End Sub

    Public Sub OnViewText()
        m_DocViewer.Visible = True
    End Sub

    Public Sub OnShowDocViewer()
        If CtlFileLists.DocNode Is Nothing = False Then
            m_ViewerControl.ShowDocNode(CtlFileLists.DocNode, True)
        End If
    End Sub

#End Region

    Private Sub DisplayStatusMessage(Optional ByRef Msg As String = "")
        ' Display a message on the status bar, if the passed string is zero-length, reset to "ready"
        If Len(Msg) = 0 Then
            StatusBar.Panels.Item(0).Text = STATUS_Ready
        Else
            StatusBar.Panels.Item(0).Text = Msg
        End If
    End Sub

    Private Sub DisplayFilename(Optional ByRef path As String = "")
        ' Display the file name on the status bar, if the passed string is zero-length, clear it
        If Len(path) = 0 Then
            StatusBar.Panels.Item(2).Text = ""
        Else
            StatusBar.Panels.Item(2).Text = path
        End If
    End Sub

    Public Sub DisplayClassName(ByVal DocNode As CscDocNode, ByVal Project As CscProject)
        ' Display the current classname on the status bar
        Dim strClassName As String
        Dim classId As Integer
        strClassName = ""

        ' A class ID of 0 or less leaves the name empty, which SetCurrentClassName shows as not
        ' classified.
        classId = DocNode.ClsClassID
        If classId > 0 Then
            strClassName = GetClassNameById(classId)
        End If

        SetCurrentClassName(strClassName, classId)
    End Sub

    Public Sub SetCurrentClassName(ByRef className As String, ByVal ClassId As Integer)
        If Len(className) > 0 Then
            StatusBar.Panels.Item(1).Text = className
        Else
            StatusBar.Panels.Item(1).Text = NAME_NotClassified
        End If
        ' The tooltip joins the file name in panel 2 with the ID. For a file a.tif and ID 5 it
        ' reads "a.tif / ClassId = 5", so DisplayFilename should run first for a current tooltip.
        StatusBar.Panels.Item(1).ToolTipText = StatusBar.Panels.Item(2).Text & " / ClassId = " & CType(ClassId, String)
    End Sub

    Private Sub ClassTree_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClassTree.GotFocus
        ' Focus on the class tree switches to class mode and swaps focus styles with the folder
        ' tree. For the three design modes, the current main area mode is applied again so it
        ' reflects the class side.
        m_TreeMode = Galtarix.ProjectBuilder.frmMain.TreeMode.TreeModeClass

        ClassTree.NoFocusStyle = NoFocusStyleConstants.FileNoFocusStyleNone
        FolderTree.NoFocusStyle = NoFocusStyleConstants.FileNoFocusStyleDotted

        If m_MainAreaMode = eMainAreaModes.modeExtractionDesign Then
            SetMainAreaMode(eMainAreaModes.modeExtractionDesign, True)
        ElseIf m_MainAreaMode = eMainAreaModes.modeValidationRules Then
            SetMainAreaMode(eMainAreaModes.modeValidationRules, True)
        ElseIf m_MainAreaMode = eMainAreaModes.modeDocumentReviewRules Then
            SetMainAreaMode(eMainAreaModes.modeDocumentReviewRules, True)
        End If

    End Sub

    Private Sub ClassDisplaySettings()
        Try
            Dim className As String
            Dim cla As CscClass

            ' Only an index above 0 looks up a class by the text of its first cell. Index 0 and
            ' below select no class.
            If (ClassTree.ListIndex > 0) Then
                className = ClassTree.CellText(ClassTree.ListIndex, 0)
                cla = m_Project.ClassByName(className)
                SelectClass(cla)
            Else
                SelectClass(Nothing)
            End If
        Catch ex As System.Exception
            ' The cursor is reset before the error dialog in case it was left busy.
            Cursor = Cursors.Default
            dlgErrorMessage.ShowErrorEx(ex, "", "", False)
        End Try
    End Sub

    Private Sub FolderTree_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles FolderTree.GotFocus

        ' Folder mode is entered only with a project loaded and foldering enabled; otherwise the
        ' focus change is ignored.
        If m_Project Is Nothing Then
            Exit Sub
        End If
        If m_Project.FolderingEnabled = False Then
            Exit Sub
        End If

        m_TreeMode = Galtarix.ProjectBuilder.frmMain.TreeMode.TreeModeFolder

        ClassTree.NoFocusStyle = NoFocusStyleConstants.FileNoFocusStyleDotted
        FolderTree.NoFocusStyle = NoFocusStyleConstants.FileNoFocusStyleNone

        ' Re-applies the current design mode so it reflects the folder side.
        If m_MainAreaMode = eMainAreaModes.modeExtractionDesign Then
            SetMainAreaMode(eMainAreaModes.modeExtractionDesign, True)
        ElseIf m_MainAreaMode = eMainAreaModes.modeValidationRules Then
            SetMainAreaMode(eMainAreaModes.modeValidationRules, True)
        ElseIf m_MainAreaMode = eMainAreaModes.modeDocumentReviewRules Then
            SetMainAreaMode(eMainAreaModes.modeDocumentReviewRules, True)
        End If
    End Sub

    Private Sub FolderDisplaySettings()
        Try

            Dim folderName As String
            Dim fold As CscFolderDef

            ' Unlike the class tree, index 0 is a valid folder row here, and only a negative index
            ' selects no folder.
            If (FolderTree.ListIndex >= 0) Then
                folderName = FolderTree.CellText(FolderTree.ListIndex, 0)
                fold = m_Project.FolderByName(folderName)
                SelectFolderDef(fold)
            Else
                SelectFolderDef(Nothing)
            End If
        Catch ex As System.Exception
            Cursor = Cursors.Default
            dlgErrorMessage.ShowErrorEx(ex, "", "", False)
        End Try
    End Sub

 
End Class
