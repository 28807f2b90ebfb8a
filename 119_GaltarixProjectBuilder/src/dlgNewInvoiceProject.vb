' A modal two-page wizard collects a project name and a root folder, prepares the project folder
' on disk, and passes the resulting .fpr path and invoice settings to the main window.
' CreateNewInvoiceProject fills the fields from the caller's options and stored user settings,
' builds the country list, and then blocks in ShowDialog. While the dialog is open,
' btnFinish_Click does all the folder work and sets m_bOkClicked, which decides whether the caller
' gets a filename or an empty string. Every path is built from GetProjName and GetProjPath, which
' read the two text boxes. Country check boxes are copied into m_oInvoiceSettings on each change,
' and a guard keeps all checked countries on one tax model.
Option Strict Off
Option Explicit On

Imports System.IO
Imports Galtarix.Shared
Imports Galtarix.Locator
Imports Galtarix.Mailroom.Common

Friend Class dlgNewInvoiceProject
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Options object supplied by the caller; btnFinish_Click writes the new base path, learn set
    ''' path and name back into this same object.
    ''' </summary>
    Private m_ProjOptions As clsProjOptions
    Private m_oResMgr As System.Resources.ResourceManager = New System.Resources.ResourceManager("Galtarix.ProjectBuilder.dlgNewInvoiceProject_lng", GetType(frmMain).Module.Assembly)
    ''' <summary>
    ''' Reset before ShowDialog and set only at the end of a successful btnFinish_Click;
    ''' CreateNewInvoiceProject reads it after the dialog closes.
    ''' </summary>
    Private m_bOkClicked As Boolean
    Private m_MainWindow As frmMain
    ''' <summary>
    ''' Created anew for each CreateNewInvoiceProject call; the country handlers fill its GeoIDs,
    ''' and Finish sets its show-details flag before handing it to InternalSetupInvoiceProject.
    ''' </summary>
    Private m_oInvoiceSettings As Galtarix.ProjectExtension.clsInvoiceOptions
    Private Const nCONTEXTID As Integer = 26

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Returns the project file path only when Finish ran to the end, otherwise "". Example: root
    ''' "C:\Projects" and name "Invoices" give "C:\Projects\Invoices\Invoices.fpr".
    ''' </summary>
    Public Function CreateNewInvoiceProject(ByRef ProjOptions As clsProjOptions, ByRef MainWindow As frmMain) As String

        m_ProjOptions = ProjOptions
        m_MainWindow = MainWindow
        ' Back is disabled directly because selecting a tab that is already current may raise no
        ' SelectedTabChanged to do it.
        Me.tabNewProject.SelectedTab = Me.tabNewProject.Tabs.Item("Project Folder")
        btnBack.Enabled = False

        If Len(ProjOptions.ProjName) > 0 Then
            Me.txtProjName.Text = ProjOptions.ProjName
        Else
            Me.txtProjName.Text = m_oResMgr.GetString("Project1")
        End If

        If Len(ProjOptions.ProjBasePath) > 0 Then
            ' ProjBasePath holds the project folder itself (root plus name, see btnFinish_Click),
            ' so the root shown is its parent: "D:\Proj\Inv1" gives "D:\Proj".
            Me.txtProjRoot.Text = New DirectoryInfo(ProjOptions.ProjBasePath).Parent.FullName
        Else
            Me.txtProjRoot.Text = Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "ProjBasePath", "C:\")
        End If

        ' The stored settings are "0" or "1" text; Option Strict Off lets the converted Integer go
        ' straight into CheckState.
        Me.chkDeleteFiles.CheckState = CInt(Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "DeleteExFiles", "0"))
        Me.chkShowProjectDetails.CheckState = CInt(Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "ShowDetails", "1"))

        m_oInvoiceSettings = New Galtarix.ProjectExtension.clsInvoiceOptions()

        ' Refreshes the full-path preview once both boxes hold their start values.
        UpdateProjPathAndName()

        InitCountryList()

        m_bOkClicked = False
        Me.ShowDialog(MainWindow)

        If m_bOkClicked = True Then
            Return InternalGetProjFilename()
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Adds one unchecked item per entry in the CountrySettings of a new CscProjectClass. The item
    ''' key is the GeoID as text, which the country handlers turn back into a number with CInt.
    ''' </summary>
    Private Sub InitCountryList()

        Me.ulvCountries.Items.Clear()

        Dim cscProject As new  Galtarix.Cascade.Project.CscProjectClass

        Dim i As Integer
        Dim geoID As Integer
        Dim uilvItem As  Infragistics.Win.UltraWinListView.UltraListViewItem

        For i = 0 To cscProject.CountrySettings.Count - 1
            geoID = cscProject.CountrySettings.ItemByIndex(i).GeoID
            uilvItem = Me.ulvCountries.Items.Add(geoID.ToString, Galtarix.Shared.Culture.GeoID2CountryName(geoID))
            uilvItem.CheckState = CheckState.Unchecked
        Next
    End Sub

''' <summary>
''' The project file takes the trimmed project name and sits inside the project folder.
''' </summary>
Private Function InternalGetProjFilename() As String
    Return GetProjPath() & "\" & GetProjName() & ".fpr"
End Function

Private Sub btnBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnBack.Click

    With Me.tabNewProject
        If .SelectedTab.Index > 0 Then
            .SelectedTab = .Tabs.Item(.SelectedTab.Index - 1)
        End If
    End With

End Sub

Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
    Me.Close()
End Sub

''' <summary>
''' Rejects an empty name and makes sure the project folder exists and is empty, deleting its
''' contents after confirmation if chosen. It then clears the main window's project, creates the
''' Learn, Training and KnowledgeBase subfolders and updates m_ProjOptions. Finally it closes the
''' dialog and asks the main window to set up the project. On each failure it exits with
''' m_bOkClicked still False.
''' </summary>
Private Sub btnFinish_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnFinish.Click

Dim oDirInfo As DirectoryInfo
Dim sPath As String
Dim result As DialogResult
Dim bProjectCleared As Boolean = False

    ' An empty name, or one of spaces only, would make the project folder the root folder itself.
    If GetProjName().Length = 0 Then
        MessageBox.Show(m_oResMgr.GetString("EmptyProjectName"), m_IOEM.MsgBoxTitle)
        Exit Sub
    End If

    sPath = GetProjPath()

    If Directory.Exists(sPath) Then 'Basic folder or project folder already exists
        oDirInfo = New DirectoryInfo(sPath)
        If Me.chkDeleteFiles.CheckState = CheckState.Checked Then 'remove all files and subdirs

            ' Only a folder with content needs a decision; an existing empty folder falls through
            ' and is reused as it is.
            If oDirInfo.GetFiles.Length > 0 Or oDirInfo.GetDirectories.Length > 0 Then
                'Ask if the folder can be deleted
            result = MessageBox.Show(String.Format(m_oResMgr.GetString("Delete all?"), sPath), _
                                    m_IOEM.MsgBoxTitle, _
                                    MessageBoxButtons.YesNoCancel, _
                                    MessageBoxIcon.Question)

                ' Cancel returns to the folder page quietly, while No also tells the user to pick
                ' an empty folder.
                If result = DialogResult.Cancel Then
                    Me.tabNewProject.SelectedTab = Me.tabNewProject.Tabs.Item("Project Folder")
                    Exit Sub
                ElseIf result = DialogResult.Yes Then
                    Try
                        Me.Cursor = Cursors.WaitCursor

                        'Remove all
                        m_MainWindow.ClearProject()
                        ' Records that ClearProject already ran so the later call below is
                        ' skipped.
                        bProjectCleared = True

                        ' The open project is cleared before its files are deleted; if the
                        ' deletion throws, the main window stays cleared while the dialog returns
                        ' to the folder page.
                        DeleteFolderRecursive(sPath, False)
                    Catch ex As Exception
                        Me.Cursor = Cursors.Default
                            MessageBox.Show(m_oResMgr.GetString("Failed to delete base folder, because:") & vbCrLf & ex.Message, _
                                            m_IOEM.MsgBoxTitle, _
                                            MessageBoxButtons.OK, _
                                            MessageBoxIcon.Warning)
                        Me.tabNewProject.SelectedTab = Me.tabNewProject.Tabs.Item("Project Folder") 'Go back to previous page
                        Me.txtProjRoot.Focus()
                        Exit Sub
                    End Try
                ElseIf result = DialogResult.No Then 'Ask if a different path can be selected
                        MessageBox.Show(m_oResMgr.GetString("Please specify an empty folder"), _
                    m_IOEM.MsgBoxTitle)
                    Me.tabNewProject.SelectedTab = Me.tabNewProject.Tabs.Item("Project Folder")
                        Exit Sub
                    End If
                End If

            Else 'do not remove any files
            If oDirInfo.GetFiles.Length > 0 Or oDirInfo.GetDirectories.Length > 0 Then 'But folder is not empty
            MessageBox.Show(m_oResMgr.GetString("Please specify an empty folder"), _
                m_IOEM.MsgBoxTitle)
                Me.tabNewProject.SelectedTab = Me.tabNewProject.Tabs.Item("Project Folder")
                    Exit Sub
                End If
            End If
        Else 'base folder does not exist

            ' Creating the whole chain also creates a root folder that does not exist yet.
            Try
                'Basic path and subdirectories do not exist, so if will be created
                Me.Cursor = Cursors.WaitCursor
                CreatePathRecursive(sPath)
            Catch ex As Exception
                Me.Cursor = Cursors.Default
                MessageBox.Show(m_oResMgr.GetString("Failed to create project folder, because:") & vbCrLf & ex.Message, _
                                m_IOEM.MsgBoxTitle, _
                               MessageBoxButtons.OK, _
                               MessageBoxIcon.Warning)
                Me.tabNewProject.SelectedTab = Me.tabNewProject.Tabs.Item("Project Folder") 'Go back to previous page
                Me.txtProjRoot.Focus()
                Exit Sub
            End Try
        End If

        ' Reached for a new folder, an existing empty folder, or after deletion; the flag keeps
        ' ClearProject to one call per Finish.
        If Not bProjectCleared Then m_MainWindow.ClearProject()

        Try
            'create subfolders
            Directory.CreateDirectory(sPath & "\" & "Learn")

            Directory.CreateDirectory(sPath & "\" & "Training")
            Directory.CreateDirectory(sPath & "\" & "KnowledgeBase")

            'Update new base path
            m_ProjOptions.ProjBasePath = sPath

            'Set new learnset path
            m_ProjOptions.ProjLearnSetPath = sPath & "\" & "Learn"

            'Update Name
            m_ProjOptions.ProjName = GetProjName()

            Me.Cursor = Cursors.WaitCursor

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            dlgErrorMessage.ShowErrorEx(ex, "", m_oResMgr.GetString("Failed to create project folder, because:"), False)
            Me.tabNewProject.SelectedTab = Me.tabNewProject.Tabs.Item("Project Folder") 'Go back to previous page
            Me.txtProjRoot.Focus()
            Exit Sub
        End Try

        m_oInvoiceSettings.m_bShowDetails = Me.chkShowProjectDetails.Checked

        Me.Cursor = Cursors.Default
        ' Closing a modal form only ends its ShowDialog after this handler returns, so the form
        ' can still be passed to InternalSetupInvoiceProject below.
        Me.Close()

        Try

            m_MainWindow.InternalSetupInvoiceProject(Me, InternalGetProjFilename, m_oInvoiceSettings)

        Catch ex As Exception
            ' At this point the folders exist and m_ProjOptions is already changed, but
            ' m_bOkClicked stays False and no settings are saved, so the caller receives "".
            Me.Cursor = Cursors.Default
            dlgErrorMessage.ShowErrorEx(ex, "", m_oResMgr.GetString("Failed to create view, because:"), False)
            Me.txtProjName.Focus()
            Exit Sub
        End Try

    ' Only after setup succeeds is the run counted as successful.
    m_bOkClicked = True

    If Len(Me.txtProjRoot.Text) > 0 Then
        Registry.Instance.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "ProjBasePath", Me.txtProjRoot.Text)
    End If

    Registry.Instance.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "DeleteExFiles", CStr(Me.chkDeleteFiles.CheckState))
    Registry.Instance.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "ShowDetails", CStr(Me.chkShowProjectDetails.CheckState))

End Sub

Private Sub btnNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnNext.Click

    With Me.tabNewProject
        ' With two pages, Next only advances from page 0.
        If .SelectedTab.Index < 1 Then
            .SelectedTab = .Tabs.Item(.SelectedTab.Index + 1)
        End If
    End With

End Sub

Private Sub btnSelBaseFolder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSelBaseFolder.Click
Dim sTemp As String

    sTemp = Me.BrowseForFolder(m_oResMgr.GetString("Select a root folder for all projects"), Me.txtProjRoot.Text)

    If Len(sTemp) > 0 Then Me.txtProjRoot.Text = sTemp

End Sub
''' <summary>
''' Switching AcceptButton makes Enter advance on the first page and finish on the second.
''' </summary>
Private Sub tabNewProject_SelectedTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabNewProject.SelectedTabChanged
    With Me.tabNewProject
        Select Case .SelectedTab.Index
            Case 0
                Me.btnBack.Enabled = False
                Me.btnNext.Enabled = True
                Me.AcceptButton = Me.btnNext
            Case 1
                Me.btnBack.Enabled = True
                Me.btnNext.Enabled = False
                Me.AcceptButton = Me.btnFinish
        End Select
    End With
End Sub

Private Sub txtProjRoot_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtProjRoot.TextChanged
Dim sTemp As String

    sTemp = ""

    ' sTemp receives the text to put back without the forbidden characters. Assigning Text raises
    ' TextChanged again, so this handler runs once more on the new text.
    If ContainsChar(Me.txtProjRoot.Text, NoCharsForDir, sTemp) Then
        Try
            ' The caret goes one place left, where the rejected character was typed, and is
            ' clamped to the new length. Example: typing "*" after "C:\ab" leaves SelectionStart
            ' 6, so i is 5, the text becomes "C:\ab" and the caret ends at 5. At position 0, i is
            ' -1 and setting it throws, which the empty Catch absorbs.
            Dim i As Integer = Me.txtProjRoot.SelectionStart - 1
            Me.txtProjRoot.Text = sTemp

            If i > Me.txtProjRoot.TextLength Then i = Me.txtProjRoot.TextLength

            Me.txtProjRoot.SelectionStart = i

        Catch ex As Exception
        End Try

        MessageBox.Show(String.Format(m_oResMgr.GetString("Msg_Info_CharsNotAllowedForDir"), GetNotChars(NoCharsForDir)), _
                            m_IOEM.MsgBoxTitle, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Information)
    End If
    UpdateProjPathAndName()
End Sub

Private Sub txtProjName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtProjName.TextChanged
Dim sTemp As String

    sTemp = ""

    ' Same repair as for the root box, but it checks the set of characters not allowed in file
    ' names.
    If ContainsChar(Me.txtProjName.Text, NoCharsForFilename, sTemp) Then
        Try
            Dim i As Integer = Me.txtProjName.SelectionStart - 1
            Me.txtProjName.Text = sTemp

            If i > Me.txtProjName.TextLength Then i = Me.txtProjName.TextLength

            Me.txtProjName.SelectionStart = i
        Catch ex As Exception
        End Try

        MessageBox.Show(String.Format(m_oResMgr.GetString("Msg_Info_CharsNotAllowed"), GetNotChars(NoCharsForFilename)), _
                            m_IOEM.MsgBoxTitle, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Information)
    End If
    UpdateProjPathAndName()
End Sub

''' <summary>
''' The preview shows the project folder with exactly one trailing backslash. Example: root "C:\"
''' and name "Inv" give GetProjPath "C:\Inv" and the preview "C:\Inv\".
''' </summary>
Private Sub UpdateProjPathAndName()
Dim sProjRoot As String
Dim sProjPath As String
Dim sProjName As String

    sProjRoot = GetProjPath()
    sProjName = GetProjName()

    If sProjRoot.EndsWith("\") Then
        sProjPath = sProjRoot
    Else
        sProjPath = sProjRoot & "\"
    End If

    Me.txtFullProjPath.Text = sProjPath
End Sub

''' <summary>
''' Joins the root and the trimmed name with a single backslash. An empty name yields just the root
''' plus "\", which is why btnFinish_Click rejects it.
''' </summary>
Private Function GetProjPath() As String
    If Me.txtProjRoot.Text.EndsWith("\") Then
        GetProjPath = Me.txtProjRoot.Text & GetProjName()
    Else
        GetProjPath = Me.txtProjRoot.Text & "\" & GetProjName()
    End If
End Function

''' <summary>
''' Strips only space characters from both ends and keeps inner spaces, so "  Inv 1 " becomes "Inv
''' 1".
''' </summary>
Private Function GetProjName() As String
Dim s As String

    s = Me.txtProjName.Text

    While s.EndsWith(" ")
        s = s.Substring(0, s.Length - 1)
    End While

    While s.StartsWith(" ")
        s = s.Substring(1)
    End While

    GetProjName = s

End Function


''' <summary>
''' Returns "" on Cancel, which btnSelBaseFolder_Click treats as keeping the current root.
''' </summary>
Private Function BrowseForFolder(ByVal Title As String, ByVal StartPath As String) As String
Dim sTemp As String

    Me.FolderBrowserDialog1.Description = Title
    Me.FolderBrowserDialog1.SelectedPath = StartPath

    If (Me.FolderBrowserDialog1.ShowDialog() = DialogResult.Cancel) Then _
        BrowseForFolder = "" : Exit Function

   BrowseForFolder = Me.FolderBrowserDialog1.SelectedPath

End Function

Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
    InternalShowHelp()
End Sub

Private Sub frmNewProject_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
    If e.KeyCode = Windows.Forms.Keys.F1 Then
        InternalShowHelp()
    End If
End Sub

Private Sub InternalShowHelp()

    Galtarix.Shared.modHelp.ShowWebHelp(nCONTEXTID, _
                              "ProjectBuilder", _
                              GetWebHelpRegistryPath(m_IOEM.RegSection), _
                               "HelpRootPath", _
                               m_IOEM.MsgBoxTitle)

End Sub


#Region "Country selection"
    ''' <summary>
    ''' Rebuilds the GeoID list from scratch on every change. Deleting from the last index down
    ''' keeps the remaining indexes valid during the loop, and every checked item's key is then
    ''' added in CheckedItems order.
    ''' </summary>
    Private Sub ulvCountries_ItemCheckStateChanged(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinListView.ItemCheckStateChangedEventArgs) Handles ulvCountries.ItemCheckStateChanged
        Dim i As Integer
        Dim iGeoID As Integer

        i = m_oInvoiceSettings.GetGeoIDCount() - 1

        Do While i >= 0
            m_oInvoiceSettings.DeleteGeoID(i)
            i = i - 1
        Loop

        For i = 0 To Me.ulvCountries.CheckedItems.Count - 1
            iGeoID = CInt(Me.ulvCountries.CheckedItems(i).Key)
            m_oInvoiceSettings.AddGeoID(iGeoID)
        Next i

    End Sub

    ''' <summary>
    ''' Any change is allowed while nothing is checked or when an item is being unchecked. Otherwise
    ''' the tax model of the item being checked is compared with that of the first checked item, and
    ''' a mismatch cancels the check. Because each accepted check matched, all checked countries
    ''' share one tax model, so with a VAT country checked a sales-tax country is refused.
    ''' </summary>
    Private Sub ulvCountries_ItemCheckStateChanging(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinListView.ItemCheckStateChangingEventArgs) Handles ulvCountries.ItemCheckStateChanging
        If Me.ulvCountries.CheckedItems.Count = 0 Then Exit Sub

        If e.NewValue = CheckState.Unchecked Then Exit Sub

        Dim cscProject As New Galtarix.Cascade.Project.CscProjectClass()
        Dim iGeoID As Integer
        Dim newTaxModel As Galtarix.Cascade.Project.CscTaxModel

        iGeoID = CInt(e.Item.Key)
        newTaxModel = cscProject.CountrySettings.ItemByGeoID(iGeoID).TaxModel

        Dim selectedTaxModel As Galtarix.Cascade.Project.CscTaxModel
        iGeoID = CInt(Me.ulvCountries.CheckedItems(0).Key)
        selectedTaxModel = cscProject.CountrySettings.ItemByGeoID(iGeoID).TaxModel

        If newTaxModel <> selectedTaxModel Then
            MsgBox(m_oResMgr.GetString("TaxModelMix"), MsgBoxStyle.Information, Galtarix.ProjectExtension.modMain.oIApplication.MsgBoxTitle)
            e.Cancel = True
        End If

        cscProject = Nothing
    End Sub

    ''' <summary>
    ''' Only CT_VAT gets the VAT tooltip; every other tax model shows the sales-tax text.
    ''' </summary>
    Private Sub ulvCountries_ToolTipDisplaying(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinListView.ToolTipDisplayingEventArgs) Handles ulvCountries.ToolTipDisplaying

        Dim cscProject As New Galtarix.Cascade.Project.CscProjectClass()
        Dim taxModel As Galtarix.Cascade.Project.CscTaxModel
        Dim iGeoID As Integer

        iGeoID = CInt(e.Item.Key)
        taxModel = cscProject.CountrySettings.ItemByGeoID(iGeoID).TaxModel

        If taxModel = Galtarix.Cascade.Project.CscTaxModel.CT_VAT Then
            e.ToolTipText = m_oResMgr.GetString("TOOLTIP_VAT")
        Else
            e.ToolTipText = m_oResMgr.GetString("TOOLTIP_Sales")
        End If

        cscProject = Nothing
    End Sub
#End Region

End Class
