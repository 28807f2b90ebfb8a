' Converts an old project into a new project folder, ties the form's IDisable members to the
' project menu items, and keeps the batch view in step when the validation or verification folder
' windows close. It also blocks drag and drop on the explorer bar and builds the Infragistics
' menus for validation forms, testing validation and script events. The validation menus use one
' display and one delete tool per validation instance, keyed by 0-based index, plus an optional
' copy menu that lists the selected class's ancestors. Each tool must be registered in the toolbar
' manager's Tools collection before a popup can add it, so every builder checks by key and
' registers missing tools first.
Option Strict Off
Option Explicit On

Imports Galtarix.Memphis.Viewer
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.AxStat
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.AFC
Imports Galtarix.Shared.FileFunctions
Imports Galtarix.Cascade.Stat
Imports Galtarix.Validation
Imports Galtarix.Shared
Imports Galtarix.Recognizer
Imports Galtarix.ProjectExtension.modMain
Imports Galtarix.Locator.modExtrTrainSet
Imports System.Threading
Imports Galtarix.Transformation.DocumentSet
Imports Galtarix.Mailroom.Common.BatchEditing
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinListView

Imports Infragistics.Win.UltraWinExplorerBar
Imports Galtarix.Verification
Imports Galtarix.Mailroom.Shared
Imports Galtarix.Mailroom.NewSamples

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
    Implements Galtarix.Locator.IApplicationWindow, Galtarix.ProjectExtension.IApplication, IDisable

#Region "Conversion of old Berninga project"
    'SCR 34511
    Private Sub ConvertOldBerninaProject(ByVal OldFileName As String)
        ' Copies the old project's files into a new folder, loads the copy as the current project,
        ' removes all views, adds template images to the learn set, copies training data and
        ' saves. It works only on the copy; the old project's files are read but never written.
        Dim OldFile As System.IO.FileInfo
        Dim idx As Integer
        Dim i As Integer
        Dim baseName As String
        Dim BerninaProject As CscProject
        Dim projFileName As String
        Dim dict As CscDictionary
        Dim db As CscDatabase
        Dim oOldDirectory As System.IO.DirectoryInfo
        Dim oOldProjFolder As String
        Dim lastupdir As String
        Dim WrkPath As String

        WrkPath = ""

        If MsgBox(FrmMainResources.frmMain_lng.MESSAGE_ConvertOldProject, MsgBoxStyle.Question + MsgBoxStyle.YesNo, oIApplication.MsgBoxTitle) <> MsgBoxResult.Yes Then Exit Sub

        OldFile = New System.IO.FileInfo(OldFileName)
        ' Removes the last four characters, so "Invoices.abc" gives "Invoices". That base name is
        ' used for the target folder, the new project file and the .dat filter.
        baseName = OldFile.Name.Substring(0, OldFile.Name.Length - 4)
        lastupdir = WrkPath
        WrkPath = BrowseForFolder(String.Format(FrmMainResources.frmMain_lng.CAPTION_SelectProjectFolder, baseName), lastupdir)
        ' An empty result means the folder dialog was cancelled, so the method returns before
        ' anything is created.
        If Len(WrkPath) = 0 Then Exit Sub
        WrkPath = WrkPath & "\" & baseName
        oOldDirectory = OldFile.Directory
        oOldProjFolder = oOldDirectory.FullName


        ' An existing target folder is replaced only if the user agrees. Answering No leaves the
        ' disk unchanged.
        If System.IO.Directory.Exists(WrkPath) Then
            Dim dr As DialogResult = MessageBox.Show(String.Format(FrmMainResources.frmMain_lng.WARNING_SaveAsPathExists, WrkPath), m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo)
            If dr = DialogResult.No Then Exit Sub
            System.IO.Directory.Delete(WrkPath, True)
            ' Polls up to 1000 times at 10 ms, about 10 seconds, until the deleted folder no
            ' longer exists, so CreateDirectory below does not run against a folder that is still
            ' being removed.
            Dim cnt As Integer = 1000
            While (System.IO.Directory.Exists(WrkPath) And (cnt > 0))
                System.Threading.Thread.Sleep(10)
                cnt = cnt - 1
            End While
        End If


        System.IO.Directory.CreateDirectory(WrkPath)
        DisplayStatusMessage(FrmMainResources.frmMain_lng.STATUS_LoadingProject)
        BerninaProject = New CscProject

        ' The old project is loaded only to list its dictionaries and databases.
        BerninaProject.Load(OldFileName)

        'Copy dictionaries and databases
        DisplayStatusMessage(FrmMainResources.frmMain_lng.TOOLTIP_CopyFiles)
        ' Dictionary and database files are copied flat into the root of the new folder, keeping
        ' their file names. File.Copy without overwrite throws if two of them share a name.
        For i = 0 To BerninaProject.Dictionaries.Count - 1
            dict = BerninaProject.Dictionaries.Item(i)
            OldFile = New System.IO.FileInfo(dict.TextFilename)
            System.IO.File.Copy(dict.TextFilename, WrkPath & "\" & OldFile.Name)
        Next
        For i = 0 To BerninaProject.Databases.Count - 1
            db = BerninaProject.Databases.Item(i)
            OldFile = New System.IO.FileInfo(db.TextFilename)
            System.IO.File.Copy(db.TextFilename, WrkPath & "\" & OldFile.Name)
        Next

        ' Resets OldFile to the project file, because the copy loops above reused the variable.
        OldFile = New System.IO.FileInfo(OldFileName)

        ' Each of the four subfolders is copied only if the old project has it.
        If System.IO.Directory.Exists(OldFile.Directory.FullName & "\Learn") Then CopyDirectory(OldFile.Directory.FullName & "\Learn", WrkPath & "\Learn")
        If System.IO.Directory.Exists(OldFile.Directory.FullName & "\Samples") Then CopyDirectory(OldFile.Directory.FullName & "\Samples", WrkPath & "\Samples")
        If System.IO.Directory.Exists(OldFile.Directory.FullName & "\Data") Then CopyDirectory(OldFile.Directory.FullName & "\Data", WrkPath & "\Data")
        If System.IO.Directory.Exists(OldFile.Directory.FullName & "\KnowledgeBase") Then CopyDirectory(OldFile.Directory.FullName & "\KnowledgeBase", WrkPath & "\KnowledgeBase")

        projFileName = WrkPath & "\" & baseName & ".fpr"
        ' The project file is copied as <baseName>.fpr. The .dat files below are the ones whose
        ' names start with the same base name.
        System.IO.File.Copy(OldFileName, projFileName)

        Dim oFiles As System.IO.FileInfo()
        Dim oOldFile As System.IO.FileInfo
        oFiles = oOldDirectory.GetFiles(baseName + "*.dat")
        For Each oOldFile In oFiles
            System.IO.File.Copy(oOldFile.FullName, WrkPath & "\" & oOldFile.Name)
        Next


        ' Locks and loads the copied project, so every later change goes to the new project and
        ' not to the old file.
        TryLock(projFileName)
        LoadProject(projFileName, False, False)

        ' Options are cleared and pointed at the new folder. IsInvoiceProject is set before
        ' UpdateApplicationModeFromProject so that the mode follows it.
        m_ProjOptions.Clear()
        m_ProjOptions.ProjBasePath = WrkPath
        m_ProjOptions.ProjLearnsetPath = m_ProjOptions.ProjBasePath + "\Learn"
        m_ProjOptions.ProjName = baseName & ".fpr"
        m_Project.IsInvoiceProject = True
        UpdateApplicationModeFromProject()

        'remove views
        DisplayStatusMessage(FrmMainResources.frmMain_lng.TOOLTIP_CopyLearnset3Dots)

        ' Views are deleted from the last 1-based index down to 1, so each removal does not shift
        ' the indices still to be visited. The view options are removed the same way.
        For idx = m_Project.Views.Count To 1 Step -1
            m_Project.DeleteView(m_Project.Views.ItemByIndex(idx).Name)
        Next
        For idx = m_ViewOptions.Count To 1 Step -1
            m_ViewOptions.Remove(idx)
        Next

        'add documents to learnset
        GetImageClassifier(True, False)
        Dim baseClass As CscClass
        ' Only the direct subclasses of the first base class are checked. For each one, the old
        ' project's Templates\<subclass name> folder supplies the .xdc images.
        baseClass = m_Project.BaseClasses.Item(1)
        Dim secondLevelClass As CscClass
        Dim oOldClassesDir As System.IO.DirectoryInfo
        For idx = 1 To baseClass.SubClasses.Count
            secondLevelClass = baseClass.SubClasses.Item(idx)
            oOldClassesDir = New System.IO.DirectoryInfo(oOldProjFolder & "\Templates\" & secondLevelClass.Name)
            If (oOldClassesDir.Exists) Then
                Dim oFiles2 As System.IO.FileInfo()
                Dim oFileinfo As System.IO.FileInfo
                Dim saCSV() As String
                oFiles2 = oOldClassesDir.GetFiles("*.xdc")
                For Each oFileinfo In oFiles2
                    ' DropFilesToLearnset takes its input from the shared fields m_DropClassId and
                    ' m_AddToTrainSetFilenames, so both are set before each call. Each file goes
                    ' in with its own call, with the path in slot 0 of a two-slot array.
                    m_DropClassId = secondLevelClass.ClassID
                    ReDim saCSV(1)
                    saCSV(0) = oFileinfo.FullName
                    m_AddToTrainSetFilenames = saCSV
                    DropFilesToLearnset(FileDropMode.FileDropModeImageOnly)
                Next
            End If
        Next

        'add exported locator and extractor training data to project's training folder
        DisplayStatusMessage(FrmMainResources.frmMain_lng.TOOLTIP_CopyLearnset3Dots)
        Dim sLearning As String
        ' Training data goes to the extraction training path of the first base class.
        sLearning = GetExtractionTrainingPath(m_Project, m_Project.BaseClasses.Item(1), "")
        Dim oOldTrainingDir As System.IO.DirectoryInfo
        oOldTrainingDir = New System.IO.DirectoryInfo(oOldProjFolder & "\Training")
        Dim oOldDir As System.IO.DirectoryInfo
        ' Training data is copied only if the old project has a Training folder.
        If oOldTrainingDir.Exists Then
        For Each oOldDir In oOldTrainingDir.GetDirectories
            ' The contents of the "Default" subfolder are merged straight into the training path.
            ' Every other subfolder keeps its name beneath it.
            If (oOldDir.Name = "Default") Then
                CopyDirectory(oOldDir.FullName, sLearning)
            Else
                CopyDirectory(oOldDir.FullName, sLearning & "\" & oOldDir.Name)
            End If
        Next
        End If

        DisplayStatusMessage(FrmMainResources.frmMain_lng.STATUS_SavingProject)
        ' Saves the converted project, refreshes the sample count and clears the status bar.
        OnSaveProject(False, "")

        UpdateSampleDocCount()

        DisplayStatusMessage("")

    End Sub
#End Region

    ''' <summary>
    ''' IDisable maps to enabling and disabling the project menu items.
    ''' </summary>
    Public Sub Enable() Implements IDisable.Enable
        EnableProjMenuItems()
    End Sub

    Public Sub Disable() Implements IDisable.Disable
        DisableProjMenuItems()
    End Sub

    ''' <summary>
    ''' The batch view is refreshed only if the window changed its root folder. The last selection
    ''' is read before Clear, so the main batch view shows the same document or page the user left.
    ''' </summary>
    Private Sub m_ValidateFolder_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles m_ValidateFolder.FormClosing
        If m_ValidateFolder.XRootFolder.Modified Then
            CtlFileLists.UpdateBatchView()
        End If
        Dim objType As ObjectType
        Dim batchIndex As Integer
        Dim ObjIndex As Integer
        m_ValidateFolder.GetLastSelected(objType, batchIndex, ObjIndex)
        CtlFileLists.BatchViewSelectObject(objType, batchIndex, ObjIndex)
        m_ValidateFolder.Clear()
    End Sub

    ''' <summary>
    ''' Same sequence as for the validation window, applied to the verification window.
    ''' </summary>
    Private Sub m_VerifiyFolder_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles m_VerifyFolder.FormClosing
        If m_VerifyFolder.XRootFolder.Modified Then
            CtlFileLists.UpdateBatchView()
        End If
        Dim objType As ObjectType
        Dim batchIndex As Integer
        Dim ObjIndex As Integer
        m_VerifyFolder.GetLastSelected(objType, batchIndex, ObjIndex)
        CtlFileLists.BatchViewSelectObject(objType, batchIndex, ObjIndex)
        m_VerifyFolder.Clear()
    End Sub


    ''' <summary>
    ''' These handlers refuse every drop and cancel every item drag, so the explorer bar cannot be
    ''' rearranged or receive dropped data.
    ''' </summary>
    Private Sub UltraExplorerBar1_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles UltraExplorerBar1.DragDrop
        e.Effect = DragDropEffects.None
    End Sub

    Private Sub UltraExplorerBar1_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles UltraExplorerBar1.DragOver
        e.Effect = DragDropEffects.None
    End Sub

    Private Sub UltraExplorerBar1_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles UltraExplorerBar1.DragEnter
        e.Effect = DragDropEffects.None
    End Sub

    Private Sub UltraExplorerBar1_ItemDragging(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.CancelableItemEventArgs) Handles UltraExplorerBar1.ItemDragging
        e.Cancel = True
    End Sub

    Private Sub UltraExplorerBar1_ItemDragOver(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemDragOverEventArgs) Handles UltraExplorerBar1.ItemDragOver
        e.AllowDrop = False
        e.DragCursor = Cursors.No
    End Sub

    ''' <summary>
    ''' Escape only sets m_bEscapePressed for other code to check. F1 opens help.
    ''' </summary>
    Private Sub UltraExplorerBar1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraExplorerBar1.KeyDown
        If e.KeyCode = Keys.Escape Then
            m_bEscapePressed = True
        ElseIf e.KeyCode = Keys.F1 Then
            ShowHelpContent()
        End If
    End Sub

    'SCR 34166
    Private Sub InitClassTreePopupMenu(ByVal bDefinedOnly As Boolean, ByVal bCopyMenu As Boolean)
        'Init Popup-Menu for displaying Validationform

        'SCR 21688 don't show validation form on class popup menu
        Dim poppie As PopupMenuTool = CType(utmMain.Tools("CMenuClasses"), PopupMenuTool)

        'hide those menu items
        poppie.Tools("Validation Form...").SharedProps.Visible = False
        poppie.Tools("Delete Validation Form").SharedProps.Visible = False
        ' Of the class menu's validation items, only the ValidationFormLayout submenu stays
        ' visible. Its contents are rebuilt below.
        poppie.Tools("ValidationFormLayout").SharedProps.Visible = True

        Dim popShowValdiationTool As PopupMenuTool
        popShowValdiationTool = CType(utmMain.Tools("ValidationFormLayout"), PopupMenuTool)
        ' The submenu is cleared and refilled on every call, so its items always match the current
        ' instance count and the form state of m_SelectedClass.
        popShowValdiationTool.Tools.Clear()

        Dim newToolDile As ButtonTool
        Dim newToolDele As ButtonTool
        Dim tname As String
        Dim deName As String
        Dim tcaption As String
        Dim tDefinedCaption As String
        Dim decaption As String
        Dim idx As Integer
        Dim bInit As Boolean

        ' Instances are counted from 1 for captions, while tool keys and LocalValidationForm use
        ' idx - 1. With 3 instances, the keys are TOOLDisplayValForm0..2 and
        ' TOOLDeleteValForm0..2. With exactly 1 instance, the plain captions without a number are
        ' used.
        For idx = 1 To m_Project.ValidationInstances
            tDefinedCaption = String.Format(FrmMainResources.frmMain_lng.TOOL_DisplayValFormForInstance2, idx)
            If m_Project.ValidationInstances = 1 Then
                tcaption = FrmMainResources.frmMain_lng.TOOL_ValidationForm
                decaption = FrmMainResources.frmMain_lng.TOOL_DeleteValidationForm
            Else
                tcaption = String.Format(FrmMainResources.frmMain_lng.TOOL_DisplayValFormForInstance, idx)
                decaption = String.Format(FrmMainResources.frmMain_lng.TOOL_DeleteValFormForInstance, idx)
            End If

            tname = String.Format("TOOLDisplayValForm{0}", idx - 1)
            deName = String.Format("TOOLDeleteValForm{0}", idx - 1)

            newToolDile = New ButtonTool(tname)
            newToolDele = New ButtonTool(deName)
            bInit = m_SelectedClass.LocalValidationForm(idx - 1).Initialized

            ' Registers a tool in utmMain only the first time its key appears. Later calls reuse
            ' the registered tool, and the popup adds it by key.
            If utmMain.Tools.Exists(tname) = False Then
                utmMain.Tools.AddRange(New ToolBase() {newToolDile})
            End If
            If utmMain.Tools.Exists(deName) = False Then
                utmMain.Tools.AddRange(New ToolBase() {newToolDele})
            End If
            ' When bDefinedOnly is False, every instance gets a display item and a delete item.
            ' When it is True, only instances whose form is initialized get a display item, with
            ' the caption for defined forms, and no delete item.
            If (bDefinedOnly = False) Then
                popShowValdiationTool.Tools.AddRange(New ToolBase() {newToolDile})
                popShowValdiationTool.Tools.AddRange(New ToolBase() {newToolDele})
                popShowValdiationTool.Tools(newToolDile.Key).InstanceProps.Caption = tcaption
                popShowValdiationTool.Tools(newToolDele.Key).InstanceProps.Caption = decaption
                popShowValdiationTool.Tools(newToolDile.Key).InstanceProps.IsFirstInGroup = True
                popShowValdiationTool.Tools(newToolDile.Key).InstanceProps.AppearancesSmall.Appearance.Image = My.Resources.ValidationForm_256_32.ToBitmap()
                popShowValdiationTool.Tools(newToolDele.Key).InstanceProps.AppearancesSmall.Appearance.Image = My.Resources.ValFormDelete.ToBitmap()
            ElseIf (bDefinedOnly And bInit) Then
                popShowValdiationTool.Tools.AddRange(New ToolBase() {newToolDile})
                popShowValdiationTool.Tools(newToolDile.Key).InstanceProps.AppearancesSmall.Appearance.Image = My.Resources.ValidationForm_256_32.ToBitmap()
                popShowValdiationTool.Tools(newToolDile.Key).InstanceProps.Caption = tDefinedCaption
            End If

            ' Deleting is offered only for an instance whose local form is initialized.
            If (bInit = True) Then
                newToolDele.SharedProps.Enabled = True
            Else
                newToolDele.SharedProps.Enabled = False
            End If

        Next

        'SCR 34166
        If bCopyMenu Then
            ' The copy popup is created once and reused by name. Its items are rebuilt from the
            ' selected class's ancestors on every call.
            Dim menuName As String = "popCopyValidationFormFromClass"
            Dim pop As PopupMenuTool
            If utmMain.Tools.Exists(menuName) Then
                pop = CType(utmMain.Tools(menuName), PopupMenuTool)
            Else
                pop = New PopupMenuTool(menuName)
                utmMain.Tools.AddRange(New ToolBase() {pop})
            End If

            pop.SharedProps.Caption = FrmMainResources.frmMain_lng.MenuCopyFromClass
            pop.InstanceProps.AppearancesSmall.Appearance.Image = My.Resources.Copy_16
            pop.InstanceProps.IsFirstInGroup = True

            popShowValdiationTool.Tools.AddRange(New ToolBase() {pop})

            'SCR 35099
            Me.InitCopyFromClassMenu(pop)
        End If

    End Sub

    ''' <summary>
    ''' The copy menu is cleared first. A class with no parent has nothing to copy from, so the menu
    ''' is disabled.
    ''' </summary>
    Private Sub InitCopyFromClassMenu(ByVal pop As PopupMenuTool)
        pop.Tools.Clear()
        If m_SelectedClass.ParentClass Is Nothing Then
            pop.SharedProps.Enabled = False
        Else
            pop.SharedProps.Enabled = True
            Me.AddClassToMenuRecursive(pop, m_SelectedClass.ParentClass)
        End If
    End Sub

    ''' <summary>
    ''' Walks up the parent chain until a class has no parent, inserting each class at position 0.
    ''' For a selected class C with parent B and grandparent A, B goes in first, then A before it,
    ''' giving A, B. Tool keys come from the class name, so one tool per class name is reused across
    ''' calls.
    ''' </summary>
    Private Sub AddClassToMenuRecursive(ByVal pop As PopupMenuTool, ByVal oClass As CscClass)
        If oClass Is Nothing Then
            Return
        End If
        Dim tcaption As String
        Dim menuItem As ButtonTool
        tcaption = oClass.Name
        Dim toolName As String
        toolName = "CopyFromClass_" & oClass.Name

        'Create Menu Item
        If utmMain.Tools.Exists(toolName) = False Then
            menuItem = New ButtonTool(toolName)
            utmMain.Tools.AddRange(New ToolBase() {menuItem})
        Else
            menuItem = CType(utmMain.Tools(toolName), ButtonTool)
        End If

        pop.Tools.InsertTool(0, toolName)
        pop.Tools(menuItem.Key).SharedProps.Caption = tcaption
        pop.Tools(menuItem.Key).InstanceProps.AppearancesSmall.Appearance.Image = My.Resources.ClassNode_Normal_16_256.ToBitmap()

        ' An ancestor can be chosen only if it has its own local validation form.
        If HasLocalValidationForm(oClass) Then
            menuItem.SharedProps.Enabled = True
        Else
            menuItem.SharedProps.Enabled = False
        End If

        Me.AddClassToMenuRecursive(pop, oClass.ParentClass)
    End Sub

    'SCR 34166
    Private Sub InitTestValidationTools()
        'Init Toolbar and Menu for Testing Validationform
        If m_Project.ValidationInstances = 1 Then
            ' With one validation instance, the single TestValidation button is shown. With more,
            ' the popTestValidation popup is shown instead, with one item per instance.
            utmMain.Tools("TestValidation").SharedProps.Visible = True
            utmMain.Tools("popTestValidation").SharedProps.Visible = False
        Else
            utmMain.Tools("TestValidation").SharedProps.Visible = False
            utmMain.Tools("popTestValidation").SharedProps.Visible = True

            Dim popTesTool As PopupMenuTool
            popTesTool = CType(utmMain.Tools("popTestValidation"), PopupMenuTool)
            popTesTool.Tools.Clear()

            Dim newToolTest As ButtonTool
            Dim tname As String
            Dim tcaption As String

            Dim idx As Integer
            For idx = 1 To m_Project.ValidationInstances
                ' "&" makes the instance digit the menu accelerator. Instance 2 gets caption "&2"
                ' and key TOOLTestValidationInstance1.
                tcaption = String.Format(FrmMainResources.frmMain_lng.TOOL_TestValidationInstance, "&" + idx.ToString())
                tname = String.Format("TOOLTestValidationInstance{0}", idx - 1)

                newToolTest = New ButtonTool(tname)
                If utmMain.Tools.Exists(tname) = False Then
                    utmMain.Tools.AddRange(New ToolBase() {newToolTest})
                End If
                popTesTool.Tools.AddRange(New ToolBase() {newToolTest})
                popTesTool.Tools(newToolTest.Key).SharedProps.Caption = tcaption
                popTesTool.Tools(newToolTest.Key).SharedProps.AppearancesSmall.Appearance.Image = My.Resources.TestVal1
            Next
        End If

    End Sub

    'SCR 33479
    Private Sub InitTestScriptRuntimeEventsTools()
        'Init Toolbar
        Dim t As String
        If Len(m_sScriptPropEvent) > 0 Then
            t = FrmMainResources.frmMain_lng.TOOL_Execute & " (" & m_sScriptPropEvent & ")"
        Else
            t = FrmMainResources.frmMain_lng.TOOL_Execute
        End If
        Dim tconfigure As String
        tconfigure = FrmMainResources.frmMain_lng.TOOL_Configure

        ' The TestScriptRuntimeEvents popup on the file-list toolbar is cleared and gets only the
        ' Configure button, which is registered in that toolbar's manager the first time.
        Dim configureButtonTool As ButtonTool
        Dim tconfigureName As String
        tconfigureName = "Configure"
        configureButtonTool = New ButtonTool(tconfigureName)

        Dim popScriptingEvents As PopupMenuTool
        popScriptingEvents = CType(CtlFileLists.utmFileLists.Tools("TestScriptRuntimeEvents"), PopupMenuTool)

        popScriptingEvents.Tools.Clear()
        If CtlFileLists.utmFileLists.Tools.Exists(tconfigureName) = False Then
            CtlFileLists.utmFileLists.Tools.AddRange(New ToolBase() {configureButtonTool})
        End If
        popScriptingEvents.Tools.AddRange(New ToolBase() {configureButtonTool})
        popScriptingEvents.Tools(tconfigureName).InstanceProps.Caption = tconfigure


    End Sub

    Private Sub DisplayValidationFormOrMenu()
        ' With one instance, its designer opens at once. Otherwise, the number of initialized
        ' forms decides between opening one designer directly and showing a menu.
        If m_Project.ValidationInstances = 1 Then
            'Diplay directly the Validationform designer if there is only one defined it
            DisplayValidationFormDesigner(0)
        Else
            'Detect if more as one Validationform is defined
            Dim idx As Integer
            Dim inx As Integer = 0
            Dim idxDefined As Integer
            For idx = 0 To m_Project.ValidationInstances - 1
                If (m_SelectedClass.LocalValidationForm(idx).Initialized) Then
                    inx = inx + 1
                    idxDefined = idx
                End If
            Next

            ' With zero or one initialized form, the designer opens directly. If none is
            ' initialized, idxDefined keeps its default 0. For example, with 3 instances where
            ' only index 2 is initialized, designer 2 opens. With two or more, a popup listing
            ' only the defined forms appears at the mouse position.
            If inx <= 1 Then
                DisplayValidationFormDesigner(idxDefined)
            Else
                'build Popup menu because more as one validationform is defined
                InitClassTreePopupMenu(True, False)
                Me.utmMain.ShowPopup("ValidationFormLayout", System.Windows.Forms.Control.MousePosition)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds up the buttons, fields, groups, labels, tables and viewers on the tab, giving the total
    ''' number of controls it holds.
    ''' </summary>
    Private Function CountControlsOnTab(ByVal oTab As Galtarix.Cascade.Project.CscValidationTab) As Integer
        Dim nCount As Integer = 0

        nCount = nCount + oTab.ValidationButtons.Count
        nCount = nCount + oTab.ValidationFields.Count
        nCount = nCount + oTab.ValidationGroups.Count
        nCount = nCount + oTab.ValidationLabels.Count
        nCount = nCount + oTab.ValidationTables.Count
        nCount = nCount + oTab.ValidationViewers.Count

        Return nCount
    End Function

    'SCR 37179
    Private Sub m_SepBenchmark_DocumentSelected(ByVal docIndex As Integer, ByVal pageIndex As Integer, ByVal objType As Galtarix.Mailroom.Common.BatchEditing.ObjectType) Handles m_SepBenchmark.DocumentSelected
        ' Ignores indices outside the file list. The viewer is switched to the folder source
        ' before selecting, so the selection applies to the batch view of the folder.
        If docIndex >= 0 AndAlso docIndex < CtlFileLists.GetFileListCount() Then
            Me.SetFileListMode(DocViewerSource.DocViewerFromXFolder)
            CtlFileLists.BatchViewSelectObject(objType, docIndex, pageIndex)
        End If
    End Sub

    Private Sub m_SepBenchmark_ShowContextMenuXDocument() Handles m_SepBenchmark.ShowContextMenuXDocument
        ' Opens the "Document" popup of the benchmark window's own toolbar.
        m_SepBenchmark.utmToolBar.ShowPopup("Document")
    End Sub
End Class
