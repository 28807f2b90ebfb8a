' Binds a database object to one of the available connections and to a table or view name, and
' shows a preview of rows from that table. ShowNewDatabase fills the connection list, loads the
' current values, shows the dialog modally and reports whether it ended with OK. Changing the
' connection reloads the table/view list through fillTablesAndViews, and choosing or typing a name
' goes through checkTableName and FillDataView to fill the preview grid, with problems shown on
' the error provider ep1. The shared m_bFilling flag stops those two loaders from re-entering each
' other while combo events fire, and m_bChanged decides whether OK or closing writes the values
' back.
Imports Galtarix.Cascade.Project
Imports Galtarix.Database
Public Class dlgDatabaseSettingsSql

    ''' <summary>
    ''' Database being edited; it is assigned only for the length of ShowNewDatabase and set to
    ''' Nothing once the dialog has closed.
    ''' </summary>
    Private m_oDatabase As CscDatabase
    Private m_oConnections As CscConnections
    ''' <summary>
    ''' State of the database captured when the dialog opens; Cancel writes it back.
    ''' </summary>
    Private _initialDatabaseState As CscInitializationState
    ''' <summary>
    ''' When True, FormClosing asks whether to save unsaved changes; OK and Cancel clear it so they
    ''' close without that prompt.
    ''' </summary>
    Private m_bAskOnExit As Boolean = True
    ''' <summary>
    ''' Set when the table/view combo's value changes after Load; while it is False,
    ''' TryToSaveChanges writes nothing.
    ''' </summary>
    Private m_bChanged As Boolean = False
    ''' <summary>
    ''' Re-entrancy guard shared by fillTablesAndViews and FillDataView: each returns at once while
    ''' it is set, so every exit path of both must clear it again.
    ''' </summary>
    Private m_bFilling As Boolean = False
    ''' <summary>
    ''' Marks table text that was typed but not confirmed from the list; Enter with this set
    ''' re-validates the name instead of accepting the dialog.
    ''' </summary>
    Private m_bCBTextChanged As Boolean = False
    ''' <summary>
    ''' Index of the list item matching the table name, or -1 when none matches.
    ''' </summary>
    Private m_lSelectedIndex As Integer = -1
    Private Const HELP_CONTEXT_ID As Integer = 3210
    ''' <summary>
    ''' Stays True until Load fires; ShowNewDatabase fills the controls before ShowDialog raises
    ''' Load, so those value changes do not count as user edits.
    ''' </summary>
    Private m_bDuringLoad As Boolean = True
    ''' <summary>
    ''' The fields must be set before InitConnectionList and InitDialogFromObject, which read them;
    ''' returns True only when the dialog closed with OK.
    ''' </summary>
    Public Function ShowNewDatabase(ByVal windowOwner As IWin32Window, ByVal oDatabase As CscDatabase, _
                                    ByVal connections As CscConnections) As Boolean

        m_oDatabase = oDatabase
        m_oConnections = connections
        _initialDatabaseState = oDatabase.State
        InitConnectionList()
        InitDialogFromObject()
        cbConnection.Focus()
        Me.Text = String.Format(My.Resources.dlgDatabaseSqlSettings_lng.DialogCaption, m_oDatabase.Name)
        Dim res As DialogResult = ShowDialog(windowOwner)
        m_oDatabase = Nothing
        ShowNewDatabase = (res = DialogResult.OK)
    End Function
    ''' <summary>
    ''' Each connection is added with the object as data value and its name as display text;
    ''' SaveChanges reads the object back from the data value.
    ''' </summary>
    Private Sub InitConnectionList()
        For Index As Integer = 0 To m_oConnections.Count - 1
            Dim con As CscConnection = m_oConnections.ItemByIndex(Index)
            cbConnection.Items.Add(con, con.Name)
        Next
    End Sub
    ''' <summary>
    ''' Expects a selected connection; callers reach it only after ThrowMessages has checked for
    ''' one.
    ''' </summary>
    Private Sub SaveChanges()
        m_oDatabase.Connection = cbConnection.SelectedItem.DataValue
        m_oDatabase.SQLTable.TableName = cbTableViewName.Text
    End Sub

    ''' <summary>
    ''' Warns about the first missing input, connection before table name, and counts a
    ''' whitespace-only name as missing; returns True only when both are present.
    ''' </summary>
    Private Function ThrowMessages() As Boolean
        If cbConnection.SelectedItem Is Nothing Then
            MessageBox.Show(My.Resources.dlgDatabaseSqlSettings_lng.CNStrMissing, MsgBoxTitle, _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        If cbTableViewName.Text.Trim() = String.Empty Then
            MessageBox.Show(My.Resources.dlgDatabaseSqlSettings_lng.TBLMissing, MsgBoxTitle, _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' With no changes it returns True without writing, so OK simply closes; otherwise it writes
    ''' only when ThrowMessages passes.
    ''' </summary>
    Private Function TryToSaveChanges() As Boolean
        If Not m_bChanged Then Return True
        If ThrowMessages() Then
            SaveChanges()
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Copies the stored connection name and table name into the combos and loads the preview with
    ''' message boxes off, so failures show only on the error provider; a database without a
    ''' connection leaves the controls blank. m_bChanged is reset afterwards because these control
    ''' changes are not user edits.
    ''' </summary>
    Private Sub InitDialogFromObject()
        If Not m_oDatabase.Connection Is Nothing Then
            cbConnection.SelectedText = m_oDatabase.Connection.Name
            Me.cbTableViewName.SelectedText = m_oDatabase.SQLTable.TableName
            FillDataView(False)

        End If
        m_bChanged = False
    End Sub

    ''' <summary>
    ''' For an Oracle connection the provider component is checked first, and a False result shows
    ''' the error and keeps the dialog open.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click

        If (cbConnection.SelectedItem IsNot Nothing) AndAlso _
            CType(cbConnection.SelectedItem.DataValue, CscConnection).ConnectionType = CscSQLCNType.SQLORACLE Then
            Try
                Dim message As Exception = Nothing
                If Not Galtarix.Database.Oracle.CheckOracleProviderComponent(message) Then
                    MessageBox.Show(String.Format(My.Resources.dlgDatabaseSqlSettings_lng.OracleProviderIsNotInstalled, message.Message), MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format(My.Resources.dlgDatabaseSqlSettings_lng.OracleProviderIsNotInstalled, ex.Message), MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        Dim bValidateOK = True

        ' On failed validation the preview is dropped; if either combo carries an error-provider
        ' message a general warning is shown, otherwise ThrowMessages names the missing input, and
        ' in both cases the dialog stays open.
        If bValidateOK Then bValidateOK = ValidateData()
        If bValidateOK = False Then
            Me.dgvDataTableviewer.DataSource = Nothing
            If (ep1.GetError(cbTableViewName) <> String.Empty) Or _
                (ep1.GetError(cbConnection) <> String.Empty) Then
                MessageBox.Show(My.Resources.dlgDatabaseSqlSettings_lng.ErrorAviable, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            Else
                If Not ThrowMessages() Then Exit Sub
            End If

        End If
        ' A successful save turns off the exit prompt and closes with OK.
        If TryToSaveChanges() Then
            m_bAskOnExit = False
            Me.DialogResult = DialogResult.OK
            Close()
        End If
    End Sub


    ''' <summary>
    ''' Tests the connection, and the table name only when the connection passed. A failed
    ''' connection clears the table list, text and preview, because they belonged to a connection
    ''' that cannot be reached.
    ''' </summary>
    Private Function ValidateData() As Boolean
        Dim ret As Boolean = CheckConnection()
        If ret = True Then
            ret = checkTableName()
        Else
            'Elimina las opciones asociadas previamente
            cbTableViewName.Items.Clear()
            cbTableViewName.Text = String.Empty
            dgvDataTableviewer.DataSource = Nothing

        End If
        Return ret

    End Function

    ''' <summary>
    ''' Restores the state captured at open and turns off the exit prompt so closing does not ask to
    ''' save.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_oDatabase.State = _initialDatabaseState
        m_bAskOnExit = False
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Shared Sub InternalShowHelp()
        ShowHelp(HELP_CONTEXT_ID)
    End Sub

    ' ****************************************************************
    ' ************************* Event Handlers ***********************
    ' ****************************************************************

    Private Sub dlgDatabaseSqlSettings_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then InternalShowHelp()
    End Sub

    ''' <summary>
    ''' Prompts only when the exit prompt is on and something changed. Cancel keeps the dialog open;
    ''' Yes saves and closes with OK, or stays open if the inputs are incomplete; No closes without
    ''' saving.
    ''' </summary>
    Private Sub dlgDatabaseSqlSettings_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If m_bAskOnExit Then
            If m_bChanged Then
                Dim ask As MsgBoxResult = MsgBox(My.Resources.dlgDatabaseSqlSettings_lng.Do_you_want_to_save_changes_, _
                                                    MsgBoxStyle.YesNoCancel, MsgBoxTitle)
                Select Case ask
                    Case MsgBoxResult.Cancel
                        e.Cancel = True
                    Case MsgBoxResult.Yes
                        If TryToSaveChanges() Then
                            Me.DialogResult = DialogResult.OK
                        Else
                            e.Cancel = True
                        End If
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' After the dropdown closes, the combo text is compared with the display text of every item;
    ''' an exact match loads the preview with messages, while any other text is flagged as typed.
    ''' </summary>
    Private Sub cbTableViewName_AfterCloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTableViewName.AfterCloseUp
        Dim m_oValueListItemEnumerator As Infragistics.Win.ValueListItemEnumerator
        m_oValueListItemEnumerator = cbTableViewName.Items.GetEnumerator()
        Dim bCheck As Boolean = False
        While m_oValueListItemEnumerator.MoveNext
            If m_oValueListItemEnumerator.Current.DisplayText = cbTableViewName.Text Then
                bCheck = True
            End If
        End While
        If bCheck Then
            FillDataView(True)
        Else
            m_bCBTextChanged = True
        End If

    End Sub

    ''' <summary>
    ''' A selection made through the list is no longer treated as typed text.
    ''' </summary>
    Private Sub cbTableViewName_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTableViewName.SelectionChanged
        m_lSelectedIndex = cbTableViewName.SelectedIndex
        m_bCBTextChanged = False
    End Sub

    ''' <summary>
    ''' Ignored until Load has run, so filling the dialog does not mark it changed.
    ''' </summary>
    Private Sub cbTableViewName_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTableViewName.ValueChanged
        If Not m_bDuringLoad Then
            m_bChanged = True
            ClearDataTableViewer()
        End If
    End Sub

    ''' <summary>
    ''' Acts only when the text is blank: the preview and selection are cleared unless the dropdown
    ''' is open, and the table error is always cleared.
    ''' </summary>
    Private Sub ClearDataTableViewer()
        If cbTableViewName.Text.Trim() = String.Empty Then
            If Not cbTableViewName.Editor.IsDroppedDown Then
                Me.dgvDataTableviewer.DataSource = Nothing
                cbTableViewName.SelectedItem = Nothing
                m_lSelectedIndex = -1
            End If
            ep1.SetError(cbTableViewName, "")
        End If
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        RefreshTablesViews()
    End Sub

    ''' <summary>
    ''' Reloads the list and tries to reselect a name: the current text when an item is selected,
    ''' the typed text when nothing is selected and the list is empty, and no name otherwise.
    ''' </summary>
    Private Sub RefreshTablesViews()
        If cbTableViewName.SelectedItem IsNot Nothing Then
            fillTablesAndViews(cbTableViewName.Text)
        Else
            If cbTableViewName.Text <> "" And cbTableViewName.Items.Count = 0 Then
                fillTablesAndViews(cbTableViewName.Text)
            Else
                fillTablesAndViews(String.Empty)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Empties the list, the text and the preview, leaving nothing from the previous connection.
    ''' </summary>
    Private Sub clearTablesandViews()
        Me.cbTableViewName.Items.Clear()
        Me.cbTableViewName.Text = String.Empty
        dgvDataTableviewer.DataSource = Nothing
    End Sub
    ''' <summary>
    ''' Builds the list from a leading empty entry plus every table and view that DBGeneral reports
    ''' when the connection check passes; if it fails, the list holds only the empty entry. The item
    ''' whose display text equals sTableName is then selected.
    ''' </summary>
    Private Sub fillTablesAndViews(ByVal sTableName As String)
        If Not m_bFilling Then
            m_bFilling = True
            Dim sTableView As String = ""
            Try
                Dim oValueListItems As New List(Of Infragistics.Win.ValueListItem)
                oValueListItems.Add(New Infragistics.Win.ValueListItem(String.Empty, String.Empty))

                If CheckConnection() Then
                    Dim con As CscConnection = cbConnection.SelectedItem.DataValue
                    Dim database As New DBGeneral(con.ConnectionString1, con.ConnectionType)

                    ' initTablesViews returns the number of entries, and getTablesViews fills
                    ' sTableView for each index.
                    For index As Integer = 0 To database.initTablesViews() - 1
                        database.getTablesViews(index, sTableView)
                        oValueListItems.Add(New Infragistics.Win.ValueListItem(sTableView, sTableView))
                    Next
                End If


                cbTableViewName.Items.Clear()
                cbTableViewName.Items.AddRange(oValueListItems.ToArray)

                'buscar el elemento seleccionado
                m_lSelectedIndex = -1
                For i As Integer = 0 To cbTableViewName.Items.Count - 1
                    If cbTableViewName.Items.Item(i).DisplayText = sTableName Then
                        m_lSelectedIndex = i
                        Exit For
                    End If

                Next
                ' Index 0 is the blank entry, so "> 0" excludes it: an empty sTableName matches
                ' index 0 and clears the text with no error, while a name not in the list leaves
                ' -1 and sets the not-exist error.
                If m_lSelectedIndex > 0 Then
                    cbTableViewName.SelectedIndex = m_lSelectedIndex
                    If cbTableViewName.Text <> String.Empty Then
                        ep1.SetError(cbTableViewName, "")
                        ' The guard is cleared before FillDataView, which checks the same flag and
                        ' would otherwise do nothing.
                        m_bFilling = False
                        FillDataView(True)
                    End If

                Else
                    cbTableViewName.Text = ""
                    dgvDataTableviewer.DataSource = Nothing
                    If sTableName <> String.Empty Then
                        ep1.SetError(cbTableViewName, String.Format(My.Resources.dlgDatabaseSqlSettings_lng.DBNotExist, sTableName))
                    End If
                End If
                m_bFilling = False
            Catch ex As Exception
                MessageBox.Show(ex.Message, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                m_bFilling = False
                Exit Sub
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Loads preview rows for the name in the table combo through getQueryData. ShowMsgErr decides
    ''' only whether a failure opens a message box; the error provider is set on failure either way.
    ''' Every path resets m_bFilling.
    ''' </summary>
    Private Sub FillDataView(ByVal ShowMsgErr As Boolean)
        If Not m_bFilling Then
            m_bFilling = True

            Try
                If cbTableViewName.Text = String.Empty Then
                    dgvDataTableviewer.DataSource = Nothing
                    m_bFilling = False
                    Exit Sub
                End If
            Catch ex As Exception
                dgvDataTableviewer.DataSource = Nothing
                m_bFilling = False
                Exit Sub
            End Try

            ' A database whose connection state is an initialization error is not queried; the
            ' connection error is shown and the grid columns are cleared instead.
            If m_oDatabase.ConnectionState <> CscInitializationState.ciInitializationError Then

                Try
                    Cursor = Cursors.WaitCursor
                    If CheckConnection() Then
                        dgvDataTableviewer.DataSource = Nothing
                        Dim con As CscConnection = cbConnection.SelectedItem.DataValue
                        Dim database As New DBGeneral(con.ConnectionString1, cbTableViewName.Text, con.ConnectionType)

                        dgvDataTableviewer.DataSource = database.getQueryData(50)
                        ep1.SetError(cbTableViewName, "")
                    End If

                    m_bFilling = False
                Catch ex As Exception
                    If ShowMsgErr Then
                        MessageBox.Show(String.Format(My.Resources.dlgDatabaseSqlSettings_lng.Failed_to_retrieve_data_for_selected_table_view) & vbLf & vbLf & ex.Message, _
                                        MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

                    ep1.SetError(cbTableViewName, My.Resources.dlgDatabaseSqlSettings_lng.Failed_to_retrieve_data_for_selected_table_view)
                    dgvDataTableviewer.Columns.Clear()
                    m_bFilling = False
                Finally
                    Cursor = Cursors.Default
                End Try
            Else
                UpdateConnectionStateErrorProvider(m_oDatabase.ConnectionState)
                dgvDataTableviewer.Columns.Clear()
                m_bFilling = False
            End If
            ' The text now matches what the preview shows, so it is no longer flagged as typed.
            m_bCBTextChanged = False
        End If

    End Sub
    ''' <summary>
    ''' Returns False with no connection, clearing the table error, or with empty text, setting the
    ''' missing-table error. The selected item's display text, or else the typed text, is written
    ''' back to the combo and checked through DBGeneral; on success the combo takes the name as
    ''' DBGeneral returns it in TableName, and on failure the not-exist error names the table.
    ''' </summary>
    Private Function checkTableName() As Boolean
        If cbConnection.SelectedItem Is Nothing Then
            ep1.SetError(cbTableViewName, "")
            Return False
        End If
        If cbTableViewName.Text = String.Empty Then
            ep1.SetError(cbTableViewName, My.Resources.dlgDatabaseSqlSettings_lng.TBLMissing)
            Return False
        End If

        Dim sTableName As String = String.Empty

        If cbTableViewName.SelectedItem IsNot Nothing Then
            sTableName = cbTableViewName.SelectedItem.DisplayText
        Else
            sTableName = cbTableViewName.Text
        End If

        cbTableViewName.Text = sTableName

        Dim con As CscConnection = cbConnection.SelectedItem.DataValue
        Dim database As New DBGeneral(con.ConnectionString1, sTableName, con.ConnectionType)
        Dim bReturn As Boolean = database.checkTableName()
        If Not bReturn Then
            ep1.SetError(cbTableViewName, String.Format(My.Resources.dlgDatabaseSqlSettings_lng.DBNotExist, cbTableViewName.Text))
        Else
            sTableName = database.TableName
            cbTableViewName.Text = sTableName
        End If

        Return bReturn
    End Function

    ''' <summary>
    ''' Only these two states change the connection error; any other state leaves it as it is.
    ''' </summary>
    Private Sub UpdateConnectionStateErrorProvider(ByVal connectionState As CscInitializationState)
        Select Case connectionState
            Case CscInitializationState.ciInititalized
                ep1.SetError(cbConnection, "")
            Case CscInitializationState.ciInitializationError
                ep1.SetError(cbConnection, My.Resources.dlgDatabaseSqlSettings_lng.The_Connection_String_is_invalid)
        End Select
    End Sub

    ''' <summary>
    ''' With no selection, both errors are cleared and the state is taken as an initialization
    ''' error, so the connection combo ends up showing the invalid-connection message. Otherwise the
    ''' connection's own check and State decide. The cursor saved on entry is restored on return.
    ''' </summary>
    Private Function CheckConnection() As Boolean
        Dim Cur As Cursor = Cursor
        Dim conState As CscInitializationState
        Dim ret As Boolean
        If cbConnection.SelectedItem Is Nothing Then
            ep1.SetError(cbConnection, String.Empty)
            ep1.SetError(cbTableViewName, String.Empty)
            conState = CscInitializationState.ciInitializationError
            ret = False
        Else
            Cursor = Cursors.WaitCursor
            Dim con As CscConnection = cbConnection.SelectedItem.DataValue
            ret = con.CheckConnection()
            conState = con.State
        End If

        UpdateConnectionStateErrorProvider(conState)
        Cursor = Cur
        Return ret
    End Function

    ''' <summary>
    ''' Ends the loading phase so later value changes count as edits.
    ''' </summary>
    Private Sub dlgDatabaseSqlSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        m_bDuringLoad = False
    End Sub

    ''' <summary>
    ''' Enter with the dropdown closed validates the name and loads the preview when there is no
    ''' preview or the text was typed; otherwise it acts like OK.
    ''' </summary>
    Private Sub cbTableViewName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbTableViewName.KeyDown
        Try
            If e.KeyCode = Keys.Enter AndAlso cbTableViewName.Editor.IsDroppedDown = False Then
                If dgvDataTableviewer.DataSource Is Nothing Or m_bCBTextChanged Then
                    m_bCBTextChanged = False
                    If checkTableName() Then
                        FillDataView(True)
                    End If
                Else
                    btnOK_Click(sender, e)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Loads the preview only when the name passes checkTableName and fillData is True; a failed
    ''' check drops the preview.
    ''' </summary>
    Private Sub validateCombo(ByVal fillData As Boolean)
        If checkTableName() Then
            If fillData Then
                FillDataView(True)
            End If
        Else
            dgvDataTableviewer.DataSource = Nothing

        End If
    End Sub

    ''' <summary>
    ''' Any text change flags the text as typed and drops the preview, which comes back only through
    ''' an explicit action.
    ''' </summary>
    Private Sub cbTableViewName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTableViewName.TextChanged
        m_bCBTextChanged = True
        dgvDataTableviewer.DataSource = Nothing

    End Sub

    ''' <summary>
    ''' Clearing empties the text, so the refresh reloads the list for the new connection without
    ''' preselecting a name.
    ''' </summary>
    Private Sub cbConnection_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbConnection.SelectionChanged
        clearTablesandViews()
        RefreshTablesViews()

    End Sub

    ''' <summary>
    ''' Clicking an empty grid validates the table name and tries to load the preview, with a wait
    ''' cursor meanwhile.
    ''' </summary>
    Private Sub dgvDataTableviewer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvDataTableviewer.Click
        If dgvDataTableviewer.DataSource Is Nothing Then
            Try
                Cursor = Cursors.WaitCursor
                validateCombo(True)
                Exit Sub
            Catch ex As Exception
                MessageBox.Show(String.Format(My.Resources.dlgDatabaseSqlSettings_lng.Failed_to_retrieve_data_for_selected_table_view) & vbLf & vbLf & ex.Message, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                Cursor = Cursors.Default
            End Try
        End If

    End Sub
End Class
