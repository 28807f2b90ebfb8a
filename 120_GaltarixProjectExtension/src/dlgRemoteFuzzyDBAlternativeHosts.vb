' Lets the user edit a remote fuzzy database's primary host and its alternative hosts in a grid,
' then checks the list before the dialog closes with OK. Run copies the primary host and the
' alternatives into a private working CscDatabase, with the primary at index 0, and builds the
' grid from it. Each grid row n mirrors host n of that database, so every add, remove and cell
' edit updates both at the same index. The private Modified event marks the dialog changed once
' setup is over. After Run returns, the caller reads IsModified and GetChangedDB.
Imports Galtarix
Imports Galtarix.Cascade.Project
Imports Infragistics.Win

Public Class dlgRemoteFuzzyDBAlternativeHosts

    ' Consts...
    Private Const COLHOSTNAME As Integer = 0
    Private Const COLPORT As Integer = 1
    Private Const COLDBMODE As Integer = 2

    ' Help file context ID...
    Private Const HELP_CONTEXT_ID As Integer = 3207

    ''' <summary>
    ''' Instance name given to hosts added with the Add button and to hosts picked with the search
    ''' dialog.
    ''' </summary>
    Private Const INSTNAMEDEFAULT As String = ""

    ' Member Variables...
    Private m_bDuringInit As Boolean = True

    ''' <summary>
    ''' Working copy of the host list; its host indexes match the grid's row indexes.
    ''' </summary>
    Private m_oDatabase As CscDatabase

    ''' <summary>
    ''' Raised after each accepted edit, add, delete or search; handled by
    ''' dlgRemoteFuzzyDBAlternativeHosts_Modified.
    ''' </summary>
    Private Event Modified()

    Private m_bChanged As Boolean = False

    ''' <summary>
    ''' Shows the dialog modally and returns its result once it closes. lblADBSName's designer text
    ''' is used as a format string, so any {0} in it becomes the database name. The grid and buttons
    ''' are set up before m_bDuringInit is cleared, so that setup does not count as a change.
    ''' </summary>
    Public Function Run(ByVal oParent As Form, ByVal DatabaseName As String, ByVal fuzzyDatabaseHost As FuzzyDatabaseHost, ByVal oAltHosts As List(Of FuzzyDatabaseHost)) As DialogResult
        Me.Text = String.Format(dlgRemoteFuzzyDBAlternativeHosts_lng.DialogCaption, DatabaseName)
        Me.lblADBSName.Text = String.Format(Me.lblADBSName.Text, DatabaseName)
        Me.DialogResult = DialogResult.OK

        m_oDatabase = CreateDatabase(DatabaseName, fuzzyDatabaseHost, oAltHosts)

        FillComboBoxes(m_oDatabase)
        FillHostsGrid(m_oDatabase)
        SetButtonState()
        m_bDuringInit = False

        Me.ShowDialog(oParent)

        Return Me.DialogResult
    End Function

    ''' <summary>
    ''' Checks every host in the working database, not only the one at nIndex, and stops at the
    ''' first one whose name is empty or which Uri.CheckHostName classes as Unknown. The matching
    ''' localized message goes into sError. FormClosing calls it once per host.
    ''' </summary>
    Private Function ValidateHost(ByVal oDB As CscDatabase, ByVal nIndex As Integer, ByRef sError As String) As Boolean
        For nHostCounter As Integer = 0 To m_oDatabase.GetADBSHostCount() - 1
            If oDB.GetADBSHostname(nHostCounter).Length() = 0 Then
                sError = dlgRemoteFuzzyDBAlternativeHosts_lng.HostNameEmpty
                Return False
            End If
            If Uri.CheckHostName(oDB.GetADBSHostname(nHostCounter)) = UriHostNameType.Unknown Then
                sError = dlgRemoteFuzzyDBAlternativeHosts_lng.HostNameInvalid
                Return False
            End If
        Next
        Return True
    End Function

    Private Shared Sub InternalShowHelp()
        modMain.ShowHelp(HELP_CONTEXT_ID)
    End Sub

    ''' <summary>
    ''' True once Modified has been raised after setup, even if the user later put back the original
    ''' values.
    ''' </summary>
    Public Function IsModified() As Boolean
        Return m_bChanged
    End Function

    ''' <summary>
    ''' Host 0 is written back into the primary host, and the rest become the alternative list. The
    ''' caller's oHosts is cleared first. Each alternative keeps its own host's credentials.
    ''' </summary>
    Public Sub GetChangedDB(ByRef fuzzyDatabaseHost As FuzzyDatabaseHost, ByRef oHosts As List(Of FuzzyDatabaseHost))
        'Fill list of hosts;
        oHosts.Clear()

        fuzzyDatabaseHost.ServerName = m_oDatabase.GetADBSHostname(0)
        fuzzyDatabaseHost.Port = m_oDatabase.GetADBSDatabasePort(0)
        fuzzyDatabaseHost.Type = m_oDatabase.GetADBSDBMode(0)
        fuzzyDatabaseHost.Instance = m_oDatabase.GetADBSInstance(0)

        For nHostCounter As Integer = 1 To m_oDatabase.GetADBSHostCount() - 1
            oHosts.Add(New FuzzyDatabaseHost(m_oDatabase.GetADBSHostname(nHostCounter),
                                             m_oDatabase.GetADBSDatabasePort(nHostCounter),
                                             m_oDatabase.GetADBSDBMode(nHostCounter),
                                             m_oDatabase.GetADBSInstance(nHostCounter),
                                             m_oDatabase.GetHostCredentials(nHostCounter)))
        Next
    End Sub

    ''' <summary>
    ''' Enables buttons from the grid selection. With no selection only Add is on. With one row,
    ''' Search and Test are on, and Delete is on unless the row is the first one. Row 0 is the
    ''' primary host and can never be deleted from here. With several rows, Test is off and Delete
    ''' is off if the first row is among them.
    ''' </summary>
    Private Sub SetButtonState()
        btnAdd.Enabled = True

        If ugHostGrid.Selected.Rows.Count = 0 Then
            btnDelete.Enabled = False
            btnSearchDB.Enabled = False
            btnTest.Enabled = False
        ElseIf ugHostGrid.Selected.Rows.Count = 1 Then
            btnSearchDB.Enabled = True
            btnTest.Enabled = True

            If ugHostGrid.Selected.Rows.Contains(ugHostGrid.Rows(0)) Then
                'First item selected
                btnDelete.Enabled = False
            ElseIf ugHostGrid.Selected.Rows.Contains(ugHostGrid.Rows(ugHostGrid.Rows.Count - 1)) Then
                'Last item selected
                btnDelete.Enabled = True
            Else
                'Any item selected
                btnDelete.Enabled = True
            End If
        Else
            If ugHostGrid.Selected.Rows.Contains(ugHostGrid.Rows(0)) Then
                'First item selected
                btnDelete.Enabled = False
            Else
                btnDelete.Enabled = True
            End If
            btnTest.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' The primary host is added first, so it gets index 0, and the alternatives follow in list
    ''' order. For example, a primary plus two alternatives gives hosts 0, 1 and 2. The GUID name
    ''' only keeps this working object's name distinct.
    ''' </summary>
    Private Function CreateDatabase(ByVal DatabasaName As String, ByVal oPrimaryHost As FuzzyDatabaseHost, ByVal oAltServers As List(Of FuzzyDatabaseHost)) As CscDatabase
        Dim oDB As New CscDatabase
        oDB.Name = System.Guid.NewGuid.ToString
        oDB.DatabaseType = CscDatabaseType.eCSCStatEtranetLookup
        oDB.ADBSOffline = False

        oDB.ADBSDatabaseName = DatabasaName

        oDB.ADBSAddHostWithCredentials(oPrimaryHost.ServerName, oPrimaryHost.Port, oPrimaryHost.Type, oPrimaryHost.Instance, oPrimaryHost.Credentials)

        For Each oServer As FuzzyDatabaseHost In oAltServers
            oDB.ADBSAddHostWithCredentials(oServer.ServerName, oServer.Port, oServer.Type, oServer.Instance, oServer.Credentials)
        Next

        Return oDB
    End Function

    ''' <summary>
    ''' Rebuilds the grid rows from the database in host order, which sets up the row-to-host index
    ''' match.
    ''' </summary>
    Private Sub FillHostsGrid(ByVal oDB As CscDatabase)
        dsHosts.Rows.Clear()
        For nIndex As Integer = 0 To oDB.GetADBSHostCount - 1
            AddHostToGrid(oDB.GetADBSHostname(nIndex), oDB.GetADBSDatabasePort(nIndex), oDB.GetADBSDBMode(nIndex))
        Next
    End Sub

    ''' <summary>
    ''' Appends a row, then makes its host name cell active and opens it for editing, so a newly
    ''' added host can be typed in at once. FillHostsGrid does this for every row it adds.
    ''' </summary>
    Private Sub AddHostToGrid(ByVal sHostName As String, ByVal nPort As Integer, ByVal eDBType As CscRemoteFuzzyDBMode)
        Dim row(2) As Object

        row(COLHOSTNAME) = sHostName
        row(COLPORT) = nPort.ToString
        row(COLDBMODE) = DBTypeToString(eDBType)

        dsHosts.Rows.Add(row)

        ugHostGrid.Rows(ugHostGrid.Rows.Count - 1).Cells(COLHOSTNAME).Activate()
        ugHostGrid.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode)
    End Sub

    ''' <summary>
    ''' Puts a row at nIndex rather than at the end, and does not change the active cell.
    ''' </summary>
    Private Sub InsertHostIntoGrid(ByVal nIndex As Integer, ByVal sHostName As String, ByVal nPort As Integer, ByVal eDBType As CscRemoteFuzzyDBMode)
        Dim row(2) As Object

        row(COLHOSTNAME) = sHostName
        row(COLPORT) = nPort.ToString
        row(COLDBMODE) = DBTypeToString(eDBType)

        dsHosts.Rows.Insert(nIndex, row)
    End Sub

    ''' <summary>
    ''' Appends to the working database, so it must be paired with an append to the grid to keep row
    ''' n matching host n. The mode passed to the database is always eRemoteAnyDB.
    ''' </summary>
    Private Sub AddHostToDB(ByVal sHostName As String, ByVal nPort As Integer, ByVal eDBType As CscRemoteFuzzyDBMode, ByVal credentials As CscNetworkCredential)
        m_oDatabase.ADBSAddHostWithCredentials(sHostName, nPort, CscRemoteFuzzyDBMode.eRemoteAnyDB, INSTNAMEDEFAULT, credentials)
    End Sub

    ''' <summary>
    ''' Builds a one-host temporary database with no credentials, reads the checksum of
    ''' sDatabaseName from host 0, then clears its hosts before returning.
    ''' </summary>
    Private Function GetChecksum(ByVal sHostName As String, ByVal nPort As Integer, ByVal sDatabaseName As String, ByVal eDBType As CscRemoteFuzzyDBMode) As String
        Dim oCheckDB = New CscDatabase
        oCheckDB.Name = System.Guid.NewGuid.ToString
        oCheckDB.DatabaseType = CscDatabaseType.eCSCStatEtranetLookup
        oCheckDB.ADBSOffline = False

        oCheckDB.ADBSAddHost(sHostName, nPort, CscRemoteFuzzyDBMode.eRemoteAnyDB, String.Empty)

        Dim sCheckSum As String = oCheckDB.GetADBSDatabaseChecksum(0, sDatabaseName)

        oCheckDB.ADBSResetHosts()

        Return sCheckSum
    End Function

    ''' <summary>
    ''' Removes the row and the host at the same index so the grid and the database stay aligned.
    ''' </summary>
    Private Sub RemoveHost(ByVal nindex As Integer)
        dsHosts.Rows.RemoveAt(nindex)
        m_oDatabase.ADBSRemoveHost(nindex)
    End Sub

    ''' <summary>
    ''' Maps a mode to the same localized strings that FillComboBoxes puts in the drop-down.
    ''' AfterExitEditMode compares against these strings to map back, so both places must use the
    ''' same text.
    ''' </summary>
    Private Function DBTypeToString(ByVal eDBType As CscRemoteFuzzyDBMode) As String
        Select Case eDBType
            Case CscRemoteFuzzyDBMode.eRemoteExtractionDB
                Return dlgRemoteFuzzyDBAlternativeHosts_lng.eDBExtraction
            Case CscRemoteFuzzyDBMode.eRemoteValidationDB
                Return dlgRemoteFuzzyDBAlternativeHosts_lng.eDBValidation
            Case CscRemoteFuzzyDBMode.eRemoteAnyDB
                'We do not have this option in sever manager UI, Any means not Validation nor Extraction
                'Still let us display the Any in client side as it is engine representation code now.
                Return dlgRemoteFuzzyDBAlternativeHosts_lng.eDBAny
            ' A mode outside the three known values throws, which stops FillHostsGrid or an add.
            Case Else
                Throw New Exception("Unknow DB mode type provided")
        End Select
    End Function

    ''' <summary>
    ''' cmbTypes is the editor for the mode column, set in ugHosts_InitializeLayout, so these three
    ''' strings are the only values a user can pick there.
    ''' </summary>
    Private Sub FillComboBoxes(ByVal oDB As CscDatabase)
        cmbTypes.Items.Clear()
        cmbTypes.Items.Add(dlgRemoteFuzzyDBAlternativeHosts_lng.eDBAny)
        cmbTypes.Items.Add(dlgRemoteFuzzyDBAlternativeHosts_lng.eDBExtraction)
        cmbTypes.Items.Add(dlgRemoteFuzzyDBAlternativeHosts_lng.eDBValidation)
    End Sub

    ''' <summary>
    ''' Connects to one host with its credentials and compares every database name there with
    ''' sDBName. A match anywhere returns True. The temporary hosts are cleared before returning.
    ''' </summary>
    Private Function DatabaseExists(ByVal sHostName As String, ByVal nPort As Integer, ByVal sDBName As String, ByVal credentials As CscNetworkCredential) As Boolean
        Dim oCheckDB As New CscDatabase
        Dim bExists As Boolean = False

        oCheckDB.Name = System.Guid.NewGuid.ToString
        oCheckDB.DatabaseType = CscDatabaseType.eCSCStatEtranetLookup
        oCheckDB.ADBSOffline = False

        oCheckDB.ADBSAddHostWithCredentials(sHostName, nPort, CscRemoteFuzzyDBMode.eRemoteAnyDB, String.Empty, credentials)

        For nDBCounter As Integer = 0 To oCheckDB.GetADBSDatabaseCount(0) - 1
            If oCheckDB.GetADBSDatabaseName(0, nDBCounter) = sDBName Then
                bExists = True
            End If
        Next

        oCheckDB.ADBSResetHosts()

        oCheckDB = Nothing

        Return bExists
    End Function


    ''' <summary>
    ''' Appends a default host to the grid and the database together. AddHostToGrid leaves the new
    ''' host name cell open for editing.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        AddHostToGrid("localhost", 22000, CscRemoteFuzzyDBMode.eRemoteAnyDB)
        AddHostToDB("localhost", 22000, CscRemoteFuzzyDBMode.eRemoteAnyDB, Nothing)

        RaiseEvent Modified()
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Guards against emptying the list. Normally the Delete button is already off in these
        ' cases because row 0 is selected.
        If ugHostGrid.Rows.Count = 1 Then
            Throw New Exception("Cannot delete the last host.")
        ElseIf ugHostGrid.Selected.Rows.Count = ugHostGrid.Rows.Count Then
            Throw New Exception("Cannot delete all hosts.")
        End If

        ' Each selected row's current index is removed from both the grid and the database.
        ' Modified is raised once per removed row.
        For nIndex As Integer = ugHostGrid.Selected.Rows.Count - 1 To 0 Step -1
            RemoveHost(ugHostGrid.Selected.Rows(nIndex).Index)
            SetButtonState()
            RaiseEvent Modified()

        Next
    End Sub

    ''' <summary>
    ''' On OK with a server chosen, sHostname and nPort are overwritten through ByRef. Otherwise
    ''' they keep their values. If the discovery dialog throws, the error text is shown and Cancel
    ''' is returned, so the caller changes nothing.
    ''' </summary>
    Private Function SelectHost(ByRef sHostname As String, ByRef nPort As Integer) As DialogResult
        Try
            ' The QUANODOR administration's server discovery lists the servers that answer its broadcast and
            ' preselects the host passed in.
            Dim oServerSelect As Galtarix.QUANODOR.Global.ServerDiscoveryDialog = New Galtarix.QUANODOR.Global.ServerDiscoveryDialog(sHostname)
            Dim dResult As DialogResult = oServerSelect.ShowDialog()

            If dResult = DialogResult.OK Then
                Dim ServerItem As Galtarix.QUANODOR.Global.BroadcastServerItem = oServerSelect.SelectedServer
                If Not ServerItem Is Nothing Then
                    sHostname = ServerItem.DisplayName
                    nPort = ServerItem.ServerPort
                End If
            End If

            Return dResult
        Catch ex As Exception
            MessageBox.Show(Err.Description, MsgBoxTitle)
            Return DialogResult.Cancel
        End Try
    End Function

    Private Sub ugHostGrid_BeforeExitEditMode(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeExitEditModeEventArgs) Handles ugHostGrid.BeforeExitEditMode
        ' Runs only when the edit is being committed. Setting e.Cancel keeps the cell in edit mode
        ' until its text passes the checks.
        If e.CancellingEditOperation = False Then
            Dim nRow As Integer = ugHostGrid.ActiveCell.Row.Index
            Dim nColumn As Integer = ugHostGrid.ActiveCell.Column.Index
            Dim currentCell As UltraWinGrid.UltraGridCell = ugHostGrid.ActiveCell

            Select Case nColumn
                Case COLHOSTNAME
                    If String.IsNullOrEmpty(currentCell.Text) Then
                        MessageBox.Show(dlgRemoteFuzzyDBAlternativeHosts_lng.HostNameEmpty, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        e.Cancel = True
                    ElseIf Uri.CheckHostName(currentCell.Text) = UriHostNameType.Unknown Then
                        MessageBox.Show(dlgRemoteFuzzyDBAlternativeHosts_lng.HostNameInvalid, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        e.Cancel = True
                    End If
                Case COLPORT
                    Dim nPort As Integer = 0
                    ' For example, "abc" fails to parse and gives PortNotNumeric, while "70000"
                    ' parses but is above 65535 and gives PortRangeInvalid.
                    If Int32.TryParse(currentCell.Text, nPort) = False Then
                        MessageBox.Show(dlgRemoteFuzzyDBAlternativeHosts_lng.PortNotNumeric, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        e.Cancel = True
                    ElseIf nPort < 1 Or nPort > 65535 Then
                        MessageBox.Show(dlgRemoteFuzzyDBAlternativeHosts_lng.PortRangeInvalid, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        e.Cancel = True
                    End If
                Case COLDBMODE
                    'No validation needed as value is from combobox (no typing possible)
            End Select

            ' Only an accepted value counts as a change.
            If e.Cancel = False Then RaiseEvent Modified()
        End If
    End Sub

    ''' <summary>
    ''' Writes the committed cell text into the database host with the same index as the row. The
    ''' port text is converted with CInt, which relies on BeforeExitEditMode having accepted only
    ''' whole numbers.
    ''' </summary>
    Private Sub ugHostGrid_AfterExitEditMode(ByVal sender As Object, ByVal e As EventArgs) Handles ugHostGrid.AfterExitEditMode
        Dim currentRow As Integer = ugHostGrid.ActiveCell.Row.Index
        Dim currentColumn As Integer = ugHostGrid.ActiveCell.Column.Index
        Dim currentCell As UltraWinGrid.UltraGridCell = ugHostGrid.ActiveCell

        Select Case currentColumn
            Case COLHOSTNAME
                m_oDatabase.SetADBSHostname(currentRow, currentCell.Text)
            Case COLPORT
                m_oDatabase.SetADBSDatabasePort(currentRow, CInt(currentCell.Text))
            Case COLDBMODE
                ' Maps the displayed text back to a mode. Text that matches none of the three
                ' strings leaves the host's mode as it was.
                Select Case currentCell.Text
                    Case dlgRemoteFuzzyDBAlternativeHosts_lng.eDBAny
                        m_oDatabase.SetADBSDBMode(currentRow, CscRemoteFuzzyDBMode.eRemoteAnyDB)
                    Case dlgRemoteFuzzyDBAlternativeHosts_lng.eDBExtraction
                        m_oDatabase.SetADBSDBMode(currentRow, CscRemoteFuzzyDBMode.eRemoteExtractionDB)
                    Case dlgRemoteFuzzyDBAlternativeHosts_lng.eDBValidation
                        m_oDatabase.SetADBSDBMode(currentRow, CscRemoteFuzzyDBMode.eRemoteValidationDB)
                End Select
        End Select

        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Sets localized headers and makes the mode column a drop-down list using cmbTypes, so mode
    ''' values cannot be typed freely.
    ''' </summary>
    Private Sub ugHosts_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugHostGrid.InitializeLayout

        e.Layout.Bands(0).Columns(COLHOSTNAME).Header.Caption = dlgRemoteFuzzyDBAlternativeHosts_lng.HostName
        e.Layout.Bands(0).Columns(COLPORT).Header.Caption = dlgRemoteFuzzyDBAlternativeHosts_lng.Port
        e.Layout.Bands(0).Columns(COLDBMODE).Header.Caption = dlgRemoteFuzzyDBAlternativeHosts_lng.DBAccessType

        e.Layout.Bands(0).Columns(COLHOSTNAME).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Edit
        e.Layout.Bands(0).Columns(COLPORT).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Edit
        e.Layout.Bands(0).Columns(COLDBMODE).EditorComponent = cmbTypes
        e.Layout.Bands(0).Columns(COLDBMODE).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        e.Layout.Bands(0).Columns(COLDBMODE).ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Setting DialogResult on a modal form closes it. FormClosing checks hosts only for OK, so
        ' Cancel closes without any checks.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub ugHostGrid_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles ugHostGrid.AfterSelectChange
        If Not m_bDuringInit Then SetButtonState()
    End Sub

    ''' <summary>
    ''' Marks the dialog changed and refreshes the buttons, but only after Run's setup has finished.
    ''' </summary>
    Private Sub dlgRemoteFuzzyDBAlternativeHosts_Modified() Handles Me.Modified
        If m_bDuringInit = False Then
            SetButtonState()
            m_bChanged = True
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Closing with OK runs the checks in FormClosing, which can cancel the close.
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub dlgRemoteFuzzyDBSettings_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode
            ' Enter presses OK, so it goes through the same closing checks.
            Case Keys.Enter : btnOK.PerformClick()
            Case Keys.F1 : InternalShowHelp()
        End Select

    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub btnSearchDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearchDB.Click
        ' nPort starts at 0 and is only meaningful after SelectHost returns OK.
        Dim sHostname As String = String.Empty, nPort As Integer

        If SelectHost(sHostname, nPort) = System.Windows.Forms.DialogResult.OK Then
            ' Works on the first selected row; the button is enabled only when a row is selected.
            Dim nRow As Integer = ugHostGrid.Selected.Rows(0).Index

            dsHosts.Rows(nRow).SetCellValue(COLHOSTNAME, sHostname)
            dsHosts.Rows(nRow).SetCellValue(COLPORT, nPort.ToString)

            m_oDatabase.SetADBSHostname(nRow, sHostname)
            m_oDatabase.SetADBSDatabasePort(nRow, nPort)
            ' A host picked from discovery gets the default instance name.
            m_oDatabase.SetADBSInstance(nRow, INSTNAMEDEFAULT)

            RaiseEvent Modified()

            Try
                ' Builds a connection to the chosen host with its credentials. Any exception it
                ' raises is reported in a message box and does not undo the host change above.
                Dim tempDB As CscDatabase = CreateTempDB(m_oDatabase.GetADBSHostname(nRow), m_oDatabase.GetADBSInstance(nRow), m_oDatabase.GetADBSDatabasePort(nRow), m_oDatabase.GetHostCredentials(nRow))
                tempDB.ADBSDatabaseName = m_oDatabase.ADBSDatabaseName
            Catch hexp As Exception
                MessageBox.Show(String.Format(dlgRemoteFuzzyDBAlternativeHosts_lng.UnexpectedError, hexp.Message), MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Makes a one-host database, with host index 0, for testing one server with its instance and
    ''' credentials. Callers clear its hosts when done.
    ''' </summary>
    Private Function CreateTempDB(ByVal sHostName As String, ByVal sInstanceName As String, ByVal nPort As Integer, ByVal credentials As CscNetworkCredential) As CscDatabase
        Dim oDatabase As CscDatabase = New CscDatabase
        oDatabase.Name = System.Guid.NewGuid.ToString
        oDatabase.DatabaseType = CscDatabaseType.eCSCStatEtranetLookup
        oDatabase.ADBSOffline = False
        oDatabase.ADBSAddHostWithCredentials(sHostName, nPort, CscRemoteFuzzyDBMode.eRemoteAnyDB, sInstanceName, credentials)

        Return oDatabase
    End Function

    ''' <summary>
    ''' Looks only at host 0 of oDatabase and returns at the first exact name match.
    ''' </summary>
    Private Function DatabaseExists(ByVal oDatabase As CscDatabase, ByVal sDBName As String) As Boolean
        For nCounter As Integer = 0 To oDatabase.GetADBSDatabaseCount(0) - 1
            If oDatabase.GetADBSDatabaseName(0, nCounter) = sDBName Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Any exception counts as unreachable, so an error and a failed probe both return False.
    ''' </summary>
    Private Function ProbeServer(ByVal oDatabase As CscDatabase) As Boolean
        Try
            Return oDatabase.ADBSProbeForServer()
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same as the overload above, but probes the host at iHostIndex in a database with several
    ''' hosts.
    ''' </summary>
    Private Function ProbeServer(ByVal oDatabase As CscDatabase, ByVal iHostIndex As Integer) As Boolean
        Try
            Return oDatabase.ADBSProbeForServerByIndex(iHostIndex)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The primary host (index 0) is always checked first, both that it is reachable and that it
    ''' holds the database. When the selected row is the primary, success is reported there. For an
    ''' alternative row, the method then probes that host, checks that the database exists on it,
    ''' and compares its checksum with the primary's. The cursor is put back before each message
    ''' box, and Finally restores it on every path.
    ''' </summary>
    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click
        Dim nIndexToTest As Integer = Me.ugHostGrid.Selected.Rows(0).Index
        Dim oldCursor As Cursor = Cursor
        Cursor = Cursors.WaitCursor

        Try
            If ProbeServer(Me.m_oDatabase, 0) Then
                If DatabaseExists(m_oDatabase.GetADBSHostname(0), m_oDatabase.GetADBSDatabasePort(0), m_oDatabase.ADBSDatabaseName, m_oDatabase.GetHostCredentials(0)) Then
                    ' For an alternative row, nothing is shown yet; the checks below report the
                    ' result.
                    If nIndexToTest = 0 Then
                        Cursor = oldCursor
                        MessageBox.Show(dlgRemoteFuzzyDBAlternativeHosts_lng.PrimaryHostAndDBSuccess, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Else
                    Cursor = oldCursor
                    MessageBox.Show(String.Format(dlgRemoteFuzzyDBAlternativeHosts_lng.PrimaryDBDoesNotExist, m_oDatabase.ADBSDatabaseName), MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            Else
                Cursor = oldCursor
                MessageBox.Show(dlgRemoteFuzzyDBAlternativeHosts_lng.PrimaryHostNotReachable, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            If nIndexToTest > 0 Then
                If ProbeServer(Me.m_oDatabase, nIndexToTest) Then
                    Dim oTempDatabase As CscDatabase

                    ' The temporary database for the alternative is built with that host's
                    ' credentials, as the one for the primary host is.
                    oTempDatabase = CreateTempDB(m_oDatabase.GetADBSHostname(nIndexToTest), m_oDatabase.GetADBSInstance(nIndexToTest), m_oDatabase.GetADBSDatabasePort(nIndexToTest), m_oDatabase.GetHostCredentials(nIndexToTest))
                    oTempDatabase.ADBSDatabaseName = m_oDatabase.ADBSDatabaseName

                    If DatabaseExists(oTempDatabase.GetADBSHostname(0), oTempDatabase.GetADBSDatabasePort((0)), oTempDatabase.ADBSDatabaseName, oTempDatabase.GetHostCredentials(0)) Then
                        ' Both checksums are read through the working database by host index. A
                        ' difference means the alternative's copy of the database does not match
                        ' the primary's.
                        Dim sPrimaryChecksum As String = m_oDatabase.GetADBSDatabaseChecksum(0, m_oDatabase.ADBSDatabaseName)
                        Dim sAlternateChecksum As String = m_oDatabase.GetADBSDatabaseChecksum(nIndexToTest, m_oDatabase.ADBSDatabaseName)

                        If sPrimaryChecksum <> sAlternateChecksum Then
                            Cursor = oldCursor
                            MessageBox.Show(dlgRemoteFuzzyDBAlternativeHosts_lng.DBNotValid, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            Cursor = oldCursor
                            MessageBox.Show(dlgRemoteFuzzyDBAlternativeHosts_lng.DBSuccess, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    Else
                        Cursor = oldCursor
                        MessageBox.Show(String.Format(dlgRemoteFuzzyDBAlternativeHosts_lng.DBDoesNotExist, oTempDatabase.ADBSDatabaseName), MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

                    oTempDatabase.ADBSResetHosts()
                    oTempDatabase = Nothing
                Else
                    Cursor = oldCursor
                    MessageBox.Show(dlgRemoteFuzzyDBAlternativeHosts_lng.CannotConnect, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format(dlgRemoteFuzzyDBAlternativeHosts_lng.UnexpectedError, ex.Message), MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = oldCursor
        End Try
    End Sub

    ''' <summary>
    ''' Compares the checksum of the database on host nIndexToTest with the one on nBaseIndex, which
    ''' defaults to the primary at 0. Equal strings mean compatible.
    ''' </summary>
    Private Function IsCompatible(ByVal oDatabase As CscDatabase, ByVal nIndexToTest As Integer, Optional ByVal nBaseIndex As Integer = 0) As Boolean
        Dim sPrimaryChecksum As String = oDatabase.GetADBSDatabaseChecksum(nBaseIndex, oDatabase.ADBSDatabaseName)
        Dim sAlternateChecksum As String = oDatabase.GetADBSDatabaseChecksum(nIndexToTest, oDatabase.ADBSDatabaseName)

        If sPrimaryChecksum <> sAlternateChecksum Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' On OK, every host name must pass ValidateHost, and then the primary must be reachable and
    ''' must hold the database. Any failure shows a message and sets e.Cancel, so the dialog stays
    ''' open for correction. An unexpected exception is shown, and then the form is allowed to
    ''' close.
    ''' </summary>
    Private Sub dlgRemoteFuzzyDBAlternativeHosts_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim oldCursor As Cursor = Cursor
        Cursor = Cursors.WaitCursor
        Try
            If Me.DialogResult = System.Windows.Forms.DialogResult.OK Then
                'Do validity checks
                For i As Integer = 0 To m_oDatabase.GetADBSHostCount - 1
                    Dim sError As String = String.Empty
                    If Not ValidateHost(Me.m_oDatabase, i, sError) Then
                        Cursor = oldCursor
                        MessageBox.Show(sError, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        e.Cancel = True
                        Exit Sub
                    End If
                Next

                ' If the primary server does not have the database specified
                ' bail...
                Dim primaryDB As CscDatabase = CreateTempDB(m_oDatabase.GetADBSHostname(0), m_oDatabase.GetADBSInstance(0), m_oDatabase.GetADBSDatabasePort(0), m_oDatabase.GetHostCredentials(0))
                primaryDB.ADBSDatabaseName = m_oDatabase.ADBSDatabaseName

                ' Only the primary is checked here; alternatives are not probed on close.
                If Not Me.ProbeServer(primaryDB) Then
                    Cursor = oldCursor
                    MessageBox.Show(dlgRemoteFuzzyDBAlternativeHosts_lng.PrimaryHostNotReachable, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    e.Cancel = True
                ElseIf Not Me.DatabaseExists(primaryDB, m_oDatabase.ADBSDatabaseName) Then
                    Cursor = oldCursor
                    MessageBox.Show(String.Format(dlgRemoteFuzzyDBAlternativeHosts_lng.PrimaryDBDoesNotExist, primaryDB.ADBSDatabaseName), MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    e.Cancel = True
                End If

                primaryDB.ADBSResetHosts()
                primaryDB = Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format(dlgRemoteFuzzyDBAlternativeHosts_lng.UnexpectedError, ex.Message), MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' After an unexpected error, the close goes ahead rather than keeping the dialog open.
            e.Cancel = False
        Finally
            Cursor = oldCursor
        End Try
    End Sub

End Class
