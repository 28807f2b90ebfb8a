' A modal dialog that points a CscDatabase at one of the available connections and a table or view
' name, previews that table's data in a grid and writes both back when OK is pressed.
' ShowNewDatabase stores the database and connection list, fills the connection combo, loads the
' current values and shows the form; its result is true only for DialogResult.OK. Choosing a
' connection reloads the table list through CheckConnection and DBGeneral, and choosing or
' entering a table previews it through fillDataView. CheckConnection writes ConnectionState onto
' the database as a side effect, so Cancel and closing without saving put back the state captured
' at open. m_bFilling is shared by the fill methods to stop them re-entering each other, and
' m_bChanged decides whether anything is saved.
Option Explicit On

Imports Galtarix.Cascade.Project
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Galtarix.Database

Public Class dlgDatabaseSqlSettings

#Region "private Variables"

    ''' <summary>
    ''' Database being edited; it is set only while ShowNewDatabase runs and is cleared after
    ''' ShowDialog returns, so the handlers that use it rely on the dialog being open.
    ''' </summary>
    Private m_oDatabase As CscDatabase
    Private m_oConnections As CscConnections
    ''' <summary>
    ''' ConnectionState captured at open; CheckConnection overwrites the database's state while
    ''' testing, and Cancel and FormClosing write this value back.
    ''' </summary>
    Private _initialDatabaseConnectionState As CscDatabaseConnectionState
    ''' <summary>
    ''' Help context id passed to ShowWebHelp by InternalShowHelp.
    ''' </summary>
    Private Const nCONTEXTID As Integer = 3210
    ''' <summary>
    ''' Cleared by OK and Cancel once they have dealt with exit, so FormClosing then neither prompts
    ''' nor restores the connection state.
    ''' </summary>
    Private m_bAskOnExit As Boolean = True
    ''' <summary>
    ''' Set by value changes in the table combo after load; while false, TryToSaveChanges writes
    ''' nothing.
    ''' </summary>
    Private m_bChanged As Boolean = False
    Private m_bFilling As Boolean = False
    ''' <summary>
    ''' True while the table text has been typed or changed but not yet confirmed by a selection or
    ''' a preview; Enter in the combo then revalidates instead of acting as OK.
    ''' </summary>
    Private m_bCBTextChanged As Boolean = False
    ''' <summary>
    ''' Index in the table list to reselect after a refill; -1 means none, and fillTablesAndViews
    ''' treats 0, the blank entry, as no selection too.
    ''' </summary>
    Private m_lSelectedIndex As Integer = -1
    ''' <summary>
    ''' Suppresses ValueChanged while InitDialogFromObject fills the combos, which happens before
    ''' the Load event.
    ''' </summary>
    Private m_bDuringLoad As Boolean = True
#End Region

    ''' <summary>
    ''' The caller's object is written to directly by SaveChanges and CheckConnection.
    ''' InitConnectionList must run before InitDialogFromObject so the stored connection can be
    ''' matched by name against the filled combo.
    ''' </summary>
    Public Function ShowNewDatabase(ByVal owner As System.Windows.Forms.IWin32Window, ByRef oDatabase As CscDatabase, ByVal connections As CscConnections) As Boolean
        m_oDatabase = oDatabase
        m_oConnections = connections
        _initialDatabaseConnectionState = oDatabase.ConnectionState
        InitConnectionList()
        InitDialogFromObject()
        Me.cbConnection.Focus()
        Me.Text = String.Format(My.Resources.dlgDatabaseSqlSettings_lng.DialogCaption, m_oDatabase.Name)
        Dim dlgResult As System.Windows.Forms.DialogResult = Me.ShowDialog(owner)
        m_oDatabase = Nothing
        Return dlgResult = System.Windows.Forms.DialogResult.OK
    End Function
    ''' <summary>
    ''' Each item keeps the CscConnection as its DataValue and its name as display text; the other
    ''' methods cast SelectedItem.DataValue back to CscConnection.
    ''' </summary>
    Private Sub InitConnectionList()
        Dim connection As CscConnection
        Dim i As Integer
        For i = 0 To m_oConnections.Count - 1
            connection = m_oConnections.ItemByIndex(i)
            cbConnection.Items.Add(connection, connection.Name)
        Next
    End Sub

    ''' <summary>
    ''' Relies on ThrowMessages having confirmed a selected connection; the cast throws if SQLTable
    ''' is not a CscSQLDataTable.
    ''' </summary>
    Private Sub SaveChanges()
        'set connection name
        m_oDatabase.Connection = CType(cbConnection.SelectedItem.DataValue, CscConnection)
        'set daba view name
        CType(m_oDatabase.SQLTable, CscSQLDataTable).TableName = cbTableViewName.Text
    End Sub

    ''' <summary>
    ''' Reports only the first problem found, connection before table; a name of only spaces trims
    ''' to empty and counts as missing.
    ''' </summary>
    Private Function ThrowMessages() As Boolean
        If cbConnection.SelectedItem Is Nothing Then
            MessageBox.Show(My.Resources.dlgDatabaseSqlSettings_lng.CNStrMissing,
                            oIApplication.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        If (cbTableViewName.Text.Trim = String.Empty) Then
            MessageBox.Show(My.Resources.dlgDatabaseSqlSettings_lng.TBLMissing,
                            oIApplication.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns true without writing when nothing changed, so OK can close at once; false keeps the
    ''' dialog open after ThrowMessages has shown its message.
    ''' </summary>
    Private Function TryToSaveChanges() As Boolean
        If Not m_bChanged Then
            Return True 'Nothing to save
        Else
            'changes
            If ThrowMessages() Then
                SaveChanges()
                Return True
            Else
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Combos stay empty when the database has no connection yet. The preview runs with message
    ''' boxes suppressed, and the change flag is reset so a freshly opened dialog counts as
    ''' unchanged.
    ''' </summary>
    Private Sub InitDialogFromObject()

        If (m_oDatabase.Connection IsNot Nothing) Then
            cbConnection.SelectedText = m_oDatabase.Connection.Name
            cbTableViewName.SelectedText = CType(m_oDatabase.SQLTable, CscSQLDataTable).TableName
            fillDataView(False)
        End If
        m_bChanged = False
    End Sub

    ''' <summary>
    ''' The Oracle provider check runs first and leaves the dialog open on failure. ValidateData
    ''' then tests the connection and the table live. Saving and closing happen only if
    ''' TryToSaveChanges succeeds.
    ''' </summary>
    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        If (cbConnection.SelectedItem IsNot Nothing) Then
            Dim connection As CscConnection = CType(cbConnection.SelectedItem.DataValue, CscConnection)

            If connection.ConnectionType = CscSQLCNType.csdbOracle AndAlso
                    Oracle.CheckOracleProviderComponent() = False Then
                Dim error_msg As String = String.Format(My.Resources.dlgDatabaseSqlSettings_lng.OracleProviderIsNotInstalled, "12.1.0.2.1")
                MessageBox.Show(error_msg, oIApplication.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If
        Dim blnContinue As Boolean = True

        If blnContinue Then
            blnContinue = ValidateData()
        End If


        'check if connection and tablename ar OK
        If Not blnContinue Then
            ' The grid is emptied so it does not keep showing data for a selection that just
            ' failed validation.
            dgvDataTableviewer.DataSource = Nothing
            ' Error text on either combo, set by the checks above, blocks OK with one general
            ' message.
            If ep1.GetError(cbTableViewName) <> String.Empty Or ep1.GetError(cbConnection) <> String.Empty Then
                MessageBox.Show(My.Resources.dlgDatabaseSqlSettings_lng.ErrorAviable, oIApplication.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If
            If Not ThrowMessages() Then
                Return
            End If

        End If

        If TryToSaveChanges() Then
            ' Exit is handled here, so FormClosing must not ask again or reset the connection
            ' state.
            m_bAskOnExit = False
            DialogResult = Windows.Forms.DialogResult.OK
            Close()
        End If
    End Sub


    ''' <summary>
    ''' The table name is only checked against a connection that answered, so a dead connection
    ''' cannot leave a stale table name in place.
    ''' </summary>
    Private Function ValidateData() As Boolean
        Dim bValid As Boolean = True

        'first check the connection
        bValid = CheckConnection()
        If bValid Then
            bValid = checkTableName()
        Else
            'clear - fix bug that cause trying overwrite existing tables with non existing (invalid connection)
            cbTableViewName.Items.Clear()
            cbTableViewName.Text = String.Empty
            dgvDataTableviewer.DataSource = Nothing
        End If


        Return bValid

    End Function

    ''' <summary>
    ''' Puts back the state CheckConnection may have changed during the session.
    ''' </summary>
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        m_oDatabase.ConnectionState = _initialDatabaseConnectionState
        m_bAskOnExit = False
    End Sub

    Private Sub btnHelp_Click(sender As System.Object, e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub
    ''' <summary>
    ''' Shared by the Help button and the F1 key handler; it passes the fixed context id along with
    ''' the application's web help settings.
    ''' </summary>
    Private Sub InternalShowHelp()
        Galtarix.Shared.modHelp.ShowWebHelp(nCONTEXTID, oIApplication.WebHelp_Modulename, Galtarix.Mailroom.Common.modMain.GetWebHelpRegistryPath(oIApplication.WebHelp_RegRoot), oIApplication.WebHelp_ValueName, oIApplication.MsgBoxTitle)
    End Sub
    Private Sub dlgAddView_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Windows.Forms.Keys.F1 Then
            InternalShowHelp()
        End If

    End Sub

    ''' <summary>
    ''' Runs only when exit was not handled by OK or Cancel. With changes pending, Cancel keeps the
    ''' form open, Yes saves and returns before the state reset, and a failed save keeps the form
    ''' open. No, or no changes at all, falls through to restore the initial connection state.
    ''' </summary>
    Private Sub dlgDatabaseSqlSettings_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If m_bAskOnExit Then
            'check if any changes were made
            If m_bChanged Then
                Dim Result As MsgBoxResult = MsgBox(My.Resources.dlgDatabaseSqlSettings_lng.Do_you_want_to_save_changes_, MsgBoxStyle.YesNoCancel, oIApplication.MsgBoxTitle)
                If Result = MsgBoxResult.Cancel Then
                    e.Cancel = True
                    Return
                ElseIf Result = MsgBoxResult.Yes Then
                    If Me.TryToSaveChanges Then
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                        Return
                    Else
                        e.Cancel = True
                        Return
                    End If
                End If
            End If
            m_oDatabase.ConnectionState = _initialDatabaseConnectionState
        End If
    End Sub

    ''' <summary>
    ''' The preview loads only when the text exactly matches an item in the list; otherwise the text
    ''' is marked unconfirmed so Enter will validate it.
    ''' </summary>
    Private Sub cbTableViewName_AfterCloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTableViewName.AfterCloseUp
        Dim exists As Boolean = False
        For Each item As Infragistics.Win.ValueListItem In Me.cbTableViewName.Items
            If item.DisplayText = cbTableViewName.Text Then
                exists = True
            End If
        Next
        If exists Then
            fillDataView()
        Else
            m_bCBTextChanged = True
        End If
    End Sub

    ''' <summary>
    ''' A list selection counts as confirmed, and its index is kept so RefreshTablesViews can
    ''' reselect it.
    ''' </summary>
    Private Sub cbTableViewName_SelectionChanged(sender As Object, e As System.EventArgs) Handles cbTableViewName.SelectionChanged
        m_lSelectedIndex = cbTableViewName.SelectedIndex
        m_bCBTextChanged = False
    End Sub

    ''' <summary>
    ''' Any table change after load marks the dialog as changed, including clearing the text.
    ''' </summary>
    Private Sub cbTableViewName_ValueChanged(sender As System.Object, e As System.EventArgs) Handles cbTableViewName.ValueChanged
        'ignore - particularly for first dialog load
        If (m_bDuringLoad = True) Then
            Return
        End If

        Me.m_bChanged = True

        'if edit box is emptied
        ClearDataTableViewer()
    End Sub

    ''' <summary>
    ''' The grid and selection are kept while the drop-down is open so that browsing the list does
    ''' not discard them; the error text is cleared in both cases.
    ''' </summary>
    Private Sub ClearDataTableViewer()
        'if edit box is emptied
        If (cbTableViewName.Text.Trim = String.Empty) Then
            If Not cbTableViewName.Editor.IsDroppedDown Then
                dgvDataTableviewer.DataSource = Nothing
                cbTableViewName.SelectedItem = Nothing
                m_lSelectedIndex = -1
            End If

            'fix errorProvider bug
            ep1.SetError(cbTableViewName, "")

        End If
    End Sub

    Private Sub btnRefresh_Click(sender As System.Object, e As System.EventArgs) Handles btnRefresh.Click
        RefreshTablesViews()
    End Sub

    ''' <summary>
    ''' Chooses which name to reselect: the current text when an item is selected, or typed text
    ''' while the list is still empty. Otherwise it passes an empty name, which reselects nothing
    ''' and reports no missing table.
    ''' </summary>
    Private Sub RefreshTablesViews()

        If (cbTableViewName.SelectedItem IsNot Nothing) Then
            fillTablesAndViews(cbTableViewName.Text)
            Return
        ElseIf (cbTableViewName.Text <> "" And cbTableViewName.Items.Count = 0) Then
            fillTablesAndViews(cbTableViewName.Text)
            Return
        End If
        fillTablesAndViews(String.Empty)

    End Sub

    ''' <summary>
    ''' Used when the connection changes so nothing from the previous connection's table list
    ''' remains.
    ''' </summary>
    Private Sub clearTablesandViews()
        cbTableViewName.Items.Clear()
        cbTableViewName.Text = String.Empty
        dgvDataTableviewer.DataSource = Nothing

    End Sub
    ''' <summary>
    ''' The list always starts with a blank entry, and tables and views follow only if the
    ''' connection answers. A name matching index i sets m_lSelectedIndex to i. An empty sTableName
    ''' matches the blank entry at index 0, so the else branch clears the text without error.
    ''' </summary>
    Private Sub fillTablesAndViews(ByVal sTableName As String)
        If (m_bFilling) Then
            Return
        End If
        m_bFilling = True

        Dim TableCount As Integer
        Dim i As Integer
        Dim TableName As String = ""

        Try
            Dim list As New List(Of ValueListItem)
            list.Add(New ValueListItem(String.Empty, String.Empty))
            If CheckConnection() Then
                Dim connection As CscConnection = CType(cbConnection.SelectedItem.DataValue, CscConnection)
                Dim oDbGeneral As New DBGeneral(connection.ConnectionString1, connection.ConnectionType)

                TableCount = oDbGeneral.initTablesViews()
                For i = 0 To TableCount - 1
                    oDbGeneral.getTablesViews(i, TableName)
                    list.Add(New ValueListItem(TableName, TableName))
                Next
            End If

            cbTableViewName.Items.Clear()
            cbTableViewName.Items.AddRange(list.ToArray)

            For i = 0 To cbTableViewName.Items.Count - 1
                If cbTableViewName.Items(i).DisplayText = sTableName Then
                    m_lSelectedIndex = i
                    Exit For
                End If
            Next

            ' m_bFilling is released before fillDataView because that method shares the guard and
            ' would otherwise return at once.
            If m_lSelectedIndex > 0 Then
                cbTableViewName.SelectedIndex = m_lSelectedIndex
                If cbTableViewName.Text <> String.Empty Then
                    ep1.SetError(cbTableViewName, "")
                    m_bFilling = False
                    fillDataView()
                End If

            Else
                cbTableViewName.Text = ""
                dgvDataTableviewer.DataSource = Nothing
                ' The "does not exist" error is shown only when a specific name was asked for.
                If sTableName <> String.Empty Then
                    ep1.SetError(cbTableViewName, String.Format(My.Resources.dlgDatabaseSqlSettings_lng.DBNotExist, sTableName))
                End If
            End If
            m_bFilling = False
        Catch ex As Exception
            ' The guard is released so later fills are not blocked; the exception itself is not
            ' reported.
            m_bFilling = False
        End Try

    End Sub

    ''' <summary>
    ''' ShowMsgErr is false during load, so a failing preview then only sets the error provider.
    ''' </summary>
    Private Sub fillDataView(Optional ByVal ShowMsgErr As Boolean = True)
        If (m_bFilling) Then
            Return
        End If
        m_bFilling = True
        Try
            If cbTableViewName.Text = String.Empty Then
                dgvDataTableviewer.DataSource = Nothing
                m_bFilling = False
                Return
            End If

        Catch ex As Exception
            dgvDataTableviewer.DataSource = Nothing
            m_bFilling = False
            Return
        End Try
        ' fill DataView Tab (only) if needed
        Dim bFillDataView As Boolean
        ' When the last connection check failed, no query is attempted and the connection error is
        ' shown instead.
        bFillDataView = Not (m_oDatabase.ConnectionState = CscDatabaseConnectionState.csdbConnectionError)

        If bFillDataView Then
            Try
                Me.Cursor = Cursors.WaitCursor

                ' The connection is tested again before each preview, which also refreshes
                ' ConnectionState and the connection's error text.
                If CheckConnection() Then
                    dgvDataTableviewer.DataSource = Nothing

                    Dim connection As CscConnection = CType(cbConnection.SelectedItem.DataValue, CscConnection)
                    Dim oDbGeneral As New DBGeneral(connection.ConnectionString1, cbTableViewName.Text, connection.ConnectionType)

                    dgvDataTableviewer.DataSource = oDbGeneral.getQueryData(50)

                    ep1.SetError(cbTableViewName, "")
                End If
                m_bFilling = False
            Catch ex As Exception
                ' The error provider is set whether or not a message box is shown, so a failed
                ' preview is always visible at the combo.
                If ShowMsgErr Then
                    Dim sMsg As String = String.Format(My.Resources.dlgDatabaseSqlSettings_lng.Failed_to_retrieve_data_for_selected_table_view) & vbLf & vbLf & ex.Message
                    MessageBox.Show(sMsg, oIApplication.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

                ep1.SetError(cbTableViewName, My.Resources.dlgDatabaseSqlSettings_lng.Failed_to_retrieve_data_for_selected_table_view)
                dgvDataTableviewer.Columns.Clear()
                m_bFilling = False
            Finally
                Me.Cursor = Cursors.Default
            End Try
        Else
            UpdateConnectionStateErrorProvider(m_oDatabase.ConnectionState)
            dgvDataTableviewer.Columns.Clear()
            m_bFilling = False
        End If
        ' Any preview attempt counts as confirming the text, so the next Enter with a bound grid
        ' acts as OK.
        m_bCBTextChanged = False
    End Sub

    ''' <summary>
    ''' Returns false and clears the error when no connection is selected, and flags a missing name
    ''' when the text is empty. Selected item text wins over typed text. On success the combo text
    ''' is replaced with the name DBGeneral reports for the table.
    ''' </summary>
    Private Function checkTableName() As Boolean
        Dim bExist As Boolean = False

        If Me.cbConnection.SelectedItem Is Nothing Then
            ep1.SetError(cbTableViewName, "")
            Return False
        End If

        If cbTableViewName.Text = String.Empty Then
            ep1.SetError(cbTableViewName, My.Resources.dlgDatabaseSqlSettings_lng.TBLMissing)
            Return False
        End If
        Dim sTBLName As String = String.Empty

        If cbTableViewName.SelectedItem IsNot Nothing Then
            sTBLName = cbTableViewName.SelectedItem.DisplayText
        Else
            sTBLName = cbTableViewName.Text
        End If

        cbTableViewName.Text = sTBLName
        Dim connection As CscConnection = CType(cbConnection.SelectedItem.DataValue, CscConnection)
        Dim dbx As DBGeneral = New DBGeneral(connection.ConnectionString1, sTBLName, connection.ConnectionType)
        bExist = dbx.checkTableName()
        If Not bExist Then
            ep1.SetError(cbTableViewName, String.Format(My.Resources.dlgDatabaseSqlSettings_lng.DBNotExist, cbTableViewName.Text))
        Else
            sTBLName = dbx.TableName
            cbTableViewName.Text = sTBLName
        End If
        Return bExist
    End Function

    ''' <summary>
    ''' Only the error and valid states change the connection's error text; any other state leaves
    ''' it as it is.
    ''' </summary>
    Private Sub UpdateConnectionStateErrorProvider(ByVal connectionState As CscDatabaseConnectionState)
        Select Case connectionState
            Case CscDatabaseConnectionState.csdbConnectionError
                ep1.SetError(cbConnection, My.Resources.dlgDatabaseSqlSettings_lng.The_Connection_String_is_invalid)
                Exit Select
            Case CscDatabaseConnectionState.csdbConnectionValid
                ep1.SetError(cbConnection, "")
                Exit Select
            Case Else
                Exit Select

        End Select
    End Sub

    ''' <summary>
    ''' With no selection it marks the database state as a connection error without contacting the
    ''' database. Otherwise DBGeneral tests the connection string and the result is stored on the
    ''' database. The cursor is restored to its value on entry, so a caller that set WaitCursor
    ''' keeps it.
    ''' </summary>
    Private Function CheckConnection() As Boolean
        Dim bRet As Boolean
        Dim _Cursor As System.Windows.Forms.Cursor = Me.Cursor
        If cbConnection.SelectedItem Is Nothing Then
            ep1.SetError(cbConnection, String.Empty)
            ep1.SetError(cbTableViewName, String.Empty)
            m_oDatabase.ConnectionState = CscDatabaseConnectionState.csdbConnectionError
            bRet = False
        Else
            Me.Cursor = Cursors.WaitCursor
            Dim connection As CscConnection = CType(cbConnection.SelectedItem.DataValue, CscConnection)
            Dim oDbGeneral As New DBGeneral(connection.ConnectionString1, connection.ConnectionType)

            If Not oDbGeneral.checkConnection() Then
                m_oDatabase.ConnectionState = CscDatabaseConnectionState.csdbConnectionError
                bRet = False
            Else
                m_oDatabase.ConnectionState = CscDatabaseConnectionState.csdbConnectionValid
                bRet = True
            End If
            UpdateConnectionStateErrorProvider(m_oDatabase.ConnectionState)
        End If

        Me.Cursor = _Cursor
        Return bRet
    End Function



    ''' <summary>
    ''' Load fires only once ShowDialog runs, after InitDialogFromObject, so the values set there do
    ''' not count as user changes.
    ''' </summary>
    Private Sub dlgDatabaseSqlSettings_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        m_bDuringLoad = False
    End Sub

    ''' <summary>
    ''' Enter with the list closed validates and previews when there is no preview yet or the text
    ''' is unconfirmed; otherwise it acts like OK.
    ''' </summary>
    Private Sub cbTableViewName_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles cbTableViewName.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Not cbTableViewName.Editor.IsDroppedDown Then
                If dgvDataTableviewer.DataSource Is Nothing Or m_bCBTextChanged Then
                    m_bCBTextChanged = False
                    If checkTableName() Then
                        fillDataView()
                    End If
                Else
                    btnOK_Click(sender, e)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' On success it previews only if fillData is set; on failure the grid is emptied.
    ''' </summary>
    Private Sub validateCombo(ByVal fillData As Boolean)

        If checkTableName() Then
            If fillData Then fillDataView()
        Else
            dgvDataTableviewer.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Any edit makes the current preview stale and marks the text as unconfirmed.
    ''' </summary>
    Private Sub cbTableViewName_TextChanged(sender As System.Object, e As System.EventArgs) Handles cbTableViewName.TextChanged
        m_bCBTextChanged = True
        dgvDataTableviewer.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' After clearing, no item is selected and the text is empty, so RefreshTablesViews reloads the
    ''' list for the new connection with nothing reselected.
    ''' </summary>
    Private Sub cbConnection_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbConnection.SelectionChanged
        clearTablesandViews()
        RefreshTablesViews()
    End Sub

    Private Sub dgvDataTableviewer_Click(sender As System.Object, e As System.EventArgs) Handles dgvDataTableviewer.Click

        ' Clicking an empty grid validates the typed name and loads its preview, and shows any
        ' exception from that path in a message box.
        If dgvDataTableviewer.DataSource Is Nothing Then
            Try
                Me.Cursor = Cursors.WaitCursor
                validateCombo(True)
            Catch ex As Exception


                Dim sMsg As String
                sMsg = String.Format(My.Resources.dlgDatabaseSqlSettings_lng.Failed_to_retrieve_data_for_selected_table_view) & vbLf & vbLf & ex.Message
                MessageBox.Show(sMsg, oIApplication.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)

            Finally
                Me.Cursor = Cursors.Default

            End Try
        End If

    End Sub


End Class
