' Provides the modal settings dialog for a fuzzy search database built from a delimited text
' source. The caller's CscDatabase is copied into a working instance, the control handlers edit
' only that copy, and ShowDatabaseDialog writes it back to the caller's object only when the
' dialog ends with OK. Choosing a source reads up to PreviewRecordCount lines, which feed both
' field detection and a live preview; the preview is rebuilt after changes to delimiters, ignored
' characters, case handling or substitution pairs. On OK, AnySettingChanged compares the working
' copy with the untouched original to decide whether anything changed and whether a new import is
' needed. The _eventsAllowed flag is cleared while code sets control values itself, so the change
' handlers neither write those values back nor re-enter one another.
Imports System.IO
Imports System.Net
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Cascade.Project
Imports Galtarix.Transformation.Shared.IO

Partial Public Class dlgDatabaseSettingsLocalFuzzy
#Region "Variables"
    ''' <summary>
    ''' The database object handed in by the caller. It is not edited while the dialog is open, and
    ''' it is the baseline that btnOK_Click compares the working copy against.
    ''' </summary>
    Private _cscSourceDatabase As CscDatabase = Nothing
    ''' <summary>
    ''' Working copy filled from the caller's database in ShowDatabaseDialog. Every handler reads
    ''' and writes settings here, and the copy is written back to the caller's object only when
    ''' ShowDialog returns OK.
    ''' </summary>
    Private _cscCurrentDatabase As CscDatabase = Nothing
    ''' <summary>
    ''' Result of AnySettingChanged, set in btnOK_Click. It is cleared again when the user cancels
    ''' or declines to save, and ShowDatabaseSettings returns it.
    ''' </summary>
    Private _settingsChanged As Boolean = False
    ''' <summary>
    ''' Filled by AnySettingChanged through its ByRef argument and true only when a change affects
    ''' how the source is imported. It is reset to False on Cancel or on No at the save prompt, and
    ''' ShowDatabaseSettings hands it out.
    ''' </summary>
    Private _mustReimport As Boolean = False
    ''' <summary>
    ''' Re-entrancy guard. Code that sets control values itself clears this flag first, and the
    ''' change handlers return at once while it is False, so programmatic updates are not treated as
    ''' user edits. UpdateAllUi sets it back to True in its Finally block.
    ''' </summary>
    Private _eventsAllowed As Boolean = True
    ''' <summary>
    ''' Cache of the first lines read from the selected source. It is cleared when the source is
    ''' removed and reloaded on demand by GetPreviewRecordsFromSource when it is empty. The OK
    ''' validation reads it, and the caption handling splits field names from its first entry.
    ''' </summary>
    Private _firstLinesFromSource As List(Of String) = Nothing
    ''' <summary>
    ''' Set by whichever public entry point opened the dialog. When True, btnOK_Click accepts
    ''' without asking whether to save the changes.
    ''' </summary>
    Private _isNewDatabase As Boolean = False
#End Region

#Region "Constants"
    Private Const HelpContextId As Integer = 2006

    ''' <summary>
    ''' Number of lines requested from the source for the preview grid and for field detection.
    ''' </summary>
    Private Const PreviewRecordCount As Integer = 20

    ''' <summary>
    ''' Column names of the column configuration grid, where each row stands for one database field
    ''' in field order. They are used to look up cells and, in CellValueChanged, to tell which
    ''' column was edited.
    ''' </summary>
    Private Const ColumnConfigurationColumnName As String = "ColumnName"
    Private Const ColumnConfigurationSearch As String = "Search"
    Private Const ColumnConfigurationFilter As String = "Filter"

    ''' <summary>
    ''' Column names of the substitution pair grid, which holds the search text and its replacement.
    ''' </summary>
    Private Const StringSubstitutionSearchText As String = "ColumnSearchText"
    Private Const StringSubstitutionReplacementText As String = "ColumnReplacementText"
    ''' <summary>
    ''' Separates the search text from the replacement text on each line of an exported or imported
    ''' substitution list file.
    ''' </summary>
    Private Const SdlFileSeparator As Char = ChrW(&HD4)
#End Region

 
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' LocalizeControls runs after InitializeComponent because it looks up toolbar tools by key,
    ''' and those tools exist only once the designer code has created them.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' use resource file to localize controls
        Me.LocalizeControls()
    End Sub
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Opens the dialog for a database being created, a mode in which btnOK_Click skips the save
    ''' confirmation. Returns True when the dialog closed with OK, in which case the caller's
    ''' database holds the new settings.
    ''' </summary>
    Public Function ShowNewDatabase(ByVal windowOwner As Windows.Forms.IWin32Window, ByVal cscDatabase As CscDatabase) As Boolean
        _isNewDatabase = True
        Return Me.ShowDatabaseDialog(windowOwner, cscDatabase)
    End Function

    ''' <summary>
    ''' Opens the dialog for an existing database. Returns whether any setting changed and reports
    ''' through mustReimport whether that change requires importing the source again. Both are False
    ''' when the dialog does not close with OK.
    ''' </summary>
    Public Function ShowDatabaseSettings(ByVal windowOwner As Windows.Forms.IWin32Window, ByVal cscDatabase As CscDatabase, ByRef mustReimport As Boolean) As Boolean
        _isNewDatabase = False
        If Not Me.ShowDatabaseDialog(windowOwner, cscDatabase) Then
            mustReimport = False
            Return False
        End If
        mustReimport = _mustReimport
        Return _settingsChanged
    End Function
#End Region

#Region "Private Methods (in alphabetical order)"
    ''' <summary>
    ''' Shared body of both entry points. It formats the caption with the database name, fills a
    ''' fresh working copy from the given database, loads the controls from it and shows the dialog
    ''' modally. Only an OK result copies the edited values back into the caller's object; on any
    ''' other result this method writes nothing to it.
    ''' </summary>
    Private Function ShowDatabaseDialog(ByVal windowOwner As Windows.Forms.IWin32Window, ByVal cscDatabase As CscDatabase) As Boolean
        Me.Text = String.Format(dlgDatabaseSettingsLocalFuzzy_lng.DialogCaption, cscDatabase.Name)
        _cscSourceDatabase = cscDatabase
        _cscCurrentDatabase = New CscDatabase

        ' All later edits act on _cscCurrentDatabase, which this call fills from the passed
        ' database. _cscSourceDatabase still points at the passed object and is used for the final
        ' comparison.
        _cscCurrentDatabase.ShallowCopy(cscDatabase)
        Me.UpdateAllUi()
        If Me.ShowDialog(windowOwner) <> DialogResult.OK Then Return False
        cscDatabase.ShallowCopy(_cscCurrentDatabase)
        Return True
    End Function

    ''' <summary>
    ''' Reloads every control from the working copy: source and credentials, delimiter and
    ''' ignore-character boxes, option check boxes, algorithm radio buttons, substitution grid,
    ''' column configuration grid and preview. Events stay suppressed for the whole run, so setting
    ''' control values does not fire the handlers that would write those values back into the
    ''' database. The method returns without doing anything when no working copy exists yet.
    ''' </summary>
    Private Sub UpdateAllUi()
        If _cscCurrentDatabase Is Nothing Then Return
        Try
            _eventsAllowed = False
            Dim uriFromFilename = UriFunctions.GetUriFromFilename(_cscCurrentDatabase.ImportFilename)
            If _cscCurrentDatabase.Credentials IsNot Nothing Then
                ' Stored credentials are converted and passed with their Windows authentication
                ' flag. Without stored credentials, an empty NetworkCredential is passed with
                ' Windows authentication turned on.
                SourceSelectionDialog.SetUriAndCredentials(uriFromFilename, _cscCurrentDatabase.Credentials.ToNetworkCredential(), _cscCurrentDatabase.Credentials.UseWindowsAuthentication)
            Else
                SourceSelectionDialog.SetUriAndCredentials(uriFromFilename, New NetworkCredential, True)
            End If
            ' The stored strings hold tab and space as real characters. The Set methods move those
            ' into their check boxes and put only the remaining characters into the text boxes.
            Me.SetFieldDelimiters(_cscCurrentDatabase.DelimiterChars)
            Me.SetWordDelimiters(_cscCurrentDatabase.AdditionalDelimiterChars)
            Me.SetIgnoreCharacters(_cscCurrentDatabase.RemoveChars)
            Me.checkBoxIgnoreCase.Checked = _cscCurrentDatabase.IgnoreCase
            checkBoxFirstLineContainsCaption.Checked = _cscCurrentDatabase.FirstLineIsCaption
            Me.checkBoxAutomaticUpdate.Checked = _cscCurrentDatabase.AutoUpdate
            ' The source selection control keeps its own copy of the auto-update flag and rechecks
            ' the import file for errors with it.
            SourceSelectionDialog.AutoUpdateChecked = _cscCurrentDatabase.AutoUpdate
            SourceSelectionDialog.CheckForImportFileErrors()
            Me.checkBoxLoadDatabaseInMemory.Checked = _cscCurrentDatabase.KeepInMemory
            ' Both radio buttons are set from the same flag, so exactly one of them ends up
            ' checked.
            Me.radioButtonAlgorithmVersion50.Checked = _cscCurrentDatabase.KeepPreviousFuzzyDatabaseVersion
            Me.radioButtonAlgorithmVersion55AndAbove.Checked = Not _cscCurrentDatabase.KeepPreviousFuzzyDatabaseVersion
            checkBoxFilteringIsCaseSensitive.Checked = _cscCurrentDatabase.FilteringIsCaseSensitive
            ' A source that comes from an asset gets the protected-file caption, and the browse
            ' button and resource type selector are disabled. Nothing in this method enables them
            ' again.
            If _cscCurrentDatabase.ImportFromAsset Then
                SourceSelectionDialog.Label1.Text = dlgDatabaseSettingsLocalFuzzy_lng.ImportFileProtected
                SourceSelectionDialog.BrowseButtonImportTextFile.Enabled = False
                SourceSelectionDialog.ResourceTypeSelector.Enabled = False
            End If

            Dim s1 As String = Nothing
            Dim s2 As String = Nothing
            ' Grid rows are rebuilt from the database's pairs in index order, so right after this
            ' loop row i matches pair i.
            Me.DataGridViewSubstitutionPairs.Rows.Clear()
            For i = 0 To _cscCurrentDatabase.SubstitutionPairCount - 1
                _cscCurrentDatabase.GetSubstitutionPair(i, s1, s2)
                Me.DataGridViewSubstitutionPairs.Rows.Add(s1, s2)
            Next

            DataGridViewColumnConfiguration.Rows.Clear()
            For i = 0 To _cscCurrentDatabase.FieldCount - 1
                Dim isSelectedForFuzzySearch As Boolean = False
                ' A field counts as selected for fuzzy search exactly when its type is the address
                ' type. CellValueChanged maps the check box back to either the address type or the
                ' ignore type.
                If _cscCurrentDatabase.FieldType(i) = CscDatabaseFieldType.cscDBFieldTypeAddress Then
                    isSelectedForFuzzySearch = True
                End If

                DataGridViewColumnConfiguration.Rows.Add(_cscCurrentDatabase.FieldName(i), isSelectedForFuzzySearch, _cscCurrentDatabase.FieldIsUsedForFiltering(i))

                ' UpdatePreviewRecords, called further down, clears the preview columns and adds
                ' them again, so the columns added here do not survive this method.
                Dim columnName As String = "Field " & i
                DataGridViewRecordsPreview.Columns.Add(columnName, _cscCurrentDatabase.FieldName(i))
            Next

            UpdateFilteringIsCaseSensitiveCheckboxEnabling()

            ' The filter column and the case-sensitivity check box are shown only when the
            ' database is kept in memory and uses the newer algorithm version. Example:
            ' KeepInMemory True with CareVersion set to keep the newer version shows them;
            ' KeepInMemory True with the older version hides them.
            Dim emlKBaseLoadedInMemory As Boolean = _cscCurrentDatabase.KeepInMemory AndAlso _
                                                    _cscCurrentDatabase.CareVersion = CscCareVersion.cscDBVersionKeepNewerVersion
            checkBoxFilteringIsCaseSensitive.Visible = emlKBaseLoadedInMemory
            DataGridViewColumnConfiguration.Columns(ColumnConfigurationFilter).Visible = emlKBaseLoadedInMemory

            UpdatePreviewRecords()
            ' Passing False keeps validation silent here: a failure only disables OK and sets its
            ' tooltip.
            Me.UpdateButtonOkEnabling(False)
        Finally
            _eventsAllowed = True
        End Try
    End Sub

    ''' <summary>
    ''' Runs the OK validations in a fixed order and stops at the first failure, which disables OK
    ''' and puts the message on its tooltip; with showErrorMessage the message also appears in a
    ''' box. The order is: import path present, at least one field, a field delimiter, at least one
    ''' fuzzy-search field, and preview lines available. Only when all of them pass is OK enabled
    ''' and its tooltip cleared.
    ''' </summary>
    Private Sub UpdateButtonOkEnabling(showErrorMessage As Boolean)
        Dim ImportFilename As String = _cscCurrentDatabase.ImportFilename

        If String.IsNullOrWhiteSpace(ImportFilename) Then
            Dim msg As String = String.Format(dlgDatabaseSettingsLocalFuzzy_lng.InvalidImportFilePath, ImportFilename)
            If showErrorMessage Then
                MessageBox.Show(msg, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            btnOK.Enabled = False
            ToolTip1.SetToolTip(btnOK, msg)
            Return
        End If

        ' FieldCount is zero after a failed detection or when the field delimiter is empty; see
        ' UpdateFieldDelimiters and HandleResourceUpdate.
        Dim fieldCount As Integer = _cscCurrentDatabase.FieldCount
        If fieldCount <= 0 Then
            Dim msg As String = dlgDatabaseSettingsLocalFuzzy_lng.InvalidFieldCount
            If showErrorMessage Then
                MessageBox.Show(msg, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            btnOK.Enabled = False
            ToolTip1.SetToolTip(btnOK, msg)
            Return
        End If

        ' Read from the controls rather than from the database, because an empty delimiter is
        ' never stored in DelimiterChars.
        If String.IsNullOrEmpty(Me.GetFieldDelimitersFromUi()) Then
            Dim msg As String = dlgDatabaseSettingsLocalFuzzy_lng.FieldDelimiterNoDefined
            If showErrorMessage Then
                MessageBox.Show(msg, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            btnOK.Enabled = False
            ToolTip1.SetToolTip(btnOK, msg)
            Return
        End If

        ' The loop stops at the first address-type field, since one such field is enough.
        Dim atLeastOneFieldIsSelectedForFuzzySearch As Boolean = False
        For i = 0 To fieldCount - 1
            If _cscCurrentDatabase.FieldType(i) = CscDatabaseFieldType.cscDBFieldTypeAddress Then
                atLeastOneFieldIsSelectedForFuzzySearch = True
                Exit For
            End If
        Next
        If Not atLeastOneFieldIsSelectedForFuzzySearch Then
            Dim msg As String = dlgDatabaseSettingsLocalFuzzy_lng.InvalidFieldSelection
            If showErrorMessage Then
                MessageBox.Show(msg, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            btnOK.Enabled = False
            ToolTip1.SetToolTip(btnOK, msg)
            Return
        End If
        ' Fails when no lines were read, or when exactly one line was read and it is not marked as
        ' a caption. Example: a one-line source passes only with FirstLineIsCaption True, while
        ' two or more lines always pass this check.
        If (_firstLinesFromSource Is Nothing OrElse _firstLinesFromSource.Count <= 0) OrElse
           (_firstLinesFromSource.Count = 1 AndAlso Not _cscCurrentDatabase.FirstLineIsCaption) Then
            Dim msg As String = dlgDatabaseSettingsLocalFuzzy_lng.SourceEmptyOrNotAvailable
            If showErrorMessage Then
                MessageBox.Show(msg, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            btnOK.Enabled = False
            ToolTip1.SetToolTip(btnOK, msg)
            Return
        End If

        ToolTip1.SetToolTip(btnOK, String.Empty)
        btnOK.Enabled = True
    End Sub

    ''' <summary>
    ''' Rebuilds the preview grid from scratch: one column per field, styled by its search and
    ''' filter roles, then one row per previewed source line. Source lines are fetched only when the
    ''' cache is empty, so repeated calls after edits re-split the cached lines with the current
    ''' settings.
    ''' </summary>
    Private Sub UpdatePreviewRecords()

        DataGridViewRecordsPreview.Rows.Clear()
        DataGridViewRecordsPreview.Columns.Clear()

        If _cscCurrentDatabase.FieldCount <= 0 Then Return

        For i = 0 To _cscCurrentDatabase.FieldCount - 1
            ' Each column is named "Field" plus its index and headed with the field name.
            ' CellValueChanged later relies on column i standing for field i when it renames a
            ' header.
            Dim index As Integer = DataGridViewRecordsPreview.Columns.Add("Field" & i, _cscCurrentDatabase.FieldName(i))
            DataGridViewRecordsPreview.Columns.Item(index).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            Dim isUsedForFiltering As Boolean = _cscCurrentDatabase.FieldIsUsedForFiltering(i)
            Dim isFieldUsedToComputeScores As Boolean = _cscCurrentDatabase.FieldType(i) = CscDatabaseFieldType.cscDBFieldTypeAddress
            SetPreviewGridViewColors(i, isFieldUsedToComputeScores, isUsedForFiltering)
        Next

        ' Nothing comes back when the source could not be read, and the grid then shows only its
        ' headers.
        Dim rec As List(Of String()) = GetPreviewRecordsFromSource()
        If rec IsNot Nothing Then
            For Each line As String() In rec
                ' Lines whose split length differs from the field count are left out. Example:
                ' with three fields, a line that splits into four values is not shown.
                If DataGridViewRecordsPreview.Columns.Count = line.Count Then
                    DataGridViewRecordsPreview.Rows.Add(line)
                End If
            Next
            DataGridViewRecordsPreview.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Combines the typed field delimiters with a tab when the tab check box is checked. Example:
    ''' text ";" with the box checked gives ";" followed by a tab, while empty text with the box
    ''' unchecked gives an empty string, which the OK checks reject.
    ''' </summary>
    Private Function GetFieldDelimitersFromUi() As String
        Dim result As String
        If txtFieldDelimiter Is Nothing Then
            result = String.Empty
        Else
            result = txtFieldDelimiter.Text
        End If
        If Me.CheckBoxTabForFieldDelimiter.Checked Then
            result &= ChrW(9)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Works the same way for word delimiters, appending a tab and then a space for their check
    ''' boxes; the result is stored in AdditionalDelimiterChars.
    ''' </summary>
    Private Function GetWordDelimitersFromUi() As String
        Dim result As String
        If txtAdditionalDel Is Nothing Then
            result = String.Empty
        Else
            result = txtAdditionalDel.Text
        End If
        If Me.CheckBoxTabForWordDelimiter.Checked Then
            result &= ChrW(9)
        End If
        If Me.CheckBoxSpaceWordDelimiter.Checked Then
            result &= " "
        End If
        Return result
    End Function

    ''' <summary>
    ''' Returns the typed ignore characters plus a space when its check box is checked; the result
    ''' is stored in RemoveChars.
    ''' </summary>
    Private Function GetIgnoreCharactersFromUi() As String
        Dim result As String = txtDelChars.Text
        If CheckBoxSpaceWordIgnoreChars.Checked Then
            result &= " "
        End If
        Return result
    End Function

    ''' <summary>
    ''' Inverse of GetFieldDelimitersFromUi: a tab in the stored string checks the tab box and is
    ''' removed from the text. Example: ";" plus a tab shows ";" with the box checked.
    ''' </summary>
    Private Sub SetFieldDelimiters(ByVal fieldDelimiters As String)
        If Not fieldDelimiters.Contains(ChrW(9)) Then
            Me.CheckBoxTabForFieldDelimiter.Checked = False
            txtFieldDelimiter.Text = fieldDelimiters

            Return
        End If
        Me.CheckBoxTabForFieldDelimiter.Checked = True
        txtFieldDelimiter.Text = fieldDelimiters.Replace(ChrW(9), "")
    End Sub

    ''' <summary>
    ''' Moves tab and space out of the stored word delimiters into their check boxes, removing every
    ''' occurrence from the text. Example: ",", tab, space and "-" give both boxes checked and ",-"
    ''' in the text box.
    ''' </summary>
    Private Sub SetWordDelimiters(ByVal wordDelimiters As String)
        Dim s = wordDelimiters
        If Not s.Contains(ChrW(9)) Then
            Me.CheckBoxTabForWordDelimiter.Checked = False
        Else
            Me.CheckBoxTabForWordDelimiter.Checked = True
            s = s.Replace(ChrW(9), "")
        End If
        If Not s.Contains(CChar(" ")) Then
            Me.CheckBoxSpaceWordDelimiter.Checked = False
        Else
            Me.CheckBoxSpaceWordDelimiter.Checked = True
            s = s.Replace(" ", "")
        End If
        txtAdditionalDel.Text = s
    End Sub

    ''' <summary>
    ''' A space among the stored ignore characters checks the space box; the remaining characters go
    ''' to the text box.
    ''' </summary>
    Private Sub SetIgnoreCharacters(ByVal ignoreCharacters As String)
        If Not ignoreCharacters.Contains(CChar(" ")) Then
            Me.CheckBoxSpaceWordIgnoreChars.Checked = False
            txtDelChars.Text = ignoreCharacters
            Return
        End If
        Me.CheckBoxSpaceWordIgnoreChars.Checked = True
        txtDelChars.Text = ignoreCharacters.Replace(" ", "")
    End Sub

    ''' <summary>
    ''' Two missing credentials count as equal, while one missing and one present count as
    ''' different. Otherwise the user name, password and Windows authentication flag must all match.
    ''' </summary>
    Private Shared Function AreCredentialsEquals(ByVal credential1 As CscNetworkCredential, ByVal credential2 As CscNetworkCredential) As Boolean
        If credential1 Is Nothing AndAlso credential2 Is Nothing Then Return True
        If credential1 Is Nothing Then Return False
        If credential2 Is Nothing Then Return False

        Return (credential1.UserName = credential2.UserName AndAlso _
                credential1.Password = credential2.Password AndAlso _
                credential1.UseWindowsAuthentication = credential2.UseWindowsAuthentication)
    End Function

    ''' <summary>
    ''' Returns True when any setting differs and reports through changesRequireNewImport whether
    ''' the difference needs a new import. The flag starts True, so every difference found before
    ''' the AutoUpdate test is import-relevant. It is set False only after all of those match, so an
    ''' AutoUpdate difference alone gives True with no reimport, and no difference at all gives
    ''' False with no reimport.
    ''' </summary>
    Private Shared Function AnySettingChanged(ByVal sourceCscDatabase1 As CscDatabase, ByVal sourceCscDatabase2 As CscDatabase, ByRef changesRequireNewImport As Boolean) As Boolean
        changesRequireNewImport = True
        If sourceCscDatabase1.ImportFilename <> sourceCscDatabase2.ImportFilename Then Return True
        If Not AreCredentialsEquals(sourceCscDatabase1.Credentials, sourceCscDatabase2.Credentials) Then Return True
        If sourceCscDatabase1.IgnoreCase <> sourceCscDatabase2.IgnoreCase Then Return True
        If sourceCscDatabase1.FirstLineIsCaption <> sourceCscDatabase2.FirstLineIsCaption Then Return True
        If sourceCscDatabase1.DelimiterChars <> sourceCscDatabase2.DelimiterChars Then Return True
        If sourceCscDatabase1.AdditionalDelimiterChars <> sourceCscDatabase2.AdditionalDelimiterChars Then Return True
        If sourceCscDatabase1.RemoveChars <> sourceCscDatabase2.RemoveChars Then Return True
        If sourceCscDatabase1.KeepInMemory <> sourceCscDatabase2.KeepInMemory Then Return True
        If sourceCscDatabase1.KeepPreviousFuzzyDatabaseVersion <> sourceCscDatabase2.KeepPreviousFuzzyDatabaseVersion Then Return True
        If sourceCscDatabase1.CareVersion <> sourceCscDatabase2.CareVersion Then Return True
        If sourceCscDatabase1.FilteringIsCaseSensitive <> sourceCscDatabase2.FilteringIsCaseSensitive Then Return True
        If sourceCscDatabase1.FieldCount <> sourceCscDatabase2.FieldCount Then Return True
        ' Fields are matched by content, not by position: each field of the first database must
        ' equal some field of the second in name, type and filter flag. Example: fields A,B on one
        ' side and B,A on the other, with the same attributes, count as unchanged.
        For i = 0 To sourceCscDatabase1.FieldCount - 1
            Dim areEqual As Boolean = False
            For j = 0 To sourceCscDatabase2.FieldCount - 1
                If sourceCscDatabase1.FieldName(i) = sourceCscDatabase2.FieldName(j) _
                AndAlso sourceCscDatabase1.FieldType(i) = sourceCscDatabase2.FieldType(j) _
                AndAlso sourceCscDatabase1.FieldIsUsedForFiltering(i) = sourceCscDatabase2.FieldIsUsedForFiltering(j) Then
                    areEqual = True
                    Exit For
                End If
            Next
            If Not areEqual Then Return True
        Next
        ' Substitution pairs are compared the same order-independent way: each pair of the first
        ' database needs a pair with identical search and replacement text in the second.
        If sourceCscDatabase1.SubstitutionPairCount <> sourceCscDatabase2.SubstitutionPairCount Then Return True
        For i = 0 To sourceCscDatabase1.SubstitutionPairCount - 1
            Dim s1, s2 As String
            s1 = Nothing
            s2 = Nothing
            sourceCscDatabase1.GetSubstitutionPair(i, s1, s2)
            Dim s1b, s2b As String
            s1b = Nothing
            s2b = Nothing
            Dim areEqual As Boolean = False
            For j = 0 To sourceCscDatabase2.SubstitutionPairCount - 1
                sourceCscDatabase2.GetSubstitutionPair(j, s1b, s2b)
                If s1b = s1 AndAlso s2b = s2 Then
                    areEqual = True
                    Exit For
                End If
            Next
            If Not areEqual Then Return True
        Next
        ' Every comparison up to here affects the import; from here on only AutoUpdate is
        ' compared, and it does not.
        changesRequireNewImport = False
        If sourceCscDatabase1.AutoUpdate <> sourceCscDatabase2.AutoUpdate Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Reads the first lines of the source for preview and field detection, showing the wait cursor
    ''' meanwhile and restoring the previous cursor in every case. Read errors are shown in a
    ''' message box and give Nothing, and callers treat Nothing and an empty list alike as no source
    ''' data.
    ''' </summary>
    Private Function GetFirstLinesFromSource(ByVal sourcePath As String, ByVal networkCredential As NetworkCredential, ByVal count As Integer) As List(Of String)
        ' A source taken from an asset whose file is missing yields Nothing, without any message.
        If _cscCurrentDatabase.ImportFromAsset And Not File.Exists(sourcePath) Then
            Return Nothing
        End If

        ' The Uri is built before the Try, so a path that cannot be parsed as a Uri raises to the
        ' caller instead of reaching the message box below.
        Dim sourceUri = New Uri(sourcePath)
        Dim cursor1 As Cursor = Cursor
        Cursor = Cursors.WaitCursor
        Try
            ' A local file given without a user name is read directly through a StreamReader, with
            ' count passed on. Any other source goes through the Uri path with the working copy's
            ' stored credentials.
            If sourceUri.IsFile AndAlso String.IsNullOrWhiteSpace(networkCredential.UserName) Then
                Using reader As StreamReader = New StreamReader(sourceUri.OriginalString)
                    Return modFiles.GetFirstNotEmptyLinesFromStreamReader(reader, count)
                End Using
            End If
            Return modFiles.GetFirstLinesFromUri(sourceUri, _cscCurrentDatabase.Credentials.ToNetworkCredential(), PreviewRecordCount)
        Catch ex As Exception
            MessageBox.Show(ex.Message, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return Nothing
        Finally
            Cursor = cursor1
        End Try
    End Function

    ''' <summary>
    ''' Turns the cached source lines into split records with a CscRecordFilter set up from the
    ''' working copy's case handling, removed characters, field delimiters and substitution pairs.
    ''' Blank lines are skipped, and the first non-blank line is dropped when it is a caption.
    ''' Example: the lines "Name;City", "" and "Ann;Rome" with the caption flag on give one record,
    ''' split from "Ann;Rome".
    ''' </summary>
    Private Function GetPreviewRecordsFromSource() As List(Of String())
        ' Lines are loaded only when the cache is empty, so changing split settings reuses the
        ' lines already read instead of opening the source again.
        If _firstLinesFromSource Is Nothing OrElse _firstLinesFromSource.Count <= 0 Then
            _firstLinesFromSource = GetFirstLinesFromSource(_cscCurrentDatabase.ImportFilename, _cscCurrentDatabase.Credentials.ToNetworkCredential(), PreviewRecordCount)
            If _firstLinesFromSource Is Nothing OrElse _firstLinesFromSource.Count <= 0 Then Return Nothing
        End If

        ' Only the field delimiters are given to the filter, so word delimiters play no part in
        ' the preview.
        Dim filter = New CscRecordFilter
        filter.ConvertToLower = _cscCurrentDatabase.IgnoreCase
        filter.KeepEmptyFields = True
        filter.RemoveChars = _cscCurrentDatabase.RemoveChars
        filter.DelimiterChars = _cscCurrentDatabase.DelimiterChars
        filter.HandleQuotes = True
        For i As Integer = 0 To _cscCurrentDatabase.SubstitutionPairCount - 1
            Dim s1 As String = Nothing
            Dim s2 As String = Nothing
            _cscCurrentDatabase.GetSubstitutionPair(i, s1, s2)
            filter.AddSubstitutionPair(s1, s2)
        Next
        Dim res As List(Of String()) = New List(Of String())
        Dim isFirstLine As Boolean = True
        For x As Integer = 0 To _firstLinesFromSource.Count - 1
            Dim line As String = _firstLinesFromSource(x)
            If Not String.IsNullOrWhiteSpace(line) Then
                If isFirstLine Then
                    isFirstLine = False
                    If _cscCurrentDatabase.FirstLineIsCaption Then
                        Continue For
                    End If

                End If
                Dim str As String
                ' The line is lowercased here as well as through ConvertToLower on the filter.
                If _cscCurrentDatabase.IgnoreCase Then
                    str = line.ToLower()
                Else
                    str = line
                End If
                res.Add(filter.SplitLine(str))
            End If
        Next
        Return res
    End Function

    ''' <summary>
    ''' Splits one line with only the given delimiters, with KeepEmptyFields and HandleQuotes set on
    ''' the filter. No case conversion, removed characters or substitutions are applied, so the
    ''' values come out as written. The count of the result serves as a field count, and its values
    ''' serve as caption names.
    ''' </summary>
    Private Shared Function GetFieldsFromFirstLine(ByVal firstLine As String, ByVal delimiters As String) As List(Of String)
        Dim recordFilter = New CscRecordFilter
        recordFilter.DelimiterChars = delimiters
        recordFilter.KeepEmptyFields = True
        recordFilter.HandleQuotes = True
        Dim Fields As String() = recordFilter.SplitLine(firstLine)
        Return New List(Of String)(Fields)
    End Function

    ''' <summary>
    ''' Runs when the source selection control reports a new resource. A selected source gives the
    ''' working copy its path and credentials and reads the preview lines again, while a cleared
    ''' selection resets the path, the credentials and the cache. The field structure is then
    ''' checked against the first line, and the whole UI is reloaded.
    ''' </summary>
    Private Sub HandleResourceUpdate(ByVal sender As Object, ByVal e As EventArgs) Handles SourceSelectionDialog.ResourceChanged
        Try
            If Not _eventsAllowed Then Return
            Dim ImportFilename = _cscCurrentDatabase.ImportFilename
            Dim sourceUri As Uri = SourceSelectionDialog.Uri
            ' A Nothing Uri from the control means that no source is selected.
            If sourceUri Is Nothing Then
                _cscCurrentDatabase.ResetImportFileName()
                _cscCurrentDatabase.Credentials = Nothing
                _firstLinesFromSource = Nothing
            Else
                _cscCurrentDatabase.ImportFilename = sourceUri.OriginalString
                _cscCurrentDatabase.Credentials = SourceSelectionDialog.CscCredentials
                _firstLinesFromSource = GetFirstLinesFromSource(sourceUri.OriginalString, SourceSelectionDialog.Credentials, PreviewRecordCount)
            End If

            Dim fields As List(Of String)
            fields = Nothing
            If _firstLinesFromSource IsNot Nothing AndAlso _firstLinesFromSource.Count > 0 Then
                fields = GetFieldsFromFirstLine(_firstLinesFromSource(0), _cscCurrentDatabase.DelimiterChars)
            End If

            ' set field count to 0 if fields is Nothing
            Dim fieldCount = -1
            If fields IsNot Nothing Then
                fieldCount = fields.Count
            End If
            ' A missing or unreadable first line means no fields. Otherwise detection runs again
            ' only when the path changed or the first line's field count differs from the stored
            ' one. Example: three stored fields and a first line "a;b;c;d" with ";" as delimiter
            ' give four, so the structure is detected anew; the same path with three values keeps
            ' the configured names and types.
            If fieldCount <= 0 Then
                _cscCurrentDatabase.FieldCount = 0
            ElseIf ImportFilename <> _cscCurrentDatabase.ImportFilename OrElse fieldCount <> _cscCurrentDatabase.FieldCount Then
                _cscCurrentDatabase.DetectFieldCount(_cscCurrentDatabase.DelimiterChars) ' autodetect field structure
            End If

            ' Reloads all controls, including the preview, from the updated working copy.
            UpdateAllUi()
        Catch ex As Exception
            MessageBox.Show(ex.Message, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the localized captions of three toolbar tools, looked up by their keys.
    ''' </summary>
    Private Sub LocalizeControls()
        With Me.UltraToolbarsManager1.Tools
            .Item("Default Field Type").SharedProps.Caption = dlgDatabaseSettingsLocalFuzzy_lng.DefaultFieldType
            .Item("Not present on document").SharedProps.Caption = dlgDatabaseSettingsLocalFuzzy_lng.NotPresentOnDocument
            .Item("Rename Field").SharedProps.Caption = dlgDatabaseSettingsLocalFuzzy_lng.RenameField
        End With
    End Sub

#End Region

#Region "Handles"

    ''' <summary>
    ''' Adds a substitution pair from the two text boxes, or, after the user agrees, replaces the
    ''' replacement text of an existing pair with the same search text. An empty search text, or one
    ''' contained in its own replacement, is refused with a message.
    ''' </summary>
    Private Sub btnAddSub_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddSub.Click
        Try
            If Not _eventsAllowed Then Return

            If Me.txtSearch.Text.Length = 0 Then
                MessageBox.Show(dlgDatabaseSettingsLocalFuzzy_lng.No_empty_strings_allowed, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            ' Example: search "st" with replacement "Street" is refused, because the containment
            ' test ignores case.
            If Not CheckThatTheSearchTextIsNotPartFromReplaceTextInSubstitutionPair(Me.txtSearch.Text, Me.txtReplace.Text) Then
                MessageBox.Show(dlgDatabaseSettingsLocalFuzzy_lng.Search_text_must_not_be_part, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            ' A grid row with the same search text leads to an update instead of a second pair.
            ' The row and the matching database pair both get the new replacement, and the method
            ' returns before reaching the add below; answering No changes nothing.
            For Each row As DataGridViewRow In DataGridViewSubstitutionPairs.Rows
                If CStr(row.Cells(StringSubstitutionSearchText).Value) = txtSearch.Text Then
                    If MessageBox.Show(dlgDatabaseSettingsLocalFuzzy_lng.SubstitutionStringReplacementAgreement, ProjectExtension.MsgBoxTitle, MessageBoxButtons.YesNo) = DialogResult.No Then Return
                    row.Cells(StringSubstitutionReplacementText).Value = Me.txtReplace.Text
                    For i As Integer = 0 To _cscCurrentDatabase.SubstitutionPairCount - 1
                        Dim s1, s2 As String
                        s1 = Nothing
                        s2 = Nothing
                        _cscCurrentDatabase.GetSubstitutionPair(i, s1, s2)
                        If s1 = txtSearch.Text Then
                            _cscCurrentDatabase.UpdateSubstitutionPair(i, txtSearch.Text, txtReplace.Text)
                            UpdatePreviewRecords()
                            Return
                        End If
                    Next
                End If
            Next
            ' The pair is added to the database first, so the rebuilt preview already applies it.
            ' It is then shown in the grid as the only selected row.
            _cscCurrentDatabase.AddSubstitutionPair(txtSearch.Text, txtReplace.Text)
            UpdatePreviewRecords()
            Dim index As Integer = DataGridViewSubstitutionPairs.Rows.Add(txtSearch.Text, txtReplace.Text)
            DataGridViewSubstitutionPairs.ClearSelection()
            DataGridViewSubstitutionPairs.Rows(index).Selected = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected pairs after confirmation. Each removed row is matched to a database
    ''' pair by both of its texts, and only the first matching pair is removed for each row.
    ''' </summary>
    Private Sub btnDeleteSub_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDeleteSub.Click
        Try
            If Not _eventsAllowed Then Return

            If DataGridViewSubstitutionPairs.SelectedRows.Count = 0 Then Return
            If MessageBox.Show(dlgDatabaseSettingsLocalFuzzy_lng.SubstitutionStringDeletionAgreement, ProjectExtension.MsgBoxTitle, MessageBoxButtons.YesNo) = DialogResult.No Then Return

            For Each row As DataGridViewRow In DataGridViewSubstitutionPairs.SelectedRows
                Dim s1 As String = CStr(row.Cells(0).Value)
                Dim s2 As String = CStr(row.Cells(1).Value)
                DataGridViewSubstitutionPairs.Rows.Remove(row)
                For i As Integer = 0 To _cscCurrentDatabase.SubstitutionPairCount - 1
                    Dim s1Other As String = Nothing
                    Dim s2Other As String = Nothing
                    _cscCurrentDatabase.GetSubstitutionPair(i, s1Other, s2Other)
                    If s1Other = s1 AndAlso s2Other = s2 Then
                        _cscCurrentDatabase.RemoveSubstitutionPair(i)
                        Exit For
                    End If
                Next
            Next
            UpdatePreviewRecords()
        Catch ex As Exception
            MessageBox.Show(ex.Message, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Changes the replacement text of the single selected pair, in both the grid and the database,
    ''' then rebuilds the preview.
    ''' </summary>
    Private Sub btnModify_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnModify.Click
        Try
            If Not _eventsAllowed Then Return

            ' Exactly one row must be selected, because only that row is edited.
            If DataGridViewSubstitutionPairs.SelectedRows.Count <> 1 Then Return
            If Not CheckThatTheSearchTextIsNotPartFromReplaceTextInSubstitutionPair(Me.txtSearch.Text, Me.txtReplace.Text) Then
                MessageBox.Show(dlgDatabaseSettingsLocalFuzzy_lng.Search_text_must_not_be_part, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            ' The old replacement is read before the cell is overwritten, because it is needed to
            ' find the matching database pair. That pair's search text is taken from the text box,
            ' which the Modify button's enabling rule requires to equal the selected row's search
            ' text.
            Dim ReplacementText As String = CStr(DataGridViewSubstitutionPairs.SelectedRows.Item(0).Cells(StringSubstitutionReplacementText).Value)
            DataGridViewSubstitutionPairs.SelectedRows.Item(0).Cells(StringSubstitutionSearchText).Value = Me.txtSearch.Text
            DataGridViewSubstitutionPairs.SelectedRows.Item(0).Cells(StringSubstitutionReplacementText).Value = Me.txtReplace.Text
            For i As Integer = 0 To _cscCurrentDatabase.SubstitutionPairCount - 1
                Dim s1, s2 As String
                s1 = Nothing
                s2 = Nothing
                _cscCurrentDatabase.GetSubstitutionPair(i, s1, s2)
                If s1 = Me.txtSearch.Text AndAlso s2 = ReplacementText Then
                    _cscCurrentDatabase.UpdateSubstitutionPair(i, Me.txtSearch.Text, Me.txtReplace.Text)
                    Exit For
                End If
            Next
            UpdatePreviewRecords()
        Catch ex As Exception
            MessageBox.Show(ex.Message, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the selected pair into the text boxes, or clears them unless exactly one row is
    ''' selected. Events are suppressed so that filling txtSearch does not run its handler, which
    ''' would select a row again.
    ''' </summary>
    Private Sub DataGridViewSubstitutionPairs_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DataGridViewSubstitutionPairs.SelectionChanged
        If Not _eventsAllowed Then Return

        Try
            _eventsAllowed = False
            If DataGridViewSubstitutionPairs.SelectedRows.Count = 1 Then
                txtSearch.Text = CStr(DataGridViewSubstitutionPairs.SelectedRows.Item(0).Cells(StringSubstitutionSearchText).Value)
                txtReplace.Text = CStr(DataGridViewSubstitutionPairs.SelectedRows.Item(0).Cells(StringSubstitutionReplacementText).Value)
            Else
                txtSearch.Text = String.Empty
                txtReplace.Text = String.Empty
            End If
            UpdateSubstitutionPairButtons()
        Catch ex As Exception
            MessageBox.Show(ex.Message, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _eventsAllowed = True
        End Try
    End Sub

    ''' <summary>
    ''' IgnoreCase changes how the preview splits lines, so the preview is rebuilt.
    ''' </summary>
    Private Sub chkConvToLCase_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles checkBoxIgnoreCase.CheckedChanged
        Try
            If Not _eventsAllowed Then Return

            _cscCurrentDatabase.IgnoreCase = Me.checkBoxIgnoreCase.Checked
            UpdatePreviewRecords()
        Catch ex As Exception
            MessageBox.Show(ex.Message, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a default name from the localized field prefix and the zero-based index; the third
    ''' field, for example, gets the prefix followed by 2.
    ''' </summary>
    Private Shared Function ProvideDefaultColumnName(ByVal columnIndex As Integer) As String
        Return dlgDatabaseSettingsLocalFuzzy_lng.Field & columnIndex
    End Function

    ''' <summary>
    ''' Stores the caption flag and then, unless the user chooses to keep the current column names,
    ''' renames every field: from the split first line when the box is checked, otherwise to default
    ''' names. With no fields the question is not asked and the loop does nothing. The preview is
    ''' rebuilt in either case, because the caption flag decides whether the first line is shown.
    ''' </summary>
    Private Sub chkFirstLineHasCaption_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles checkBoxFirstLineContainsCaption.CheckedChanged
        Try
            If Not _eventsAllowed Then Return
            _cscCurrentDatabase.FirstLineIsCaption = Me.checkBoxFirstLineContainsCaption.Checked

            If _cscCurrentDatabase.FieldCount <= 0 OrElse MessageBox.Show(dlgDatabaseSettingsLocalFuzzy_lng.AskToKeepColumnNames, ProjectExtension.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                Dim Fields As List(Of String) = Nothing
                If Me.checkBoxFirstLineContainsCaption.Checked AndAlso
                   Not _firstLinesFromSource Is Nothing AndAlso
                   _firstLinesFromSource.Count > 0 Then

                    ' Field names are split from the first cached line with the current field
                    ' delimiters.
                    Fields = GetFieldsFromFirstLine(_firstLinesFromSource(0), _cscCurrentDatabase.DelimiterChars)
                End If
                For i = 0 To _cscCurrentDatabase.FieldCount - 1
                    Dim fieldName As String
                    If Me.checkBoxFirstLineContainsCaption.Checked Then
                        fieldName = Fields(i)
                    Else
                        fieldName = ProvideDefaultColumnName(i)
                    End If
                    _cscCurrentDatabase.set_FieldName(i, fieldName)
                Next i
            End If
            UpdatePreviewRecords()
        Catch ex As Exception
            MessageBox.Show(ex.Message, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Each edit of the field delimiter text re-detects the field structure and reloads the UI
    ''' through UpdateFieldDelimiters.
    ''' </summary>
    Private Sub txtFieldDelimiter_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtFieldDelimiter.TextChanged
        Try
            If Not _eventsAllowed Then Return
            Me.UpdateFieldDelimiters()
        Catch ex As Exception
            MessageBox.Show(ex.Message, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Word delimiters are only stored here; the preview does not use them, so it is not rebuilt.
    ''' </summary>
    Private Sub txtAdditionalDel_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtAdditionalDel.TextChanged
        Try
            If Not _eventsAllowed Then Return
            _cscCurrentDatabase.AdditionalDelimiterChars = Me.GetWordDelimitersFromUi()
        Catch ex As Exception
            MessageBox.Show(ex.Message, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' RemoveChars feeds the preview filter, so the preview is rebuilt.
    ''' </summary>
    Private Sub txtDelChars_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtDelChars.TextChanged
        Try
            If Not _eventsAllowed Then Return

            _cscCurrentDatabase.RemoveChars = Me.GetIgnoreCharactersFromUi()
            UpdatePreviewRecords()
        Catch ex As Exception
            MessageBox.Show(ex.Message, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Typing a search text that already exists in the grid selects that row, with events off so
    ''' that SelectionChanged does not overwrite the text boxes, and then returns without updating
    ''' the buttons. Any other text only refreshes the button states.
    ''' </summary>
    Private Sub txtSearch_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtSearch.TextChanged
        If Not _eventsAllowed Then Return

        Try
            For Each row As DataGridViewRow In DataGridViewSubstitutionPairs.Rows
                If txtSearch.Text = CStr(row.Cells(StringSubstitutionSearchText).Value) Then
                    Try
                        _eventsAllowed = False
                        DataGridViewSubstitutionPairs.ClearSelection()
                        row.Selected = True
                    Finally
                        _eventsAllowed = True
                    End Try
                    Exit Sub
                End If
            Next
            UpdateSubstitutionPairButtons()
        Catch ex As Exception
            MessageBox.Show(ex.Message, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Edits of the replacement text only change which substitution buttons are enabled.
    ''' </summary>
    Private Sub txtReplace_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtReplace.TextChanged
        If Not _eventsAllowed Then Return

        Try
            UpdateSubstitutionPairButtons()
        Catch ex As Exception
            MessageBox.Show(ex.Message, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the final validation before accepting: a source must be selected, a field delimiter
    ''' must exist, and no character may serve two delimiter or ignore roles. The working copy is
    ''' then compared with the original to fill _settingsChanged and _mustReimport. A new database
    ''' is accepted at once, while an existing one with changes asks Yes, No or Cancel; Cancel keeps
    ''' the dialog open, and No closes it with Cancel and clears both flags.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Try
            ' The selection control's Uri is checked here, not the stored ImportFilename.
            If SourceSelectionDialog.Uri Is Nothing Then
                MessageBox.Show(dlgDatabaseSettingsLocalFuzzy_lng.NeedImportFile, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning) '' must specify import file
                Return
            End If

            ' It is not necessary anymore to check that the
            ' field delimiter list is not empty since this constraint is already handled somewhere
            ' else (by use of CheckBoxTabForFieldDelimiter and txtFieldDelimiter). A check to
            ' ensure that the object GetFieldDelimitersFromUi doesn't return an empty string is
            ' still necessary.
            If String.IsNullOrEmpty(Me.GetFieldDelimitersFromUi()) Then
                MessageBox.Show(dlgDatabaseSettingsLocalFuzzy_lng.FieldDelimiterNoDefined, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If

            ' ValidateDelimiterChars shows its own message when it fails.
            If Not ValidateDelimiterChars() Then
                Exit Sub
            End If

            _settingsChanged = AnySettingChanged(_cscSourceDatabase, _cscCurrentDatabase, _mustReimport)
            ' For an existing database with no changes, no DialogResult is assigned here before
            ' the dialog closes.
            If _isNewDatabase Then
                Me.DialogResult = DialogResult.OK
            ElseIf _settingsChanged Then
                Dim result As DialogResult = MessageBox.Show(dlgDatabaseSettingsLocalFuzzy_lng.ChangeSavingAgreement, ProjectExtension.MsgBoxTitle, MessageBoxButtons.YesNoCancel)
                If result = DialogResult.Cancel Then
                    Exit Sub
                ElseIf result = DialogResult.Yes Then
                    Me.DialogResult = DialogResult.OK
                Else
                    Me.DialogResult = DialogResult.Cancel
                    ' Don't reimport or save settings if user chose not to save
                    _mustReimport = False
                    _settingsChanged = False
                End If
            End If
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Closing with Cancel makes ShowDatabaseDialog skip copying the working copy back.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        ' Don't reimport or save settings if user presses Cancel
        _mustReimport = False
        _settingsChanged = False
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' F1 opens the same help topic as the help button.
    ''' </summary>
    Private Sub dlgDatabaseSettingsLocalFuzzy_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.KeyCode = Keys.F1 Then InternalShowHelp()
        Catch ex As Exception
            MessageBox.Show(ex.Message, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' don't use frmHelp OpenHelp or HelpFile, if help file does not exist, an error
    ' message is shown in debug mode, it should be transparent for end user
    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHelp.Click
        Try
            InternalShowHelp()
        Catch ex As Exception
            MessageBox.Show(ex.Message, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Filtering is offered only when the database is kept in memory and the newer algorithm is
    ''' chosen. Any other combination clears every filter flag and hides the filter controls.
    ''' </summary>
    Private Sub chkKeepDBInMemory_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles checkBoxLoadDatabaseInMemory.CheckedChanged
        If Not _eventsAllowed Then Return
        Try
            _cscCurrentDatabase.KeepInMemory = checkBoxLoadDatabaseInMemory.Checked
            If Me.checkBoxLoadDatabaseInMemory.Checked And Me.radioButtonAlgorithmVersion55AndAbove.Checked Then
                EnableFiltering()
            Else
                DisableAndClearFiltering()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The source selection control is told about automatic update so that it can recheck the
    ''' import file for errors under the new setting.
    ''' </summary>
    Private Sub chkAutoUpdate_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles checkBoxAutomaticUpdate.CheckedChanged
        If Not _eventsAllowed Then Return
        Try
            SourceSelectionDialog.AutoUpdateChecked = checkBoxAutomaticUpdate.Checked
            _cscCurrentDatabase.AutoUpdate = checkBoxAutomaticUpdate.Checked
            SourceSelectionDialog.CheckForImportFileErrors()
        Catch ex As Exception
            MessageBox.Show(ex.Message, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Both radio buttons fire a change, the unchecked one as well as the checked one, so each
    ''' handler acts only when its own button became checked. Choosing the older algorithm keeps the
    ''' oldest database version, sets the previous-version flag and removes filtering, which the
    ''' dialog shows only for the newer version.
    ''' </summary>
    Private Sub rbAlgorithmVersion50_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles radioButtonAlgorithmVersion50.CheckedChanged
        If Not _eventsAllowed Then Return
        Try
            If radioButtonAlgorithmVersion50.Checked Then
                _cscCurrentDatabase.CareVersion = CscCareVersion.cscDBVersionKeepOldestVersion
                _cscCurrentDatabase.KeepPreviousFuzzyDatabaseVersion = True
                DisableAndClearFiltering()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the filter flag of every field in both the database and the grid, then hides the
    ''' filter column and the case-sensitivity check box. Setting the grid cells can fire
    ''' CellValueChanged, which writes the same False values to the database again.
    ''' </summary>
    Private Sub DisableAndClearFiltering()
        For i As Integer = 0 To _cscCurrentDatabase.FieldCount - 1
            _cscCurrentDatabase.set_FieldIsUsedForFiltering(i, False)
        Next
        For i As Integer = 0 To DataGridViewColumnConfiguration.Rows.Count - 1
            DataGridViewColumnConfiguration.Rows(i).Cells(ColumnConfigurationFilter).Value = False
        Next
        Me.checkBoxFilteringIsCaseSensitive.Visible = False
        DataGridViewColumnConfiguration.Columns(ColumnConfigurationFilter).Visible = False
    End Sub

    ''' <summary>
    ''' Only shows the filter controls; the existing filter flags are left as they are.
    ''' </summary>
    Private Sub EnableFiltering()
        Me.checkBoxFilteringIsCaseSensitive.Visible = True
        DataGridViewColumnConfiguration.Columns(ColumnConfigurationFilter).Visible = True
    End Sub

    ''' <summary>
    ''' Choosing the newer algorithm keeps the newer database version and clears the
    ''' previous-version flag. Filtering is shown only when the database is also kept in memory.
    ''' </summary>
    Private Sub rbAlgorithmVersion55AndAbove_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles radioButtonAlgorithmVersion55AndAbove.CheckedChanged
        If Not _eventsAllowed Then Return
        Try
            If radioButtonAlgorithmVersion55AndAbove.Checked Then
                _cscCurrentDatabase.CareVersion = CscCareVersion.cscDBVersionKeepNewerVersion
                _cscCurrentDatabase.KeepPreviousFuzzyDatabaseVersion = False
                If checkBoxLoadDatabaseInMemory.Checked Then
                    EnableFiltering()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Uses an exact, case-sensitive match on the grid's search text column.
    ''' </summary>
    Private Function SubstitutionPairsContains(searchText As String) As Boolean
        For Each row As DataGridViewRow In DataGridViewSubstitutionPairs.Rows
            If CStr(row.Cells(StringSubstitutionSearchText).Value) = searchText Then
                Return True
            End If
        Next
        Return False
    End Function

    Private Function CanEnabledAddSubstitutionStringButton() As Boolean
        ' condition to enabled the Add substitution string button:
        ' search text is not empty AND not already in the substitution pairs
        Return Not String.IsNullOrWhiteSpace(txtSearch.Text) AndAlso
               Not SubstitutionPairsContains(txtSearch.Text)
    End Function

    Private Function CanEnabledModifySubstitutionStringButton() As Boolean
        ' condition to enabled the Modify string button:
        ' one row of selected and value of cell differ from text boxes
        Return DataGridViewSubstitutionPairs.SelectedRows.Count = 1 AndAlso
               CStr(DataGridViewSubstitutionPairs.SelectedRows.Item(0).Cells(StringSubstitutionSearchText).Value) = txtSearch.Text AndAlso
               CStr(DataGridViewSubstitutionPairs.SelectedRows.Item(0).Cells(StringSubstitutionReplacementText).Value) <> txtReplace.Text
    End Function

    ''' <summary>
    ''' Recomputes the enabled state of the four substitution buttons from the grid and the text
    ''' boxes. Export needs at least one row, and delete needs at least one selected row.
    ''' </summary>
    Private Sub UpdateSubstitutionPairButtons()
        btnAddSub.Enabled = CanEnabledAddSubstitutionStringButton()
        btnDeleteSub.Enabled = DataGridViewSubstitutionPairs.SelectedRows.Count > 0
        btnModify.Enabled = CanEnabledModifySubstitutionStringButton()
        btnExport.Enabled = DataGridViewSubstitutionPairs.Rows.Count > 0
    End Sub

    ' when adding a substitution pair, search word could be added in some substitution pair in different
    ' case with different word. This function check that search text is not already part from replace
    ' text in substitution pair.
    ' check that sSearch is not a part of sReplace
    Private Shared Function CheckThatTheSearchTextIsNotPartFromReplaceTextInSubstitutionPair( _
        ByVal sSearch As String, ByVal sReplace As String) As Boolean
        ' InStr returns the 1-based position of sSearch within sReplace, or 0 when it is absent,
        ' and CompareMethod.Text makes the test case-insensitive. Example: "AVE" is found in
        ' "Avenue" at position 1, so that pair is refused.
        If InStr(sReplace, sSearch, CompareMethod.Text) > 0 Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Refuses any character that appears more than once across the ignore characters, word
    ''' delimiters and field delimiters, all taken from the controls. Each character is checked
    ''' against those already seen, so duplicates inside a single list are refused too. Example:
    ''' ignore character "." with word delimiters "-." fails on the second ".". The comparison is
    ''' binary, so "a" and "A" count as different characters.
    ''' </summary>
    Private Function ValidateDelimiterChars() As Boolean
        Dim sCheck As String = ""
        Dim sL As Integer
        Dim sCur As String
        Dim sDelimChars As String = Me.GetIgnoreCharactersFromUi() & _
                                    Me.GetWordDelimitersFromUi() & _
                                    Me.GetFieldDelimitersFromUi()
        For sL = 0 To sDelimChars.Length - 1
            sCur = sDelimChars.Chars(sL)
            If InStr(sCheck, sCur, CompareMethod.Binary) > 0 Then
                MessageBox.Show(String.Format(dlgDatabaseSettingsLocalFuzzy_lng.The_character_is_already_used, sCur), ProjectExtension.MsgBoxTitle)
                Return False
            End If
            sCheck = sCheck & sCur
        Next
        Return True
    End Function

    ''' <summary>
    ''' Opens help with the dialog's own help context id.
    ''' </summary>
    Private Shared Sub InternalShowHelp()
        ShowHelp(HelpContextId)
    End Sub
#End Region

#Region "Import/Export database fuzzy list Handling"

    ''' <summary>
    ''' Empties the substitution pair grid and removes every pair from the database. Pairs are removed
    ''' from the last index down so the remaining indexes stay valid: with 3 pairs, 2, then 1, then 0.
    ''' </summary>
    Private Sub ClearSubstitutionPairs()
        Me.DataGridViewSubstitutionPairs.Rows.Clear()
        While _cscCurrentDatabase.SubstitutionPairCount > 0
            _cscCurrentDatabase.RemoveSubstitutionPair(_cscCurrentDatabase.SubstitutionPairCount - 1)
        End While
    End Sub

    ''' <summary>
    ''' Replaces all substitution pairs with the contents of a list file. When pairs already exist
    ''' the user must confirm first, and only Yes continues. The old pairs are removed only after a
    ''' file has been chosen and opened, so cancelling the file dialog keeps them.
    ''' </summary>
    Private Sub btnImport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnImport.Click
        If Not _eventsAllowed Then Exit Sub
        Try
            ' ask to the user if he wants to replace the existing substitution strings list
            If Me.DataGridViewSubstitutionPairs.Rows.Count > 0 AndAlso MessageBox.Show(dlgDatabaseSettingsLocalFuzzy_lng.TitleImportDBSubstitutionList, ProjectExtension.MsgBoxTitle, MessageBoxButtons.YesNoCancel) <> DialogResult.Yes Then
                Exit Sub
            End If

            ' open the file selection window
            With OpenFileDialog1
                .Title = dlgDatabaseSettingsLocalFuzzy_lng.SubstitutionStringsReplacementAgreement
                .Filter = dlgDatabaseSettingsLocalFuzzy_lng.Filter
                .FileName = "*.sdl"
                If .ShowDialog(Me) = DialogResult.Cancel Then Exit Sub
            End With

            ' read the source file
            Using SdlFile As StreamReader = File.OpenText(OpenFileDialog1.FileName)

            ' remove existing substitution strings
            ClearSubstitutionPairs()

            ' Each line must contain the separator and is split at its first occurrence, so the
            ' replacement may itself contain further separators. Example: "St", the separator,
            ' then "Street" gives search "St" and replacement "Street".
            Dim s As String = SdlFile.ReadLine
            While Not s Is Nothing
                Dim idx As Integer = s.IndexOf(SdlFileSeparator)
                If Not s.Contains(SdlFileSeparator) Then
                    MessageBox.Show(dlgDatabaseSettingsLocalFuzzy_lng.InvalidSDLFile, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ' A line without the separator aborts the import and removes every pair read
                    ' so far, so the list ends up empty rather than partly loaded.
                    ClearSubstitutionPairs()
                    SdlFile.Close()
                    Return
                End If
                Dim searchText As String = s.Substring(0, idx)
                Dim replaceText As String = s.Substring(idx + 1)
                DataGridViewSubstitutionPairs.Rows.Add(searchText, replaceText)
                _cscCurrentDatabase.AddSubstitutionPair(searchText, replaceText)
                s = SdlFile.ReadLine
            End While
            SdlFile.Close()
            End Using
            ' The preview is rebuilt once, after all pairs have been added.
            UpdatePreviewRecords()
        Catch ex As Exception
            MessageBox.Show(ex.Message, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Writes every grid row on its own line as search text, separator and replacement, which is
    ''' the format btnImport_Click reads back.
    ''' </summary>
    Private Sub btnExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExport.Click
        Try
            ' select destination file
            With SaveFileDialog1
                .Title = dlgDatabaseSettingsLocalFuzzy_lng.TitleExportDBSubstitutionList
                .Filter = dlgDatabaseSettingsLocalFuzzy_lng.Filter
                .FileName = "*.sdl"
                If .ShowDialog(Me) = DialogResult.Cancel Then Exit Sub
            End With

            ' add the file extension
            Dim sDestinationFile As String = SaveFileDialog1.FileName
            ' The extension test is case-sensitive: "list.SDL" becomes "list.SDL.sdl", while
            ' "list.sdl" is kept as it is.
            If Not sDestinationFile.EndsWith(".sdl") Then
                sDestinationFile = sDestinationFile & ".sdl"
            End If

            ' create the destination file
            Using SdlFile As StreamWriter = File.CreateText(sDestinationFile)
                For Each row As DataGridViewRow In DataGridViewSubstitutionPairs.Rows
                    Dim searchText As String = CStr(row.Cells(StringSubstitutionSearchText).Value)
                    Dim replaceText As String = CStr(row.Cells(StringSubstitutionReplacementText).Value)
                    SdlFile.WriteLine(String.Format("{0}{1}{2}", searchText, SdlFileSeparator, replaceText))
                Next
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "CheckBoxes Tab, Space"

    ''' <summary>
    ''' A tab cannot be both a field delimiter and a word delimiter. Checking it for fields unchecks
    ''' it for words and stores the reduced word delimiters, and then the field delimiters are
    ''' applied. Events are off so that unchecking the other box does not run its handler.
    ''' </summary>
    Private Sub CheckBoxTabForFieldDelimiter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxTabForFieldDelimiter.CheckedChanged
        If Not _eventsAllowed Then Exit Sub
        Try
            _eventsAllowed = False
            If Me.CheckBoxTabForFieldDelimiter.Checked AndAlso Me.CheckBoxTabForWordDelimiter.Checked Then
                Me.CheckBoxTabForWordDelimiter.Checked = False
                _cscCurrentDatabase.AdditionalDelimiterChars = Me.GetWordDelimitersFromUi()
            End If
            Me.UpdateFieldDelimiters()
        Catch ex As Exception
            MessageBox.Show(ex.Message, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _eventsAllowed = True
        End Try
    End Sub

    ''' <summary>
    ''' Applies the field delimiters taken from the controls. Without any delimiter, the error
    ''' provider marks the text box, both grids lose their rows or columns, the field count drops to
    ''' zero and OK is disabled. Otherwise the delimiters are stored, the field structure is
    ''' detected again and all controls are reloaded.
    ''' </summary>
    Private Sub UpdateFieldDelimiters()
        Dim fieldDelimiters As String = Me.GetFieldDelimitersFromUi()
        If String.IsNullOrEmpty(fieldDelimiters) Then
            ' If an error message is already displayed by setting
            ' the error, verify the other constraints and display another message just if the first
            ' check fails is confuse and boring.
            Dim errorMessage As String = dlgDatabaseSettingsLocalFuzzy_lng.FieldDelimiterNoDefined
            ep1.SetError(txtFieldDelimiter, errorMessage)
            ' The grid rows and preview columns are cleared directly here, because UpdateAllUi
            ' does not run on this branch.
            DataGridViewColumnConfiguration.Rows.Clear()
            DataGridViewRecordsPreview.Columns.Clear()
            _cscCurrentDatabase.FieldCount = 0
            Me.UpdateButtonOkEnabling(False)
        Else
            ep1.SetError(txtFieldDelimiter, String.Empty)
            _cscCurrentDatabase.DelimiterChars = fieldDelimiters
            ' Detection runs again on every valid change of the delimiters.
            _cscCurrentDatabase.DetectFieldCount(_cscCurrentDatabase.DelimiterChars)
            Me.UpdateAllUi()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the field-tab handler: checking tab for words unchecks it for fields, which
    ''' reapplies the field delimiters and re-detects the structure.
    ''' </summary>
    Private Sub CheckBoxTabForWordDelimiter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxTabForWordDelimiter.CheckedChanged
        If Not _eventsAllowed Then Exit Sub
        Try
            _eventsAllowed = False
            _cscCurrentDatabase.AdditionalDelimiterChars = Me.GetWordDelimitersFromUi()
            If Me.CheckBoxTabForWordDelimiter.Checked AndAlso Me.CheckBoxTabForFieldDelimiter.Checked Then
                Me.CheckBoxTabForFieldDelimiter.Checked = False
                Me.UpdateFieldDelimiters()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _eventsAllowed = True
        End Try
    End Sub

    ''' <summary>
    ''' A space cannot be both a word delimiter and an ignored character. Checking it for words
    ''' unchecks the ignore box, stores the reduced ignore characters and rebuilds the preview,
    ''' because ignored characters affect it.
    ''' </summary>
    Private Sub CheckBoxSpaceWordDelimiter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxSpaceWordDelimiter.CheckedChanged
        If Not _eventsAllowed Then Exit Sub
        Try
            _eventsAllowed = False
            If Me.CheckBoxSpaceWordDelimiter.Checked AndAlso Me.CheckBoxSpaceWordIgnoreChars.Checked Then
                Me.CheckBoxSpaceWordIgnoreChars.Checked = False
                _cscCurrentDatabase.RemoveChars = Me.GetIgnoreCharactersFromUi()
                Me.UpdatePreviewRecords()
            End If
            _cscCurrentDatabase.AdditionalDelimiterChars = Me.GetWordDelimitersFromUi()
        Catch ex As Exception
            MessageBox.Show(ex.Message, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _eventsAllowed = True
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the previous handler for the ignore side. Here the preview is rebuilt on every
    ''' change, because RemoveChars feeds the preview filter.
    ''' </summary>
    Private Sub CheckBoxSpaceWordIgnoreChars_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxSpaceWordIgnoreChars.CheckedChanged
        If Not _eventsAllowed Then Exit Sub
        Try
            _eventsAllowed = False
            If Me.CheckBoxSpaceWordIgnoreChars.Checked AndAlso Me.CheckBoxSpaceWordDelimiter.Checked Then
                Me.CheckBoxSpaceWordDelimiter.Checked = False
                _cscCurrentDatabase.AdditionalDelimiterChars = Me.GetWordDelimitersFromUi()
            End If
            _cscCurrentDatabase.RemoveChars = Me.GetIgnoreCharactersFromUi()
            Me.UpdatePreviewRecords()
        Catch ex As Exception
            MessageBox.Show(ex.Message, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _eventsAllowed = True
        End Try
    End Sub

#End Region

#Region "Handle space key in textbox"
    ''' <summary>
    ''' A space cannot be typed into the delimiter and ignore text boxes; it is set only through the
    ''' space check boxes, in line with how the Set methods move spaces out of the text. The field
    ''' delimiter box has no space check box.
    ''' </summary>
    Private Sub txtFieldDelimiter_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtFieldDelimiter.KeyDown
        Try
            If Not _eventsAllowed Then Exit Sub
            If e.KeyValue = Keys.Space Then '' if user press space => do nothing
                e.SuppressKeyPress = True
                e.Handled = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The same space suppression applies to the word delimiter box.
    ''' </summary>
    Private Sub txtAdditionalDel_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtAdditionalDel.KeyDown
        Try
            If Not _eventsAllowed Then Exit Sub
            If e.KeyValue = Keys.Space Then '' if user press space => do nothing
                e.SuppressKeyPress = True
                e.Handled = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The same space suppression applies to the ignore characters box.
    ''' </summary>
    Private Sub txtDelChars_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtDelChars.KeyDown
        Try
            If Not _eventsAllowed Then Exit Sub
            If e.KeyValue = Keys.Space Then '' if user press space => do nothing
                e.SuppressKeyPress = True
                e.Handled = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "Handle DataGridViewColumnConfiguration"
    ''' <summary>
    ''' Tells whether any other row holds the same text in the given column. The comparison is
    ''' ordinal and case-sensitive, so "City" and "city" are different, and a Nothing value never
    ''' counts as a match.
    ''' </summary>
    Private Function IsAnyCellWithSameValueInDataGridViewColumnConfiguration(ByVal rowIndex As Integer, ByVal columnIndex As Integer) As Boolean
        Dim value As String = CStr(DataGridViewColumnConfiguration.Rows(rowIndex).Cells(columnIndex).Value)
        For i As Integer = 0 To DataGridViewColumnConfiguration.Rows.Count - 1
            If i <> rowIndex Then
                Dim compareValue As String = CStr(DataGridViewColumnConfiguration.Rows(i).Cells(columnIndex).Value)
                ' if value is nothing then the call to Equals() throws exception.
                If Not value Is Nothing AndAlso value.Equals(compareValue) Then Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Writes edits made in the column configuration grid into the working copy, using the edited
    ''' row index as the field index. Edits that arrive with a negative row or column index are
    ''' ignored.
    ''' </summary>
    Private Sub DataGridViewColumnConfiguration_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridViewColumnConfiguration.CellValueChanged
        Try
            If Not _eventsAllowed Then Exit Sub
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
            Dim ColumnName As String = DataGridViewColumnConfiguration.Columns(e.ColumnIndex).Name
            Dim currentCell As DataGridViewCell = DataGridViewColumnConfiguration.Rows(e.RowIndex).Cells(e.ColumnIndex)
            Select Case ColumnName
                Case ColumnConfigurationColumnName
                    Dim newFieldName As String = CStr(DataGridViewColumnConfiguration.Rows(e.RowIndex).Cells(ColumnConfigurationColumnName).Value)
                    ' An empty or duplicate name only sets the cell's error text. The database and
                    ' the preview header keep the old name while the cell shows the new text.
                    If String.IsNullOrWhiteSpace(newFieldName) Then
                        currentCell.ErrorText = String.Format(dlgDatabaseSettingsLocalFuzzy_lng.ColumnNameShouldNotBeEmpty)
                        Exit Select
                    End If
                    If IsAnyCellWithSameValueInDataGridViewColumnConfiguration(e.RowIndex, e.ColumnIndex) Then
                        currentCell.ErrorText = String.Format(dlgDatabaseSettingsLocalFuzzy_lng.ColumnNameAlreadyExists)
                        Exit Select
                    End If
                    ' The row index doubles as the preview column index, because both were built
                    ' in field order.
                    _cscCurrentDatabase.set_FieldName(e.RowIndex, newFieldName)
                    DataGridViewRecordsPreview.Columns(e.RowIndex).HeaderText = newFieldName
                    currentCell.ErrorText = Nothing
                Case ColumnConfigurationSearch
                    Dim isUsedForFuzzySearch As Boolean = CBool(DataGridViewColumnConfiguration.Rows(e.RowIndex).Cells(ColumnConfigurationSearch).Value)
                    Dim isUsedForFiltering As Boolean = CBool(DataGridViewColumnConfiguration.Rows(e.RowIndex).Cells(ColumnConfigurationFilter).Value)
                    Dim FieldType As CscDatabaseFieldType
                    ' A checked search cell maps to the address type and an unchecked one to the
                    ' ignore type. The filter cell is read only to restyle the preview column.
                    If isUsedForFuzzySearch Then
                        FieldType = CscDatabaseFieldType.cscDBFieldTypeAddress
                    Else
                        FieldType = CscDatabaseFieldType.cscDBFieldTypeIgnore
                    End If
                    _cscCurrentDatabase.set_FieldType(e.RowIndex, FieldType)
                    SetPreviewGridViewColors(e.RowIndex, isUsedForFuzzySearch, isUsedForFiltering)
                Case ColumnConfigurationFilter
                    Dim isUsedForFuzzySearch As Boolean = CBool(DataGridViewColumnConfiguration.Rows(e.RowIndex).Cells(ColumnConfigurationSearch).Value)
                    Dim isUsedForFiltering As Boolean = CBool(DataGridViewColumnConfiguration.Rows(e.RowIndex).Cells(ColumnConfigurationFilter).Value)
                    ' After a filter change, the case-sensitivity check box is enabled only if
                    ' some row still filters.
                    _cscCurrentDatabase.set_FieldIsUsedForFiltering(e.RowIndex, isUsedForFiltering)
                    SetPreviewGridViewColors(e.RowIndex, isUsedForFuzzySearch, isUsedForFiltering)
                    UpdateFilteringIsCaseSensitiveCheckboxEnabling()

            End Select
            ' OK is revalidated after every grid edit, because a search change can leave no
            ' fuzzy-search field.
            UpdateButtonOkEnabling(False)
        Catch ex As Exception
            MessageBox.Show(ex.Message, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Enables the filtering case-sensitivity box when at least one filter cell is checked; an
    ''' empty cell converts to False.
    ''' </summary>
    Private Sub UpdateFilteringIsCaseSensitiveCheckboxEnabling()
        For i As Integer = 0 To DataGridViewColumnConfiguration.Rows.Count - 1
            If CType(DataGridViewColumnConfiguration.Rows(i).Cells(ColumnConfigurationFilter).Value, Boolean) Then
                checkBoxFilteringIsCaseSensitive.Enabled = True
                Return
            End If
        Next
        checkBoxFilteringIsCaseSensitive.Enabled = False
    End Sub

    ''' <summary>
    ''' Styles preview column columnIndex by its roles. An underlined header marks a filter field,
    ''' the default control background marks a column not used for fuzzy search, and the header
    ''' tooltip states both roles on two lines.
    ''' </summary>
    Private Sub SetPreviewGridViewColors(ByVal columnIndex As Integer, ByVal isUsedForFuzzySearch As Boolean, ByVal isUsedForFiltering As Boolean)
        ' Callers pass field indexes, and a preview column must already exist for each of them.
        If columnIndex > DataGridViewRecordsPreview.Columns.Count - 1 Then Throw New ArgumentOutOfRangeException("columnIndex")
        Dim column As DataGridViewColumn = DataGridViewRecordsPreview.Columns(columnIndex)

        Dim isUsedForFilteringDescription As String
        If isUsedForFiltering Then
            column.HeaderCell.Style.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Underline)
            isUsedForFilteringDescription = dlgDatabaseSettingsLocalFuzzy_lng.FieldIsSelectedForFiltering
        Else
            column.HeaderCell.Style.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Regular)
            isUsedForFilteringDescription = dlgDatabaseSettingsLocalFuzzy_lng.FieldIsNotSelectedForFiltering
        End If

        Dim isUsedForFuzzySearchDescription As String
        If isUsedForFuzzySearch Then
            ' Color.Empty leaves the column on the grid's own background, which sets fuzzy-search
            ' columns apart from the control-coloured ignored ones.
            column.DefaultCellStyle.BackColor = Color.Empty
            isUsedForFuzzySearchDescription = dlgDatabaseSettingsLocalFuzzy_lng.FieldIsSelectedForFuzzySearch
        Else
            column.DefaultCellStyle.BackColor = Control.DefaultBackColor
            isUsedForFuzzySearchDescription = dlgDatabaseSettingsLocalFuzzy_lng.FieldIsNotSelectedForFuzzySearch
        End If

        column.HeaderCell.ToolTipText = String.Format("{0}{1}{2}", isUsedForFuzzySearchDescription, Environment.NewLine, isUsedForFilteringDescription)
    End Sub

    ''' <summary>
    ''' A check box change stays pending in edit mode until the cell is left, so CellValueChanged
    ''' would not fire on the click itself; ending the edit on mouse-up commits it at once. Clicks
    ''' whose row or column index is negative are skipped.
    ''' </summary>
    Private Sub DataGridViewColumnConfiguration_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridViewColumnConfiguration.CellMouseUp
        If e.ColumnIndex >= 0 AndAlso _
           DataGridViewColumnConfiguration.Columns(e.ColumnIndex).GetType() = GetType(DataGridViewCheckBoxColumn) AndAlso _
           e.RowIndex <> -1 Then
            DataGridViewColumnConfiguration.EndEdit()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Stores whether filtering is case-sensitive; the check box is visible only while filtering is
    ''' available.
    ''' </summary>
    Private Sub checkBoxFilteringIsCaseSensitive_CheckedChanged(sender As Object, e As EventArgs) Handles checkBoxFilteringIsCaseSensitive.CheckedChanged
        Try
            If Not _eventsAllowed Then Exit Sub
            _cscCurrentDatabase.FilteringIsCaseSensitive = checkBoxFilteringIsCaseSensitive.Checked
        Catch ex As Exception
            MessageBox.Show(ex.Message, ProjectExtension.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
