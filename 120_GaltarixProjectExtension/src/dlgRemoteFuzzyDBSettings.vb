' Edits the server connection of a remote fuzzy project database in a modal dialog: the first
' host's name, port and credentials, the selected database name, and any further hosts.
' ShowNewDatabase or ShowDatabaseSettings first load the database object into the controls through
' InitDialogFromObject. Each later check builds a throwaway database object with one host, probes
' it, and then resets its hosts. SetUIState switches the controls between the not-connected,
' connected and database-selected layouts, and m_bIgnoreUIEvents holds off the change handlers
' while controls are filled. Picking a database writes host 0 at once; everything else is written
' back by SaveValues on OK, and recent servers are kept in the user registry settings.
Imports Galtarix.Cascade.Project
Imports Galtarix.ProjectExtension.Classes
Imports Galtarix.ProjectExtension.Forms

Public NotInheritable Class dlgRemoteFuzzyDBSettings

    ''' <summary>
    ''' Context id passed to the web help by InternalShowHelp, which both the Help button and the F1
    ''' key use.
    ''' </summary>
    Private Const HelpContextId As Integer = 3205
    ''' <summary>
    ''' The project database being edited. ShowNewDatabase or ShowDatabaseSettings set it before
    ''' anything else runs, since nearly every method reads it, and both set it back to Nothing once
    ''' the dialog returns.
    ''' </summary>
    Private m_oDatabase As CscDatabase

    ''' <summary>
    ''' Instance name of host index 0. The form has no control for it, so it is carried here from
    ''' InitDialogFromObject or the alternative hosts dialog and written back by SaveValues. It is
    ''' "Default" when the database had no host.
    ''' </summary>
    Private m_sMasterinstance As String
    ''' <summary>
    ''' Mode of host index 0, carried the same way as m_sMasterinstance. It is Unknown when the
    ''' database had no host.
    ''' </summary>
    Private m_eMasterType As CscRemoteFuzzyDBMode

    ''' <summary>
    ''' Recent servers, reloaded from the registry on each InitDialogFromObject.
    ''' StoreRecentServerConnection keeps the latest one first and caps the list at ten.
    ''' </summary>
    Private m_RecentServerNames As List(Of ServerItem)
    ''' <summary>
    ''' Set by user edits. ShowDatabaseSettings returns True only when this is set, and btnOK_Click
    ''' calls SaveValues only when it is set.
    ''' </summary>
    Private m_bChanged As Boolean = False
    ''' <summary>
    ''' Starts True so control events raised while the form and its values are set up are ignored.
    ''' InitDialogFromObject clears it at its end, and SetUIState raises it only while it works.
    ''' </summary>
    Private m_bIgnoreUIEvents As Boolean = True

    ''' <summary>
    ''' Hosts after index 0 of the database, in order. It is created empty in the constructor, so
    ''' UpdateAlthostsStatusbar and SaveValues can enumerate it even when the database has only one
    ''' host.
    ''' </summary>
    Private m_AltServers As List(Of FuzzyDatabaseHost)

    ''' <summary>
    ''' Credentials for host index 0. Nothing stands for the current user, which is how
    ''' ShowCredentialSettings records that choice.
    ''' </summary>
    Private _currentCredentials As CscNetworkCredential = Nothing

    ''' <summary>
    ''' Shows the dialog without a connection test first, and returns True on OK whether or not
    ''' anything changed. If the database has no host, InitDialogFromObject adds one with an empty
    ''' name.
    ''' </summary>
    Public Function ShowNewDatabase(ByVal owner As System.Windows.Forms.IWin32Window, ByVal oDatabase As Cascade.Project.CscDatabase) As Boolean
        m_oDatabase = oDatabase
        Me.InitDialogFromObject()
        Me.Text = String.Format(My.Resources.dlgRemoteFuzzyDBSettings_lng.DialogCaption, m_oDatabase.Name)

        Dim res As DialogResult = Me.ShowDialog(owner)
        ' Dropped after the modal loop so the dialog no longer holds the project database.
        m_oDatabase = Nothing
        Return DialogResult.OK = res
    End Function


    ''' <summary>
    ''' Rebuilds the database combo from the names reported by host index 0 of oDB, with the
    ''' placeholder first, so list index n+1 holds server index n. Example: server names A, B, C
    ''' with sSelectedDatabase "B" give the items placeholder, A, B, C and nSelected 2. nSelected is
    ''' used only when DatabaseExists confirms the name; otherwise the placeholder is selected.
    ''' </summary>
    Private Sub FillDatabaseList(oDB As CscDatabase, sSelectedDatabase As String)
        Dim nSelected As Integer = 0

        'Add all fuzzy databases on this connection.
        cbDatabaseName.Items.Clear()
        cbDatabaseName.Items.Add(My.Resources.dlgRemoteFuzzyDBSettings_lng.NoDBSelected)

        Try
            For nDatabaseIndex As Integer = 0 To oDB.GetADBSDatabaseCount(0) - 1
                cbDatabaseName.Items.Add(oDB.GetADBSDatabaseName(0, nDatabaseIndex))

                ' Compares against the item just added, which is one past the server index because
                ' the placeholder sits at 0.
                If sSelectedDatabase = cbDatabaseName.Items(nDatabaseIndex + 1).ToString() Then
                    nSelected = nDatabaseIndex + 1
                End If
            Next nDatabaseIndex
        Catch
            ' On a server error the list keeps the placeholder plus whatever was added, and the
            ' placeholder is selected.
            cbDatabaseName.SelectedItem = cbDatabaseName.Items(0)
            Exit Sub
        End Try

        ' The placeholder text itself is never looked up on the server.
        If sSelectedDatabase <> My.Resources.dlgRemoteFuzzyDBSettings_lng.NoDBSelected Then
            If DatabaseExists(sSelectedDatabase, oDB) Then
                cbDatabaseName.SelectedItem = cbDatabaseName.Items(nSelected)
            Else
                cbDatabaseName.SelectedItem = cbDatabaseName.Items(0)
            End If
        Else
            cbDatabaseName.SelectedItem = cbDatabaseName.Items(0)
        End If
    End Sub

    ''' <summary>
    ''' Clears the grid, then copies each substitution pair of oDB into one two-column row, keeping
    ''' the database's order.
    ''' </summary>
    Private Sub FillSubstitutionPairs(oDB As Cascade.Project.CscDatabase)
        dgSubstitution.Rows.Clear()
        For nIndex As Integer = 0 To oDB.SubstitutionPairCount - 1
            Dim sData(2) As String
            oDB.GetSubstitutionPair(nIndex, sData(0), sData(1))
            dgSubstitution.Rows.Add(sData(0), sData(1))
        Next
    End Sub

    ''' <summary>
    ''' Tests the stored connection first; a Cancel from TestConnection returns False without
    ''' showing the dialog. Ignore opens the dialog in the connected-but-no-database state. Returns
    ''' True only when the dialog closes with OK and m_bChanged is set.
    ''' </summary>
    Public Function ShowDatabaseSettings(ByVal owner As System.Windows.Forms.IWin32Window, ByVal oDatabase As Cascade.Project.CscDatabase) As Boolean
        m_oDatabase = oDatabase
        Dim openResult As EOpenDBDlgResult

        openResult = Me.TestConnection

        If openResult = EOpenDBDlgResult.Cancel Then
            Return False
        End If

        If openResult = EOpenDBDlgResult.OK Then
            'connection successful, everything is OK.
            Me.InitDialogFromObject()
        ElseIf openResult = EOpenDBDlgResult.Ignore Then
            'connection failed but user chose to look at the dialog anyway, removing stored database
            Me.InitDialogFromObject(True)
        End If

        Me.Text = String.Format(My.Resources.dlgRemoteFuzzyDBSettings_lng.DialogCaption, m_oDatabase.Name)
        Dim oDR As DialogResult = Me.ShowDialog(owner)
        If oDR = DialogResult.OK Then
            If m_bChanged Then
                m_oDatabase = Nothing
                Return True
            Else
                m_oDatabase = Nothing
                Return False
            End If
        Else
            ' dialog cancelled, nothing todo
            m_oDatabase = Nothing
            Return False
        End If
    End Function


    ''' <summary>
    ''' Test whether connection to the server can be established. Shows a message if connection can not be
    ''' established or if the database name is not found on the server
    ''' </summary>
    ''' <returns>
    ''' OK if connection can be established and database exists
    ''' Ignore if the connection fails or the database does not exist and the user confirms to continue
    ''' Cancel if the user cancels.
    ''' </returns>
    Private Function TestConnection() As EOpenDBDlgResult
        'Perform test only for server by index 0 - other hosts belong to other dialog
        Dim sCursor = Me.Cursor
        ' The probe runs on m_oDatabase itself, not on a temporary object, and covers only host
        ' index 0. An exception from the probe is kept in ex so that its message is shown instead
        ' of the generic server text.
        Me.Cursor = Cursors.WaitCursor

        Dim ex As Exception = Nothing

        Dim bHostRet As Boolean
        Try
            bHostRet = m_oDatabase.ADBSProbeForServerByIndex(0)
        Catch eEx As Exception
            ex = eEx
            bHostRet = False
        End Try
        ' The cursor is restored before any message box appears.
        Me.Cursor = sCursor

        If bHostRet Then
            If DatabaseExists(m_oDatabase.ADBSDatabaseName, m_oDatabase) Then
                Return EOpenDBDlgResult.OK
            Else
                ' The format string joins the "does not exist" text and the OK/Cancel prompt, and
                ' the database name fills its placeholder.
                Dim res As DialogResult = MessageBox.Show(String.Format(My.Resources.dlgRemoteFuzzyDBSettings_lng.DBDoesNotExist & vbCrLf + vbCrLf _
                                                                        & My.Resources.dlgRemoteFuzzyDBSettings_lng.OkCancel, m_oDatabase.ADBSDatabaseName), modMain.oIApplication.MsgBoxTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
                If res = DialogResult.OK Then
                    Return EOpenDBDlgResult.Ignore
                ElseIf res = DialogResult.Cancel Then
                    Return EOpenDBDlgResult.Cancel
                End If
            End If
        Else
            Dim sExceptionMessage As String

            ' ex is Nothing when the probe returned False without throwing; the message then names
            ' host index 0 instead.
            If ex Is Nothing Then
                sExceptionMessage = String.Format(My.Resources.dlgRemoteFuzzyDBSettings_lng.ServerDoesNotExist, m_oDatabase.GetADBSHostname(0))
            Else
                sExceptionMessage = ex.Message
            End If
            Dim res As DialogResult = MessageBox.Show(sExceptionMessage, modMain.oIApplication.MsgBoxTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            If res = DialogResult.OK Then
                Return EOpenDBDlgResult.Ignore
            ElseIf res = DialogResult.Cancel Then
                Return EOpenDBDlgResult.Cancel
            End If
        End If
    End Function

    ''' <summary>
    ''' Loads host index 0, its credentials and the hosts after it from m_oDatabase into the
    ''' controls and fields. It fills the host combo with recent servers and shows the stored
    ''' database name as the only entry after the placeholder. It then probes the host with the
    ''' stored credentials and picks the UI state. It throws for any database type other than remote
    ''' fuzzy. bRemoveDB forces the connected-without-database state after a successful probe.
    ''' </summary>
    Private Sub InitDialogFromObject(Optional bRemoveDB As Boolean = False)
        ' Setting nudPort, cmbHostname and the combo selection below raises change events. The
        ' flag keeps those handlers from writing to the database or setting m_bChanged.
        m_bIgnoreUIEvents = True
        If m_oDatabase.DatabaseType <> CscDatabaseType.cscDatabaseTypeRemoteFuzzy Then
            Throw New Exception("this dialog only works for remote fuzzy databases")
        End If

        LoadRecentServerNamesFromRegistry()

        If m_oDatabase.GetADBSHostCount > 0 Then
            Me.nudPort.Value = m_oDatabase.GetADBSDatabasePort(0)
            Me.cmbHostname.Text = m_oDatabase.GetADBSHostname(0)

            m_sMasterinstance = m_oDatabase.GetADBSInstance(0)
            m_eMasterType = m_oDatabase.GetADBSDBMode(0)

            _currentCredentials = m_oDatabase.GetHostCredentials(0)

            If m_oDatabase.GetADBSHostCount > 1 Then
                ' m_AltServers is replaced only when further hosts exist; otherwise it keeps its
                ' current list.
                m_AltServers = New List(Of FuzzyDatabaseHost)
                For i = 1 To m_oDatabase.GetADBSHostCount - 1
                    m_AltServers.Add(New FuzzyDatabaseHost(m_oDatabase.GetADBSHostname(i), m_oDatabase.GetADBSDatabasePort(i), m_oDatabase.GetADBSDBMode(i), m_oDatabase.GetADBSInstance(i), m_oDatabase.GetHostCredentials(i)))
                Next
            End If

        Else
            Me.nudPort.Value = 22000 ' FuzzyDB Server default port
            Me.cmbHostname.Text = String.Empty

            ' With no host at all, an empty-named host is added to the database itself, using
            ' whatever _currentCredentials holds, so later calls on host index 0 have a host to
            ' address.
            m_oDatabase.ADBSAddHostWithCredentials(Me.cmbHostname.Text, Me.nudPort.Value, CscRemoteFuzzyDBMode.cscRemoteFuzzyDBModeUnknown, "Default", _currentCredentials)

            m_sMasterinstance = "Default"
            m_eMasterType = CscRemoteFuzzyDBMode.cscRemoteFuzzyDBModeUnknown
        End If

        Me.cmbHostname.Items.Clear()
        For Each oItem As ServerItem In m_RecentServerNames
            Me.cmbHostname.Items.Add(oItem)
        Next

        ' restore database name
        cbDatabaseName.Items.Clear()
        cbDatabaseName.Items.Add(My.Resources.dlgRemoteFuzzyDBSettings_lng.NoDBSelected)
        ' The stored name is shown without asking the server; the SetUIState call below rebuilds
        ' the list from the server when connected.
        If String.IsNullOrEmpty(m_oDatabase.ADBSDatabaseName) Then
            Me.cbDatabaseName.SelectedItem = cbDatabaseName.Items(0)
        Else
            cbDatabaseName.Items.Add(m_oDatabase.ADBSDatabaseName)
            Me.cbDatabaseName.SelectedItem = cbDatabaseName.Items(1)
        End If

        'check if host name is valid or not
        If (HostNameIsValid(Me.cmbHostname.Text)) Then
            Dim ret As RemoteDatabaseProbeResult
            Dim credential = m_oDatabase.GetHostCredentials(0)
            ret = Me.ProbeCurrentHost(credential)
            If ret.Success Then
                If bRemoveDB Then
                    SetUIState(eUIState.ConnectedButNoDBSelected)
                Else
                    ' The combo now holds only the placeholder or the stored name, so the
                    ' database-selected state is chosen only when a name was stored.
                    If Not String.IsNullOrEmpty(cbDatabaseName.SelectedItem.ToString) And (cbDatabaseName.SelectedItem.ToString <> My.Resources.dlgRemoteFuzzyDBSettings_lng.NoDBSelected) Then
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
    ''' Probes the host name and port currently in the controls with the given credentials.
    ''' </summary>
    Private Function ProbeCurrentHost(credential As CscNetworkCredential) As RemoteDatabaseProbeResult
        Return Probe(cmbHostname.Text, Me.nudPort.Value, credential)
    End Function


    ''' <summary>
    ''' Opens the credentials dialog, prefilled when explicit credentials exist. On OK, choosing the
    ''' current user clears _currentCredentials; otherwise the user name and password go into the
    ''' existing credential object or a new one. If a host name is entered, the new credentials are
    ''' probed. On failure a message is shown and m_bChanged stays as it was, although
    ''' _currentCredentials already holds the new values.
    ''' </summary>
    Private Sub ShowCredentialSettings()
        Dim oDlg As New CredentialSettingsDialog
        If Me._currentCredentials IsNot Nothing Then
            oDlg.UseCurrentUser = False
            oDlg.Username = Me._currentCredentials.UserName
            oDlg.Password = Me._currentCredentials.Password
        End If

        If oDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            If (oDlg.UseCurrentUser) Then
                Me._currentCredentials = Nothing
            Else
                If Me._currentCredentials Is Nothing Then
                    ' An existing credential object is updated rather than replaced; a new one is
                    ' created only when there is none.
                    Me._currentCredentials = New CscNetworkCredentialClass()
                End If
                Me._currentCredentials.UserName = oDlg.Username
                Me._currentCredentials.Password = oDlg.Password
            End If

            If cmbHostname.Text.Length > 0 Then
                Dim ret As RemoteDatabaseProbeResult = Probe(Me.cmbHostname.Text, Me.nudPort.Value, _currentCredentials)
                If Not ret.Success Then
                    If ret.RelatedException Is Nothing OrElse String.IsNullOrEmpty(ret.RelatedException.Message) Then
                        System.Windows.Forms.MessageBox.Show(My.Resources.dlgRemoteFuzzyDBSettings_lng.CannotConnect, modMain.oIApplication.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        System.Windows.Forms.MessageBox.Show(ret.RelatedException.Message, modMain.oIApplication.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    Return
                End If
            End If

            Me.m_bChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Returns True when sDBName is among the names reported by host index 0 of oDatabase. It
    ''' returns False without asking the server when oDatabase's own database name is the
    ''' placeholder text, even if sDBName differs. It also returns False on any exception from the
    ''' server calls.
    ''' </summary>
    Private Function DatabaseExists(sDBName As String, oDatabase As Cascade.Project.CscDatabase) As Boolean
        Try
            If oDatabase.ADBSDatabaseName = My.Resources.dlgRemoteFuzzyDBSettings_lng.NoDBSelected Then
                Return False
            End If

            Try
                ' The count and names come from the server each time, so the answer reflects the
                ' server's current list.
                For nDatabaseIndex As Integer = 0 To oDatabase.GetADBSDatabaseCount(0) - 1
                    If oDatabase.GetADBSDatabaseName(0, nDatabaseIndex) = sDBName Then
                        Return True
                    End If

                Next nDatabaseIndex

            Catch
                Return False
            End Try

            Return False
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Derives the state from host index 0 of oDB. No host name, or a port of 0 or less, gives
    ''' NotConnected. A successful probe with no name or the placeholder gives
    ''' ConnectedButNoDBSelected, and a name the server lists gives ConnectedAndDBSelected. A failed
    ''' probe, or a name the server does not list, reaches the end without Return, so the function
    ''' yields the enum default, NotConnected. The probe uses _currentCredentials, not the
    ''' credentials stored on oDB.
    ''' </summary>
    Private Function DetectUIState(oDB As CscDatabase) As eUIState
        If String.IsNullOrEmpty(oDB.GetADBSHostname(0)) Or (oDB.GetADBSDatabasePort(0) <= 0) Then
            Return eUIState.NotConnected
        End If

        Dim ret As RemoteDatabaseProbeResult = Probe(oDB.GetADBSHostname(0), oDB.GetADBSDatabasePort(0), _currentCredentials)

        If ret.Success Then
            If String.IsNullOrEmpty(oDB.ADBSDatabaseName) Or (oDB.ADBSDatabaseName = My.Resources.dlgRemoteFuzzyDBSettings_lng.NoDBSelected) Then
                Return eUIState.ConnectedButNoDBSelected
            Else
                If Me.DatabaseExists(oDB.ADBSDatabaseName, oDB) Then
                    'OK. The database exists on the server =>
                    Return eUIState.ConnectedAndDBSelected
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Dispatches to the routine that arranges the controls for the state. The flag is saved and
    ''' restored rather than cleared, because state routines call SetUIState themselves. Clearing it
    ''' in that inner call would let events through for the rest of the outer call.
    ''' </summary>
    Private Sub SetUIState(ByVal euiState As eUIState)
        ' during modification to UI all those controls' events must not react
        Dim bSave As Boolean = m_bIgnoreUIEvents
        m_bIgnoreUIEvents = True


        ' Example: ConnectedButNoDBSelected runs GetDatabasesFromHost, which first calls
        ' SetUIState(NotConnected) to reset every control and then enables only what the
        ' connection allows.
        Select Case euiState
            Case eUIState.ConnectedAndDBSelected
                ReadFromConnectedDatabase()

            Case eUIState.NotConnected
                AdjustControlsForNotConnected()
            Case eUIState.ConnectedButNoDBSelected
                GetDatabasesFromHost()
            Case eUIState.NoHostSelected
                AdjustControlsForNoHostSelected()
            Case Else
                Exit Select
        End Select

        ' restores value to avoid that events triggers wrong things
        m_bIgnoreUIEvents = bSave
    End Sub


    ''' <summary>
    ''' Resets to not connected first, then also disables the connect button, so no connection can
    ''' start until a host is chosen.
    ''' </summary>
    Private Sub AdjustControlsForNoHostSelected()
        Me.SetUIState(eUIState.NotConnected)
        btaAltHosts.Enabled = False
        Me.btnConnect.Text = My.Resources.dlgRemoteFuzzyDBSettings_lng.Connect
        Me.btnConnect.Enabled = False
        Me.ssLblOne.Text = My.Resources.dlgRemoteFuzzyDBSettings_lng.Disconnected

        UpdateAlthostsStatusbar()

        btnServerDiscovery.Enabled = True
    End Sub


    ''' <summary>
    ''' Resets all controls to not connected, then probes the host in the controls. On success it
    ''' lists the server's databases with the placeholder selected, enables the database combo, and
    ''' locks host and port so the list stays tied to that server. On failure the controls keep the
    ''' not-connected layout and the probe error, or a generic text, is shown.
    ''' </summary>
    Private Sub GetDatabasesFromHost()
        'if no database is selected, get list of databases from fuzzy db server

        SetUIState(eUIState.NotConnected)
        btaAltHosts.Enabled = False

        Dim ret = Me.Probe(Me.cmbHostname.Text, Me.nudPort.Value, _currentCredentials)

        If ret.Success Then
            ' The temporary object uses instance "Default", and its hosts are reset once the list
            ' is filled.
            Dim oTmpDB As Cascade.Project.CscDatabase = Me.CreateTempDB(Me.cmbHostname.Text, "Default", Me.nudPort.Value, _currentCredentials)
            FillDatabaseList(oTmpDB, My.Resources.dlgRemoteFuzzyDBSettings_lng.NoDBSelected)
            Me.cbDatabaseName.Enabled = True
            Me.ssLblOne.Text = My.Resources.dlgRemoteFuzzyDBSettings_lng.Connected
            Me.btnConnect.Text = My.Resources.dlgRemoteFuzzyDBSettings_lng.Disconnect
            btnServerDiscovery.Enabled = False
            UpdateAlthostsStatusbar()

            cmbHostname.Enabled = False
            nudPort.Enabled = False

            oTmpDB.ADBSResetHosts()
            oTmpDB = Nothing
        Else
            If (ret.RelatedException Is Nothing OrElse String.IsNullOrEmpty(ret.RelatedException.Message)) Then
                System.Windows.Forms.MessageBox.Show(My.Resources.dlgRemoteFuzzyDBSettings_lng.CannotConnect, modMain.oIApplication.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                System.Windows.Forms.MessageBox.Show(ret.RelatedException.Message, modMain.oIApplication.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Disables every group that needs a server, clears fields, grids and options, leaves only the
    ''' placeholder in the database list, and unlocks host and port for editing. The lowercase
    ''' checkbox is set to Indeterminate so it shows neither setting.
    ''' </summary>
    Private Sub AdjustControlsForNotConnected()
        btaAltHosts.Enabled = False
        gbFieldNames.Enabled = False
        gbImportSettings.Enabled = False
        gbStringSubst.Enabled = False
        cbDatabaseName.Enabled = False
        cbDatabaseName.Items.Clear()
        cbDatabaseName.Items.Add(My.Resources.dlgRemoteFuzzyDBSettings_lng.NoDBSelected)
        cbDatabaseName.SelectedItem = cbDatabaseName.Items(0)
        cmbHostname.Enabled = True
        nudPort.Enabled = True
        chkConvToLCase.CheckState = CheckState.Indeterminate
        txtAdditionalDel.Value = String.Empty
        cbTabInWordSeperators.Checked = False
        cbSpaceInWordSeperators.Checked = False
        cbSpaceInCharactersToIgnore.Checked = False
        txtDelChars.Value = String.Empty
        ' The DataSource is cleared before rows and columns, because a data-bound DataGridView
        ' does not allow its rows to be cleared directly.
        dgFields.DataSource = Nothing
        dgFields.Rows.Clear()
        dgFields.Columns.Clear()
        dgSubstitution.Rows.Clear()
        ssLblOne.Text = My.Resources.dlgRemoteFuzzyDBSettings_lng.Disconnected

        UpdateAlthostsStatusbar()

        Me.btnConnect.Text = My.Resources.dlgRemoteFuzzyDBSettings_lng.Connect
        btnServerDiscovery.Enabled = True

    End Sub


    ''' <summary>
    ''' Probes again before reading, so a server that has gone away gives a message instead of
    ''' failing inside ShowDatabaseContent. On failure the controls are left as they are.
    ''' </summary>
    Private Sub ReadFromConnectedDatabase()
        Dim ret As RemoteDatabaseProbeResult = Me.ProbeCurrentHost(_currentCredentials)

        If ret.Success Then
            ShowDatabaseContent()
        Else
            If (ret.RelatedException Is Nothing OrElse String.IsNullOrEmpty(ret.RelatedException.Message)) Then
                System.Windows.Forms.MessageBox.Show(My.Resources.dlgRemoteFuzzyDBSettings_lng.CannotConnect, modMain.oIApplication.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                System.Windows.Forms.MessageBox.Show(ret.RelatedException.Message, modMain.oIApplication.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enables the settings groups and rebuilds the database list, keeping the current selection if
    ''' the server still lists it. It then reads fields, first rows and substitution pairs of the
    ''' selected database through a temporary object. Case handling, delimiters and ignored
    ''' characters are read from that temporary object even when no database is selected.
    ''' </summary>
    Private Sub ShowDatabaseContent()
        btaAltHosts.Enabled = True
        Dim oTmpDB As Cascade.Project.CscDatabase = Me.CreateTempDB(Me.cmbHostname.Text, "Default", Me.nudPort.Value, _currentCredentials)

        ' connected and db selected
        gbFieldNames.Enabled = True
        gbImportSettings.Enabled = True
        gbStringSubst.Enabled = True

        ' The selection is read and passed in before the list is rebuilt, because FillDatabaseList
        ' clears the items.
        FillDatabaseList(oTmpDB, cbDatabaseName.SelectedItem.ToString)
        Me.cbDatabaseName.Enabled = True

        cmbHostname.Enabled = False
        nudPort.Enabled = False

        If cbDatabaseName.SelectedItem.ToString <> My.Resources.dlgRemoteFuzzyDBSettings_lng.NoDBSelected Then
            ' Setting the name on the temporary object is what makes the field and substitution
            ' calls below address that database.
            oTmpDB.ADBSDatabaseName = cbDatabaseName.SelectedItem.ToString
            FillFieldList(oTmpDB)
            FillSubstitutionPairs(oTmpDB)
        End If
        If oTmpDB.IgnoreCase Then
            chkConvToLCase.CheckState = CheckState.Checked
        Else
            chkConvToLCase.CheckState = CheckState.Unchecked
        End If
        txtAdditionalDel.Text = oTmpDB.AdditionalDelimiterChars


        ' Tab and space are also shown as checkboxes, while the text box keeps the whole delimiter
        ' string including them.
        cbTabInWordSeperators.Checked = oTmpDB.AdditionalDelimiterChars.Contains(vbTab)
        cbSpaceInWordSeperators.Checked = oTmpDB.AdditionalDelimiterChars.Contains(" ")
        cbSpaceInCharactersToIgnore.Checked = oTmpDB.RemoveChars.Contains(" ")
        txtDelChars.Text = oTmpDB.RemoveChars

        UpdateAlthostsStatusbar()

        Me.ssLblOne.Text = My.Resources.dlgRemoteFuzzyDBSettings_lng.Connected
        Me.btnConnect.Text = My.Resources.dlgRemoteFuzzyDBSettings_lng.Disconnect

        Me.btnServerDiscovery.Enabled = False

        oTmpDB.ADBSResetHosts()
        oTmpDB = Nothing
    End Sub


    ''' <summary>
    ''' Hides the alternative-host label when there are none; otherwise it shows their count through
    ''' the format resource.
    ''' </summary>
    Private Sub UpdateAlthostsStatusbar()
        If m_AltServers.Count = 0 Then
            ssLblAltHosts.Visible = False
        Else
            ssLblAltHosts.Visible = True
            ssLblAltHosts.Text = String.Format(My.Resources.dlgRemoteFuzzyDBSettings_lng.AltHostsConfigured, m_AltServers.Count)
        End If
    End Sub

    ''' <summary>
    ''' Creates a fuzzydb connection as dummy and reads some data from the fuzzy db server
    ''' </summary>
    ''' <param name="sHostName">Name of server to connect to</param>
    ''' <param name="sInstanceName">Name of fuzzyb instace ("Default")</param>
    ''' <param name="nPort">port number of fuzzydb server</param>
    ''' <param name="credential">credentials used for connection</param>
    Private Function CreateTempDB(sHostName As String, sInstanceName As String, nPort As Integer, credential As CscNetworkCredential) As Cascade.Project.CscDatabase
        ' Every caller calls ADBSResetHosts on the returned object once it is done. The host is
        ' always added with mode Unknown, whatever mode the real host has.
        Dim oTmpDB As Cascade.Project.CscDatabase
        oTmpDB = New CscDatabaseClass
        oTmpDB.Name = "dummy"
        oTmpDB.DatabaseType = CscDatabaseType.cscDatabaseTypeRemoteFuzzy
        oTmpDB.ADBSOffline = False
        oTmpDB.ADBSAddHostWithCredentials(sHostName, nPort, CscRemoteFuzzyDBMode.cscRemoteFuzzyDBModeUnknown, sInstanceName, credential)
        Return oTmpDB
    End Function

    ''' <summary>
    ''' Copy field names from fuzzy db server to database object
    ''' </summary>
    ''' <param name="oDatabase">destination object / database</param>
    Private Sub FillFieldList(ByVal oDatabase As Cascade.Project.CscDatabase)
        ' Samples up to ten first lines, which the server returns as one flat array, row after
        ' row. Example: with 3 fields and 30 values there are 10 rows, and row 2, column 1 is at
        ' index 1 + 2 * 3 = 7. The values are regrouped into rows and bound to the field grid.
        If DatabaseExists(oDatabase.ADBSDatabaseName, oDatabase) Then
            Dim nRowCount As Integer

            Dim nColumnCount As Integer = oDatabase.FieldCount
            Dim nNumRows As Integer = 10
            Dim cFirstLines As String() = oDatabase.GetADBSFirstLines(oDatabase.ADBSDatabaseName, nNumRows)

            Dim lsFirstLinesPerRow As New List(Of List(Of String))
            nRowCount = cFirstLines.Length / nColumnCount
            For iBaseIndex As Integer = 0 To nRowCount - 1
                Dim lsRow As New List(Of String)
                For iColumnIndex As Integer = 0 To nColumnCount - 1
                    lsRow.Add(cFirstLines(iColumnIndex + iBaseIndex * nColumnCount))
                Next
                lsFirstLinesPerRow.Add(lsRow)
            Next

            ' One column per field, named after the field in field order, so each sampled value
            ' sits under its field.
            Dim tblPrecosUpdate As New DataTable()

            Dim currentRow As DataRow = Nothing
            For j As Integer = 0 To nColumnCount - 1
                tblPrecosUpdate.Columns.Add(oDatabase.FieldName(j))
            Next

            For j As Integer = 0 To nRowCount - 1
                currentRow = tblPrecosUpdate.NewRow()
                For k As Integer = 0 To nColumnCount - 1
                    currentRow(k) = lsFirstLinesPerRow(j)(k)
                Next
                tblPrecosUpdate.Rows.Add(currentRow)
            Next

            dgFields.DataSource = tblPrecosUpdate
            dgFields.Refresh()

        End If
    End Sub

    ''' <summary>
    ''' The length test reads the argument, while the classification reads cmbHostname.Text; the
    ''' only caller passes that same text.
    ''' </summary>
    Private Function HostNameIsValid(sHostName As String) As Boolean
        If sHostName.Length = 0 Then
            Return False
        End If

        If Uri.CheckHostName(cmbHostname.Text) <> UriHostNameType.Unknown Then
            Return True
        Else
            Return False
        End If

    End Function


    ''' <summary>
    ''' Builds a temporary single-host object, probes it and resets its hosts, showing the wait
    ''' cursor meanwhile. The Finally block restores the cursor and clears Application.UseWaitCursor
    ''' on every path.
    ''' </summary>
    Private Function Probe(sHostName As String, nPort As Integer, credential As CscNetworkCredential) As RemoteDatabaseProbeResult
        Dim sCursor = Me.Cursor
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim bHostRet As Boolean
            Dim ftmp As CscDatabase = Me.CreateTempDB(sHostName, "Default", nPort, credential)

            bHostRet = ftmp.ADBSProbeForServerByIndex(0)
            ftmp.ADBSResetHosts()
            ftmp = Nothing

            ' A probe counts as successful when probing the temporary host returns True without an
            ' exception. Any exception comes back as a failed result carrying it.
            Return New RemoteDatabaseProbeResult(bHostRet, Nothing)
        Catch ex As Exception
            Return New RemoteDatabaseProbeResult(False, ex)
        Finally
            Windows.Forms.Application.UseWaitCursor = False
            Me.Cursor = sCursor
        End Try
    End Function

    ''' <summary>
    ''' Does nothing while the flag is set. For a real name it checks host and name through a
    ''' temporary object and writes host 0's name, port and database name straight into m_oDatabase
    ''' according to the result, before OK. Selecting the placeholder writes nothing to the
    ''' database. In both cases the UI comes from a second DetectUIState call, which probes the
    ''' server again, and m_bChanged is set.
    ''' </summary>
    Private Sub cbDatabaseName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cbDatabaseName.SelectedIndexChanged

        If m_bIgnoreUIEvents Then
            Return
        End If

        Dim tmpDB As New CscDatabaseClass

        tmpDB.Name = "dummyName"
        tmpDB.DatabaseType = CscDatabaseType.cscDatabaseTypeRemoteFuzzy
        tmpDB.ADBSOffline = False

        tmpDB.ADBSAddHostWithCredentials(Me.cmbHostname.Text, Me.nudPort.Value, CscRemoteFuzzyDBMode.cscRemoteFuzzyDBModeUnknown, "Default", _currentCredentials)
        tmpDB.ADBSDatabaseName = Me.cbDatabaseName.SelectedItem.ToString

        Dim euiState As eUIState = DetectUIState(tmpDB)

        If Not String.IsNullOrEmpty(cbDatabaseName.SelectedItem.ToString) And (cbDatabaseName.SelectedItem.ToString <> My.Resources.dlgRemoteFuzzyDBSettings_lng.NoDBSelected) Then
            ' db name is not empty
            Select Case euiState
                Case Is = eUIState.NotConnected
                    ' An empty name together with port -1 marks host 0 as unset; DetectUIState
                    ' treats any port of 0 or less as not connected.
                    m_oDatabase.SetADBSHostname(0, String.Empty)
                    m_oDatabase.ADBSDatabaseName = String.Empty
                    m_oDatabase.SetADBSDatabasePort(0, -1)

                Case Is = eUIState.ConnectedButNoDBSelected
                    m_oDatabase.SetADBSHostname(0, Me.cmbHostname.Text)
                    m_oDatabase.ADBSDatabaseName = String.Empty
                    m_oDatabase.SetADBSDatabasePort(0, Me.nudPort.Value)

                Case Is = eUIState.ConnectedAndDBSelected
                    m_oDatabase.SetADBSHostname(0, Me.cmbHostname.Text)
                    m_oDatabase.ADBSDatabaseName = Me.cbDatabaseName.SelectedItem.ToString
                    m_oDatabase.SetADBSDatabasePort(0, Me.nudPort.Value)

                Case Else
            End Select
        End If
        SetUIState(DetectUIState(tmpDB))

        m_bChanged = True
    End Sub

    ''' <summary>
    ''' Checks the controls' host, port and database through a temporary object built with the
    ''' master instance, mode and credentials. It then rewrites m_oDatabase: every host after index
    ''' 0 is removed, host 0 is set according to the state, and the alternative hosts are appended
    ''' again in list order. Host 0's credentials are written, and the fallback cache initialised,
    ''' only in the database-selected state.
    ''' </summary>
    Private Function SaveValues() As eUIState
        Dim tmpDB As New Cascade.Project.CscDatabaseClass
        tmpDB.Name = "dummyName"
        tmpDB.DatabaseType = CscDatabaseType.cscDatabaseTypeRemoteFuzzy
        tmpDB.ADBSOffline = False
        tmpDB.ADBSDatabaseName = Me.cbDatabaseName.SelectedItem.ToString

        ' With Nothing as credentials the host is added through ADBSAddHost instead of the
        ' credentials overload.
        If (_currentCredentials Is Nothing) Then
            tmpDB.ADBSAddHost(Me.cmbHostname.Text, Me.nudPort.Value, m_eMasterType, m_sMasterinstance)
        Else
            tmpDB.ADBSAddHostWithCredentials(Me.cmbHostname.Text, Me.nudPort.Value, m_eMasterType, m_sMasterinstance, _currentCredentials)
        End If

        Dim euiState As eUIState = DetectUIState(tmpDB)

        tmpDB.ADBSResetHosts()
        tmpDB = Nothing

        ' Removing from the end down to one host keeps index 0 in place for the Set calls below,
        ' and the loop at the end re-adds the alternatives after it. Example: with three hosts,
        ' index 2 and then index 1 are removed.
        While m_oDatabase.GetADBSHostCount > 1
            m_oDatabase.ADBSRemoveHost(m_oDatabase.GetADBSHostCount - 1)
        End While

        Select Case euiState
            Case Is = eUIState.NotConnected
                m_oDatabase.SetADBSHostname(0, String.Empty)
                m_oDatabase.ADBSDatabaseName = String.Empty
                m_oDatabase.SetADBSDatabasePort(0, -1)
                m_oDatabase.SetADBSInstance(0, m_sMasterinstance)
                m_oDatabase.SetADBSDBMode(0, m_eMasterType)

            Case Is = eUIState.ConnectedButNoDBSelected
                m_oDatabase.SetADBSHostname(0, Me.cmbHostname.Text)
                m_oDatabase.ADBSDatabaseName = String.Empty
                m_oDatabase.SetADBSDatabasePort(0, Me.nudPort.Value)
                m_oDatabase.SetADBSInstance(0, m_sMasterinstance)
                m_oDatabase.SetADBSDBMode(0, m_eMasterType)

            Case Is = eUIState.ConnectedAndDBSelected
                m_oDatabase.SetADBSHostname(0, Me.cmbHostname.Text)
                m_oDatabase.ADBSDatabaseName = Me.cbDatabaseName.SelectedItem.ToString
                m_oDatabase.SetADBSDatabasePort(0, Me.nudPort.Value)
                m_oDatabase.SetADBSInstance(0, m_sMasterinstance)
                m_oDatabase.SetADBSDBMode(0, m_eMasterType)
                m_oDatabase.SetHostCredentials(0, _currentCredentials)
                m_oDatabase.InitFallBackCache()
            Case Else
        End Select

        For Each oAltservers As FuzzyDatabaseHost In m_AltServers
            m_oDatabase.ADBSAddHostWithCredentials(oAltservers.ServerName, oAltservers.Port, oAltservers.Type, oAltservers.Instance, oAltservers.Credentials)
        Next

        Return euiState
    End Function

    Private Sub nudPort_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudPort.ValueChanged

        ' Port changes count as edits only outside programmatic updates.
        If m_bIgnoreUIEvents Then
            Return
        End If
        m_bChanged = True
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Requires a host name and a database other than the placeholder, then probes; the dialog
    ''' closes with OK only if the probe succeeds. Values are written back only when m_bChanged is
    ''' set, so OK without edits leaves the database as loaded.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        If String.IsNullOrEmpty(Me.cmbHostname.Text) Then
            MsgBox(My.Resources.dlgRemoteFuzzyDBSettings_lng.HostNameEmpty, MsgBoxStyle.Information, modMain.oIApplication.MsgBoxTitle)
            Return
        End If

        If Me.cbDatabaseName.SelectedItem.ToString = My.Resources.dlgRemoteFuzzyDBSettings_lng.NoDBSelected Then
            MsgBox(My.Resources.dlgRemoteFuzzyDBSettings_lng.DatabaseNameEmpty, MsgBoxStyle.Information, modMain.oIApplication.MsgBoxTitle)
            Return
        End If


        Dim ret As RemoteDatabaseProbeResult = Me.Probe(Me.cmbHostname.Text, Me.nudPort.Value, _currentCredentials)

        If Not ret.Success Then
            If ret.RelatedException Is Nothing OrElse String.IsNullOrEmpty(ret.RelatedException.Message) Then
                System.Windows.Forms.MessageBox.Show(My.Resources.dlgRemoteFuzzyDBSettings_lng.CannotConnect, modMain.oIApplication.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                System.Windows.Forms.MessageBox.Show(ret.RelatedException.Message, modMain.oIApplication.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            If (m_bChanged) Then
                SaveValues()
            End If

            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The connect button's caption doubles as the connection flag. The state routines set it to
    ''' Connect or Disconnect, and any other caption throws.
    ''' </summary>
    Private Function Connected() As Boolean
        If btnConnect.Text = My.Resources.dlgRemoteFuzzyDBSettings_lng.Connect Then
            Return False
        ElseIf btnConnect.Text = My.Resources.dlgRemoteFuzzyDBSettings_lng.Disconnect Then
            Return True
        End If
        Throw New Exception("the label of the connect button does not reflect the a valid state")
    End Function


    ''' <summary>
    ''' When the caption says Connect, a host name that Uri.CheckHostName can classify moves the
    ''' dialog to connected-without-database, and the host and port go onto the recent list. That
    ''' happens even when the probe inside shows a failure. Otherwise everything resets to not
    ''' connected.
    ''' </summary>
    Private Sub btnConnect_Click(sender As Object, e As EventArgs) Handles btnConnect.Click
        Dim sCurrentCursor = Cursor
        Cursor = Cursors.WaitCursor
        Try
            If Not Connected() Then
                ' try to connect.
                If Uri.CheckHostName(cmbHostname.Text) <> UriHostNameType.Unknown Then
                    Me.SetUIState(eUIState.ConnectedButNoDBSelected)
                    StoreRecentServerConnection(cmbHostname.Text, nudPort.Value)
                Else
                    MsgBox(My.Resources.dlgRemoteFuzzyDBSettings_lng.HostNameInvalid, MsgBoxStyle.Information, oIApplication.MsgBoxTitle)
                    Return
                End If
            Else
                SetUIState(eUIState.NotConnected)
            End If
        Catch ex As Exception
            Throw ex
        Finally
            Cursor = sCurrentCursor
        End Try


    End Sub

    ''' <summary>
    ''' m_AltServers is created here so it exists before InitDialogFromObject, which replaces it
    ''' only when there are alternative hosts.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        m_AltServers = New List(Of FuzzyDatabaseHost)
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Public Enum eUIState
        NotConnected ' no server value, database name and port
        ConnectedAndDBSelected ' server value, database name and port have valid values, but may not yet be stored in the project
        ConnectedButNoDBSelected ' server value and port vales valid, may not stored in the project, database name no selected
        NoHostSelected ' server value and database name have no values, port may hold a default value
    End Enum

    Public Enum EOpenDBDlgResult
        [OK]
        Cancel
        Ignore
    End Enum

    ''' <summary>
    ''' Shows the web help.
    ''' </summary>
    ''' <remarks>Called from the Help Button and from FormKeyDown</remarks>
    Private Sub InternalShowHelp()
        Galtarix.Shared.modHelp.ShowWebHelp(HelpContextId, modMain.oIApplication.WebHelp_Modulename, _
                                         Galtarix.Mailroom.Common.modMain.GetWebHelpRegistryPath(modMain.oIApplication.WebHelp_RegRoot), modMain.oIApplication.WebHelp_ValueName, modMain.oIApplication.MsgBoxTitle)
    End Sub

    ''' <summary>
    ''' Enter connects when not connected and moves focus to the database list. When connected with
    ''' a database chosen it presses OK; otherwise it only focuses the list.
    ''' </summary>
    Private Sub dlgRemoteFuzzyDBSettings_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode

            Case Keys.Return
                ' enter key close OK button if database is connected otherwise connect
                If Not Connected() Then
                    btnConnect.PerformClick()
                    cbDatabaseName.Focus()
                ElseIf cbDatabaseName.Text <> My.Resources.dlgRemoteFuzzyDBSettings_lng.NoDBSelected Then
                    btnOK.PerformClick()
                Else
                    cbDatabaseName.Focus()
                End If

                'STC-4739 : F1 => online help
            Case Keys.F1
                InternalShowHelp()
        End Select
    End Sub

    ''' <summary>
    ''' Copies the chosen server's display name and port into the host controls. Errors are shown
    ''' through Err.Description, which Visual Basic fills from the caught exception.
    ''' </summary>
    Private Sub btnServerDiscovery_Click(sender As Object, e As EventArgs) Handles btnServerDiscovery.Click
        Try
            Dim dlg As New Galtarix.QUANODOR.Global.ServerDiscoveryDialog(QUANODOR.Global.eInstanceType.Keyword)
            Dim eResult As DialogResult = dlg.ShowDialog()
            If eResult = Windows.Forms.DialogResult.OK Then
                Dim oServer As Galtarix.QUANODOR.Global.BroadcastServerItem = dlg.SelectedServer
                If oServer IsNot Nothing Then
                    cmbHostname.Text = oServer.DisplayName
                    nudPort.Value = oServer.ServerPort
                End If
                cbDatabaseName.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show(Err.Description, oIApplication.MsgBoxTitle)
        End Try
    End Sub

#Region "Maintain list of recnetly used server names in registry"
    ''' <summary>
    ''' Loads the list of recently used servernames - up to 10 - from registry
    ''' </summary>
    Private Sub LoadRecentServerNamesFromRegistry()
        Try
            ' The list is created before reading, so after an error it is empty or partly filled
            ' but never Nothing, which the loop in InitDialogFromObject needs.
            Me.m_RecentServerNames = New List(Of ServerItem)

            Dim regNames As String = Galtarix.Shared.Registry.Instance.GetUserSettings(oIApplication.RegRoot, "Settings", "RecentQUANODORServers", "")
            If regNames IsNot Nothing AndAlso regNames.Length > 0 Then
                ' Entries are separated by "|" and each is decoded by the ServerItem string
                ' constructor, the counterpart of Encode in StoreRecentServerNamesToRegistry.
                Dim sNames As String() = regNames.Split("|"c)
                Dim oItem As ServerItem
                For Each sName As String In sNames
                    oItem = New ServerItem(sName)
                    m_RecentServerNames.Add(oItem)
                Next
            End If
        Catch ex As Exception
            ' nop
        End Try
    End Sub

    ''' <summary>
    ''' Stores the list of recently used server names into the registry
    ''' </summary>
    Private Sub StoreRecentServerNamesToRegistry()
        ' Joins the encoded items with "|" and no trailing separator; two items give "e1|e2", and
        ' an empty list stores an empty string.
        Dim regNames As String = ""
        For Each oItem As ServerItem In m_RecentServerNames
            If regNames.Length = 0 Then
                regNames = oItem.Encode
            Else
                regNames += "|" + oItem.Encode
            End If
        Next
        Galtarix.Shared.Registry.Instance.SaveUserSettings(oIApplication.RegRoot, "Settings", "RecentQUANODORServers", regNames)
    End Sub

    ''' <summary>
    ''' Stores which server and at which port has last been connected to
    ''' </summary>
    ''' <param name="ServerName">name of server</param>
    ''' <param name="ServerPort">number of port to connect to this port</param>
    Private Sub StoreRecentServerConnection(ServerName As String, ServerPort As UInteger)
        ' Matches names ignoring case. A found entry moves to the front with the new port; a new
        ' entry is inserted at the front and the list is cut to ten. Example: the list a, b, c
        ' with "B" and port 23000 becomes b (23000), a, c. The list is saved to the registry on
        ' every call.
        Dim bFound As Boolean = False
        For i As Integer = 0 To m_RecentServerNames.Count - 1
            If ServerName.ToLower = m_RecentServerNames(i).ServerName.ToLower Then
                If i > 0 Then
                    Dim oItem As ServerItem = m_RecentServerNames(i)
                    m_RecentServerNames.RemoveAt(i)
                    oItem.ServerPort = ServerPort
                    m_RecentServerNames.Insert(0, oItem)
                Else
                    m_RecentServerNames(0).ServerPort = ServerPort
                End If
                bFound = True
            End If
        Next
        If Not bFound Then
            Dim oItem As New ServerItem(ServerName, ServerPort)
            m_RecentServerNames.Insert(0, oItem)
            If m_RecentServerNames.Count > 10 Then
                m_RecentServerNames.RemoveRange(10, m_RecentServerNames.Count - 10)
            End If
        End If

        StoreRecentServerNamesToRegistry()
    End Sub

    ''' <summary>
    ''' Sets the port number according to the selection of a previously selected servername
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub cmbHostname_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbHostname.SelectedIndexChanged
        ' Choosing a recent server copies its port. Typed text has no ServerItem selected, so the
        ' port line fails and the exception is swallowed, leaving the port as it was. This handler
        ' does not check m_bIgnoreUIEvents; the port change it causes sets m_bChanged only when
        ' events are not ignored.
        Try
            Dim oItem As ServerItem = CType(cmbHostname.SelectedItem, ServerItem)
            nudPort.Value = oItem.ServerPort
        Catch ex As Exception
            ' nop
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Passes a master host built from the controls, plus the alternative list, to the alternative
    ''' hosts dialog. On OK the modified flag is merged in, and GetChangedDB writes the results into
    ''' oMasterHost and m_AltServers. The controls and master fields then take the master's values,
    ''' and the state is worked out again through a temporary object. _currentCredentials is not
    ''' taken from the master host here.
    ''' </summary>
    Private Sub btaAltHosts_Click(sender As Object, e As EventArgs) Handles btaAltHosts.Click
        Dim dlg As New dlgRemoteFuzzyDBAlternativeHosts
        Dim oMasterHost As New FuzzyDatabaseHost(cmbHostname.Text, nudPort.Value, m_eMasterType, m_sMasterinstance, _currentCredentials)
        Dim res As DialogResult = dlg.Run(Me, m_oDatabase.ADBSDatabaseName, oMasterHost, m_AltServers)

        If res = Windows.Forms.DialogResult.OK Then
            Dim sCursor = Me.Cursor
            Me.Cursor = Cursors.WaitCursor
            Try
                ' update db
                m_bChanged = m_bChanged Or dlg.IsModified

                dlg.GetChangedDB(oMasterHost, m_AltServers)

                ' updates UI depending on master
                cmbHostname.Text = oMasterHost.ServerName
                nudPort.Value = oMasterHost.Port
                m_eMasterType = oMasterHost.Type
                m_sMasterinstance = oMasterHost.Instance


                Dim tmpDB As CscDatabase = CreateTempDB(oMasterHost.ServerName, oMasterHost.Instance, oMasterHost.Port, oMasterHost.Credentials)
                tmpDB.Credentials = oMasterHost.Credentials
                tmpDB.ADBSDatabaseName = cbDatabaseName.Text
                SetUIState(DetectUIState(tmpDB))

                tmpDB.ADBSResetHosts()
                tmpDB = Nothing
            Finally
                Me.Cursor = sCursor
            End Try
        End If

        dlg = Nothing
    End Sub

    Private Sub CredentialsButton_Click(sender As Object, e As EventArgs) Handles CredentialsButton.Click
        ShowCredentialSettings()
    End Sub
End Class
