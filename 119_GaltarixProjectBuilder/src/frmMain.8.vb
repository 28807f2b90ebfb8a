' Sets up the main project-builder window at start-up and rebuilds its class and folder trees from
' the loaded project. The load handler runs a fixed sequence: it reads user settings, resolves the
' application mode (invoice or mailroom), creates the project object and hands it to the editor
' controls, starts the script engine, creates the document viewer, and then builds both trees.
' Most of that sequence sits in its own Try block that reports the error and closes the form. The
' tree builders fill grid rows and icon columns from the project's classes and folders, and mark
' the project modified when an icon appears outside a project load. The mode switchers swap panels
' and menu items and save the chosen mode in the user settings, which the next start reads back.
Option Strict Off
Option Explicit On

Imports System.Math
Imports Scripting
Imports System.Management
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.AFC
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.Image.PDFDocument
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Locator
Imports Galtarix.ProjectExtension
Imports Galtarix.ProjectBuilder.ResultExporter.XMLSerializer
Imports Galtarix.Shared
Imports Galtarix.Memphis.TreeGrid
Imports Galtarix.ProjectBuilder.FrmMainResources


Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
    Implements Galtarix.Locator.IApplicationWindow
    Implements IApplication
    Implements IDisable


    ''' <summary>
    ''' Order matters here: InitializeApplicationMode must run before the main-area mode is chosen,
    ''' and m_Project must exist before any control gets SetProject or InitFolderTree reads
    ''' RootFolder.
    ''' </summary>
    Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim pixelPerfectPDFDocument As Galtarix.Cascade.Image.PDFDocument.CscPDFDocument

        ' Falls back to m_sAPPINITIALIZESCRIPT when no user setting is stored, and passes the same
        ' value on to the file list.
        m_sScriptPropEvent = Registry.Instance.GetUserSettings(RegRoot, "Settings", "ScriptPropEvent", m_sAPPINITIALIZESCRIPT)
        CtlFileLists.SetScriptEvent(m_sScriptPropEvent)

        InitToolbar()

        'hide the QuickCustomize button in the top-right hand corner of the explorer bar
        UltraExplorerBar1.CreationFilter = New HideQuickCustomizeButtonCreationFilter

        ' Initialize the explorer bar group
        LocalizeGroupHeader()

        ' The title is "ProductName - ModuleName" when a product name is set, and the module name
        ' alone when the product name is empty.
        If Len(m_IOEM.ProductName) > 0 Then
            Text = m_IOEM.ProductName & " - " & m_IOEM.ModuleName
        Else
            Text = m_IOEM.ModuleName
        End If

        utmMain.Tools("ChangeLicense").SharedProps.Visible = True

        ' Sets m_ApplicationMode from the user settings; the branch just below depends on it.
        InitializeApplicationMode()

        'should have been resolved by now 
        If m_ApplicationMode = ApplicationMode.AppModeInvoice Then
            ' Both the previous and the non-matrix area mode get the same starting value:
            ' extraction results in invoice mode, and classification results otherwise.
            m_PrevMainAreaMode = eMainAreaModes.modeExtractionResults
            m_NonMatrixAreaMode = eMainAreaModes.modeExtractionResults
        Else
            m_PrevMainAreaMode = eMainAreaModes.modeClassificationResults
            m_NonMatrixAreaMode = eMainAreaModes.modeClassificationResults
        End If
        SetMainAreaMode(m_PrevMainAreaMode, False)

        InitControlsAndPanels()

        ' Initialize global variables
        CancelAction = False
        m_bIgnoreToolEvents = False
        m_bAddClass = False
        m_bAddFolder = False

        ' Initialize project
        Try
            ' The same script execution mode and password check are set on every new project at
            ' start.
            m_Project = New CscProjectClass

            Dim iViews As Integer = m_Project.ViewTypes.Count

            m_Project.ScriptExecutionMode = CscScriptExecutionMode.STATIC_CodeAndSubclasses
            m_Project.CheckPassword = True
        Catch ex As Exception
            Cursor = System.Windows.Forms.Cursors.Default
            dlgErrorMessage.ShowErrorEx(ex, "", frmMain_lng.WARNING_CascadeProject, False)
            Close()
        End Try

        InitTestValidationTools()

        ' Pass Project to Filelist and FieldDef controls
        CtlFileLists.Project = m_Project
        CtlFileLists.FileListSource = DocViewerSource.DocViewerFromXFolder

        CtlFieldDef.Enabled = True
        CtlFieldDef.SetProject(m_Project)
        CtlFieldDef.Clear()

        CtlFolderFieldDef.Enabled = True
        CtlFolderFieldDef.SetProject(m_Project)
        CtlFolderFieldDef.Clear()

        CtlValidationRules.Enabled = True
        CtlValidationRules.SetProject(m_Project)
        CtlValidationRules.Clear()

        ' The two document-review rule controls are disabled through SetEnableDisable, while the
        ' other rule controls are enabled.
        CtlDocumentReviewRules.SetEnableDisable(False)
        CtlDocumentReviewRules.SetProject(m_Project)
        CtlDocumentReviewRules.Clear()

        CtlFolderValidationRules.Enabled = True
        CtlFolderValidationRules.SetProject(m_Project)
        CtlFolderValidationRules.Clear()

        CtlDocReviewFolderRules.SetEnableDisable(False)
        CtlDocReviewFolderRules.SetProject(m_Project)
        CtlDocReviewFolderRules.Clear()

        Try
            ' Initialize Script
            m_Script = New frmScript
            ' The script window must be pre-initialized first, because the project's script engine
            ' is bound to its ScriptControl.
            m_Script.PreInitializeScriptWindow()
            m_Project.InitScriptEngine(m_Script.ScriptControl, 0)
        Catch ex As Exception
            Cursor = System.Windows.Forms.Cursors.Default
            dlgErrorMessage.ShowErrorEx(ex, "", "Init ScriptEngine failed", False)
            Close()
        End Try

        Try
            ' Initialize other stuff

            ' Project information tree
            m_ProjOptions = New clsProjOptions
            ' m_ViewOptions is a 1-based Collection of clsViewOptions, and GetNoLearnDocs walks it
            ' for the learn-document counts.
            m_ViewOptions = New Collection
            m_DocViewer = New frmDocView
            m_DocViewer.Project = m_Project
            m_DocViewer.HighlightMode = eHighlightMode.eHM_Disable
            ' As an owned form, the viewer is minimized and closed along with the main window and
            ' stays in front of it.
            AddOwnedForm(m_DocViewer)
            InitializeDocViewer()
            m_ViewerControl = m_DocViewer
            ' Both trees need m_Project, so they are built only after the project is created;
            ' InitFolderTree reads RootFolder.
            InitClassTree()
            InitFolderTree()

            LoadClassifySettings()

            CtlInstructions.Clear()
            CtlInstructions.SetProject(m_Project)

            ProjectNotModified()
        Catch ex As Exception
            Cursor = System.Windows.Forms.Cursors.Default
            dlgErrorMessage.ShowErrorEx(ex, "", frmMain_lng.ERROR_Start & ": ", False)
            Close()
        End Try

        ' A failure here is reported as a DirectX problem and only disables the Result Matrix
        ' tool; start-up goes on without closing.
        Try
            CtlResultMatrix.Clear()
        Catch ex As Exception
            dlgErrorMessage.ShowErrorEx(ex, "", frmMain_lng.WARNING_BadDirectX, False)
            utmMain.Tools("Result Matrix").SharedProps.Enabled = False
        End Try

        Try
            CtlClassificationResults.Init()

            LoadToolbarCustomSettings()
            DisableProjMenuItems()

            InitializeRecentProject()
            InitializeRecentTestFolder()

            InitializeRecentRefSet()


            ' No class has been cut yet, so Paste starts disabled.
            m_CurrentCutClass = ""
            utmMain.Tools("PasteClass").SharedProps.Enabled = False
            CtlFieldDef.SetViewer(m_DocViewer)
            CtlFolderFieldDef.SetViewer(m_DocViewer)
            CtlFieldView.SetViewer(m_DocViewer)

            ' The form-load flag is cleared before a project given on the command line is loaded.
            m_bDuringFormLoad = False

            ' Load project if command line option is set
            If Len(ProjectFilename) > 0 And System.IO.File.Exists(ProjectFilename) Then
                LoadProject(ProjectFilename, False, True)
            End If

            ' The splash screen is hidden before the main window is shown.
            ResumeStartUp()

            Show()
            InitializeFormsLayout()
            StatusBar.Enabled = True
        Catch ex As Exception
            Cursor = System.Windows.Forms.Cursors.Default
            dlgErrorMessage.ShowErrorEx(ex, "", frmMain_lng.ERROR_Start & ": ", False)
            Close()
        End Try

        pixelPerfectPDFDocument = New Galtarix.Cascade.Image.PDFDocument.CscPDFDocumentClass()
        pixelPerfectPDFDocument.IsEngineModeManual = True
    End Sub

    ''' <summary>The start is done: the splash screen goes.</summary>
    Private Sub ResumeStartUp()
        If m_IOEM IsNot Nothing Then
            m_IOEM.HideSplash()
        End If
    End Sub

    ''' <summary>
    ''' Builds the class grid with COL_COUNT columns and one root "Project" row, which starts as the
    ''' current and selected row; the view options are then initialized.
    ''' </summary>
    Private Sub InitClassTree()
        ClassTree.Clear()
        ClassTree.OpenEnded = False
        ClassTree.ButtonStyle = ButtonStyleConstants.CC_BS_BUTTON_LINES
        ClassTree.RowHeaderAppearance = RowHeaderAppearanceConstants.RHA_Picture
        ClassTree.ColHeaderAppearance = HeaderAppearanceConstants.HA_ThreeD
        ClassTree.NoFocusStyle = NoFocusStyleConstants.FS_Dots
        ClassTree.ReorderColumns = True
        ClassTree.TreeLineStyle = TreeLineStyleConstants.TLS_Dots
        ClassTree.NoFocusStyle = NoFocusStyleConstants.FS_None
        ClassTree.SelectStyle = SelectStyleConstants.SS_Explorer
        ClassTree.Columns = COL_COUNT
        ClassTree.set_ColumnText(0, frmMain_lng.COLUMNHEADER_ProjectStructure)
        ClassTree.set_ColumnStyle(0, TextStyleConstants.CC_TS_LINE_LEFT_SHOW_PICTURE)
        ClassTree.set_ColumnText(COL_SCRIPT, frmMain_lng.COLUMNHEADER_Script)
        ClassTree.set_ColumnText(COL_VALFORM_CLASS, frmMain_lng.COLUMNHEADER_ValForm)
        ClassTree.set_ColumnText(COL_NOLEARNDOCS, frmMain_lng.COLUMNHEADER_LearnDocs)
        ClassTree.set_ColumnText(COL_DEFFIELDS, frmMain_lng.COLUMNHEADER_DefinedFields)
        ClassTree.set_ColumnText(COL_FIELDCOUNT, frmMain_lng.COLUMNHEADER_FieldCount)
        ClassTree.set_ColumnText(COL_CLASSID, frmMain_lng.COLUMNHEADER_ClassID)
        ClassTree.OLEDropMode = OLEDropModeConstants.OLD_Manual
        ClassTree.DropHighlightStyle = DropHighlightStyleConstants.DHH_Dotted
        ClassTree.DragMethod = DragMethodConstants.DM_Immediate
        ' AddItem returns the new row's index, and that index is then used to select the root row.
        Dim idx As Integer = ClassTree.AddItem(frmMain_lng.NAME_Project)
        ClassTree.set_ItemPicture(idx, My.Resources.Project_16_256.ToBitmap)
        ClassTree.set_ItemPicture(idx, My.Resources.Project_16_256.ToBitmap)
        ClassTree.ListIndex = idx
        ClassTree.set_Selected(idx, True)

        ' Initialize the View options
        InitializeProjectViewOptions()
    End Sub

    ''' <summary>
    ''' Builds the folder grid with three columns (name, script, validation form), so COL_SCRIPT and
    ''' COL_VALFORM_FOLDER must fall within those three columns.
    ''' </summary>
    Private Sub InitFolderTree()
        FolderTree.Clear()
        FolderTree.OpenEnded = True
        FolderTree.ButtonStyle = ButtonStyleConstants.CC_BS_BUTTON_LINES
        FolderTree.RowHeaderAppearance = RowHeaderAppearanceConstants.RHA_Picture
        FolderTree.ColHeaderAppearance = HeaderAppearanceConstants.HA_ThreeD
        FolderTree.NoFocusStyle = NoFocusStyleConstants.FS_Dots
        FolderTree.ReorderColumns = True
        FolderTree.TreeLineStyle = TreeLineStyleConstants.TLS_Dots
        FolderTree.NoFocusStyle = NoFocusStyleConstants.FS_None
        FolderTree.SelectStyle = SelectStyleConstants.SS_Explorer

        FolderTree.Columns = 3
        FolderTree.set_ColumnText(0, frmMain_lng.COLUMNHEADER_FolderClasses)
        FolderTree.set_ColumnText(COL_SCRIPT, frmMain_lng.COLUMNHEADER_Script)
        FolderTree.set_ColumnText(COL_VALFORM_FOLDER, frmMain_lng.COLUMNHEADER_ValForm)

        ' The root row is named after the project's root folder, and that folder becomes the
        ' selected folder definition.
        Dim idx As Integer = FolderTree.AddItem(m_Project.RootFolder.Name)
        FolderTree.set_ItemPicture(idx, My.Resources.Folder_16.ToBitmap)
        FolderTree.set_ItemPicture(idx, My.Resources.Folder_16.ToBitmap)
        SelectFolderDef(m_Project.RootFolder)

        SetFolderTreeWidth()
    End Sub

    ''' <summary>
    ''' Rebuilds the class grid from scratch with BulkUpdate on, then selects a row, refreshes the
    ''' file list and result matrix views, and reloads templates in invoice mode.
    ''' </summary>
    Private Sub UpdateClassTree()
        Dim idx As Integer

        ClassTree.BulkUpdate = True

        ClassTree.Clear()
        idx = ClassTree.AddItem(frmMain_lng.NAME_Project)
        ClassTree.set_ItemPicture(idx, My.Resources.Project_16_256.ToBitmap)
        ClassTree.set_ItemPicture(idx, My.Resources.Project_16_256.ToBitmap)


        ' Fill classtree
        If m_Project.HasScriptCode Then ClassTree.set_CellPicture(idx, COL_SCRIPT, My.Resources.Script_16_256.ToBitmap)

        ' Top-level classes start at level 1, below the root project row at level 0.
        InsertSubClasses(ClassTree, m_Project.BaseClasses, 1)

        ClassTree.BulkUpdate = False

        ' With no base classes only the project row exists, so row 0 is selected and SelectClass
        ' gets Nothing.
        If m_Project.BaseClasses.Count = 0 Then
            ClassTree.ListIndex = 0
            ClassTree.set_Selected(0, True)
            SelectClass(Nothing)
        Else
            ' Row 1 holds the first top-level class after sorting, so the class is looked up by
            ' the name shown there rather than by its position in the collection.
            ClassTree.ListIndex = 1
            ClassTree.set_Selected(1, True)
            SelectClass(m_Project.ClassByName(ClassTree.get_CellText(1, 0)))
        End If

        ' Update class dependent views
        CtlFileLists.UpdateViews(m_ViewOptions)
        CtlResultMatrix.UpdateViews(m_Project, m_ViewOptions)

        If m_ApplicationMode = ApplicationMode.AppModeInvoice Then
            InitializeTemplates()
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the folder grid; the root folder's icons are written to row 0, so the root row must
    ''' be at index 0 after Clear.
    ''' </summary>
    Private Sub UpdateFolderTree()
        FolderTree.BulkUpdate = True

        FolderTree.Clear()
        Dim idx As Integer = FolderTree.AddItem(m_Project.RootFolder.Name)
        FolderTree.set_ItemPicture(idx, My.Resources.Folder_16.ToBitmap)
        FolderTree.set_ItemPicture(idx, My.Resources.Folder_16.ToBitmap)

        InsertFolderInformation(FolderTree, m_Project.RootFolder, 0)
        FolderTree.set_Selected(idx, True)
        ' Folders are added after the root row, and the root folder is reselected when the update
        ' ends.
        InsertFolders(FolderTree)

        FolderTree.BulkUpdate = False
        SelectFolderDef(m_Project.RootFolder)
    End Sub

    ''' <summary>
    ''' Follows the ChildFolder links from the root, adding one row per folder at the folder's own
    ''' Level, and stops at the first folder whose ChildFolder is Nothing.
    ''' </summary>
    Private Sub InsertFolders(ByVal Tree As AxMpsTreeGrid)
        Dim pFolderdef As CscFolderDef
        Dim idx As Integer

        pFolderdef = m_Project.RootFolder.ChildFolder
        While Not pFolderdef Is Nothing
            idx = Tree.AddItem(pFolderdef.Name)
            Tree.set_ItemLevel(idx, pFolderdef.Level)
            Tree.set_ItemPicture(idx, My.Resources.Folder_16.ToBitmap)
            InsertFolderInformation(Tree, pFolderdef, idx)
            pFolderdef = pFolderdef.ChildFolder
        End While
    End Sub

    ''' <summary>
    ''' Adds each class, depth-first, with its subclasses at Level + 1 directly below it, storing
    ''' ClassID as the row's ItemData. Sibling order is then fixed by sorting the parent's
    ''' dependents.
    ''' </summary>
    Private Sub InsertSubClasses(ByVal Tree As AxMpsTreeGrid, ByVal SubClasses As CscClasses, ByVal Level As Integer)
        Dim i As Integer
        Dim cls As CscClass
        Dim idx As Integer

        ' Used to sort the dependet nodes
        Dim iOldCount As Integer = Tree.ListCount

        ' CscClasses is walked 1-based here, whereas Fields, Locators and Subnodes elsewhere in
        ' this file are 0-based.
        For i = 1 To SubClasses.Count
            cls = SubClasses.ItemByIndex(i)
            idx = Tree.AddItem(cls.Name)
            Tree.set_ItemLevel(idx, Level)
            Tree.set_ItemData(idx, cls.ClassID)

            Tree.set_ItemPicture(idx, GetClassPicture(cls))

            InsertClassInformation(Tree, cls, idx)
            InsertSubClasses(Tree, cls.SubClasses, Level + 1)
        Next i

        ' Used to sort the dependet nodes
        If Tree.ListCount > iOldCount Then
            Tree.SortDependents(iOldCount - 1, 0, SortTypeConstants.ST_Ascending)
        End If
    End Sub

    ''' <summary>
    ''' The checks are taken in order and the first match wins. A default class that also redirects
    ''' (RedirectionClassId &gt; 0) therefore shows the default icon.
    ''' </summary>
    Private Function GetClassPicture(pClass As CscClass) As System.Drawing.Image
        If pClass.ClassID = m_Project.DefaultClassId Then
            Return My.Resources.ClassNode_Default_16_256.ToBitmap()
        ElseIf pClass.RedirectionClassId > 0 Then
            Return My.Resources.ClassNode_Redirection_16_256.ToBitmap()
        ElseIf pClass.UseSubClassification Then
            Return My.Resources.ClassNode_SubtreeCls_16_256.ToBitmap()
        ElseIf Not pClass.ValidClassificationResult Then
            Return My.Resources.ClassNode_NoClsResult_16_256.ToBitmap()
        Else
            Return My.Resources.ClassNode_Normal_16_256.ToBitmap()
        End If
    End Function

    ''' <summary>
    ''' Sets the script icon only when none is present, and clears it when the item has no script.
    ''' </summary>
    Private Sub SetClassScriptIcon(ByVal Tree As AxMpsTreeGrid, ByVal TreeIndex As Integer, ByVal bHasScript As Boolean)
        If bHasScript Then
            If Tree.get_CellPicture(TreeIndex, COL_SCRIPT) Is Nothing Then
                Tree.set_CellPicture(TreeIndex, COL_SCRIPT, My.Resources.Script_16_256.ToBitmap)
            End If
        Else
            Tree.set_CellPicture(TreeIndex, COL_SCRIPT, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Returns False for a missing project or class, and also when ValidationInstances is 0.
    ''' Otherwise it is True as soon as any instance index from 0 up has an initialized local form.
    ''' </summary>
    Private Function HasLocalValidationForm(ByVal pClass As CscClass) As Boolean
        If m_Project Is Nothing Or pClass Is Nothing Then Return False

        For i As Integer = 0 To m_Project.ValidationInstances - 1
            If pClass.LocalValidationForm(i).Initialized Then Return True
        Next i
        Return False
    End Function

    ''' <summary>
    ''' Fills one class row. A script or validation-form icon is added only when missing, and adding
    ''' one marks the project modified unless a project is being loaded. Rows that already show the
    ''' icon leave the modified state unchanged.
    ''' </summary>
    Private Sub InsertClassInformation(ByVal Tree As AxMpsTreeGrid, ByVal pClass As CscClass, ByVal Index As Integer)
        If pClass.HasScriptCode Then
            If Tree.get_CellPicture(Index, COL_SCRIPT) Is Nothing Then
                Tree.set_CellPicture(Index, COL_SCRIPT, My.Resources.Script_16_256.ToBitmap)
                If Not m_bOnLoadProject Then ProjectModified()
            End If
        Else
            Tree.set_CellPicture(Index, COL_SCRIPT, Nothing)
        End If

        If HasLocalValidationForm(pClass) Then
            If Tree.get_CellPicture(Index, COL_VALFORM_CLASS) Is Nothing Then
                Tree.set_CellPicture(Index, COL_VALFORM_CLASS, My.Resources.ValidationForm_256_32.ToBitmap)
                If Not m_bOnLoadProject Then ProjectModified()
            End If
        Else
            Tree.set_CellPicture(Index, COL_VALFORM_CLASS, Nothing)
        End If

        Tree.set_CellText(Index, COL_NOLEARNDOCS, CStr(GetNoLearnDocs(pClass)))
        ' GetDefined returns a Boolean, so this cell shows "True" or "False".
        Tree.set_CellText(Index, COL_DEFFIELDS, CStr(GetDefined(pClass)))
        Tree.set_CellText(Index, COL_FIELDCOUNT, CStr(pClass.Fields.Count))
        Tree.set_CellText(Index, COL_CLASSID, CStr(pClass.ClassID))
    End Sub

    ''' <summary>
    ''' Same icon logic as for classes, except that a folder counts as having a validation form when
    ''' LocalFolderValidationPanel is set.
    ''' </summary>
    Private Sub InsertFolderInformation(ByVal Tree As AxMpsTreeGrid, ByVal pFolderDef As CscFolderDef, ByVal Index As Integer)
        If pFolderDef.HasScriptCode Then
            If Tree.get_CellPicture(Index, COL_SCRIPT) Is Nothing Then
                Tree.set_CellPicture(Index, COL_SCRIPT, My.Resources.Script_16_256.ToBitmap)
                If Not m_bOnLoadProject Then ProjectModified()
            End If
        Else
            Tree.set_CellPicture(Index, COL_SCRIPT, Nothing)
        End If

        If Not pFolderDef.LocalFolderValidationPanel Is Nothing Then
            If Tree.get_CellPicture(Index, COL_VALFORM_FOLDER) Is Nothing Then
                Tree.set_CellPicture(Index, COL_VALFORM_FOLDER, My.Resources.ValidationForm_256_32.ToBitmap)
                If Not m_bOnLoadProject Then ProjectModified()
            End If
        Else
            Tree.set_CellPicture(Index, COL_VALFORM_FOLDER, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Counts learn documents for a class across all view options whose learnset exists and is
    ''' copied or referenced. In each of them it takes the class node under the learnset root and
    ''' counts the subnodes whose DefClassID equals the class ID. For example, two qualifying
    ''' options with 3 and 2 matching subnodes give 5.
    ''' </summary>
    Private Function GetNoLearnDocs(ByVal pClass As CscClass) As Integer
        Dim pOptions As clsViewOptions
        Dim pClassNode As CscDocNode
        Dim pDocNode As CscDocNode
        Dim pSubNode As CscDocNode
        Dim i As Integer
        Dim j As Integer

        GetNoLearnDocs = 0
        For j = 1 To m_ViewOptions.Count
            pOptions = m_ViewOptions.Item(j)
            If Not pOptions.Learnset Is Nothing And (pOptions.LearnsetManagement = clsViewOptions.eLSManagement.eLSMCopy Or pOptions.LearnsetManagement = clsViewOptions.eLSManagement.eLSMReference) Then
                pDocNode = pOptions.Learnset.RootDoc
                ' When the class node is not found, that view option adds nothing to the count.
                pClassNode = modClsTrainSet.GetClassNode(pClass, pDocNode, True)
                If Not pClassNode Is Nothing Then
                    For i = 0 To pClassNode.Subnodes.Count - 1
                        pSubNode = pClassNode.Subnodes.ItemByIndex(i)
                        If pSubNode.DefClassID = pClass.ClassID Then
                            GetNoLearnDocs = GetNoLearnDocs + 1
                        End If
                    Next i
                End If
            End If
        Next j
    End Function

    ''' <summary>
    ''' True as soon as any field names a locator, or any locator has a method or fires a script
    ''' event; a class with no fields and no locators gives False.
    ''' </summary>
    Private Function GetDefined(ByVal pClass As CscClass) As Boolean
        Dim i As Integer
        Dim pFieldDef As CscFieldDef
        Dim pLocatorDef As CscLocatorDef

        GetDefined = False

        ' Field definitions
        For i = 0 To pClass.Fields.Count - 1
            pFieldDef = pClass.Fields.Item(i)
            If Len(pFieldDef.Locator) > 0 Then
                GetDefined = True
                Exit Function
            End If
        Next i

        ' Locator definitions
        For i = 0 To pClass.Locators.Count - 1
            pLocatorDef = pClass.Locators.Item(i)
            If Not pLocatorDef.LocatorMethod Is Nothing Then
                GetDefined = True
                Exit Function
            End If
            If pLocatorDef.FireScriptEvent Then
                GetDefined = True
                Exit Function
            End If
        Next i
    End Function

    ''' <summary>
    ''' The popup opens only when foldering is disabled; otherwise the click does nothing.
    ''' </summary>
    Private Sub lblHeaderClasses_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblHeaderClasses.Click
        'clicking on this label is treated like clicking on the classes button
        If Not m_Project.FolderingEnabled Then
            utmMain.ShowPopup("ChooseDetails")
        End If

    End Sub

    ''' <summary>
    ''' Invoice mode is chosen only if the OEM object supports it and the stored ApplicationMode is
    ''' nonzero; when nothing is stored the default "0" gives mailroom mode.
    ''' </summary>
    Private Sub InitializeApplicationMode()
        Dim bEnableInvoice As Boolean = False

        If m_IOEM.SupportInvoiceEdition Then
            bEnableInvoice = CInt(Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "ApplicationMode", "0")) <> 0
        End If

        If bEnableInvoice Then
            SwitchToInvoiceMode()

            ' In invoice mode at start-up, explorer groups 1 and 2 stay disabled until
            ' UpdateApplicationModeFromProject sees an invoice project.
            UltraExplorerBar1.Groups(1).Enabled = False
            UltraExplorerBar1.Groups(2).Enabled = False

            CtlProjectExBar.SetMode(False)
        Else
            SwitchToMailroomMode(m_IOEM.SupportInvoiceEdition)
        End If
    End Sub

    ''' <summary>
    ''' After a project is present, sets the mode from the project: invoice only when it is an
    ''' invoice project and the edition supports it. The area-mode fields are then reset as at load,
    ''' but SetMainAreaMode is not called here.
    ''' </summary>
    Private Sub UpdateApplicationModeFromProject()

        If m_Project Is Nothing Then
            Exit Sub
        End If

        If m_Project.IsInvoiceProject AndAlso m_IOEM.SupportInvoiceEdition Then
            UltraExplorerBar1.Groups(1).Enabled = True
            UltraExplorerBar1.Groups(2).Enabled = True

            SwitchToInvoiceMode()
            UpdateProjectDetails()
            CtlProjectExBar.SetMode(True)

            ' Group 1 is made active and selected once the invoice groups are enabled.
            UltraExplorerBar1.ActiveGroup = UltraExplorerBar1.Groups(1)
            UltraExplorerBar1.Groups(1).Selected = True
        Else
            SwitchToMailroomMode(m_IOEM.SupportInvoiceEdition)
        End If

        ' At this point we know what the mode is.
        ' Make sure It is set properly everywhere...
        If m_ApplicationMode = ApplicationMode.AppModeInvoice Then
            m_PrevMainAreaMode = eMainAreaModes.modeExtractionResults
            m_NonMatrixAreaMode = eMainAreaModes.modeExtractionResults
        Else
            m_PrevMainAreaMode = eMainAreaModes.modeClassificationResults
            m_NonMatrixAreaMode = eMainAreaModes.modeClassificationResults
        End If

    End Sub

    ''' <summary>
    ''' Shows the explorer bar in place of the class tree, saves the mode, and switches menus and
    ''' the main area to extraction results.
    ''' </summary>
    Private Sub SwitchToInvoiceMode()
        ' first make the move on all controls, objects, etc that need it...
        Panel_ExplorerBar.Visible = True
        Panel_LblProject.Visible = False
        Panel_ClassTree.Visible = False

        ' CInt(True) is -1 in VB, so "-1" is stored; when read back, CInt("-1") <> 0 gives invoice
        ' mode at the next start.
        Registry.Instance.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "ApplicationMode", CStr(CInt(True)))

        m_ApplicationMode = ApplicationMode.AppModeInvoice
        MakeInvoiceMenuItemsVisible(True)
        EnableMailroomMenuItems(False, m_IOEM.SupportInvoiceEdition)

        OnShowExtractionResults(True)
    End Sub

    ''' <summary>
    ''' The mailroom counterpart: it shows the class tree, saves "0" as the mode and switches to
    ''' classification results.
    ''' </summary>
    Private Sub SwitchToMailroomMode(ByVal bAllowInvoiceFeatures As Boolean)
        '  first make the move on all controls, objects, etc that need it...
        Panel_ExplorerBar.Visible = False
        Panel_ClassTree.Visible = True
        Panel_LblProject.Visible = True

        Registry.Instance.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "ApplicationMode", CStr(CInt(False)))

        m_ApplicationMode = ApplicationMode.AppModeMailroom
        MakeInvoiceMenuItemsVisible(False)
        ' The mailroom menu items are enabled, and the edition's invoice support is passed along
        ' with that.
        EnableMailroomMenuItems(True, m_IOEM.SupportInvoiceEdition)

        OnShowClassificationResults(True)
    End Sub

    ''' <summary>
    ''' Shows or hides the template tools and the save-as-mailroom tool. Only when showing does it
    ''' also update the delete-validation-form button for the selected class; with no class selected
    ''' the button is disabled.
    ''' </summary>
    Private Sub MakeInvoiceMenuItemsVisible(ByVal bVisible As Boolean)
        utmMain.Tools("Add Template").SharedProps.Visible = bVisible
        utmMain.Tools("Rename Template").SharedProps.Visible = bVisible
        utmMain.Tools("Delete Template").SharedProps.Visible = bVisible
        utmMain.Tools("Template Properties").SharedProps.Visible = bVisible
        utmMain.Tools("SaveasMailroomProject").SharedProps.Visible = bVisible

        If bVisible Then
            If HasLocalValidationForm(m_SelectedClass) Then

                CtlInvoiceExBar.EnableDeleteValForm(True)
            Else

                CtlInvoiceExBar.EnableDeleteValForm(False)
            End If
        End If

    End Sub

End Class
