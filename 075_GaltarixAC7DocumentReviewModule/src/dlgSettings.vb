' Shows a modal dialog that edits batch and user settings through an embedded settings control and
' edits review hotkeys in a grid. StartDialog builds, runs and disposes one instance. Start stores
' the project and both hotkey file paths, loads the grid, blocks in ShowDialog and saves only when
' the user clicks OK. Grid rows come from the local hotkey file merged with the project file's
' custom rows, else from the project file, else from built-in defaults. The shortcutToFind and
' hotKeytoFind fields carry search values into the Find predicates.
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinTabControl
Imports Galtarix.AC7.DocumentReview
Imports Galtarix.DocumentReview
Imports Galtarix.Shared
Imports Galtarix.OEM

Imports System.Resources
Imports System.IO
Imports Galtarix.Cascade.Project

Public Class dlgSettings

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private oCtlCustomizeHotkeys As New ctlCustomizeHotkeysGrid ' Currently not used !

    Private m_oResMgr As New ResourceManager("Galtarix.AC7.DocumentReview.Module.dlgSettings_lng", GetType(dlgSettings).Module.Assembly)

#Region "Static dialog starter"

    ' start the settings dialog
    Public Shared Function StartDialog(ByVal oParent As IWin32Window, ByVal oProject As CscProject, ByVal oBatchSettings As BatchSettings, ByVal oUserSettings As UserSettings, ByVal bAllowScriptDebugging As Boolean, ByVal projCustomHotkeysFile As String, ByVal localCustomHotkeysFile As String) As System.Windows.Forms.DialogResult
        Dim oDlg As New dlgSettings

        ' The instance is disposed once Start returns, so the dialog result is all that comes
        ' back; the settings objects are saved inside Start.
        StartDialog = oDlg.Start(oParent, oProject, oBatchSettings, oUserSettings, bAllowScriptDebugging, projCustomHotkeysFile, localCustomHotkeysFile)

        oDlg.Dispose()

        oDlg = Nothing

    End Function

#End Region

#Region "Context IDs"

    Private Const nCONTEXTID_BatchSettings As Integer = 4001
    Private Const nCONTEXTID_Colors As Integer = 4002
    Private Const nCONTEXTID_Misc As Integer = 4003
    Private Const nCONTEXTID_ShortcutSettings As Integer = 4005

#End Region

#Region "New variables for customizable hotkey support"

    ''' <summary>
    ''' Set by Start and read by hotkey loading, hotkey saving and the tab handler. Nothing means no
    ''' project, which forces default hotkeys and keeps the grid locked.
    ''' </summary>
    Dim m_oProject As CscProject
    Dim m_projCustomHotkeysFile As String
    Dim m_localCustomHotkeysFile As String
    ''' <summary>
    ''' Search values for FindShortcut and FindHotKey, which List.Find calls with only the row.
    ''' CheckMenuHotkeyAssignment must set them right before each Find.
    ''' </summary>
    Dim shortcutToFind As Integer
    Dim hotKeytoFind As Integer


#End Region

#Region "Start the dialog for interactive modification of batch or user settings"

    Public Function Start(ByVal oParent As IWin32Window, ByVal oProject As CscProject, ByVal oBatchSettings As BatchSettings, ByVal oUserSettings As UserSettings, ByVal bAllowScriptDebugging As Boolean, ByVal projCustomHotkeysFile As String, ByVal localCustomHotkeysFile As String) As System.Windows.Forms.DialogResult
        Dim nDlgResult As System.Windows.Forms.DialogResult

        ' These fields must be set before SetHotkeysSettingsCtl runs, because it reads them to
        ' pick the hotkey source.
        m_oProject = oProject
        m_projCustomHotkeysFile = projCustomHotkeysFile
        m_localCustomHotkeysFile = localCustomHotkeysFile

        ' pass passed BatchSettings and UserSettings objects to the settings control
        Me.CtlDocumentReviewSettings1.Start(oBatchSettings, oUserSettings)

        Me.CtlDocumentReviewSettings1.EnableScriptDebugging(bAllowScriptDebugging)

        ' Set the customized hotkeys grid settings (from project or from local file)
        SetHotkeysSettingsCtl()
        ' Localize
        LocalizeTabControl()

        ' show the dialog, this call will block until the user confirms or cancels the dialog
        nDlgResult = Me.ShowDialog(oParent)

        ' save settings only if the user confirmed (clicked OK)
        If (nDlgResult = System.Windows.Forms.DialogResult.OK) Then
            ' On OK the control writes its edits first, then both settings objects persist, then
            ' the grid goes to the local hotkey file; on Cancel none of these run.
            Me.CtlDocumentReviewSettings1.Save()
            oBatchSettings.Save()
            oUserSettings.Save()
            SaveHotkeysSettingsFile()
        End If

        ' return the result to the caller
        Start = nDlgResult

    End Function

    'Save the customized hotkeys to a file
    Private Sub SaveHotkeysSettingsFile()
        ' Writes only when the project allows custom keys, the same condition under which the grid
        ' can be edited.
        If Not m_oProject Is Nothing AndAlso m_oProject.DocumentReviewAllowCustomKeys Then
            ' Creates the parent folder if it is missing, so the write below has somewhere to go.
            Dim oFileInfo As DirectoryInfo = Directory.GetParent(m_localCustomHotkeysFile)
            If Not oFileInfo.Exists Then
                oFileInfo.Create()
            End If

            ' DeleteFile returns True when the file is absent or was removed. It returns False for
            ' a hidden or read-only file, or when deletion threw; then the grid is not written and
            ' the old file stays.
            If DeleteFile(m_localCustomHotkeysFile) Then
                Me.CtlCustomizeHotkeysGrid1.SaveUIRowDataListToFile(m_localCustomHotkeysFile, False, False)
            End If
        End If
    End Sub

    'SetHotkeySettings
    Private Sub SetHotkeysSettingsCtl()
        ' Cleared first so the Nothing check below shows whether the local file supplied rows.
        Me.CtlCustomizeHotkeysGrid1.DataSource = Nothing

        Dim bIsCustomizeable As Boolean = False
        If Not m_oProject Is Nothing Then
            ' OrElse skips the local file entirely when custom keys are off. The grid is
            ' customizable only when custom keys are on and SetLocalFileHotkeys returned True.
            ' That function also returns True when no local file exists, leaving DataSource
            ' Nothing.
            bIsCustomizeable = If(Not m_oProject.DocumentReviewAllowCustomKeys OrElse Not SetLocalFileHotkeys(), False, True)
            ' Still Nothing when the local file is missing, failed to load, or custom keys are
            ' off; the project file is tried next, then defaults.
            If CtlCustomizeHotkeysGrid1.DataSource Is Nothing Then
                If Not SetProjectFileHotkeys() Then
                    SetDefaultHotkeys()
                End If
            End If
        Else
            SetDefaultHotkeys()
        End If
        ' A missing project, disabled custom keys, or a hidden, read-only or unreadable local file
        ' leaves the grid locked.
        Me.CtlCustomizeHotkeysGrid1.SetGridStatus = bIsCustomizeable
        Me.CtlCustomizeHotkeysGrid1.CustomMenuesEnabled = False
    End Sub

    'Read hotkeys from local file
    Private Function SetLocalFileHotkeys() As Boolean
        Dim rowList As List(Of CustomKeyCodeUIRow) = Nothing
        Dim projectRowList As List(Of CustomKeyCodeUIRow) = Nothing
        Try
            ' A missing local file is not a failure: True is returned with DataSource untouched,
            ' so the caller falls back to the project file.
            If File.Exists(m_localCustomHotkeysFile) Then
                'Check if datafile from user settings file is valid
                If CheckFileValidity(m_localCustomHotkeysFile) Then
                    rowList = Me.CtlCustomizeHotkeysGrid1.GetUIRowDataFromXmlFile(m_oProject, m_localCustomHotkeysFile)

                    'Remove localy saved custom menues (if any)
                    RemoveCustomMenuHotkeys(rowList)
                    'Check if datafile from project is valid
                    If (File.Exists(m_projCustomHotkeysFile) AndAlso CheckFileValidity(m_projCustomHotkeysFile)) Then
                        projectRowList = Me.CtlCustomizeHotkeysGrid1.GetUIRowDataFromXmlFile(m_oProject, m_projCustomHotkeysFile)
                        ' Custom rows from the project file are appended after the local standard
                        ' rows. Before each is added, any of its key codes already used in the
                        ' list is cleared. Example: a project custom row with shortcut 65 meets a
                        ' local row holding 65, so it is added with shortcut 0.
                        For Each uiRow As CustomKeyCodeUIRow In projectRowList
                            If uiRow.IsCustom Then
                                CheckMenuHotkeyAssignment(uiRow, rowList)
                                rowList.Add(uiRow)
                            End If
                        Next
                    End If
                    Me.CtlCustomizeHotkeysGrid1.DataSource = rowList
                Else
                    Return False
                End If
            End If
            Return True 'And false from Function means: the localFile is doesn't provide a correct hotkeys list and the user should know
        Catch ex As Exception
            ' Any exception, such as an unreadable file, reports failure, which locks the grid.
            Return False
        End Try

    End Function

    'Read hotkeys from project file
    Private Function SetProjectFileHotkeys() As Boolean
        Dim rowList As List(Of CustomKeyCodeUIRow) = Nothing
        Try
            ' A hidden or read-only file or an exception returns False with DataSource untouched.
            If File.Exists(m_projCustomHotkeysFile) Then
                If CheckFileValidity(m_projCustomHotkeysFile) Then
                    rowList = Me.CtlCustomizeHotkeysGrid1.GetUIRowDataFromXmlFile(m_oProject, m_projCustomHotkeysFile)
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            Return False
        End Try

        ' When the file is absent, rowList is still Nothing here, so the grid is cleared and False
        ' sends callers to the defaults.
        Me.CtlCustomizeHotkeysGrid1.DataSource = rowList
        Return CBool(IIf(Not rowList Is Nothing, True, False))
    End Function

    'Remove menu shortcut and hotkey from list (if any)
    Private Sub RemoveCustomMenuHotkeys(ByRef rowList As List(Of CustomKeyCodeUIRow))
        ' Strips custom rows from the end only and stops at the last non-custom row. Custom rows
        ' must therefore be trailing. A list that holds only custom rows ends empty.
        Dim bFound As Boolean = False
        While bFound = False AndAlso rowList.Count > 0
            If rowList(rowList.Count - 1).IsCustom Then
                rowList.RemoveAt(rowList.Count - 1)
            Else
                bFound = True
            End If
        End While
    End Sub

    'Set Hotkeys from default values
    Private Function SetDefaultHotkeys() As Boolean
        ' Used whenever neither hotkey file yields rows.
        Me.CtlCustomizeHotkeysGrid1.DataSource = ctlCustomizeHotkeysGrid.GetUIRowDefaultDataList
    End Function

    'Delete an existing file
    Private Function DeleteFile(ByVal filePath As String) As Boolean
        Try
            If File.Exists(filePath) Then
                If CheckFileValidity(filePath) Then
                    File.Delete(filePath)
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ' Checks if the file is readonly/hidden
    Private Function CheckFileValidity(ByVal filePath As String) As Boolean
        ' File.GetAttributes needs an existing file; each caller checks File.Exists first. A
        ' hidden or read-only file counts as invalid, so it is neither read nor deleted.
        If (File.GetAttributes(filePath) And FileAttributes.Hidden) = FileAttributes.Hidden Or (File.GetAttributes(filePath) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
            Return False
        Else
            Return True
        End If
    End Function
#End Region

#Region "Localize the tab control"

    Private Sub LocalizeTabControl()

    End Sub

#End Region

#Region "Settings for Help"

    Private Sub InternalShowHelp()
        Dim nContextID As Integer
        ' Tabs other than the two known indexes leave nContextID at its default of 0.
        Select Case Me.tabControl.SelectedTab.Index
            Case BATCH_SETTINGS_TAB_INDEX
                nContextID = nCONTEXTID_BatchSettings
            Case SHORTCUTS_SETTINGS_TAB_INDEX
                nContextID = nCONTEXTID_ShortcutSettings
        End Select
        modHelp.ShowHelp(0, nContextID, System.Reflection.Assembly.GetEntryAssembly(), Main.m_IOEM.MsgBoxTitle, Main.m_sPrivateFolder)
    End Sub

#End Region

#Region "Reset to default values"
    Private Sub ResetToDefaultValues()
        ' After Yes the grid reloads from the project file or, failing that, from the defaults.
        ' The local file is overwritten only if the dialog is then closed with OK.
        If MessageBox.Show(m_oResMgr.GetString("ResetGridDataQuestion"), Main.m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            If Not SetProjectFileHotkeys() Then
                SetDefaultHotkeys()
            End If
        End If
    End Sub
#End Region

#Region "Check if hotkeys are already assigned to a custom menu"
    ''' <summary>
    ''' Clears a key code on rowToCheck, never on the list, when any row in objectToCheck already
    ''' uses it. Codes of 0 or less are not searched.
    ''' </summary>
    Public Sub CheckMenuHotkeyAssignment(ByVal rowToCheck As CustomKeyCodeUIRow, ByVal objectToCheck As List(Of CustomKeyCodeUIRow))
        shortcutToFind = rowToCheck.ShortcutKeyCode
        hotKeytoFind = rowToCheck.HotkeyKeyCode
        If shortcutToFind > 0 Then
            Dim menuWithShortcut As CustomKeyCodeUIRow = objectToCheck.Find(AddressOf FindShortcut)
            If Not menuWithShortcut Is Nothing Then
                'ResetShortcut
                rowToCheck.ShortcutKeyCode = 0
            End If
        End If
        If hotKeytoFind > 0 Then
            Dim menuOfHotkey As CustomKeyCodeUIRow = Nothing
            menuOfHotkey = objectToCheck.Find(AddressOf FindHotKey)
            If Not menuOfHotkey Is Nothing Then
                'Reset hotkey
                rowToCheck.HotkeyKeyCode = 0
            End If
        End If
    End Sub
    Private Function FindShortcut(ByVal menu As CustomKeyCodeUIRow) As Boolean
        If menu.ShortcutKeyCode = shortcutToFind Then
            Return True
        End If
        Return False
    End Function
    Private Function FindHotKey(ByVal menu As CustomKeyCodeUIRow) As Boolean
        If menu.HotkeyKeyCode = hotKeytoFind Then
            Return True
        End If
        Return False
    End Function

#End Region

#Region "Event procedures"
    Private Sub dlgSelectLanguage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F1 opens help for the selected tab, just like the Help button.
        If e.KeyCode = Keys.F1 Then
            Call InternalShowHelp()
        End If
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Call InternalShowHelp()
    End Sub

    Private Sub btnReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReset.Click
        ResetToDefaultValues()
    End Sub
#End Region

#Region "Event reaction"
    Private Const BATCH_SETTINGS_TAB_INDEX As Integer = 0
    Private Const SHORTCUTS_SETTINGS_TAB_INDEX As Integer = 1
    Private Sub tabControl_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabControl.SelectedTabChanged
        ' The reset button is hidden on the settings tab. It is shown on the shortcuts tab only
        ' when a project allows custom keys, and this handler never hides it there.
        If e.Tab.Index = BATCH_SETTINGS_TAB_INDEX Then
            btnReset.Visible = False
        ElseIf e.Tab.Index = SHORTCUTS_SETTINGS_TAB_INDEX Then
            If Not m_oProject Is Nothing Then
                If m_oProject.DocumentReviewAllowCustomKeys Then
                    btnReset.Visible = True
                End If
            End If
        End If
    End Sub

#End Region

End Class
