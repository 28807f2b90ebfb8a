' A modal Windows Forms dialog that edits the associative-search settings of a database: the
' import file, the caption-line flag, automatic update, the ID column and the per-column search
' and filter flags. ShowNewDatabase and ShowDatabaseSettings set the new-or-existing mode and a
' default for mustImport, and ShowDatabaseDialog then fills _cscCopiedDatabase from the caller's
' database, loads the controls and shows the form. Changing the import file or the caption flag
' reimports the column names, rebuilds the ID combo and the grid, and rolls back if the file is
' missing, the import throws or captions repeat. Every change handler checks _onInit, so the
' dialog's own control updates are not treated as user edits. When the form closes, FormClosing
' asks about unsaved changes and validates through TryToSaveChanges; the caller reads the outcome
' from the return value, mustImport and Database.
Imports System.IO
Imports Galtarix.Cascade.Project

Public Class dlgDatabaseSettingsAssociativeSearch

    ''' <summary>The positions of the columns grid's columns (name, search field, filter field), as the designer adds them.</summary>
    Private Enum ColumnConfiguration
        Name = 0
        Search = 1
        Filter = 2
    End Enum
    ''' <summary>
    ''' Shared by the F1 key handler and the Help button through InternalShowHelp.
    ''' </summary>
    Private Const HELP_CONTEXT_ID As Integer = 3213

    ''' <summary>
    ''' The caller's database; here it is only read for CopyFrom and for its Name in the caption and
    ''' messages, and every edit goes to the working copy.
    ''' </summary>
    Private _cscDatabase As CscDatabase
    ''' <summary>
    ''' Working copy created once per dialog instance; Database returns it whether or not the dialog
    ''' ended with OK.
    ''' </summary>
    Private ReadOnly _cscCopiedDatabase As CscDatabase = New CscDatabaseClass()
    ''' <summary>
    ''' Points into _cscCopiedDatabase and must be re-read from AssociativeSearch after every
    ''' CopyFrom into the copy, as done after a rejected import.
    ''' </summary>
    Private _cscCopiedAssociativeDatabase As CscAssociativeSearchDatabase

    ''' <summary>
    ''' Starts True so that filling the controls in ShowDatabaseDialog does not run the change
    ''' handlers; it is cleared just before ShowDialog.
    ''' </summary>
    Private _onInit As Boolean = True
    ''' <summary>
    ''' Set by file name, caption flag and auto-update edits; this alone becomes the dialog's return
    ''' value on OK.
    ''' </summary>
    Private _changedProject As Boolean = False
    ''' <summary>
    ''' Set by ID column and search/filter edits; it only drives the closing prompts and never the
    ''' return value.
    ''' </summary>
    Private _changedDatabasePool As Boolean = False
    ''' <summary>
    ''' Handed back through mustImport, but only when the dialog closes with OK.
    ''' </summary>
    Private _mustReimport As Boolean = False
    Private _databaseIsNew As Boolean

    ' Property for the configured database
    Public ReadOnly Property Database As CscDatabase
        Get
            Return _cscCopiedDatabase
        End Get
    End Property

    ' Show dialog for a new database
    Public Function ShowNewDatabase(ByVal windowOwner As IWin32Window, ByVal cscDatabase As CscDatabase, ByRef mustImport As Boolean) As Boolean
        ' This True survives only if the dialog does not end with OK; on OK it is replaced by
        ' _mustReimport, which can be False for an untouched new database.
        mustImport = True
        _databaseIsNew = True
        Return ShowDatabaseDialog(windowOwner, cscDatabase, mustImport)
    End Function

    ' Show dialog for an existing database
    Public Function ShowDatabaseSettings(ByVal windowOwner As IWin32Window, ByVal cscDatabase As CscDatabase, ByRef mustImport As Boolean) As Boolean
        mustImport = False
        _databaseIsNew = False
        Return ShowDatabaseDialog(windowOwner, cscDatabase, mustImport)
    End Function

    Private Function ShowDatabaseDialog(ByVal windowOwner As IWin32Window, ByVal cscDatabase As CscDatabase, ByRef mustImport As Boolean) As Boolean
        ' The order matters: the copy must be filled before AssociativeSearch is read from it.
        _cscDatabase = cscDatabase
        _cscCopiedDatabase.CopyFrom(_cscDatabase)
        _cscCopiedAssociativeDatabase = _cscCopiedDatabase.AssociativeSearch

        Me.txtImportFilename.Text = _cscCopiedAssociativeDatabase.ImportFilename
        ' For an asset import the path is still shown, but browsing is disabled and the label
        ' explains why.
        If _cscCopiedAssociativeDatabase.ImportFromAsset Then
            Me.btnBrowse.Enabled = False
            Me.lblImportFile.Text = dlgDatabaseSettingsAssociativeSearch_lng.ImportFileProtected
        End If
        Me.chkFirstLineCaptions.Checked = _cscCopiedAssociativeDatabase.FirstLineContainsCaptions
        Me.chkAutoUpdate.Checked = _cscCopiedAssociativeDatabase.AutomaticUpdate
        Me.Text = String.Format(dlgDatabaseSettingsAssociativeSearch_lng.DialogCaption, _cscDatabase.Name)
        ' Runs while _onInit is still True, so filling the combo and grid does not mark anything
        ' as changed.
        InitColumns()
        _onInit = False
        Dim bResult As Boolean = False
        ' The result is True only when the dialog ends with OK after a project-level edit; a close
        ' with only ID or grid edits returns False.
        If Me.ShowDialog(windowOwner) = DialogResult.OK Then
            mustImport = _mustReimport
            bResult = _changedProject
        End If
        Return bResult
    End Function

    Private Function TryToSaveChanges() As Boolean
        ' The duplicate-caption check runs before the file check, so a missing file is reported
        ' only when the captions are unique.
        If Not CheckColumnNames() Then
            MessageBox.Show(String.Format(dlgDatabaseSettingsAssociativeSearch_lng.CsvImportFileContainsDuplicateCaptions, _cscDatabase.Name), MsgBoxTitle,
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False

        ElseIf Not File.Exists(Me.txtImportFilename.Text) Then
            MessageBox.Show(dlgDatabaseSettingsAssociativeSearch_lng.Error_ImportFilenameDoesNotExist,
                            MsgBoxTitle,
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False

        Else
            Return True
        End If
    End Function

    Private Sub InitColumns()
        Dim iColumnCount As Int32 = _cscCopiedAssociativeDatabase.ColumnCount

        ' Reimport columns, if none exist and if not set through settings file
        If (iColumnCount = 0 And Not _cscCopiedAssociativeDatabase.SettingsFileIsAvailable) Then
            If Not ReloadImportedColumnNames() Then
                ' Display errormessage if table does not exist
                If Not _databaseIsNew AndAlso Not File.Exists(Me.txtImportFilename.Text) Then
                    MessageBox.Show(dlgDatabaseSettingsAssociativeSearch_lng.Error_ImportFilenameDoesNotExist, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

                Return
            End If

            ' Update column count
            iColumnCount = _cscCopiedAssociativeDatabase.ColumnCount
        End If

        ' Build collection of column info
        Dim lstColumns As List(Of Tuple(Of String, Boolean, Boolean)) = New List(Of Tuple(Of String, Boolean, Boolean))()
        ' For example, three stored columns give three (name, search, filter) tuples in index
        ' order, so grid row i later maps to column i.
        For i As Integer = 0 To iColumnCount - 1
            lstColumns.Add(New Tuple(Of String, Boolean, Boolean)(_cscCopiedAssociativeDatabase.ColumnName(i), _cscCopiedAssociativeDatabase.ColumnIsSearchField(i), _cscCopiedAssociativeDatabase.ColumnIsFilterField(i)))
        Next

        ' Init combo box and grid
        InitIdColumnCombo(lstColumns)
        InitGridColumns(lstColumns)
    End Sub

    ' Reimport columns from importfile
    Private Function ReloadImportedColumnNames() As Boolean
        ' A missing file returns False without a message, so each caller decides whether to report
        ' it.
        If Not File.Exists(txtImportFilename.Text) Then
            Return False
        End If

        ' Suppresses the change handlers while ImportColumnNames rewrites the column data; the
        ' Finally block restores the previous _onInit value in every case.
        Dim bOldOnInit As Boolean = _onInit
        _onInit = True
        ' The backup lets a duplicate-caption result be rolled back after ImportColumnNames has
        ' already rewritten the copy.
        Dim cscBackup As CscDatabase = New CscDatabaseClass()
        cscBackup.CopyFrom(_cscCopiedDatabase)

        Dim oldCursor As Cursor = Me.Cursor
        Me.Cursor = Cursors.WaitCursor
        ' Lets the wait cursor appear before the import blocks the UI thread.
        Application.DoEvents()

        Try
            _cscCopiedAssociativeDatabase.ImportColumnNames()
        Catch ex As Exception
            MessageBox.Show(ex.Message, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' The Finally block still restores the cursor and _onInit before this return takes
            ' effect.
            Return False
        Finally
            Me.Cursor = oldCursor
            _onInit = bOldOnInit
        End Try

        If (Not CheckColumnNames()) Then
            MessageBox.Show(String.Format(dlgDatabaseSettingsAssociativeSearch_lng.CsvImportFileContainsDuplicateCaptions, _cscDatabase.Name), MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Restores the pre-import state and re-reads AssociativeSearch so the field refers to
            ' the restored copy.
            _cscCopiedDatabase.CopyFrom(cscBackup)
            _cscCopiedAssociativeDatabase = _cscCopiedDatabase.AssociativeSearch
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' List.Contains compares case-sensitively, so "Id", "Name", "id" passes while "Id", "Name",
    ''' "Id" fails at index 2; zero columns pass.
    ''' </summary>
    Private Function CheckColumnNames() As Boolean
        Dim bResult = True
        Dim iColumnCount As Int32 = _cscCopiedAssociativeDatabase.ColumnCount

        ' Check for same column names
        Dim lstNames As List(Of String) = New List(Of String)()
        For i As Integer = 0 To iColumnCount - 1
            Dim strColName As String = _cscCopiedAssociativeDatabase.ColumnName(i)
            If lstNames.Contains(strColName) Then
                bResult = False
                Exit For
            End If

            lstNames.Add(strColName)
        Next

        Return bResult
    End Function

    ''' <summary>
    ''' The three values per row follow the ColumnConfiguration order: name, search flag, filter
    ''' flag.
    ''' </summary>
    Private Sub InitGridColumns(columns As List(Of Tuple(Of String, Boolean, Boolean)))
        gridColumns.Rows.Clear()
        For Each column As Tuple(Of String, Boolean, Boolean) In columns
            Dim arrValues(2) As Object
            arrValues(0) = column.Item1
            arrValues(1) = column.Item2
            arrValues(2) = column.Item3

            gridColumns.Rows.Add(arrValues)
        Next
    End Sub

    ''' <summary>
    ''' Selects the entry matching the stored ID column name, otherwise the first entry; with no
    ''' columns nothing is selected.
    ''' </summary>
    Private Sub InitIdColumnCombo(columns As List(Of Tuple(Of String, Boolean, Boolean)))
        cmbIdColumn.Items.Clear()

        Dim sIdColumnName As String = _cscCopiedAssociativeDatabase.IdColumnName

        ' Fill combo box
        Dim iIndex = -1
        For i As Integer = 0 To columns.Count - 1
            Dim column As Tuple(Of String, Boolean, Boolean) = columns(i)
            cmbIdColumn.Items.Add(column.Item1)
            If (sIdColumnName = column.Item1) Then
                iIndex = i
            End If

        Next

        If cmbIdColumn.Items.Count <> 0 Then
            If iIndex = -1 Then
                ' When reached with _onInit False, after a file or caption change, this selection
                ' can raise SelectedValueChanged and store the chosen name as the ID column.
                cmbIdColumn.SelectedIndex = 0
            Else
                cmbIdColumn.SelectedIndex = iIndex
            End If
        End If
    End Sub

    Private Sub dlgDatabaseSettingsAssociativeSearch_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        _cscDatabase = Nothing
        _cscCopiedAssociativeDatabase = Nothing
    End Sub

    Private Sub dlgDatabaseSettingsAssociativeSearch_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Any pending edit counts here, whether it concerns the project or the data pool.
        Dim bHaveChanges = _changedProject Or _changedDatabasePool
        Dim strCloseMsg As String = String.Empty

        ' Outside an OK close: with no changes the form closes without validation; No closes and
        ' discards; Cancel keeps it open; Yes is treated as OK and goes on to validation.
        If Not DialogResult = DialogResult.OK Then
            ' Ask if changes to should be saved.
            If bHaveChanges Then
                strCloseMsg = dlgDatabaseSettingsAssociativeSearch_lng.Question_SaveChanges
                Dim dlgResult As DialogResult = MessageBox.Show(strCloseMsg, MsgBoxTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                If Not dlgResult = DialogResult.Yes Then
                    e.Cancel = (dlgResult = DialogResult.Cancel)
                    Exit Sub
                Else
                    Me.DialogResult = DialogResult.OK
                End If
            Else
                Exit Sub
            End If
        End If

        ' Existing databases get a second prompt only on a direct OK close, because a non-empty
        ' strCloseMsg means the user already answered Yes above.
        If Not _databaseIsNew Then
            ' Ask if changes to data pool should be saved.
            ' Changes to columns indexation must be saved immediately but not the changes to database settings.
            If bHaveChanges Then
                Dim strCloseMsgDataPool As String = String.Empty
                If _changedDatabasePool And Not _changedProject Then
                    ' Changes to data pool only
                    strCloseMsgDataPool = String.Format(dlgDatabaseSettingsAssociativeSearch_lng.Question_ChangesToDataPoolNotRevertable, String.Empty)

                ElseIf Not _changedDatabasePool And _changedProject Then
                    ' Changes to project only
                    strCloseMsgDataPool = dlgDatabaseSettingsAssociativeSearch_lng.Question_SaveChanges

                ElseIf _changedDatabasePool And _changedProject Then
                    ' Changes to data pool and project
                    strCloseMsgDataPool = String.Format(dlgDatabaseSettingsAssociativeSearch_lng.Question_ChangesToDataPoolNotRevertable, dlgDatabaseSettingsAssociativeSearch_lng.Question_ChangesToDataPoolNotRevertable_ProjectPart)
                End If

                ' For example, an OK close after only grid edits shows the not-revertable question
                ' with an empty project part, and any answer other than Yes keeps the dialog open.
                If String.IsNullOrEmpty(strCloseMsg) And _changedDatabasePool Then
                    If MessageBox.Show(strCloseMsgDataPool, MsgBoxTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question) <> DialogResult.Yes Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            End If
        End If

        ' Every close that reaches this point is validated, and a failure keeps the dialog open.
        If Not TryToSaveChanges() Then
            e.Cancel = True
        End If
    End Sub

    Private Sub dlgDatabaseSettings_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    Private Sub btnHelp_Click(sender As System.Object, e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Shared Sub InternalShowHelp()
        ShowHelp(HELP_CONTEXT_ID)
    End Sub

    Private Sub btnBrowse_Click(sender As System.Object, e As System.EventArgs) Handles btnBrowse.Click
        With OpenFileDialog
            .CheckFileExists = True
            .FileName = Me.txtImportFilename.Text
            .Filter = dlgDatabaseSettingsAssociativeSearch_lng.FileFilter

            ' Any result other than Cancel is accepted; assigning a different path raises
            ' TextChanged, which reimports the columns.
            If .ShowDialog(Me) <> DialogResult.Cancel Then
                If Me.txtImportFilename.Text <> .FileName Then
                    Me.txtImportFilename.Text = .FileName
                End If
            End If
        End With
    End Sub

    Private Sub txtImportFilename_TextChanged(sender As Object, e As EventArgs) Handles txtImportFilename.TextChanged
        If Not _onInit Then
            Dim strOldImportFilename = _cscCopiedAssociativeDatabase.ImportFilename
            _cscCopiedAssociativeDatabase.ImportFilename = txtImportFilename.Text

            ' Reimport columns from new import file
            If Not ReloadImportedColumnNames() Then
                ' Revert to the previous settings
                _onInit = True
                txtImportFilename.Text = strOldImportFilename
                _cscCopiedAssociativeDatabase.ImportFilename = strOldImportFilename
                _onInit = False
                Return
            End If

            ' After a successful reload the copy normally has columns, so InitColumns only
            ' rebuilds the combo and grid.
            InitColumns()
            _changedProject = True
            _mustReimport = True
        End If
    End Sub

    Private Sub chkAutoUpdate_CheckStateChanged(sender As Object, e As EventArgs) Handles chkAutoUpdate.CheckStateChanged
        If (_onInit = False) Then
            ' Automatic update needs no reimport, so only the project flag is set.
            _cscCopiedAssociativeDatabase.AutomaticUpdate = chkAutoUpdate.Checked
            _changedProject = True
        End If
    End Sub

    Private Sub chkFirstLineCaptions_CheckedChanged(sender As Object, e As EventArgs) Handles chkFirstLineCaptions.CheckedChanged
        If (_onInit = False) Then
            Dim bOldValue As Boolean = _cscCopiedAssociativeDatabase.FirstLineContainsCaptions
            _cscCopiedAssociativeDatabase.FirstLineContainsCaptions = chkFirstLineCaptions.Checked

            ' Reimport columns from import file
            If Not ReloadImportedColumnNames() Then
                ' Revert to the previous settings
                _onInit = True
                ' Restored under _onInit so that CheckedChanged does not fire a second reload.
                chkFirstLineCaptions.Checked = bOldValue
                _cscCopiedAssociativeDatabase.FirstLineContainsCaptions = bOldValue
                _onInit = False
                Return
            End If

            InitColumns()
            _changedProject = True
            _mustReimport = True
        End If
    End Sub

    Private Sub cmbIdColumn_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbIdColumn.SelectedValueChanged
        If (_onInit = False) Then
            Dim sOldIdColumnName As String = _cscCopiedAssociativeDatabase.IdColumnName
            Try
                ' The setter can throw; the flags below are set only when it succeeds, and
                ' otherwise the old name is put back in the combo.
                _cscCopiedAssociativeDatabase.IdColumnName = cmbIdColumn.Text
                _mustReimport = True
                _changedDatabasePool = True
            Catch ex As Exception
                MessageBox.Show(ex.Message, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                cmbIdColumn.Text = sOldIdColumnName
            End Try
        End If
    End Sub

    Private Sub gridColumns_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles gridColumns.CellValueChanged
        If (_onInit = False) Then
            ' Edits in the name column fall through to Case Else and change nothing; e.RowIndex
            ' matches the column index because the rows were added in column order.
            Select Case e.ColumnIndex
                Case ColumnConfiguration.Search
                    _mustReimport = True
                    _changedDatabasePool = True
                    Dim bValue As Boolean = CBool(gridColumns.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                    _cscCopiedAssociativeDatabase.set_ColumnIsSearchField(e.RowIndex, bValue)
                Case ColumnConfiguration.Filter
                    _mustReimport = True
                    _changedDatabasePool = True
                    Dim bValue As Boolean = CBool(gridColumns.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                    _cscCopiedAssociativeDatabase.set_ColumnIsFilterField(e.RowIndex, bValue)
                Case Else
            End Select
        End If
    End Sub

End Class
