' Modal settings dialog that edits the remote fuzzy-search connection of a CscDatabase. It covers
' host 0 (name, port, instance, mode and credentials), the database name on that server, and the
' alternative hosts stored behind it. Connection tests build a short-lived CscDatabase through
' CreateTempDB and probe that, so the caller's m_oDatabase is written only by SaveValues on OK,
' the database combo's handler, the Cancel restore and the empty-host seeding in
' InitDialogFromObject. SetUIState picks the control layout for one of four states.
' m_bIgnoreUIEvents keeps handlers from marking changes while controls are filled in code. Callers
' open the form through ShowNewDatabase or ShowDatabaseSettings, which set m_oDatabase before
' InitDialogFromObject reads it, and recently used servers are kept in a pipe-separated registry
' value offered by the host combo.
Imports System.Windows.Forms
Imports Galtarix.Cascade.Project
Imports Infragistics.Win.UltraWinGrid
Imports Galtarix.Transformation.Shared.Registry
Imports Galtarix.ProjectExtension.Classes

Public NotInheritable Class dlgDatabaseSettingsRemoteFuzzy
    Inherits Form

    ''' <summary>
    ''' Outcome of TestConnection. OK means the server answered and holds the configured database.
    ''' Ignore means the user chose to go on after a failure message. Cancel means the user
    ''' declined, and ShowDatabaseSettings then returns False without showing the form.
    ''' </summary>
    Public Enum EOpenDBDlgResult
        OK
        Cancel
        Ignore
    End Enum

    ''' <summary>
    ''' States passed to SetUIState. Each one selects a method that rearranges the controls, and
    ''' DetectUIState derives one of the first three from a temporary database.
    ''' </summary>
    Public Enum eUIState
        NotConnected
        ConnectedAndDBSelected
        ConnectedButNoDBSelected
        NoHostSelected
    End Enum

    ''' <summary>
    ''' Help topic passed to ShowHelp by the Help button and by F1.
    ''' </summary>
    Private Const HELP_CONTEXT_ID As Integer = 3205

    'objects
    Private m_oDatabase As CscDatabase
    ''' <summary>
    ''' Instance and mode of host 0, kept here because the form has no control for them; SaveValues
    ''' and the alternative-hosts dialog write them back.
    ''' </summary>
    Private _instanceName As String
    Private _remoteFuzzyDatabaseMode As CscRemoteFuzzyDBMode
    ''' <summary>
    ''' Filled by LoadRecentServerNamesFromRegistry and reordered by StoreRecentServerConnection;
    ''' the host combo lists these items.
    ''' </summary>
    Private m_RecentServerNames As List(Of ServerItem)
    'helper variables
    Private m_bChanged As Boolean = False
    ''' <summary>
    ''' Starts True so value changes raised while the form is built and first filled don't set
    ''' m_bChanged. InitDialogFromObject clears it at its end, and SetUIState raises it again around
    ''' each layout change.
    ''' </summary>
    Private m_bIgnoreUIEvents As Boolean = True
    'variables for modified params
    Private m_AltServers As List(Of FuzzyDatabaseHost)
    ''' <summary>
    ''' Nothing means the current user is used, which ShowCredentialSettings sets when
    ''' UseCurrentUser is chosen; otherwise it holds the user name and password for host 0.
    ''' </summary>
    Private _currentCredentials As CscNetworkCredential = Nothing
    ''' <summary>
    ''' Shows the dialog for a database being created. It skips the initial connection test and
    ''' returns True on OK regardless of m_bChanged, unlike ShowDatabaseSettings.
    ''' </summary>
    Public Function ShowNewDatabase(owner As System.Windows.Forms.IWin32Window, oDatabase As CscDatabase) As Boolean
        'set members
        m_oDatabase = oDatabase

        ' Must follow the assignment above, since InitDialogFromObject reads m_oDatabase and
        ' throws unless it is a remote fuzzy database.
        InitDialogFromObject()

        'set dialogtext
        Text = String.Format(dlgDatabaseSettingsRemoteFuzzy_lng.DialogCaption, m_oDatabase.Name)

        'show dialog
        Dim dlgResult As DialogResult = Me.ShowDialog(owner)

        'reset member app
        m_oDatabase = Nothing

        If dlgResult = DialogResult.OK Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Marks the caption with an asterisk placed one character after the database name. Example:
    ''' caption "Settings for Sales (remote)" with name "Sales" puts the name at 13, and 13 + 5 + 1
    ''' = 19 gives "Settings for Sales *(remote)". The caption must keep at least one character
    ''' after the name, or Insert receives an index past the string's end and throws.
    ''' </summary>
    Private Sub SetTitleAsModified()
        Dim localTitle As String
        localTitle = String.Format(dlgDatabaseSettingsRemoteFuzzy_lng.DialogCaption, m_oDatabase.Name)
        Dim iPos As Integer
        iPos = localTitle.IndexOf(m_oDatabase.Name, StringComparison.Ordinal)
        iPos += m_oDatabase.Name.Length + 1
        Me.Text = localTitle.Insert(iPos, "*")
    End Sub
    ''' <summary>
    ''' Lists the databases of host 0 of oDB after a placeholder entry, so server database i sits at
    ''' combo index i + 1. The entry equal to sSelectedDatabase is selected when DatabaseExists
    ''' confirms it. A requested name that is no longer on the server falls back to the placeholder
    ''' and marks the dialog modified.
    ''' </summary>
    Private Sub FillDatabaseList(oDB As CscDatabase, sSelectedDatabase As String)
        Dim nIndex As Integer = 0

        cbDatabaseName.Items.Clear()
        cbDatabaseName.Items.Add(dlgDatabaseSettingsRemoteFuzzy_lng.NoDBSelected)

        Dim i As Integer
        Try
            For i = 0 To oDB.GetADBSDatabaseCount(0) - 1
                cbDatabaseName.Items.Add(oDB.GetADBSDatabaseName(0, i))

                ' A name not found leaves nIndex at 0, the placeholder.
                If sSelectedDatabase = cbDatabaseName.Items(i + 1).ToString Then nIndex = i + 1
            Next

        Catch
            ' If the server list cannot be read, the placeholder is selected, and no change flag
            ' is set here.
            cbDatabaseName.SelectedItem = cbDatabaseName.Items(0)
            Return
        End Try

        ' Parsed as (sSelectedDatabase = NoDBSelected) = False, so this branch runs when a real
        ' name was asked for.
        If sSelectedDatabase = dlgDatabaseSettingsRemoteFuzzy_lng.NoDBSelected = False Then
            ' DatabaseExists reads the server list again; the index found in the loop above is
            ' used only when it confirms.
            If DatabaseExists(sSelectedDatabase, oDB) Then
                cbDatabaseName.SelectedItem = cbDatabaseName.Items(nIndex)
            Else
                cbDatabaseName.SelectedItem = cbDatabaseName.Items(0)
                m_bChanged = True
                'set modification flags
                SetTitleAsModified()
            End If
        Else
            cbDatabaseName.SelectedItem = cbDatabaseName.Items(0)
        End If
    End Sub
    ''' <summary>
    ''' Copies every search/replacement pair of the database into dgSubstitution in order, replacing
    ''' any rows shown before.
    ''' </summary>
    Private Sub FillSubstitutionPairs(cscDatabase As CscDatabase)

        'Clear all rows
        dgSubstitution.Rows.Clear()

        'Process pairs
        For i As Integer = 0 To cscDatabase.SubstitutionPairCount - 1

            'Create string array for search string and replacement text
            Dim slArray(2) As String

            'Get the pair
            cscDatabase.GetSubstitutionPair(i, slArray(0), slArray(1))

            'Add row with search string and replacement text
            dgSubstitution.Rows.Add(slArray(0), slArray(1))
        Next


    End Sub
    ''' <summary>
    ''' Opens the dialog for an existing database after TestConnection has probed its host. It
    ''' returns True only when the user confirms with OK and something was changed, either in the
    ''' dialog or as already reported by ADBSCheckForSettingChanges.
    ''' </summary>
    Public Function ShowDatabaseSettings(owner As System.Windows.Forms.IWin32Window, oDatabase As CscDatabase) As Boolean
        'set members
        m_oDatabase = oDatabase
        'evaluate connection for change the ui state
        Dim result As EOpenDBDlgResult = TestConnection()

        ' Cancel from TestConnection means the form is never shown.
        If result = EOpenDBDlgResult.Cancel Then
            Return False
        ElseIf result = EOpenDBDlgResult.OK Then
            InitDialogFromObject()
        ElseIf result = EOpenDBDlgResult.Ignore Then
            ' After a failed probe or a missing database, the dialog opens in the no-database
            ' layout when the host answers, or disconnected otherwise.
            InitDialogFromObject(True)
        End If

        'set dialogtext
        If result = EOpenDBDlgResult.OK AndAlso m_oDatabase.ADBSCheckForSettingChanges() Then
            m_bChanged = True

            'set modification flags
            SetTitleAsModified()
        Else
            Me.Text = String.Format(dlgDatabaseSettingsRemoteFuzzy_lng.DialogCaption, m_oDatabase.Name)
        End If

        ' Picking a database in the combo writes host 0 and the database name at once, so Cancel
        ' puts back what they held when the dialog opened.
        Dim sOldHostname As String = Nothing
        Dim nOldPort As Integer
        ' Captured only when host 0 exists; sOldHostname staying Nothing tells the Cancel branch
        ' below to leave host 0 alone.
        If m_oDatabase.GetADBSHostCount > 0 Then
            sOldHostname = m_oDatabase.GetADBSHostname(0)
            nOldPort = m_oDatabase.GetADBSDatabasePort(0)
        End If
        Dim sOldDatabaseName As String = m_oDatabase.ADBSDatabaseName

        Dim dlgResult = Me.ShowDialog(owner)

        ' Closing the window also ends ShowDialog with Cancel, so that path restores the values as
        ' well.
        If dlgResult = DialogResult.Cancel Then
            If sOldHostname IsNot Nothing Then
                m_oDatabase.SetADBSHostname(0, sOldHostname)
                m_oDatabase.SetADBSDatabasePort(0, nOldPort)
            End If
            m_oDatabase.ADBSDatabaseName = sOldDatabaseName
            Return False
        Else
            ' m_bChanged covers user edits and the initial settings check; OK without changes
            ' still returns False.
            If m_bChanged Then
                Return True
            Else
                Return False
            End If
        End If
    End Function
    ''' <summary>
    ''' Probes host 0 of m_oDatabase itself under a wait cursor and turns the outcome into
    ''' EOpenDBDlgResult by asking the user whether to go on. An exception from the probe is caught
    ''' so its message can be shown instead of the generic server text.
    ''' </summary>
    Private Function TestConnection() As EOpenDBDlgResult
        Dim OldCursor As Cursor = Cursor
        Dim dlgResult As DialogResult
        Cursor = Cursors.WaitCursor

        Dim bProbeOk As Boolean
        Dim probeException As Exception = Nothing

        Try
            'try to make the connection to the database host
            bProbeOk = m_oDatabase.ADBSProbeForServerByIndex(0)
        Catch ex As Exception
            probeException = ex
            bProbeOk = False
        End Try

        ' Restored before any message box so no wait cursor shows while the user answers.
        Cursor = OldCursor

        'db exists, connection successfully made
        If bProbeOk Then
            'check for db
            If DatabaseExists(m_oDatabase.ADBSDatabaseName, m_oDatabase) Then
                Return EOpenDBDlgResult.OK
            Else
                ' Both failure messages offer OK to continue anyway (Ignore) or Cancel to abort
                ' opening.
                dlgResult = MessageBox.Show(String.Format(dlgDatabaseSettingsRemoteFuzzy_lng.DBDoesNotExist & vbCrLf & vbCrLf & dlgDatabaseSettingsRemoteFuzzy_lng.OkCancel, m_oDatabase.ADBSDatabaseName), MsgBoxTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)

                If dlgResult = DialogResult.OK Then
                    Return EOpenDBDlgResult.Ignore
                ElseIf dlgResult = DialogResult.Cancel Then
                    Return EOpenDBDlgResult.Cancel
                End If
            End If
        Else
            Dim errorMessage As String
            ' Without an exception the probe simply returned False, so the generic text naming
            ' host 0 is shown.
            If probeException Is Nothing Then
                errorMessage = String.Format(dlgDatabaseSettingsRemoteFuzzy_lng.ServerDoesNotExist, m_oDatabase.GetADBSHostname(0))
            Else
                errorMessage = probeException.Message
            End If

            dlgResult = MessageBox.Show(errorMessage, MsgBoxTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)

            If dlgResult = DialogResult.OK Then
                Return EOpenDBDlgResult.Ignore
            ElseIf dlgResult = DialogResult.Cancel Then
                Return EOpenDBDlgResult.Cancel
            End If
        End If
    End Function
    ''' <summary>
    ''' Loads host 0 into the host and port controls and hosts 1 and up into m_AltServers, then
    ''' probes the host to choose the start state. With bRemoveDB True, a reachable server still
    ''' opens without the stored database selected. Events are ignored for the whole run, so filling
    ''' controls doesn't mark the dialog modified.
    ''' </summary>
    Private Sub InitDialogFromObject(Optional bRemoveDB As Boolean = False)
        m_bIgnoreUIEvents = True

        'is it a remote fuzzy database
        If Not m_oDatabase.DatabaseType = CscDatabaseType.cdbTypeRemoteFuzzySearch Then
            Throw New Exception("this dialog only works for remote fuzzy databases")
        End If

        ' Must come before the host combo is filled below, which iterates m_RecentServerNames.
        LoadRecentServerNamesFromRegistry()

        'load the port number of the first database
        If m_oDatabase.GetADBSHostCount > 0 Then
            nudPort.Value = CType(m_oDatabase.GetADBSDatabasePort(0), Decimal)
            cmbHostname.Text = m_oDatabase.GetADBSHostname(0)
            _instanceName = m_oDatabase.GetADBSInstance(0)
            _remoteFuzzyDatabaseMode = m_oDatabase.GetADBSDBMode(0)
            _currentCredentials = m_oDatabase.GetHostCredentials(0)

            ' With a single host m_AltServers stays as it was, which for a fresh dialog is the
            ' empty list from the constructor.
            If m_oDatabase.GetADBSHostCount > 1 Then
                m_AltServers = New List(Of FuzzyDatabaseHost)()
                For i As Integer = 1 To m_oDatabase.GetADBSHostCount - 1
                    ' Each extra host keeps its own port, mode, instance and credentials in index
                    ' order, so SaveValues can append them back in the same order.
                    m_AltServers.Add(New FuzzyDatabaseHost(m_oDatabase.GetADBSHostname(i), m_oDatabase.GetADBSDatabasePort(i), m_oDatabase.GetADBSDBMode(i), m_oDatabase.GetADBSInstance(i), m_oDatabase.GetHostCredentials(i)))
                Next
            End If
        Else
            ' A database without hosts gets an empty host 0 on port 22000 added to m_oDatabase, so
            ' the index-0 accessors used throughout the dialog have a host to read and write.
            nudPort.Value = 22000
            cmbHostname.Text = String.Empty

            m_oDatabase.ADBSAddHostWithCredentials(cmbHostname.Text, Convert.ToInt32(nudPort.Value), CscRemoteFuzzyDBMode.cscRemoteFuzzyDBModeEnd, String.Empty, _currentCredentials)

            _instanceName = String.Empty
            _remoteFuzzyDatabaseMode = CscRemoteFuzzyDBMode.cscRemoteFuzzyDBModeEnd
        End If

        'fill listbox for db selection
        cmbHostname.Items.Clear()

        For Each curServer As ServerItem In m_RecentServerNames
            cmbHostname.Items.Add(curServer)
        Next

        'fill combobox for db selection
        cbDatabaseName.Items.Clear()
        ' The combo holds only the placeholder and, if set, the stored name; the full server list
        ' is loaded when the state layout below is applied.
        cbDatabaseName.Items.Add(dlgDatabaseSettingsRemoteFuzzy_lng.NoDBSelected)

        If String.IsNullOrEmpty(m_oDatabase.ADBSDatabaseName) Then
            cbDatabaseName.SelectedItem = cbDatabaseName.Items(0)
        Else
            cbDatabaseName.Items.Add(m_oDatabase.ADBSDatabaseName)
            cbDatabaseName.SelectedItem = cbDatabaseName.Items(1)
        End If

        ' A name passing the host-name check is probed with the credentials stored on host 0; an
        ' empty or malformed name opens disconnected without any network call.
        If HostNameIsValid(cmbHostname.Text) Then
            Dim credential As CscNetworkCredential = m_oDatabase.GetHostCredentials(0)
            If ProbeCurrentHost(credential).Success Then
                If bRemoveDB Then
                    'the connection could not be established, fallback to this state only
                    SetUIState(eUIState.ConnectedButNoDBSelected)
                Else
                    'set the state
                    If Not String.IsNullOrEmpty(cbDatabaseName.SelectedItem.ToString) And Not cbDatabaseName.SelectedItem.ToString = dlgDatabaseSettingsRemoteFuzzy_lng.NoDBSelected Then
                        SetUIState(eUIState.ConnectedAndDBSelected)
                    Else
                        SetUIState(eUIState.ConnectedButNoDBSelected)
                    End If
                End If
            Else
                SetUIState(eUIState.NotConnected)
            End If
        Else
            SetUIState(eUIState.NotConnected)
        End If

        m_bIgnoreUIEvents = False
    End Sub

    ''' <summary>
    ''' Probes whatever host and port are currently in the controls, not the values stored in
    ''' m_oDatabase.
    ''' </summary>
    Private Function ProbeCurrentHost(credential As CscNetworkCredential) As RemoteDatabaseProbeResult
        Return Probe(cmbHostname.Text, Convert.ToInt32(nudPort.Value), credential)
    End Function

    ''' <summary>
    ''' Edits _currentCredentials through CredentialSettingsDialog, prefilled when credentials
    ''' exist. On OK the new credentials are stored first and then tested against the host in the
    ''' form. A failed test shows a message and returns before the dialog is marked modified, though
    ''' the new credentials remain in _currentCredentials.
    ''' </summary>
    Private Sub ShowCredentialSettings()
        Dim dialog As New Forms.CredentialSettingsDialog

        If _currentCredentials IsNot Nothing Then
            dialog.UseCurrentUser = False
            dialog.Username = _currentCredentials.UserName
            dialog.Password = _currentCredentials.Password
        End If

        Dim result = dialog.ShowDialog()
        If result = DialogResult.OK Then
            'take the credentials or revert to our own
            If dialog.UseCurrentUser Then
                _currentCredentials = Nothing
            Else
                If _currentCredentials Is Nothing Then
                    ' A new object is needed when switching away from the current user, since
                    ' Nothing can't take a user name.
                    _currentCredentials = New CscNetworkCredential
                End If

                _currentCredentials.UserName = dialog.Username
                _currentCredentials.Password = dialog.Password
            End If

            dialog.Dispose()

            'test the new credentials against the server
            If cmbHostname.Text.Length > 0 Then
                Dim probeResult As RemoteDatabaseProbeResult = Probe(cmbHostname.Text, Convert.ToInt32(nudPort.Value), _currentCredentials)
                If Not probeResult.Success Then
                    If probeResult.RelatedException Is Nothing OrElse String.IsNullOrEmpty(probeResult.RelatedException.Message) Then
                        MessageBox.Show(dlgDatabaseSettingsRemoteFuzzy_lng.CannotConnect, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return
                    End If

                    MessageBox.Show(probeResult.RelatedException.Message, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If
            End If

            'adjust items that may have changed
            m_bChanged = True

            SetTitleAsModified()
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when host 0 of oDatabase lists a database named sDBName. It returns False
    ''' at once when oDatabase's own database name equals the placeholder text, and any exception
    ''' while listing counts as not found.
    ''' </summary>
    Private Function DatabaseExists(sDBName As String, oDatabase As CscDatabase) As Boolean
        Dim bRetVal As Boolean = False

        'check name 
        Try
            If oDatabase.ADBSDatabaseName = dlgDatabaseSettingsRemoteFuzzy_lng.NoDBSelected Then
                Return False
            End If

            'get all databases on the current host
            Try
                'check if the specified database exists
                Dim i As Integer
                ' Listing needs a reachable host and may throw; the catch below turns that into
                ' False.
                For i = 0 To oDatabase.GetADBSDatabaseCount(0) - 1
                    If oDatabase.GetADBSDatabaseName(0, i) = sDBName Then
                        Return True
                    End If
                Next i
            Catch
                Return False
            End Try
        Catch
            Return False
        End Try

        ' Reached only when no listed name matched.
        Return bRetVal
    End Function
    ''' <summary>
    ''' Derives the state from host 0 and the database name of oDB without changing any control.
    ''' Example: port 0 gives NotConnected with no probe; a reachable host with an empty or
    ''' placeholder name gives ConnectedButNoDBSelected; a reachable host lacking the named database
    ''' gives NotConnected. Probes use _currentCredentials, not credentials stored on oDB.
    ''' </summary>
    Private Function DetectUIState(oDB As CscDatabase) As eUIState
        If String.IsNullOrEmpty(oDB.GetADBSHostname(0)) Or oDB.GetADBSDatabasePort(0) <= 0 Then
            ''no host connected
            Return eUIState.NotConnected
        Else
            ''check if there is a correct identifier for a server
            ''check if the host provides the db
            If Probe(oDB.GetADBSHostname(0), oDB.GetADBSDatabasePort(0), _currentCredentials).Success Then
                ''evaluate what the current state is or if another state must be forced

                'Is any database selected?
                If String.IsNullOrEmpty(oDB.ADBSDatabaseName) Or oDB.ADBSDatabaseName = dlgDatabaseSettingsRemoteFuzzy_lng.NoDBSelected Then
                    'No db selected
                    Return eUIState.ConnectedButNoDBSelected
                Else
                    If DatabaseExists(oDB.ADBSDatabaseName, oDB) Then
                        'a db is selected
                        Return eUIState.ConnectedAndDBSelected
                    Else
                        Return eUIState.NotConnected
                    End If
                End If
            Else
                Return eUIState.NotConnected
            End If
        End If
    End Function
    ''' <summary>
    ''' Applies a state's layout with UI events suppressed, then puts back the previous flag value
    ''' rather than False, so it nests inside InitDialogFromObject and other suppressed sections.
    ''' The layout methods for ConnectedButNoDBSelected and NoHostSelected call back in with
    ''' NotConnected to reset the controls first.
    ''' </summary>
    Private Sub SetUIState(uiState As eUIState)
        Dim tempbIgnoreUIEvents = m_bIgnoreUIEvents
        m_bIgnoreUIEvents = True
        If uiState = eUIState.ConnectedAndDBSelected Then
            ReadFromConnectedDatabase()
        ElseIf uiState = eUIState.NotConnected Then
            AdjustControlsForNotConnected()
        ElseIf uiState = eUIState.ConnectedButNoDBSelected Then
            GetDatabasesFromHost()
        ElseIf uiState = eUIState.NoHostSelected Then
            AdjustControlsForNoHostSelected()
        End If
        m_bIgnoreUIEvents = tempbIgnoreUIEvents
    End Sub
    ''' <summary>
    ''' Starts from the disconnected layout, then disables the Connect button too, since there is no
    ''' host to connect to.
    ''' </summary>
    Private Sub AdjustControlsForNoHostSelected()
        SetUIState(eUIState.NotConnected)
        btaAltHosts.Enabled = False
        btnConnect.Text = dlgDatabaseSettingsRemoteFuzzy_lng.Connect
        btnConnect.Enabled = False
        ssLblOne.Text = dlgDatabaseSettingsRemoteFuzzy_lng.Disconnected
        UpdateAlthostsStatusbar()
        btnServerDiscovery.Enabled = True
    End Sub

    ''' <summary>
    ''' Resets to the disconnected layout, then probes the host in the form and, on success, fills
    ''' the database list from a temporary database and locks host and port. On failure the form
    ''' stays disconnected and a message shows the probe's exception text, or the generic text when
    ''' there is none.
    ''' </summary>
    Private Sub GetDatabasesFromHost()
        SetUIState(eUIState.NotConnected)
        btaAltHosts.Enabled = False

        Dim probeResult As RemoteDatabaseProbeResult = Probe(cmbHostname.Text, Convert.ToInt32(nudPort.Value), _currentCredentials)
        If probeResult.Success Then
            Dim db = CreateTempDB(cmbHostname.Text, String.Empty, Convert.ToInt32(nudPort.Value), _currentCredentials)

            ' Passing the placeholder as the wanted name makes FillDatabaseList select the
            ' placeholder without marking the dialog modified.
            FillDatabaseList(db, dlgDatabaseSettingsRemoteFuzzy_lng.NoDBSelected)

            cbDatabaseName.Enabled = True
            ssLblOne.Text = dlgDatabaseSettingsRemoteFuzzy_lng.Connected
            btnConnect.Text = dlgDatabaseSettingsRemoteFuzzy_lng.Disconnect
            btnServerDiscovery.Enabled = False
            UpdateAlthostsStatusbar()

            cmbHostname.Enabled = False
            nudPort.Enabled = False

            ' The temporary database's hosts are reset once its list has been read, as in Probe
            ' and ShowDatabaseContent.
            db.ADBSResetHosts()
            db = Nothing
        Else
            If probeResult.RelatedException Is Nothing OrElse String.IsNullOrEmpty(probeResult.RelatedException.Message) Then
                MessageBox.Show(dlgDatabaseSettingsRemoteFuzzy_lng.CannotConnect, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            MessageBox.Show(probeResult.RelatedException.Message, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
    ''' <summary>
    ''' Returns every control to its empty, editable disconnected form: host and port unlocked,
    ''' settings groups disabled, grids and options cleared and the database combo reduced to the
    ''' placeholder. It neither probes nor touches m_oDatabase.
    ''' </summary>
    Private Sub AdjustControlsForNotConnected()
        btaAltHosts.Enabled = False

        gbFieldNames.Enabled = False
        gbImportSettings.Enabled = False
        gbStringSubst.Enabled = False

        cbDatabaseName.Enabled = False

        'reset the control
        'item of the listbox
        cbDatabaseName.Items.Clear()
        cbDatabaseName.Items.Add(dlgDatabaseSettingsRemoteFuzzy_lng.NoDBSelected)
        cbDatabaseName.SelectedItem = cbDatabaseName.Items(0)

        'fill listbox for db selection
        cmbHostname.Enabled = True
        nudPort.Enabled = True

        ' Indeterminate shows the lower-case setting as unknown while no database has been read.
        chkConvToLCase.CheckState = CheckState.Indeterminate
        txtAdditionalDel.Value = String.Empty
        cbTabInWordSeperators.Checked = False
        cbSpaceInWordSeperators.Checked = False
        cbSpaceInCharactersToIgnore.Checked = False
        txtDelChars.Value = String.Empty

        dgFields.DataSource = Nothing
        dgFields.Rows.Clear()
        dgFields.Columns.Clear()
        dgSubstitution.Rows.Clear()

        ssLblOne.Text = dlgDatabaseSettingsRemoteFuzzy_lng.Disconnected
        UpdateAlthostsStatusbar()
        btnConnect.Text = dlgDatabaseSettingsRemoteFuzzy_lng.Connect
        btnServerDiscovery.Enabled = True
    End Sub
    ''' <summary>
    ''' Probes the host in the form and shows the database's content on success; on failure the
    ''' controls stay as they were and only a message is shown.
    ''' </summary>
    Private Sub ReadFromConnectedDatabase()
        Dim probeResult As RemoteDatabaseProbeResult = ProbeCurrentHost(_currentCredentials)
        If probeResult.Success Then
            ShowDatabaseContent()
        Else
            If probeResult.RelatedException Is Nothing OrElse String.IsNullOrEmpty(probeResult.RelatedException.Message) Then
                MessageBox.Show(dlgDatabaseSettingsRemoteFuzzy_lng.CannotConnect, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            MessageBox.Show(probeResult.RelatedException.Message, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
    ''' <summary>
    ''' Reads a temporary database built from the host in the form and copies its database list,
    ''' fields, substitution pairs and text options into the controls, then switches to the
    ''' connected layout. Fields and pairs are loaded only when a real database is selected.
    ''' </summary>
    Private Sub ShowDatabaseContent()
        'the connection could be established
        btaAltHosts.Enabled = True

        Dim db = CreateTempDB(cmbHostname.Text, String.Empty, Convert.ToInt32(nudPort.Value), _currentCredentials)

        gbFieldNames.Enabled = True
        gbImportSettings.Enabled = True
        gbStringSubst.Enabled = True

        'Add databases from hostname
        FillDatabaseList(db, cbDatabaseName.SelectedItem.ToString)

        cbDatabaseName.Enabled = True

        cmbHostname.Enabled = False
        nudPort.Enabled = False

        'db selected and existing
        If cbDatabaseName.SelectedItem.ToString <> dlgDatabaseSettingsRemoteFuzzy_lng.NoDBSelected Then
            ' The name is set on the temporary database only, so the reads below come from it and
            ' m_oDatabase stays unchanged.
            db.ADBSDatabaseName = cbDatabaseName.SelectedItem.ToString
            FillFieldList(db)
            FillSubstitutionPairs(db)
        End If

        ' IgnoreCase maps to a plain checked or unchecked state, replacing the Indeterminate of
        ' the disconnected layout.
        If db.IgnoreCase Then
            chkConvToLCase.CheckState = CheckState.Checked
        Else
            chkConvToLCase.CheckState = CheckState.Unchecked
        End If

        Dim sAdditionalSep As String = db.AdditionalDelimiterChars

        ' Tab and space are shown as check boxes rather than in the text box. Example: ";" & Tab &
        ' " ," ticks both boxes and leaves ";," in txtAdditionalDel.
        If sAdditionalSep.Contains(ControlChars.Tab) Then
            sAdditionalSep = sAdditionalSep.Replace(ControlChars.Tab, "")
            cbTabInWordSeperators.Checked = True
        Else
            cbTabInWordSeperators.Checked = False
        End If

        If sAdditionalSep.Contains(" ") Then
            sAdditionalSep = sAdditionalSep.Replace(" ", "")
            cbSpaceInWordSeperators.Checked = True
        Else
            cbSpaceInWordSeperators.Checked = False
        End If

        txtAdditionalDel.Text = sAdditionalSep

        Dim sRemoveChars As String = db.RemoveChars
        ' Characters to ignore are split the same way: spaces move to cbSpaceInCharactersToIgnore
        ' and the rest goes to txtDelChars.
        If sRemoveChars.Contains(" ") Then
            sRemoveChars = sRemoveChars.Replace(" ", "")
            cbSpaceInCharactersToIgnore.Checked = True
        Else
            cbSpaceInCharactersToIgnore.Checked = False
        End If

        txtDelChars.Text = sRemoveChars

        Dim delimiterChars As String = db.DelimiterChars
        'set ui for alternative hosts
        UpdateAlthostsStatusbar()
        ssLblOne.Text = dlgDatabaseSettingsRemoteFuzzy_lng.Connected
        btnConnect.Text = dlgDatabaseSettingsRemoteFuzzy_lng.Disconnect
        btnServerDiscovery.Enabled = False

        db.ADBSResetHosts()
    End Sub

    ''' <summary>
    ''' Shows the alternative-host count in the status bar and hides the label when m_AltServers is
    ''' empty.
    ''' </summary>
    Private Sub UpdateAlthostsStatusbar()
        If m_AltServers.Count = 0 Then
            ssLblAltHosts.Visible = False
        Else
            ssLblAltHosts.Visible = True
            ssLblAltHosts.Text = String.Format(dlgDatabaseSettingsRemoteFuzzy_lng.AltHostsConfigured, m_AltServers.Count)
        End If
    End Sub
    ''' <summary>
    ''' Builds an online, single-host CscDatabase named "dummy" so a server can be probed or read
    ''' without touching m_oDatabase; callers reset its hosts after use.
    ''' </summary>
    Private Function CreateTempDB(sHostName As String, sInstanceName As String, nPort As Integer, credential As CscNetworkCredential) As CscDatabase
        Dim db As New CscDatabase

        db.Name = "dummy"
        db.DatabaseType = CscDatabaseType.cdbTypeRemoteFuzzySearch
        db.ADBSOffline = False
        db.ADBSAddHostWithCredentials(sHostName, nPort, CscRemoteFuzzyDBMode.cscRemoteFuzzyDBModeEnd, sInstanceName, credential)
        Return db
    End Function

    ''' <summary>
    ''' Shows up to the first 10 records of the selected database in dgFields and styles each column
    ''' header by field type and filter use. GetADBSFirstLines returns the values as one flat array
    ''' in row order, which is split into rows of FieldCount values. A database that DatabaseExists
    ''' doesn't confirm leaves the grid untouched.
    ''' </summary>
    Private Sub FillFieldList(oDatabase As CscDatabase)
        'check if database exists
        If Not DatabaseExists(oDatabase.ADBSDatabaseName, oDatabase) Then
            Return
        End If

        'evaluate number of fields
        Dim iNOfFields As Integer = oDatabase.FieldCount

        'evaluate number of lines returned
        Dim iNOfLines As Integer = 10 'read only the first lines

        'Call ADBSGetFirstLines to fill all fields for all lines
        Dim aFirstLines As String() = oDatabase.GetADBSFirstLines(oDatabase.ADBSDatabaseName, iNOfLines)

        'make ONE array of arrays
        Dim aFields As List(Of List(Of String)) = New List(Of List(Of String))
        ' Example: 3 fields and 30 values give 10 rows, and row 2, field 1 is read from index 1 +
        ' 2 × 3 = 7.
        Dim iLineCount As Integer = CInt(aFirstLines.Length / iNOfFields)

        For iRowCount As Integer = 0 To iLineCount - 1 Step 1
            Dim aFieldsInLine As List(Of String) = New List(Of String)

            For iFieldCount As Integer = 0 To iNOfFields - 1 Step 1
                aFieldsInLine.Add(aFirstLines(iFieldCount + iRowCount * iNOfFields))
            Next

            aFields.Add(aFieldsInLine)
        Next

        'create table
        Dim retVal As DataTable = New DataTable()
        Dim drCurrentRow As DataRow = Nothing

        'create the columns
        For iColCount As Integer = 0 To iNOfFields - 1 Step 1
            retVal.Columns.Add(oDatabase.FieldName(iColCount))
        Next

        'fill the table
        For iRowCount As Integer = 0 To iLineCount - 1 Step 1
            drCurrentRow = retVal.NewRow()

            For iFieldCount As Integer = 0 To iNOfFields - 1 Step 1
                drCurrentRow.Item(iFieldCount) = aFields(iRowCount)(iFieldCount)
            Next

            retVal.Rows.Add(drCurrentRow)
        Next

        ' The DataTable replaces whatever source the grid had; its columns are then styled by
        ' index, so grid column i matches field i.
        dgFields.DataSource = retVal


        dgFields.EnableHeadersVisualStyles = False

        'set fields-options
        For iFieldCount As Integer = 0 To iNOfFields - 1 Step 1
            ' Numeric fields get an italic header and a grey italic body; filter fields get a bold
            ' header on light blue; a numeric filter field gets bold italic and both tooltip
            ' lines. A text field not used for filtering keeps the default style and no tooltip.
            Dim isNotNumeric As Boolean = Not (oDatabase.FieldType(iFieldCount) = CscDatabaseFieldType.cdbFieldTypeNumber)
            Dim isusedforfiltering As Boolean

            Try
                isusedforfiltering = oDatabase.FieldIsUsedForFiltering(iFieldCount)
            Catch ex As Exception
                isusedforfiltering = False 'Because it is "not supported, but this info is not so import for us"
            End Try

            Dim dgColumn As DataGridViewColumn = dgFields.Columns(iFieldCount)
            dgColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Dim headerToolTip As String = String.Empty
            If isusedforfiltering And Not isNotNumeric Then
                dgColumn.HeaderCell.Style.Font = New Drawing.Font("Microsoft Sans Serif", 8, (Drawing.FontStyle.Bold Or Drawing.FontStyle.Italic))
                headerToolTip = $"{dlgDatabaseSettingsRemoteFuzzy_lng.FieldIsNotSelectedForFuzzySearch}{Environment.NewLine}{dlgDatabaseSettingsRemoteFuzzy_lng.FieldIsSelectedForFiltering}"
            ElseIf Not isusedforfiltering And Not isNotNumeric Then
                dgColumn.HeaderCell.Style.Font = New Drawing.Font("Microsoft Sans Serif", 8, (Drawing.FontStyle.Italic))
                headerToolTip = dlgDatabaseSettingsRemoteFuzzy_lng.FieldIsNotSelectedForFuzzySearch
            ElseIf isusedforfiltering And isNotNumeric Then
                dgColumn.HeaderCell.Style.Font = New Drawing.Font("Microsoft Sans Serif", 8, Drawing.FontStyle.Bold)
                headerToolTip = dlgDatabaseSettingsRemoteFuzzy_lng.FieldIsSelectedForFiltering
            End If
            dgColumn.HeaderCell.ToolTipText = headerToolTip

            If isusedforfiltering Then
                dgColumn.HeaderCell.Style.BackColor = Drawing.Color.LightBlue
            End If

            If Not isNotNumeric Then
                dgColumn.DefaultCellStyle.BackColor = Drawing.SystemColors.Control
                dgColumn.DefaultCellStyle.Font = New Drawing.Font("Microsoft Sans Serif", 8, (Drawing.FontStyle.Italic))
            End If
        Next

        dgFields.Refresh()

    End Sub
    ''' <summary>
    ''' An empty string is rejected before the URI check, and the URI check reads cmbHostname.Text,
    ''' which is what InitDialogFromObject passes.
    ''' </summary>
    Private Function HostNameIsValid(sHostName As String) As Boolean
        If sHostName.Length = 0 Then
            Return False
        Else
            If Not Uri.CheckHostName(cmbHostname.Text) = UriHostNameType.Unknown Then
                Return True
            Else
                Return False
            End If
        End If
    End Function
    ''' <summary>
    ''' Success here means the probe returned True without throwing. Each call builds and discards
    ''' its own temporary database, so m_oDatabase is never touched.
    ''' </summary>
    Private Function Probe(sHostName As String, nPort As Integer, credential As CscNetworkCredential) As RemoteDatabaseProbeResult
        Dim csrOldCursor As Cursor = Cursor
        Try
            Cursor = Cursors.WaitCursor
            Dim db As CscDatabase = CreateTempDB(sHostName, String.Empty, nPort, credential)
            ' Any exception here, including from CreateTempDB, becomes an unsuccessful result
            ' carrying that exception.
            Dim bHostRet As Boolean = db.ADBSProbeForServerByIndex(0)
            db.ADBSResetHosts()
            Return New RemoteDatabaseProbeResult(bHostRet, Nothing)
        Catch ex As Exception
            Return New RemoteDatabaseProbeResult(False, ex)
        Finally
            ' Clears any application-wide wait cursor as well as restoring the form's own, on
            ' success and failure alike.
            Application.UseWaitCursor = False
            Cursor = csrOldCursor
        End Try
    End Function
    ''' <summary>
    ''' Responds to the user picking a database. It works out the state from a temporary database
    ''' carrying the chosen name and, for a real name, writes host 0 and the name into m_oDatabase
    ''' at once, which is why ShowDatabaseSettings restores them on Cancel. Every user pick marks
    ''' the dialog modified, the placeholder included.
    ''' </summary>
    Private Sub cbDatabaseName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbDatabaseName.SelectedIndexChanged
        If m_bIgnoreUIEvents Then
            Return
        End If

        Dim oDB As CscDatabase = New CscDatabase
        oDB.Name = "dummyName"
        oDB.DatabaseType = CscDatabaseType.cdbTypeRemoteFuzzySearch
        oDB.ADBSOffline = False
        oDB.ADBSAddHostWithCredentials(cmbHostname.Text, Convert.ToInt32(nudPort.Value), CscRemoteFuzzyDBMode.cscRemoteFuzzyDBModeEnd, String.Empty, _currentCredentials)
        oDB.ADBSDatabaseName = cbDatabaseName.SelectedItem.ToString

        Dim uiState = DetectUIState(oDB)

        If (Not String.IsNullOrEmpty(cbDatabaseName.SelectedItem.ToString)) And (cbDatabaseName.SelectedItem.ToString <> dlgDatabaseSettingsRemoteFuzzy_lng.NoDBSelected) Then
            ' An unreachable host, or a name the server lacks, clears host 0 and sets its port to
            ' -1.
            If uiState = eUIState.NotConnected Then
                m_oDatabase.SetADBSHostname(0, String.Empty)
                m_oDatabase.ADBSDatabaseName = String.Empty
                m_oDatabase.SetADBSDatabasePort(0, -1)
            ElseIf uiState = eUIState.ConnectedButNoDBSelected Then
                m_oDatabase.SetADBSHostname(0, cmbHostname.Text)
                m_oDatabase.ADBSDatabaseName = String.Empty
                m_oDatabase.SetADBSDatabasePort(0, Convert.ToInt32(nudPort.Value))
            ElseIf uiState = eUIState.ConnectedAndDBSelected Then
                m_oDatabase.SetADBSHostname(0, cmbHostname.Text)
                m_oDatabase.ADBSDatabaseName = cbDatabaseName.SelectedItem.ToString
                m_oDatabase.SetADBSDatabasePort(0, Convert.ToInt32(nudPort.Value))
            End If
        End If
        ' DetectUIState runs a second time here, so the host is probed again before the layout
        ' changes.
        SetUIState(DetectUIState(oDB))
        'set modification flags
        m_bChanged = True

        SetTitleAsModified()
    End Sub
    ''' <summary>
    ''' Writes the form into m_oDatabase. A temporary database decides the state, hosts beyond index
    ''' 0 are removed, host 0 is rewritten for that state and m_AltServers is appended again in list
    ''' order. Credentials are stored on host 0 and the fallback cache initialised only in the
    ''' ConnectedAndDBSelected case; the detected state is returned.
    ''' </summary>
    Private Function SaveValues() As eUIState
        'set up a temp database
        Dim oDB As CscDatabase = New CscDatabase
        oDB.Name = "dummyName"
        oDB.DatabaseType = CscDatabaseType.cdbTypeRemoteFuzzySearch
        oDB.ADBSOffline = False
        ' Taken straight from the combo, so the placeholder makes DetectUIState report
        ' ConnectedButNoDBSelected for a reachable host.
        oDB.ADBSDatabaseName = cbDatabaseName.SelectedItem.ToString

        'add a host to this object
        If (_currentCredentials Is Nothing) Then
            ' Nothing credentials use the plain ADBSAddHost overload.
            oDB.ADBSAddHost(cmbHostname.Text, Convert.ToInt32(nudPort.Value), _remoteFuzzyDatabaseMode, _instanceName)
        Else
            oDB.ADBSAddHostWithCredentials(cmbHostname.Text, Convert.ToInt32(nudPort.Value), _remoteFuzzyDatabaseMode, _instanceName, _currentCredentials)
        End If

        'now calculate the state
        Dim uiState As eUIState
        uiState = DetectUIState(oDB)
        oDB.ADBSResetHosts()

        oDB = Nothing

        'adjust the settings in m_oDatabase
        'remove all but cache.
        While m_oDatabase.GetADBSHostCount > 1
            m_oDatabase.ADBSRemoveHost(m_oDatabase.GetADBSHostCount - 1)
        End While

        'set the prim host's name and port
        Select Case uiState
            ' An unreachable host is saved as an empty name with port -1 and no database name,
            ' while instance and mode are kept.
            Case eUIState.NotConnected
                m_oDatabase.SetADBSHostname(0, String.Empty)
                m_oDatabase.ADBSDatabaseName = String.Empty
                m_oDatabase.SetADBSDatabasePort(0, -1)
                m_oDatabase.SetADBSInstance(0, _instanceName)
                m_oDatabase.SetADBSDBMode(0, _remoteFuzzyDatabaseMode)
            Case eUIState.ConnectedButNoDBSelected
                m_oDatabase.SetADBSHostname(0, cmbHostname.Text)
                m_oDatabase.ADBSDatabaseName = String.Empty
                m_oDatabase.SetADBSDatabasePort(0, Convert.ToInt32(nudPort.Value))
                m_oDatabase.SetADBSInstance(0, _instanceName)
                m_oDatabase.SetADBSDBMode(0, _remoteFuzzyDatabaseMode)
            Case eUIState.ConnectedAndDBSelected
                m_oDatabase.SetADBSHostname(0, cmbHostname.Text)
                m_oDatabase.ADBSDatabaseName = cbDatabaseName.SelectedItem.ToString
                m_oDatabase.SetADBSDatabasePort(0, Convert.ToInt32(nudPort.Value))
                m_oDatabase.SetADBSInstance(0, _instanceName)
                m_oDatabase.SetADBSDBMode(0, _remoteFuzzyDatabaseMode)
                m_oDatabase.SetHostCredentials(0, _currentCredentials)
                m_oDatabase.InitFallBackCache()
        End Select

        'now add the alt hosts
        For Each altHost As FuzzyDatabaseHost In m_AltServers
            m_oDatabase.ADBSAddHostWithCredentials(altHost.ServerName, altHost.Port, altHost.Type, altHost.Instance, altHost.Credentials)
        Next

        Return uiState
    End Function
    ''' <summary>
    ''' A port change made by the user marks the dialog modified; changes made in code while events
    ''' are ignored do not.
    ''' </summary>
    Private Sub nudPort_ValueChanged(sender As Object, e As EventArgs) Handles nudPort.ValueChanged
        If m_bIgnoreUIEvents Then
            Return
        End If

        'set modification flags
        m_bChanged = True

        SetTitleAsModified()
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel

        Me.Close()
    End Sub
    ''' <summary>
    ''' Refuses to close unless a host name is entered, a real database is selected and the host
    ''' answers a probe. Values are saved only then and only if something changed, and DialogResult
    ''' is set before Close so ShowDialog's caller sees OK.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If String.IsNullOrEmpty(cmbHostname.Text) Then
            MessageBox.Show(dlgDatabaseSettingsRemoteFuzzy_lng.HostNameEmpty, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        If cbDatabaseName.SelectedItem.ToString = dlgDatabaseSettingsRemoteFuzzy_lng.NoDBSelected Then
            MessageBox.Show(dlgDatabaseSettingsRemoteFuzzy_lng.DatabaseNameEmpty, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        Dim probeResult As RemoteDatabaseProbeResult = Probe(cmbHostname.Text, Convert.ToInt32(nudPort.Value), _currentCredentials)
        If Not probeResult.Success Then
            If probeResult.RelatedException Is Nothing OrElse String.IsNullOrEmpty(probeResult.RelatedException.Message) Then
                MessageBox.Show(dlgDatabaseSettingsRemoteFuzzy_lng.CannotConnect, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            MessageBox.Show(probeResult.RelatedException.Message, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' Without changes m_oDatabase is left exactly as opened, though the dialog still closes
        ' with OK.
        If m_bChanged Then
            SaveValues()
        End If

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
    ''' <summary>
    ''' Reads the connection state from the Connect button's caption, which the layout methods set;
    ''' a caption matching neither text raises an exception.
    ''' </summary>
    Private Function Connected() As Boolean
        If btnConnect.Text = dlgDatabaseSettingsRemoteFuzzy_lng.Connect Then
            Return False
        ElseIf btnConnect.Text = dlgDatabaseSettingsRemoteFuzzy_lng.Disconnect Then
            Return True
        Else
            Throw New Exception("the label of the connect button does not reflect the a valid state")
        End If
    End Function
    ''' <summary>
    ''' Toggles the connection. When disconnected, a host name passing Uri.CheckHostName is tried
    ''' and remembered as a recent server; when connected, the form returns to the disconnected
    ''' layout. The wait cursor is restored in every case, including the early return for an invalid
    ''' name.
    ''' </summary>
    Private Sub btnConnect_Click(sender As Object, e As EventArgs) Handles btnConnect.Click
        Dim OldCursor As Cursor = Cursor
        Cursor = Cursors.WaitCursor
        Try
            If Not Connected() Then
                If Not Uri.CheckHostName(cmbHostname.Text) = UriHostNameType.Unknown Then
                    'check if the name is valid and the desired host exists
                    SetUIState(eUIState.ConnectedButNoDBSelected)
                    ' The server is stored as recent even when the probe inside SetUIState failed,
                    ' since that failure only shows a message.
                    StoreRecentServerConnection(cmbHostname.Text, Convert.ToUInt32(nudPort.Value))
                Else
                    MessageBox.Show(dlgDatabaseSettingsRemoteFuzzy_lng.HostNameInvalid, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If
            Else
                ' Disconnecting changes only the controls; m_oDatabase keeps its host.
                SetUIState(eUIState.NotConnected)
            End If

        Catch ex As Exception
            Throw ex
        Finally
            Cursor = OldCursor
        End Try
    End Sub
    Public Sub New()
        ' DO NOT REMOVE THIS CALL, IT IS REQUIRED FOR DESIGNER SUPPORT
        InitializeComponent()
        ' Created here so the status-bar and save code can iterate the list before any hosts are
        ' loaded.
        m_AltServers = New List(Of FuzzyDatabaseHost)()
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Shared Sub InternalShowHelp()
        ShowHelp(HELP_CONTEXT_ID)
    End Sub

    ''' <summary>
    ''' Enter first connects and moves focus to the database list, and once connected presses OK
    ''' when a database is chosen; F1 opens the help topic.
    ''' </summary>
    Private Sub dlgRemoteFuzzyDBSettings_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Enter
                If Not Connected() Then
                    btnConnect.PerformClick()
                    cbDatabaseName.Focus()
                Else
                    If cbDatabaseName.Text <> dlgDatabaseSettingsRemoteFuzzy_lng.NoDBSelected Then
                        btnOK.PerformClick()
                    Else
                        cbDatabaseName.Focus()
                    End If
                End If

            Case System.Windows.Forms.Keys.F1
                InternalShowHelp()
        End Select
    End Sub

    ''' <summary>
    ''' Copies the chosen server's name and port into the form without connecting; any error from
    ''' the discovery dialog is shown as a message.
    ''' </summary>
    Private Sub btnServerDiscovery_Click(sender As Object, e As EventArgs) Handles btnServerDiscovery.Click
        Try
            ' Show the dialog: the QUANODOR administration's server discovery, which lists the servers that
            ' answer its broadcast and preselects the one of the host name entered.
            Dim dlg = New Galtarix.QUANODOR.Global.ServerDiscoveryDialog(cmbHostname.Text)
            Dim nresult = dlg.ShowDialog()
            If nresult = DialogResult.OK Then
                ' User selected a server - copy the setting into the UI
                Dim selServer = dlg.SelectedServer
                If selServer IsNot Nothing Then
                    cmbHostname.Text = selServer.DisplayName
                    nudPort.Value = selServer.ServerPort
                End If

                cbDatabaseName.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show(Err.Description, MsgBoxTitle)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds m_RecentServerNames from the registry. The list is created before the read, so a
    ''' missing or unreadable value leaves it empty rather than Nothing, and each pipe-separated
    ''' part is parsed by the ServerItem constructor.
    ''' </summary>
    Private Sub LoadRecentServerNamesFromRegistry()
        Try
            'Determine if there are recent servers in the Registry
            m_RecentServerNames = New List(Of ServerItem)()
            Dim strRecentServers As String = RegistryAccessor.Instance.GetValue(RegRoot & "\\Settings", "RecentTSMSServers", "")
            If ((strRecentServers IsNot Nothing) AndAlso (strRecentServers.Length > 0)) Then
                'They are stored pipe separated with colon between name and port.
                For Each strRecentServer As String In strRecentServers.Split("|"c)
                    Dim NewServer As New ServerItem(strRecentServer)
                    m_RecentServerNames.Add(NewServer)
                Next
            End If
        Catch ex As Exception
            ' We just can't load the name of the last server, eat exception
        End Try


    End Sub
    ''' <summary>
    ''' Writes m_RecentServerNames back as one string, each item's Encode output joined by "|" in
    ''' list order, the form LoadRecentServerNamesFromRegistry splits.
    ''' </summary>
    Private Sub StoreRecentServerNamesToRegistry()
        'Store recent names in the Registry
        Dim strRecentServers As String = ""
        For Each Server As ServerItem In m_RecentServerNames
            If strRecentServers.Length = 0 Then
                strRecentServers = Server.Encode
            Else
                strRecentServers = strRecentServers & "|" & Server.Encode
            End If
        Next
        RegistryAccessor.Instance.SetValue(RegRoot & "\\Settings", "RecentTSMSServers", strRecentServers)
    End Sub
    Private Sub StoreRecentServerConnection(ServerName As String, ServerPort As UInteger)
        ' Put this server at the top of the list. Remove any existing entry for
        ' this server, and restrict the list to the 10 most recent servers.
        Dim ExistingFound As Boolean = False
        ' Matching ignores case. Example: srvA, srvB, srvC and a connect to "SRVB" on port 5 give
        ' srvB (port 5), srvA, srvC.
        For i = 0 To m_RecentServerNames.Count - 1
            If (ServerName.ToLower = m_RecentServerNames.Item(i).ServerName.ToLower) Then
                'Update the port (this is the most current port)
                'place the selected item on top.
                If i > 0 Then
                    Dim item As ServerItem
                    'Save for later re-insertion (move to 1st place)
                    item = m_RecentServerNames.Item(i)
                    m_RecentServerNames.RemoveAt(i)
                    item.ServerPort = ServerPort
                    m_RecentServerNames.Insert(0, item)
                Else
                    m_RecentServerNames.Item(0).ServerPort = ServerPort
                End If
                ExistingFound = True
            End If
        Next
        If Not ExistingFound Then
            Dim NewServer As New ServerItem(ServerName, ServerPort)
            m_RecentServerNames.Insert(0, NewServer)
            'We have at most 10 entries
            If (m_RecentServerNames.Count > 10) Then
                ' Trimming happens only when a new name was inserted; with 10 entries a new one
                ' makes 11, and RemoveRange(10, 1) drops the oldest.
                m_RecentServerNames.RemoveRange(10, m_RecentServerNames.Count - 10)
            End If
        End If
        'Store recent names in the Registry
        StoreRecentServerNamesToRegistry()
    End Sub


    ''' <summary>
    ''' Copies the port of a recent server picked from the combo into nudPort; no selection or a
    ''' non-ServerItem is swallowed by the empty Catch. Not gated by m_bIgnoreUIEvents, so the port
    ''' change can mark the dialog modified through nudPort_ValueChanged.
    ''' </summary>
    Private Sub cmbHostname_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbHostname.SelectedIndexChanged
        Try
            Dim item As ServerItem
            item = CType(cmbHostname.SelectedItem, ServerItem)
            nudPort.Value = CType(item.ServerPort, Decimal)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user edit host 0 together with the alternative hosts. On OK the primary host's
    ''' name, port, mode and instance come back into the form, m_AltServers is updated and the
    ''' layout is redetected against the possibly new primary host. The returned credentials go only
    ''' to the temporary database here, not into _currentCredentials.
    ''' </summary>
    Private Sub btaAltHosts_Click(sender As Object, e As EventArgs) Handles btaAltHosts.Click
        Dim dlg As New dlgRemoteFuzzyDBAlternativeHosts
        Dim currentDb As FuzzyDatabaseHost
        currentDb = New FuzzyDatabaseHost(cmbHostname.Text, Convert.ToInt32(nudPort.Value), _remoteFuzzyDatabaseMode, _instanceName, _currentCredentials)

        Dim dlgResult As System.Windows.Forms.DialogResult
        dlgResult = dlg.Run(Me, m_oDatabase.ADBSDatabaseName, currentDb, m_AltServers)

        If dlgResult = System.Windows.Forms.DialogResult.OK Then
            Dim frmOldCursor As Cursor = Me.Cursor
            Me.Cursor = Cursors.WaitCursor

            Try
                ' OR-ed so earlier changes are kept when this dialog reports none.
                m_bChanged = m_bChanged Or dlg.IsModified()
                dlg.GetChangedDB(currentDb, m_AltServers)

                cmbHostname.Text = currentDb.ServerName
                nudPort.Value = currentDb.Port
                _remoteFuzzyDatabaseMode = currentDb.Type
                _instanceName = currentDb.Instance

                'set up a temp database
                Dim oDB As CscDatabase = CreateTempDB(currentDb.ServerName, currentDb.Instance, currentDb.Port, currentDb.Credentials)
                oDB.Credentials = currentDb.Credentials
                ' The combo's text is used as the name, so the placeholder yields a no-database
                ' state.
                oDB.ADBSDatabaseName = cbDatabaseName.Text

                'now calculate the state
                Dim uiState As eUIState
                uiState = DetectUIState(oDB)
                Me.SetUIState(uiState)
                oDB.ADBSResetHosts()
                oDB = Nothing
            Finally
                Me.Cursor = frmOldCursor
            End Try
        End If

        dlg = Nothing
    End Sub

    Private Sub CredentialsButton_Click(sender As Object, e As EventArgs) Handles CredentialsButton.Click
        ShowCredentialSettings()
    End Sub
End Class
