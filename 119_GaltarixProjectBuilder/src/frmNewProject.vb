' Runs a three-tab wizard that asks for a project name, a root folder and optional folders of
' learnsets to import, then creates the project folder with its Learn subfolder and adds
' classifier views to the main window. CreateNewProject fills the fields from the passed options
' and from stored user settings, shows the dialog modally, and returns the project file path only
' if btnFinish_Click got through all its checks and set m_bOkClicked. Every path the dialog shows
' or uses is built from txtProjRoot and the trimmed txtProjName by GetProjPath and GetProjName,
' and each text change refreshes txtFullProjPath. The Back, Next and tab-change handlers move
' between tabs 0 to 2 and decide which buttons are enabled and which one Enter triggers.
Option Strict Off
Option Explicit On
Imports Galtarix
Imports Galtarix.ProjectExtension
Imports Galtarix.Locator
Imports Galtarix.Shared
Imports Galtarix.Verification

Partial Friend Class frmNewProject

    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Options object handed in by CreateNewProject; btnFinish_Click writes the new base path,
    ''' Learn path and trimmed name into it once the folders exist.
    ''' </summary>
    Public m_ProjOptions As clsProjOptions

    ''' <summary>
    ''' Supplies every localized message and default name; it reads the "frmNewProject_lng"
    ''' resources from the assembly that contains frmMain.
    ''' </summary>
    Private m_oResMgr As System.Resources.ResourceManager
    ''' <summary>
    ''' Set False before the dialog is shown and True only at the end of a successful Finish, so it
    ''' alone decides whether CreateNewProject returns a path or an empty string.
    ''' </summary>
    Private m_bOkClicked As Boolean
    ''' <summary>
    ''' Main window the new project is built in; Finish calls its ClearProject and InternalAddView.
    ''' </summary>
    Private m_MainWindow As frmMain
    ''' <summary>
    ''' Defaults for the two import checkboxes; both False, so the import sections start unchecked
    ''' and their inputs disabled.
    ''' </summary>
    Private m_DlftbUseLayoutCls As Boolean = False
    Private m_DfltbUseConentCls As Boolean = False
    ''' <summary>
    ''' Help context number passed to ShowWebHelp for this dialog.
    ''' </summary>
    Private Const nCONTEXTID As Int32 = 5

    ''' <summary>
    ''' The resource manager is created here, after the controls, so it already exists when
    ''' CreateNewProject reads default strings.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        m_oResMgr = New Resources.ResourceManager("Galtarix.ProjectBuilder.frmNewProject_lng", GetType(frmMain).Module.Assembly)
    End Sub

    ''' <summary>
    ''' Returns "&lt;root&gt;\&lt;name&gt;\&lt;name&gt;.fpr" when Finish succeeds, e.g. root
    ''' C:\Projects and name Invoices give "C:\Projects\Invoices\Invoices.fpr"; Cancel or closing
    ''' the window gives an empty string.
    ''' </summary>
    Public Function CreateNewProject(ByRef ProjOptions As clsProjOptions, ByRef MainWindow As frmMain) As String

        m_ProjOptions = ProjOptions
        m_MainWindow = MainWindow

        ' The wizard always starts on the first tab, so Back starts disabled.
        Me.tabNewProject.SelectedTab = Me.tabNewProject.Tabs.Item("Project Folder")
        btnBack.Enabled = False
        If Len(ProjOptions.ProjName) > 0 Then
            txtProjName.Text = ProjOptions.ProjName
        Else
            txtProjName.Text = m_oResMgr.GetString("Project1")
        End If

        ' default root: parent folder of existing sample
        If Len(ProjOptions.ProjBasePath) > 0 Then
            ' An existing project proposes its parent folder as the root, e.g. base path
            ' C:\Projects\Old gives C:\Projects.
            txtProjRoot.Text = New System.IO.DirectoryInfo(ProjOptions.ProjBasePath).Parent.FullName
        Else
            ' Without a base path, the root last saved by Finish is used, falling back to C:\.
            txtProjRoot.Text = Galtarix.Shared.Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "ProjBasePath", "C:\")
        End If
        ' Import learnsets for Layout
        txtLayoutExt.Text = Galtarix.Shared.Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "LayoutClsExt", "tif")
        txtLayoutPath.Text = Galtarix.Shared.Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "LayoutCLSPath", "C:\")
        ' Import learnsets for Content
        txtContentExt.Text = Galtarix.Shared.Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "ContentClsExt", "txt")
        txtContentPath.Text = Galtarix.Shared.Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "ContentCLSPath", "C:\")

        ' The setting is stored as the integer of a CheckState, e.g. "1" for Checked, which is how
        ' Finish writes it back.
        chkDeleteFiles.CheckState = CType(CInt(Galtarix.Shared.Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "DeleteExFiles", "0")), CheckState)

        ' Called explicitly because assigning text equal to the current text raises no
        ' TextChanged, which would leave the full-path preview stale.
        UpdateProjPathAndName()

        m_bOkClicked = False

        ' Setting the opposite value first guarantees a real change, so CheckedChanged runs and
        ' the path, extension and browse controls are enabled or disabled to match the default.
        chkImportForContentCLS.Checked = Not m_DfltbUseConentCls
        chkImportForContentCLS.Checked = m_DfltbUseConentCls

        chkImportForLayoutCLS.Checked = Not m_DlftbUseLayoutCls
        chkImportForLayoutCLS.Checked = m_DlftbUseLayoutCls

        ' Blocks until a handler closes the form; m_bOkClicked then tells how it was closed.
        MyBase.ShowDialog(MainWindow)

        If m_bOkClicked Then
            CreateNewProject = GetProjPath() & "\" & GetProjName() & ".fpr"
        Else
            CreateNewProject = ""
        End If
    End Function

    Private Sub btnBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnBack.Click
        ' Steps back one tab unless the first tab is already shown.
        If tabNewProject.SelectedTab.Index > 0 Then
            tabNewProject.SelectedTab = tabNewProject.Tabs(tabNewProject.SelectedTab.Index - 1)
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        ' Closing here leaves m_bOkClicked False, so CreateNewProject returns an empty string.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks run in this order: non-empty name, duplicate subfolder names in the import source,
    ''' import folder contained in the root, project folder equal to an import folder, then folder
    ''' emptiness; only then are folders created, views added and settings saved. Each failed step
    ''' returns with the dialog still open.
    ''' </summary>
    Private Sub btnFinish_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnFinish.Click
        ' Records that ClearProject already ran during the folder deletion, so it is not called a
        ' second time further down.
        Dim bSyncViews As Boolean = False
        ' The name is checked after trimming, so a name of only spaces counts as empty.
        If GetProjName().Length = 0 Then
            MsgBox(m_oResMgr.GetString("EmptyProjectName"), MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
            Return
        End If

        If chkImportForContentCLS.Checked Or chkImportForLayoutCLS.Checked Then
            Dim subDirs As List(Of String)
            Dim strPath As String

            ' Only one source is scanned: the content folder when its import is checked, otherwise
            ' the layout folder.
            If chkImportForContentCLS.Checked Then
                strPath = txtContentPath.Text
            Else
                strPath = txtLayoutPath.Text
            End If

            If System.IO.Directory.Exists(strPath) Then

                subDirs = New List(Of String)
                ' Collects folder names from all levels below the source; a name seen twice, e.g.
                ' A\X and B\X, asks the user. Yes stops the scan and continues Finish, No or
                ' Cancel abandons Finish.
                For Each currentDir As String In System.IO.Directory.GetDirectories(strPath, "*.", IO.SearchOption.AllDirectories)

                    Dim di As System.IO.DirectoryInfo
                    di = New System.IO.DirectoryInfo(currentDir)
                    If (subDirs.Contains(di.Name)) Then
                        Dim result As DialogResult = MessageBox.Show(m_oResMgr.GetString("DuplicateSubDirs"), m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                        If result = DialogResult.Yes Then
                            Exit For
                        Else
                            Return
                        End If
                    Else
                        subDirs.Add(di.Name)
                    End If
                Next
            End If
        End If

        If chkImportForContentCLS.Checked Then
            ' InStr finds the import path anywhere inside the root text, e.g. root
            ' C:\Data\Projects and content path C:\Data give position 1, so the project would sit
            ' inside its own learnset source and is rejected.
            If InStr(txtProjRoot.Text, txtContentPath.Text) > 0 Then
                MsgBox(m_oResMgr.GetString("RecursivePath"), MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
                Return
            End If
        End If
        If chkImportForLayoutCLS.Checked AndAlso (InStr(txtProjRoot.Text, txtLayoutPath.Text) > 0) Then
            MsgBox(m_oResMgr.GetString("RecursivePath"), MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
            Return
        End If

        Dim sNewProjDir As String
        Dim oNewProjDir As System.IO.DirectoryInfo
        Dim ViewOpt As clsViewOptions
        Dim res As DialogResult

        ' Full project folder, root plus trimmed name.
        sNewProjDir = GetProjPath()

        ' Plain string comparison of the typed paths against the project folder.
        If txtContentPath.Text = sNewProjDir Or txtLayoutPath.Text = sNewProjDir Then
            MsgBox(m_oResMgr.GetString("InvalPath"), MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
            Exit Sub
        End If

        ' An existing folder must be empty, or emptied with the user's consent when the delete
        ' option is checked; a missing folder is created.
        If System.IO.Directory.Exists(sNewProjDir) Then
            ' Check if the directory contains files
            oNewProjDir = New System.IO.DirectoryInfo(sNewProjDir)
            ' With the delete option, a non-empty folder asks: Cancel returns to the first tab,
            ' Yes clears the current project and deletes the folder's contents, No asks for
            ' another folder.
            If chkDeleteFiles.CheckState = CheckState.Checked Then
                If (oNewProjDir.GetFiles().Length > 0 Or oNewProjDir.GetDirectories().Length > 0) Then
                    res = MessageBox.Show(String.Format(m_oResMgr.GetString("Delete all?"), sNewProjDir), m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                    If res = System.Windows.Forms.DialogResult.Cancel Then
                        Me.tabNewProject.SelectedTab = tabNewProject.Tabs.Item("Project Folder")
                        Return
                    ElseIf res = System.Windows.Forms.DialogResult.Yes Then
                        ' free resources and clean base folder
                        Try
                            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                            ' Runs before the deletion and sets bSyncViews so the later
                            ' ClearProject call is skipped.
                            m_MainWindow.ClearProject()
                            bSyncViews = True
                            Galtarix.Locator.modFiles.DeleteFolderRecursive(sNewProjDir, False)
                        Catch ex As Exception
                            Me.Cursor = System.Windows.Forms.Cursors.Default
                            MessageBox.Show(m_oResMgr.GetString("Failed to delete base folder, because:") & vbCrLf & ex.Message, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Me.tabNewProject.SelectedTab = tabNewProject.Tabs.Item("Project Folder")
                            txtProjRoot.Focus()
                            Exit Sub
                        End Try
                    ElseIf res = Windows.Forms.DialogResult.No Then
                        MessageBox.Show(m_oResMgr.GetString("Please specify an empty folder"), m_IOEM.MsgBoxTitle)
                        Me.tabNewProject.SelectedTab = tabNewProject.Tabs.Item("Project Folder")
                        Exit Sub
                    End If
                End If
            Else
                ' Without the delete option any file or subfolder rejects the folder.
                If (oNewProjDir.GetFiles().Length > 0 Or oNewProjDir.GetDirectories().Length > 0) Then
                    MessageBox.Show(m_oResMgr.GetString("Please specify an empty folder"), m_IOEM.MsgBoxTitle)
                    Me.tabNewProject.SelectedTab = tabNewProject.Tabs.Item("Project Folder")
                    Exit Sub
                End If
            End If
        Else
            ' Creates the whole missing chain of folders down to the project folder.
            Try
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                Galtarix.Locator.modFiles.CreatePathRecursive(sNewProjDir)
            Catch ex As Exception
                Me.Cursor = System.Windows.Forms.Cursors.Default
                MessageBox.Show(m_oResMgr.GetString("Failed to create project folder, because:") & vbCrLf & ex.Message, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.tabNewProject.SelectedTab = tabNewProject.Tabs.Item("Project Folder")
                txtProjRoot.Focus()
                Exit Sub
            End Try
        End If

        ' Ensures the current project is cleared exactly once, whether or not the deletion branch
        ' ran.
        If Not bSyncViews Then
            m_MainWindow.ClearProject()
        End If
        Try
            ' CreateDirectory succeeds if Learn already exists; the options are only updated after
            ' it returns.
            System.IO.Directory.CreateDirectory(sNewProjDir & "\Learn")

            m_ProjOptions.ProjBasePath = sNewProjDir
            m_ProjOptions.ProjLearnsetPath = sNewProjDir & "\Learn"
            m_ProjOptions.ProjName = GetProjName()

            ' The wait cursor stays on through view creation and is reset at the end or in each
            ' error handler.
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Galtarix.Shared.dlgErrorMessage.ShowErrorEx(ex, "", m_oResMgr.GetString("Failed to create project folder, because:"), False)
            Me.tabNewProject.SelectedTab = tabNewProject.Tabs.Item("Project Folder")
            txtProjRoot.Focus()
            Exit Sub
        End Try


        Try

            ' Import learnsets for content
            If chkImportForContentCLS.Checked Then
                ' Content view: text classifier on ASCII documents, learnset taken from the chosen
                ' folder filtered by the extension mask, in copy mode, into the project's Learn
                ' folder.
                ViewOpt = New clsViewOptions

                With ViewOpt
                    .bCreateAddClasses = True
                    .bUseExistingLearnset = True
                    .LearnsetManagement = clsViewOptions.eLSManagement.eLSMCopy
                    .ExistingLearnsetPath = txtContentPath.Text
                    .ExistingLearnsetFilemask = txtContentExt.Text
                    .ClassifierType = "AFTextClassifier"
                    .ClassifierDocType = "Asci"
                    .ViewName = m_oResMgr.GetString("DefNameContentClassifier")
                    .ProjectLearnPath = m_ProjOptions.ProjLearnsetPath

                    m_MainWindow.InternalAddView(Me, ViewOpt, False)
                End With
            End If
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Galtarix.Shared.dlgErrorMessage.ShowErrorEx(ex, "", m_oResMgr.GetString("Failed to create view, because:"), False)
            ' On failure the folders and options already written stay as they are, m_bOkClicked
            ' stays False, and the user is sent to the Content tab.
            Me.tabNewProject.SelectedTab = tabNewProject.Tabs.Item("Content Classification")
            chkImportForContentCLS.Focus()
            Exit Sub
        End Try

        Try
            ' Import learnsets for layout
            If Me.chkImportForLayoutCLS.Checked Then
                ' Layout view: same setup as the content view, but a TIFF classifier using the
                ' layout folder and mask.
                ViewOpt = New clsViewOptions

                With ViewOpt
                    .bCreateAddClasses = True
                    .bUseExistingLearnset = True
                    .LearnsetManagement = clsViewOptions.eLSManagement.eLSMCopy
                    .ExistingLearnsetPath = txtLayoutPath.Text
                    .ExistingLearnsetFilemask = txtLayoutExt.Text
                    .ClassifierType = "TiffClassifier"
                    .ClassifierDocType = "Tiff"
                    .ViewName = m_oResMgr.GetString("DefNameLayoutClassifier")
                    .ProjectLearnPath = m_ProjOptions.ProjLearnsetPath

                    m_MainWindow.InternalAddView(Me, ViewOpt, False)
                End With
            End If
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Galtarix.Shared.dlgErrorMessage.ShowErrorEx(ex, "", m_oResMgr.GetString("Failed to create view, because:"), False)
            Me.tabNewProject.SelectedTab = tabNewProject.Tabs.Item("Layout Classification")
            chkImportForLayoutCLS.Focus()
            Exit Sub
        End Try


        ' Save selected learnset to the register so it will be displayed next time when this 
        ' dialog is opened.
        m_bOkClicked = True
        ' Each setting is saved only when its field is non-empty, so a blank field keeps the value
        ' stored earlier.
        If Len(txtLayoutPath.Text) > 0 Then
            Galtarix.Shared.Registry.Instance.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "LayoutClsPath", txtLayoutPath.Text)
        End If
        If Len(txtLayoutExt.Text) > 0 Then
            Galtarix.Shared.Registry.Instance.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "LayoutClsExt", txtLayoutExt.Text)
        End If
        If Len(txtContentPath.Text) > 0 Then
            Galtarix.Shared.Registry.Instance.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "ContentCLSPath", txtContentPath.Text)
        End If
        If Len(txtContentExt.Text) > 0 Then
            Galtarix.Shared.Registry.Instance.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "ContentClsExt", txtContentExt.Text)
        End If
        If Len(txtProjRoot.Text) > 0 Then
            Galtarix.Shared.Registry.Instance.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "ProjBasePath", txtProjRoot.Text)
        End If

        ' Written as the CheckState integer text that CreateNewProject converts back with CInt.
        Galtarix.Shared.Registry.Instance.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "DeleteExFiles", CStr(CInt(chkDeleteFiles.CheckState)))

        Me.Cursor = System.Windows.Forms.Cursors.Default
        ' Closing ends ShowDialog, letting CreateNewProject build its return value.
        Me.Close()
    End Sub

    Private Sub btnNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnNext.Click
        ' Tab index 2 is the last tab, so Next does nothing there.
        If tabNewProject.SelectedTab.Index < 2 Then
            tabNewProject.SelectedTab = tabNewProject.Tabs(tabNewProject.SelectedTab.Index + 1)
        End If
    End Sub

    Private Sub btnSelBaseFolder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSelBaseFolder.Click

        Dim sSelPath As String

        ' An empty result means the browser was cancelled, and the root text is kept.
        sSelPath = BrowseForFolder(m_oResMgr.GetString("Select a root folder for all projects"), txtProjRoot.Text)

        If Len(sSelPath) > 0 Then
            txtProjRoot.Text = sSelPath
        End If

    End Sub

    Private Sub tabNewProject_SelectedTabChanged(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabNewProject.SelectedTabChanged
        ' On tabs 0 and 1 Enter moves to the next tab; only on tab 2 does Enter trigger Finish,
        ' and only there is Next disabled.
        Select Case Me.tabNewProject.SelectedTab.Index
            Case 0
                btnBack.Enabled = False
                btnNext.Enabled = True
                AcceptButton = btnNext
            Case 1
                btnBack.Enabled = True
                btnNext.Enabled = True
                AcceptButton = btnNext
            Case 2
                btnBack.Enabled = True
                btnNext.Enabled = False
                AcceptButton = btnFinish
        End Select
    End Sub

    Private Sub txtProjRoot_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtProjRoot.TextChanged
        Dim strVal As String = ""
        ' When the root text holds a character from NoCharsForDir, the box text is replaced by
        ' strVal and the user is told which characters are not allowed.
        If ContainsChar(txtProjRoot.Text, NoCharsForDir, strVal) Then
            Try
                ' The caret goes back one place, where a single typed character was, and is
                ' clamped to the new text length.
                Dim nTmp As Integer = txtProjRoot.SelectionStart - 1
                ' Remember cursor position here.  Otherwise 
                ' cursor will be moved to end of line by 
                ' setting text here.
                txtProjRoot.Text = strVal
                If nTmp > txtProjRoot.TextLength Then
                    nTmp = txtProjRoot.TextLength
                End If
                txtProjRoot.SelectionStart = nTmp

            Catch ex As Exception

            End Try
            ' The message lists the disallowed characters via GetNotChars; it shows even if
            ' restoring the caret failed, since those errors are ignored.
            MessageBox.Show(String.Format(m_oResMgr.GetString("Msg_Info_CharsNotAllowedForDir"), GetNotChars(NoCharsForDir)), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        ' Runs for every change, rejected or not, so the preview matches the current text.
        UpdateProjPathAndName()
    End Sub

    Private Sub txtProjName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtProjName.TextChanged
        UpdateProjPathAndName()
    End Sub

    ''' <summary>
    ''' Shows the folder the project will get, always ending in a backslash, e.g. root C:\Projects
    ''' and name Invoices give "C:\Projects\Invoices\".
    ''' </summary>
    Private Sub UpdateProjPathAndName()

        Dim sTmpPath As String
        Dim sTmpName As String

        sTmpPath = GetProjPath()
        sTmpName = GetProjName()

        If sTmpPath.EndsWith("\") Then
            txtFullProjPath.Text = sTmpPath
        Else
            txtFullProjPath.Text = sTmpPath & "\"
        End If

    End Sub

    Private Function GetProjPath() As String
        ' Avoids a doubled separator when the root already ends in one, e.g. root "C:\" and name
        ' Invoices give "C:\Invoices".
        If txtProjRoot.Text.EndsWith("\") Then
            GetProjPath = txtProjRoot.Text & GetProjName()
        Else
            GetProjPath = txtProjRoot.Text & "\" & GetProjName()
        End If
    End Function

    ''' <summary>
    ''' Removes only space characters from both ends, e.g. "  Inv 1 " gives "Inv 1"; a name made
    ''' only of spaces gives an empty string.
    ''' </summary>
    Private Function GetProjName() As String
        Dim sTmpPath As String

        sTmpPath = txtProjName.Text
        Do While sTmpPath.EndsWith(" ")
            sTmpPath = sTmpPath.Substring(0, sTmpPath.Length - 1)
        Loop

        Do While sTmpPath.StartsWith(" ")
            sTmpPath = sTmpPath.Substring(1)
        Loop

        GetProjName = sTmpPath

    End Function

    ''' <summary>
    ''' Opens the folder browser at StartPath and returns its choice, or an empty string when
    ''' cancelled so callers keep the current text.
    ''' </summary>
    Private Function BrowseForFolder(ByVal Title As String, ByVal StartPath As String) As String
        FolderBrowserDialog1.Description = Title
        FolderBrowserDialog1.SelectedPath = StartPath
        If (FolderBrowserDialog1.ShowDialog = System.Windows.Forms.DialogResult.Cancel) Then
            BrowseForFolder = ""
            Exit Function
        End If
        BrowseForFolder = FolderBrowserDialog1.SelectedPath
    End Function

    Private Sub chkImportForContentCLS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkImportForContentCLS.CheckedChanged
        ' The path, extension and browse controls are usable only while content import is checked.
        lblContentPath.Enabled = chkImportForContentCLS.Checked
        txtContentPath.Enabled = chkImportForContentCLS.Checked
        btnContentPath.Enabled = chkImportForContentCLS.Checked
        lblContentExt.Enabled = chkImportForContentCLS.Checked
        txtContentExt.Enabled = chkImportForContentCLS.Checked
    End Sub

    Private Sub btnContentPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContentPath.Click
        Dim sSelPath As String

        ' A cancelled browse returns an empty string, which leaves the content path unchanged.
        sSelPath = BrowseForFolder(m_oResMgr.GetString("Folder for Content Classification"), txtContentPath.Text)

        If Len(sSelPath) > 0 Then
            txtContentPath.Text = sSelPath
        End If
    End Sub
    Private Sub chkImportForLayoutCLS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkImportForLayoutCLS.CheckedChanged
        ' The layout inputs follow the layout checkbox the same way the content inputs follow
        ' theirs.
        lblLayoutPath.Enabled = chkImportForLayoutCLS.Checked
        txtLayoutPath.Enabled = chkImportForLayoutCLS.Checked
        btnLayoutPath.Enabled = chkImportForLayoutCLS.Checked
        lblLayoutExt.Enabled = chkImportForLayoutCLS.Checked
        txtLayoutExt.Enabled = chkImportForLayoutCLS.Checked
    End Sub
    Private Sub btnLayoutPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLayoutPath.Click
        Dim sSelPath As String

        ' A cancelled browse leaves the layout path unchanged.
        sSelPath = BrowseForFolder(m_oResMgr.GetString("Folder for Layout Classification"), txtLayoutPath.Text)

        If Len(sSelPath) > 0 Then
            txtLayoutPath.Text = sSelPath
        End If
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        ' The Help button and F1 open the same help page.
        InternalShowHelp()
    End Sub

    Private Sub frmNewProject_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    Private Sub InternalShowHelp()
        ' Opens the web help for this dialog's context number, using the help root path from the
        ' registry section returned by GetWebHelpRegistryPath.
        Galtarix.Shared.modHelp.ShowWebHelp(nCONTEXTID, "ProjectBuilder", Galtarix.Mailroom.Common.modMain.GetWebHelpRegistryPath(m_IOEM.RegSection), "HelpRootPath", m_IOEM.MsgBoxTitle)
    End Sub

End Class
