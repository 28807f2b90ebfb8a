' Runs a modal settings dialog with a batch settings page and a hotkey grid, and saves both only
' when the user confirms with OK. Start must run first, because it stores the project and the two
' hotkey file paths that every later hotkey method reads. The grid is filled from the local hotkey
' file plus the custom rows of the project file. If that sets nothing, it is filled from the
' project file alone, and failing that from built-in defaults. On OK the local file is deleted and
' rewritten from the grid, but only when the project allows custom keys.
Imports Galtarix.DocumentReview
Imports Galtarix.Shared
Imports System.IO

Public Class dlgSettings

#Region " Private Variables "
    ''' <summary>
    ''' Help context ids, raised through ShowHelp according to the selected tab.
    ''' </summary>
    Private Const nCONTEXTID_BatchSettings As Integer = 4001
    Private Const nCONTEXTID_ShortcutSettings As Integer = 4005

    Private _cscProject As Galtarix.Cascade.Project.CscProject
    Private _projCustomHotkeysFile As String
    Private _localCustomHotkeysFile As String
    ''' <summary>
    ''' Search targets for the FindShortcut and FindHotKey predicates, which take only the row;
    ''' CheckMenuHotkeyAssignment sets them just before each Find.
    ''' </summary>
    Private _shortcutToFind As Integer
    Private _hotKeytoFind As Integer

    ''' <summary>
    ''' Compared with the tab control's tab Index in InternalShowHelp and
    ''' tabControl_SelectedTabChanged.
    ''' </summary>
    Private Const BATCH_SETTINGS_TAB_INDEX As Integer = 0
    Private Const SHORTCUTS_SETTINGS_TAB_INDEX As Integer = 1

    Public Event ShowHelp(topicId As Integer)
#End Region

#Region " Public Methods "

    ''' <summary>Starts the BatchSettings UI.</summary>
    Public Function Start(ByVal oParent As System.Windows.Forms.IWin32Window, _
                           ByVal oProject As Galtarix.Cascade.Project.CscProject, _
                           ByVal oBatchSettings As Galtarix.DocumentReview.BatchSettings, _
                           ByVal oUserSettings As Galtarix.DocumentReview.UserSettings, _
                           ByVal bAllowScriptDebugging As Boolean, _
                           ByVal projCustomHotkeysFile As String, _
                           ByVal localCustomHotkeysFile As String) As DialogResult
        ' These fields must be set before SetHotkeysSettingsCtl, which reads them.
        _cscProject = oProject
        _projCustomHotkeysFile = projCustomHotkeysFile
        _localCustomHotkeysFile = localCustomHotkeysFile

        CtlDocumentReviewSettings1.Start(oBatchSettings, oUserSettings)
        CtlDocumentReviewSettings1.EnableScriptDebugging(bAllowScriptDebugging)
        SetHotkeysSettingsCtl()

        ' Any result other than OK writes nothing, so the stored settings and the local file stay
        ' as they were.
        Dim nResult As DialogResult = Me.ShowDialog(oParent)

        If nResult = Windows.Forms.DialogResult.OK Then
            CtlDocumentReviewSettings1.Save()
            SaveHotkeysSettingsFile()
        End If
        Return nResult
    End Function

#End Region


#Region " Private Methods "

    Private Sub SaveHotkeysSettingsFile()
        If ((_cscProject IsNot Nothing) AndAlso _cscProject.DocumentReviewAllowCustomKeys) Then
            ' The parent folder is created when missing so that the grid can write the file into
            ' it.
            Dim localFileInfo As DirectoryInfo = Directory.GetParent(_localCustomHotkeysFile)

            If Not localFileInfo.Exists Then
                localFileInfo.Create()
            End If

            ' DeleteFile returns False when an existing file is hidden, read-only or cannot be
            ' deleted, and then the grid is not saved; a missing file counts as True.
            If Me.DeleteFile(_localCustomHotkeysFile) Then
                Me.CtlCustomizeHotkeysGrid1.SaveUIRowDataListToFile(_localCustomHotkeysFile, False, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' 1. Read Local grid data. Check and apply Project MenuConfig file settings. Create a new datalist.
    ''' 2. If Hotkeys file data is empty or corrupted there is no project config file- create the default datalist.
    ''' 3. Set the new datalist to the CnlCustomizeHotkeysGrid
    ''' </summary>
    Private Sub SetHotkeysSettingsCtl()
        ' Cleared first so that the Nothing check below can tell whether SetLocalFileHotkeys set
        ' any data.
        Me.CtlCustomizeHotkeysGrid1.DataSource = Nothing
        Dim setGridEnabled As Boolean = False

        If _cscProject IsNot Nothing Then
            'setting local shortcut data
            setGridEnabled = _cscProject.DocumentReviewAllowCustomKeys AndAlso SetLocalFileHotkeys()

            'setting project shortcut data
            If Me.CtlCustomizeHotkeysGrid1.DataSource Is Nothing Then ' if nothing was set from the local WD grid file
                If Not SetProjectFileHotkeys() Then ' if the project config file is empty or corrupted the default data is set
                    Me.SetDefaultHotkeys()
                End If
            End If

        Else ' No project is loaded
            ' With no project, setGridEnabled stays False, so the default grid is read-only.
            SetDefaultHotkeys()
        End If

        'Enables/Disables Modifying hot keys
        Me.CtlCustomizeHotkeysGrid1.SetGridStatus = setGridEnabled
        'Enables/Disables Popup menu
        Me.CtlCustomizeHotkeysGrid1.CustomMenuesEnabled = False
    End Sub

    Private Function SetLocalFileHotkeys() As Boolean
        'Set Customize Hotkeys Control data. 
        Try
            ' A missing local file still returns True but leaves DataSource Nothing, so the caller
            ' falls back to the project file or defaults.
            If File.Exists(_localCustomHotkeysFile) Then
                If CheckFileValidity(_localCustomHotkeysFile) Then
                    Dim localShortcutRowList As List(Of CustomKeyCodeUIRow) = CtlCustomizeHotkeysGrid1.GetUIRowDataFromXmlFile(_cscProject, _localCustomHotkeysFile)
                    ' Custom rows are dropped from the local copy so that they are re-added from
                    ' the current project file.
                    RemoveCustomMenuHotkeys(localShortcutRowList) ' Removes the trailing custom menu shortcut data.

                    'Checking if the project config file exists. If yes the data will be added to the local WD file data.
                    If File.Exists(_projCustomHotkeysFile) Then
                        If CheckFileValidity(_projCustomHotkeysFile) Then
                            Dim projShortcutRowList As List(Of CustomKeyCodeUIRow) = CtlCustomizeHotkeysGrid1.GetUIRowDataFromXmlFile(_cscProject, _projCustomHotkeysFile)

                            ' Only custom project rows are appended, and each is first checked
                            ' against the growing list, so a key code already taken is cleared to
                            ' 0 rather than duplicated.
                            For Each projRow As CustomKeyCodeUIRow In projShortcutRowList
                                If projRow.IsCustom Then
                                    CheckMenuHotkeyAssignment(projRow, localShortcutRowList)
                                    localShortcutRowList.Add(projRow)
                                End If
                            Next
                        End If
                    End If
                    ' DataSource is assigned only here, so an exception earlier in the block
                    ' leaves it Nothing and the caller falls back.
                    Me.CtlCustomizeHotkeysGrid1.DataSource = localShortcutRowList
                Else ' file is hidden or ready only, Hotkeys not allowed
                    ' A hidden or read-only local file disables the grid.
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when the project file exists, is neither hidden nor read-only, and loads
    ''' into a list; a missing file sets DataSource to Nothing and returns False.
    ''' </summary>
    Private Function SetProjectFileHotkeys() As Boolean
        Dim projRowList As List(Of CustomKeyCodeUIRow) = Nothing

        Try
            If File.Exists(_projCustomHotkeysFile) Then
                If CheckFileValidity(_projCustomHotkeysFile) Then
                    projRowList = Me.CtlCustomizeHotkeysGrid1.GetUIRowDataFromXmlFile(_cscProject, _projCustomHotkeysFile)
                Else ' file is hidden or ready only, Hotkeys not allowed
                    Return False
                End If
            End If
        Catch ex As Exception
            Return False
        End Try

        Me.CtlCustomizeHotkeysGrid1.DataSource = projRowList
        ' IIf yields an Object, which is converted to the Boolean result.
        Return IIf(projRowList IsNot Nothing, True, False)
    End Function

    Private Sub RemoveCustomMenuHotkeys(ByRef rowList As List(Of CustomKeyCodeUIRow))
        Dim not_found As Boolean = False

        ' Walks backward from the end and stops at the first non-custom row or an empty list; for
        ' example, [A, B, C custom, D custom] becomes [A, B], while a custom row before a
        ' non-custom one is kept.
        While (Not not_found) AndAlso rowList.Count > 0
            If rowList.Item(rowList.Count - 1).IsCustom Then
                rowList.RemoveAt(rowList.Count - 1)
            Else
                not_found = True
            End If
        End While
    End Sub

    Private Sub SetDefaultHotkeys()
        Me.CtlCustomizeHotkeysGrid1.DataSource = ctlCustomizeHotkeysGrid.GetUIRowDefaultDataList()
    End Sub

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

    Private Function CheckFileValidity(ByVal filePath As String) As Boolean
        ' A file counts as valid only when it is neither hidden nor read-only; GetAttributes needs
        ' an existing path, so callers check File.Exists first.
        If ((File.GetAttributes(filePath) And FileAttributes.Hidden) = FileAttributes.Hidden) Or ((File.GetAttributes(filePath) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly) Then
            Return False
        End If
        Return True
    End Function


    Private Sub InternalShowHelp()
        ' Tabs other than the two known indexes raise no help event.
        Select Case Me.tabControl.SelectedTab.Index
            Case BATCH_SETTINGS_TAB_INDEX
                RaiseEvent ShowHelp(nCONTEXTID_BatchSettings)
            Case SHORTCUTS_SETTINGS_TAB_INDEX
                RaiseEvent ShowHelp(nCONTEXTID_ShortcutSettings)
        End Select
    End Sub

    Private Sub ResetToDefaultValues()
        If MessageBox.Show(My.Resources.dlgSettings_lng.ResetGridDataQuestion, Main._oem.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = _
            Windows.Forms.DialogResult.Yes Then
            ' Reset prefers the project file and uses defaults if that fails; the local file
            ' changes only when the dialog closes with OK.
            If Not SetProjectFileHotkeys() Then
                Me.SetDefaultHotkeys()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks if ShortcutKeyCode or HotKey of the rowToCheck is already assigned in the objectToChecked list.
    ''' If the KeyCode of the rowToCheck is already in the objectToChecked list the value will be reset to 0.
    ''' </summary>
    Public Sub CheckMenuHotkeyAssignment(ByVal rowToCheck As Galtarix.Shared.CustomKeyCodeUIRow, ByVal objectToCheck As List(Of Galtarix.Shared.CustomKeyCodeUIRow))
        'checking for ShortcutKeyCode duplicate assignment
        _shortcutToFind = rowToCheck.ShortcutKeyCode
        _hotKeytoFind = rowToCheck.HotkeyKeyCode

        ' A code of 0 means no key is assigned and is never checked. For example, a shortcut of 65
        ' already present in the list is set to 0, and the row is kept without it.
        If _shortcutToFind > 0 Then
            ' Find returns the first matching row, or Nothing when no row matches.
            If objectToCheck.Find(New Predicate(Of Galtarix.Shared.CustomKeyCodeUIRow)(AddressOf FindShortcut)) IsNot Nothing Then
                rowToCheck.ShortcutKeyCode = 0
            End If
        End If

        'checking for HotKey duplicate assignment
        If _hotKeytoFind > 0 Then
            If objectToCheck.Find(New Predicate(Of Galtarix.Shared.CustomKeyCodeUIRow)(AddressOf FindHotKey)) IsNot Nothing Then
                rowToCheck.HotkeyKeyCode = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Compares against _shortcutToFind, so this predicate is only meaningful right after
    ''' CheckMenuHotkeyAssignment sets that field.
    ''' </summary>
    Private Function FindShortcut(ByVal customKeyCode As Galtarix.Shared.CustomKeyCodeUIRow) As Boolean
        If customKeyCode.ShortcutKeyCode = _shortcutToFind Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Compares against _hotKeytoFind, set just before the Find call that uses this predicate.
    ''' </summary>
    Private Function FindHotKey(ByVal customKeyCode As Galtarix.Shared.CustomKeyCodeUIRow) As Boolean
        If customKeyCode.HotkeyKeyCode = _hotKeytoFind Then
            Return True
        End If
        Return False
    End Function

#End Region

#Region "Event Handler"

    Private Sub dlgSelectLanguage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F1 gives the same tab-dependent help as the Help button.
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub btnReset_Click(sender As Object, e As EventArgs) Handles btnReset.Click
        ResetToDefaultValues()
    End Sub

    Private Sub tabControl_SelectedTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabControl.SelectedTabChanged

        ' The Reset button is hidden on the batch tab. On the shortcuts tab it is shown only when
        ' the project allows custom keys; otherwise its visibility is left unchanged.
        If e.Tab.Index = BATCH_SETTINGS_TAB_INDEX Then
            Me.btnReset.Visible = False
        ElseIf e.Tab.Index = SHORTCUTS_SETTINGS_TAB_INDEX Then
            If _cscProject IsNot Nothing Then
                If _cscProject.DocumentReviewAllowCustomKeys Then
                    Me.btnReset.Visible = True
                End If
            End If
        End If
    End Sub

#End Region
End Class
