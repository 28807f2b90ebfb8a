' A project-settings tab that shows a project's databases and SQL connections in two tree-grids
' and lets the user add, rename, remove, configure, import and refresh them. Each row keeps the
' item's name in ItemDataString, which is the key used to look the item up again in _cscProject's
' Databases or Connections. Database rows also keep their type in ItemData, which drives whether
' Import and Refresh are enabled. Every handler writes its change straight into _cscProject and
' then raises SettingsChanged and SettingsChangedIrreversible. Initialize must run before any
' handler, since it supplies _cscProject and the read-only flag that the button-state helpers use.
Imports Galtarix.Cascade.Project
Imports Galtarix.Memphis.TreeGrid
Imports Galtarix.OEM
Imports Galtarix.Database
Imports Galtarix.Database.Forms
Imports Galtarix.Shared
Imports Galtarix.Shared.WPF
Imports Galtarix.Transformation.Shared.IO
Imports Galtarix.TransConf.Repository.Interface
Imports System.IO
Imports System.Runtime.InteropServices
Imports DBSQLCN = Galtarix.Cascade.Project.CscSQLCNType

Public Class ctlDatabaseOptions
    Implements IProjectSettingsTabViewModel

    ''' <summary>
    ''' Raised after any handler has changed the project's databases or connections; it carries no
    ''' data, so listeners must read the project themselves.
    ''' </summary>
    Public Delegate Sub SettingsChangedEventHandler()

    Public Event SettingsChanged As SettingsChangedEventHandler


    ''' <summary>
    ''' Raised alongside SettingsChanged at each change point in this control, even though
    ''' AreChangesIrreversible reports False.
    ''' </summary>
    Public Delegate Sub SettingsChangedIrreversibleEventHandler()

    Public Event SettingsChangedIrreversible As SettingsChangedIrreversibleEventHandler

    ''' <summary>
    ''' Raised from the Finally block of a local fuzzy import, so it fires whether or not the import
    ''' dialog succeeded.
    ''' </summary>
    Public Delegate Sub ProjectDependenciesModifiedEventHandler()

    Public Event ProjectDependenciesModified As ProjectDependenciesModifiedEventHandler

    ''' <summary>
    ''' Raised before an import when the data comes from an asset. The handler is expected to put
    ''' the named asset into destinationPath and to report a failure by setting exceptionMessage,
    ''' which Import then shows; an empty message counts as success.
    ''' </summary>
    Public Delegate Sub GetAssetDataByNameEventHandler(assetName As String, destinationPath As String, ByRef exceptionMessage As String)
    Public Event GetAssetDataByName As GetAssetDataByNameEventHandler

    ''' <summary>
    ''' The project being edited; set only in Initialize, and every lookup by row name goes through
    ''' it.
    ''' </summary>
    Private _cscProject As CscProject
    ''' <summary>
    ''' Copied from the project in Initialize; the parameterless UpdateButtonStates overloads turn
    ''' it into their enable flag.
    ''' </summary>
    Private _projectIsReadOnly As Boolean
    ''' <summary>
    ''' Only compared against ProjectType.VRS in Import, where it turns off fetching asset data.
    ''' </summary>
    Private _projectType As ProjectType
    ''' <summary>
    ''' Index of the database grid's type column; columns 0 and 1 hold the name and data source.
    ''' </summary>
    Private Const DB_TYPE As Integer = 2

    Public Sub New()
        InitializeComponent()
        ' WinForms accepts Color.Transparent as a BackColor only when SupportsTransparentBackColor
        ' is set, so SetStyle must come before the assignment.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        BackColor = Color.Transparent
    End Sub

    ''' <summary>
    ''' Entry point from the settings host. The flags are set first and _cscProject is assigned
    ''' before InitControlsFromProject, because that method reads the project and ends with the
    ''' button-state helpers, which depend on the read-only flag.
    ''' </summary>
    Public Sub Initialize(project As CscProject, ioem As IOEM_ProjectBuilder, projectType As ProjectType) Implements IProjectSettingsTabViewModel.Initialize
        _projectIsReadOnly = project.ReadOnly
        _projectType = projectType
        ' For a read-only project, both grids and their edit buttons are disabled here. The later
        ' UpdateButtonStates calls then leave those buttons disabled, since their enable flag
        ' comes from the same read-only value.
        If _projectIsReadOnly Then
            lblWriteProtection.Text = ctlDatabaseOptions_lng.WriteProtected
            MpsDBList.Enabled = False
            buttonAddDatabase.Enabled = False
            btnImport.Enabled = False
            btnProperties.Enabled = False
            btnRemove.Enabled = False
            btnRename.Enabled = False
            MpsConnections.Enabled = False
            buttonAddConnection.Enabled = False
            btnPropertiesConn.Enabled = False
            btnRemoveConn.Enabled = False
            btnRenameConn.Enabled = False
        Else
            lblWriteProtection.Text = ""
        End If

        _cscProject = project
        InitControlsFromProject()

        ' Sets Import and Refresh from the type of the selected database row, which
        ' UpdateButtonStates may have just auto-selected.
        UpdateImportButtonState()
        UpdateRefreshButtonState()
    End Sub

    ''' <summary>
    ''' Always False, so the host never treats this tab's edits as needing special confirmation.
    ''' </summary>
    Public Function AreChangesIrreversible() As Boolean Implements IProjectSettingsTabViewModel.AreChangesIrreversible
        Return False
    End Function

    ''' <summary>
    ''' Left empty because each handler has already applied its edit to _cscProject by the time the
    ''' host asks for a save.
    ''' </summary>
    Public Sub Save() Implements IProjectSettingsTabViewModel.Save
    End Sub

    ''' <summary>
    ''' Builds both grids' columns and fills them from the project. Only the connection grid is
    ''' cleared here, because RefreshDbList clears the database grid itself before refilling it.
    ''' </summary>
    Private Sub InitControlsFromProject()
        MpsDBList.Columns = 3
        MpsDBList.OpenEnded = True
        MpsDBList.ColumnText(0) = ctlDatabaseOptions_lng.Database_Name
        MpsDBList.ColumnText(1) = ctlDatabaseOptions_lng.Data_source
        MpsDBList.ColumnWidth(1) = 300
        MpsDBList.ColumnText(DB_TYPE) = ctlDatabaseOptions_lng.Database_Type
        MpsDBList.RowHeaderAppearance = RowHeaderAppearanceConstants.mpsNoRowHeader

        ' Clearing first keeps a repeated call from adding duplicate connection rows.
        MpsConnections.Clear()
        MpsConnections.Columns = 2
        MpsConnections.OpenEnded = True
        MpsConnections.ColumnText(0) = ctlDatabaseOptions_lng.ConnectionNameColumn
        MpsConnections.ColumnWidth(0) = 300
        MpsConnections.ColumnText(1) = ctlDatabaseOptions_lng.ConnectionTypeColumn
        MpsConnections.RowHeaderAppearance = RowHeaderAppearanceConstants.mpsNoRowHeader

        ' Fills the database grid before the connection loop; the two lists are independent here,
        ' and only the per-database source column shows a connection name.
        RefreshDbList()

        ' Walks connections by index in project order. The row text and ItemDataString both start
        ' as the name, but only ItemDataString is used as the lookup key later.
        Dim i As Integer
        For i = 0 To _cscProject.Connections.Count - 1
            Dim connection As CscConnection
            connection = _cscProject.Connections.ItemByIndex(i)
            Dim connRow As Integer = MpsConnections.AddItem(connection.Name)
            MpsConnections.ItemDataString(connRow) = connection.Name
            MpsConnections.CellText(connRow, 1) = CscConnectionTypeToString(connection.ConnectionType)
            ' The state icon goes in column 0 of the row; see SetStateImage for which states show
            ' a picture.
            SetStateImage(connection.State, connRow, MpsConnections)
        Next

        UpdateButtonStates()
        UpdateButtonStatesConn()

        ' Giving Panel2 TabIndex 0 makes keyboard focus reach the second panel of each splitter
        ' before the first.
        SplitContainer2.Panel2.TabIndex = 0
        SplitContainer2.Panel1.TabIndex = 1
        SplitContainer3.Panel2.TabIndex = 0
        SplitContainer3.Panel1.TabIndex = 1

    End Sub

    ''' <summary>
    ''' Rebuilds every database row from _cscProject. It is also called after a connection rename,
    ''' because SQL database rows show their connection name in column 1.
    ''' </summary>
    Private Sub RefreshDbList()
        MpsDBList.Clear()
        Dim i As Integer
        For i = 0 To _cscProject.Databases.Count - 1
            Dim database As CscDatabase
            database = _cscProject.Databases.ItemByIndex(i)
            'add all databases
            Dim dbRow As Integer = MpsDBList.AddItem(database.Name)
            ' ItemDataString keeps the committed name, so handlers can still find the database
            ' after the visible cell text has been edited.
            MpsDBList.ItemDataString(dbRow) = database.Name
            ' The type is cached as an Integer so UpdateImportButtonState and
            ' UpdateRefreshButtonState can decide without a project lookup; any code that adds a
            ' row must set it too.
            MpsDBList.ItemData(dbRow) = CInt(database.DatabaseType)
            UpdateDatabaseRow(dbRow, database)
        Next
    End Sub


    ''' <summary>
    ''' Normal entry point: the enable flag is the inverse of the project's read-only flag.
    ''' </summary>
    Private Sub UpdateButtonStates()
        Dim enable As Boolean = Not _projectIsReadOnly
        UpdateButtonStates(enable)
    End Sub

    ''' <summary>
    ''' With enable False, every database button including Import and Refresh is disabled;
    ''' DoProperties uses this while a dialog is open. With enable True, Add is always enabled,
    ''' while row buttons also need at least one row.
    ''' </summary>
    Private Sub UpdateButtonStates(enable As Boolean)
        Dim enableControls As Boolean = enable AndAlso MpsDBList.ListCount > 0
        btnRemove.Enabled = enableControls
        btnRename.Enabled = enableControls
        btnProperties.Enabled = enableControls
        buttonAddDatabase.Enabled = enable

        ' When enabled, Refresh and Import are not simply switched on; they are recomputed from
        ' the selected row's type.
        If enable Then
            UpdateRefreshButtonState()
            UpdateImportButtonState()
        Else
            btnRefresh.Enabled = enable
            btnImport.Enabled = enable
        End If

        ' Selects row 0 when rows exist but none is selected, so the ListIndex-based handlers
        ' always have a target. This runs even when enable is False.
        If MpsDBList.ListCount > 0 Then
            If MpsDBList.SelCount = 0 Then
                MpsDBList.Selected(0) = True
            End If
        End If

    End Sub

    Private Sub UpdateButtonStatesConn()
        Dim enableVal As Boolean = Not _projectIsReadOnly
        UpdateButtonStatesConn(enableVal)
    End Sub

    ''' <summary>
    ''' Same rule as the database version: Add follows enable, while the row buttons, including
    ''' Refresh, need enable and at least one row. It has no type-dependent buttons.
    ''' </summary>
    Private Sub UpdateButtonStatesConn(enable As Boolean)
        Dim enableControls As Boolean = enable AndAlso MpsConnections.ListCount > 0
        btnRemoveConn.Enabled = enableControls
        btnRenameConn.Enabled = enableControls
        btnPropertiesConn.Enabled = enableControls
        btnRefreshConn.Enabled = enableControls
        buttonAddConnection.Enabled = enable

        ' Ensures a selected connection so that UpdateConnection and the rename and remove
        ' handlers have a valid ListIndex.
        If MpsConnections.ListCount > 0 Then
            If MpsConnections.SelCount = 0 Then
                MpsConnections.Selected(0) = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' F2 starts an in-place rename of the selected row, the same as the Rename button.
    ''' </summary>
    Private Sub MpsDBList_KeyDownEvent(sender As Object, e As _IMpsTreeGridEvents_KeyDownEvent) Handles MpsDBList.KeyDownEvent
        If e.keyCode = Keys.F2 Then
            RenameDatabase()
        End If
    End Sub

    Private Sub MpsDBList_SelectionChanged(sender As Object, e As EventArgs) Handles MpsDBList.SelectionChanged
        UpdateImportButtonState()
        UpdateRefreshButtonState()
    End Sub

    ''' <summary>
    ''' Commits an in-place rename. The project collection is renamed first and ItemDataString is
    ''' updated only on success, so the grid key and the project name stay in step; any rejection
    ''' sets e.cancel.
    ''' </summary>
    Private Sub MpsDBList_AfterEdit(sender As Object, e As _IMpsTreeGridEvents_AfterEditEvent) Handles MpsDBList.AfterEdit
        ' e.index is the edited row, and its ItemDataString still holds the name from before the
        ' edit.
        Dim oldName As String = MpsDBList.ItemDataString(e.index)
        Dim newName As String = e.newString
        ' An unchanged name is a no-op: no validation, no events.
        If oldName <> newName Then
            If Not NameChecker.IsValidFilename(newName) Then
                MessageBox.Show(ctlDatabaseOptions_lng.This_is_not_a_valid_name, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                e.cancel = True
                Return
            End If
            Try
                ' An associative search database may be renamed back to its OriginalDatabaseName
                ' even if ItemExists reports that name as taken; for that case only, the duplicate
                ' check below is skipped.
                Dim isAssociativeSearchWithSameOriginalDatabaseName As Boolean = False

                'Check if rename is going to replace the original db name by the previous one. In this case, disable the duplicate database name validation
                Dim currentDatabase As CscDatabase = _cscProject.Databases.ItemByName(oldName)
                If currentDatabase.DatabaseType = CscDatabaseType.CscAssociativeSearch Then
                    If currentDatabase.AssociativeSearch.OriginalDatabaseName = newName Then
                        isAssociativeSearchWithSameOriginalDatabaseName = True
                    End If
                End If

                ' For a plain rename to a name already in the collection, the edit is cancelled
                ' and the message is formatted with both the old and the new name.
                If Not isAssociativeSearchWithSameOriginalDatabaseName AndAlso _cscProject.Databases.ItemExists(newName) Then
                    e.cancel = True
                    MessageBox.Show(String.Format(ctlDatabaseOptions_lng.DBExists, oldName, newName), MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    ' Rename is done on the project first; if it throws, the Catch cancels the
                    ' edit and ItemDataString keeps the old name.
                    _cscProject.Databases.Rename(oldName, newName)
                    MpsDBList.ItemDataString(e.index) = newName
                    Dim database As CscDatabase = _cscProject.Databases.ItemByName(newName)
                    ' Reads the type cached for the currently selected row (ListIndex), not for
                    ' e.index. For a local fuzzy database whose import file exists, the rename is
                    ' followed by a fresh import; otherwise the user is only told that the file is
                    ' missing.
                    If MpsDBList.ItemData(MpsDBList.ListIndex) = CInt(CscDatabaseType.CscLocalFUZZY) Then
                        If Exists(New Uri(database.ImportFilename), database.Credentials) Then
                            Import(database)
                        Else
                            MessageBox.Show(String.Format(ctlDatabaseOptions_lng.DBImportFileNotFoundDuringRename, database.Name), MsgBoxTitle)
                        End If
                    End If

                    ' Events are raised only after a successful rename; the Import and Refresh
                    ' states are recomputed afterwards because the selection's type drives them.
                    RaiseEvent SettingsChanged()
                    RaiseEvent SettingsChangedIrreversible()
                    UpdateImportButtonState()
                    UpdateRefreshButtonState()
                End If
            Catch ex As Exception
                e.cancel = True
                MessageBox.Show(ex.Message, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' A second click on an already-clicked row starts an edit only in column 0, the name column.
    ''' Clicks in the source or type columns do nothing.
    ''' </summary>
    Private Sub MpsDBList_ItemClickAgain(sender As Object, e As _IMpsTreeGridEvents_ItemClickAgainEvent) Handles MpsDBList.ItemClickAgain
        If e.index >= 0 And e.colNum = 0 Then
            MpsDBList.StartEdit(e.index, e.colNum)
        End If

    End Sub

    Private Sub MpsDBList_ItemDblClick(sender As Object, e As _IMpsTreeGridEvents_ItemDblClickEvent) Handles MpsDBList.ItemDblClick
        DoProperties()
    End Sub

    Private Sub MpsConnections_ItemClickAgain(sender As Object, e As _IMpsTreeGridEvents_ItemClickAgainEvent) Handles MpsConnections.ItemClickAgain
        If e.index >= 0 And e.colNum = 0 Then
            MpsConnections.StartEdit(e.index, e.colNum)
        End If
    End Sub

    Private Sub MpsConnections_ItemDblClick(sender As Object, e As _IMpsTreeGridEvents_ItemDblClickEvent) Handles MpsConnections.ItemDblClick
        UpdateConnection()
    End Sub

    Private Sub btnRename_Click(sender As Object, e As EventArgs) Handles btnRename.Click
        RenameDatabase()
    End Sub

    ''' <summary>
    ''' Removes the selected database after confirmation. The grid row is removed only if
    ''' RemoveByName did not throw a COMException.
    ''' </summary>
    Private Sub btnRemove_Click(sender As Object, e As EventArgs) Handles btnRemove.Click
        If MpsDBList.ListIndex > -1 Then
            Dim dbName As String = MpsDBList.ItemDataString(MpsDBList.ListIndex)
            Dim database As CscDatabase = _cscProject.Databases.ItemByName(dbName)
            ' Associative search and local fuzzy databases get a confirmation text that mentions
            ' local files; the other types get the plain delete question.
            Dim containsFiles As Boolean = (database.DatabaseType = CscDatabaseType.CscAssociativeSearch OrElse database.DatabaseType = CscDatabaseType.CscLocalFUZZY)
            ' The COM reference is released right after its type has been read, before the modal
            ' question; everything below uses only dbName.
            Marshal.ReleaseComObject(database)
            Dim question As String
            If containsFiles Then
                question = String.Format(ctlDatabaseOptions_lng.DeleteDatabaseWithLocalFiles, dbName)
            Else
                question = String.Format(ctlDatabaseOptions_lng.DelDatabase, dbName)
            End If
            If MessageBox.Show(question, MsgBoxTitle, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                Try
                    ' A COMException here shows the message and returns, leaving the grid row,
                    ' selection and events untouched.
                    _cscProject.Databases.RemoveByName(dbName)
                Catch ex As COMException
                    MessageBox.Show(ex.Message, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return
                End Try
                ' ListIndex still points at the removed database's row, because nothing between
                ' the confirmation and this line changes the selection.
                MpsDBList.RemoveItem(MpsDBList.ListIndex)
                UpdateButtonStates()
                RaiseEvent SettingsChanged()
                RaiseEvent SettingsChangedIrreversible()
                ' Moves the selection to the first remaining row, so Import and Refresh below are
                ' computed for a real row; with an empty list both end up disabled.
                If MpsDBList.ListCount > 0 Then
                    MpsDBList.ListIndex = 0
                End If
                UpdateImportButtonState()
                UpdateRefreshButtonState()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds a database in stages: ask for a name and type, validate, add to the project, run the
    ''' type-specific settings dialog, optionally import, and only then add a grid row. Every
    ''' failure after the project Add removes the database again by name.
    ''' </summary>
    Private Sub buttonAddDatabase_Click(sender As Object, e As EventArgs) Handles buttonAddDatabase.Click
        Dim database As New CscDatabase
        ' The suggested default name is made unique first; for example, with the default name and
        ' the default name plus 1 both taken, the dialog offers the default name plus 2.
        database.Name = GetUniqueDatabaseName(ctlDatabaseOptions_lng.DefaultDBName)
        Dim inputDlg As New dlgDatabaseSelect
        inputDlg.DBName = database.Name
        Dim nameRes As Boolean = inputDlg.InputBox(Me)
        Dim dbName As String = inputDlg.DBName
        Dim dbType As CscDatabaseType = inputDlg.DBType
        inputDlg.Dispose()
        If nameRes Then
            ' If the dialog was accepted, the name is checked three ways: it must be non-empty, a
            ' valid filename, and unused. GetUniqueDatabaseName returns its input unchanged only
            ' when that name is free.
            If dbName Is Nothing OrElse dbName.Length = 0 Then
                MessageBox.Show(ctlDatabaseOptions_lng.This_is_not_a_valid_name, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If
            If Not NameChecker.IsValidFilename(dbName) Then
                MessageBox.Show(ctlDatabaseOptions_lng.This_is_not_a_valid_name, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If
            If GetUniqueDatabaseName(dbName) <> dbName Then
                MessageBox.Show(String.Format(ctlDatabaseOptions_lng.The_name_is_invalid, dbName), MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If
            database.Name = dbName
            database.DatabaseType = dbType

            ' The database is added before its settings dialog opens, because the dialogs work on
            ' this same object; the SQL one is also given the project's connections.
            _cscProject.Databases.Add(database)

            Dim sqlPropResult As Boolean
            Dim doImport As Boolean = False
            Dim importDb As CscDatabase = Nothing

            ' Picks the settings dialog by type. doImport starts False and is set to True for
            ' local fuzzy; for associative search it is passed to the dialog, and importDb takes
            ' the dialog's Database for a later import.
            Select Case dbType
                Case CscDatabaseType.CscLocalFUZZY
                    Dim sqlProp As New dlgDatabaseSettingsLocalFuzzy
                    sqlPropResult = sqlProp.ShowNewDatabase(Me, database)
                    doImport = True
                    sqlProp.Dispose()
                Case CscDatabaseType.CscSQL
                    Dim sqlProp As New dlgDatabaseSettingsSql
                    sqlPropResult = sqlProp.ShowNewDatabase(Me, database, _cscProject.Connections)
                    sqlProp.Dispose()
                Case CscDatabaseType.CscREMOTEFUZZY
                    Dim sqlProp As New dlgDatabaseSettingsRemoteFuzzy
                    sqlPropResult = sqlProp.ShowNewDatabase(Me, database)
                    sqlProp.Dispose()
                Case CscDatabaseType.CscAssociativeSearch
                    Dim sqlProp As New dlgDatabaseSettingsAssociativeSearch
                    sqlPropResult = sqlProp.ShowNewDatabase(Me, database, doImport)
                    importDb = sqlProp.Database
                    sqlProp.Dispose()
                ' A type outside the four handled ones throws, leaving the freshly added database
                ' in the project.
                Case Else
                    Throw New Exception
            End Select

            ' A cancelled settings dialog removes the database that was added above, so the
            ' project is left as before the click.
            If Not sqlPropResult Then
                _cscProject.Databases.RemoveByName(dbName)
            Else
                Dim importOk As Boolean
                If doImport Then
                    ' For associative search, the dialog's importDb is imported when present;
                    ' otherwise, and for local fuzzy, the project's own object is. Types that need
                    ' no import count as successful.
                    If dbType = CscDatabaseType.CscAssociativeSearch And importDb IsNot Nothing Then
                        importOk = Import(importDb)
                    Else
                        importOk = Import(database)
                    End If
                Else
                    importOk = True
                End If
                ' A failed import also removes the database. Only on success is importDb's content
                ' copied into the project's object and the grid row created.
                If Not importOk Then
                    _cscProject.Databases.RemoveByName(dbName)
                Else
                    If dbType = CscDatabaseType.CscAssociativeSearch And importDb IsNot Nothing Then
                        database.CopyFrom(importDb)
                    End If
                    ' The row gets its display cells, its name key and its cached type, then is
                    ' selected and scrolled into view so that the button states follow the new
                    ' row.
                    Dim itemRow As Integer = MpsDBList.AddItem(dbName)
                    UpdateDatabaseRow(itemRow, database)
                    MpsDBList.ItemDataString(itemRow) = dbName
                    MpsDBList.ItemData(itemRow) = CInt(database.DatabaseType)
                    MpsDBList.Selected(itemRow) = True
                    MpsDBList.ListIndex = itemRow
                    MpsDBList.MakeRowVisible(itemRow)
                    UpdateButtonStates()
                    RaiseEvent SettingsChanged()
                    RaiseEvent SettingsChangedIrreversible()
                End If
            End If
        End If
    End Sub

    Private Sub RenameDatabase()
        If MpsDBList.ListIndex >= 0 Then
            Try
                ' Starting an in-place edit can throw, for example when the grid cannot edit right
                ' now; any exception is swallowed so a rename request simply does nothing.
                MpsDBList.StartEdit(MpsDBList.ListIndex, 0)
            Catch e As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Fills the source column (1), the type column and the state icon of one row from the
    ''' database. Remote fuzzy rows set no state icon, so whatever picture the row had stays.
    ''' </summary>
    Private Sub UpdateDatabaseRow(ByVal rowIndex As Integer, ByVal database As CscDatabase)
        If database.DatabaseType = CscDatabaseType.CscLocalFUZZY Then
            MpsDBList.CellText(rowIndex, 1) = database.ImportFilename
            MpsDBList.CellText(rowIndex, DB_TYPE) = ctlDatabaseOptions_lng.CscLocalFUZZYType
            Try
                ' New Uri throws for a path it cannot parse, such as a relative or empty one; the
                ' Catch treats that like a missing file and shows the not-OK icon.
                If Exists(New Uri(database.ImportFilename), database.Credentials) Then
                    SetStateImage(CscInitializationState.CscInitOK, rowIndex, MpsDBList)
                Else
                    SetStateImage(CscInitializationState.CscInitNotOK, rowIndex, MpsDBList)
                End If
            Catch
                SetStateImage(CscInitializationState.CscInitNotOK, rowIndex, MpsDBList)
            End Try

        ElseIf database.DatabaseType = CscDatabaseType.CscSQL Then
            ' SQL rows show the connection name as their source and take their icon from the
            ' database's stored State, which RefreshSqlDbState updates.
            MpsDBList.CellText(rowIndex, 1) = database.Connection.Name
            MpsDBList.CellText(rowIndex, DB_TYPE) = ctlDatabaseOptions_lng.CscSQLType
            SetStateImage(database.State, rowIndex, MpsDBList)
        ElseIf database.DatabaseType = CscDatabaseType.CscREMOTEFUZZY Then

            ' Shows the first host entry (index 0) as host:port/database; a host srv, port 1234
            ' and database db would display srv:1234/db.
            MpsDBList.CellText(rowIndex, 1) = database.GetADBSHostname(0) & ":" & database.GetADBSDatabasePort(0).ToString() & "/" & database.ADBSDatabaseName
            MpsDBList.CellText(rowIndex, DB_TYPE) = ctlDatabaseOptions_lng.CscRemoteFUZZYType
        ElseIf database.DatabaseType = CscDatabaseType.CscAssociativeSearch Then
            Dim associativeSearchDatabase As CscAssociativeSearchDatabase = database.AssociativeSearch
            ' The source column shows the connection name or the import file, depending on the
            ' import type.
            If associativeSearchDatabase.ImportType = CscAssociativeSearchDatabaseImportType.CscAssociativeSearchDatabaseImportFromConnection Then
                MpsDBList.CellText(rowIndex, 1) = database.AssociativeSearch.ConnectionName
            Else
                MpsDBList.CellText(rowIndex, 1) = database.AssociativeSearch.ImportFilename
            End If
            ' The icon is OK only when the import file exists on disk and the settings file is
            ' available; this file check runs whatever the import type is.
            If Not File.Exists(associativeSearchDatabase.ImportFilename) OrElse Not associativeSearchDatabase.SettingsFileIsAvailable Then
                SetStateImage(CscInitializationState.CscInitNotOK, rowIndex, MpsDBList)
            Else
                SetStateImage(CscInitializationState.CscInitOK, rowIndex, MpsDBList)
            End If
            MpsDBList.CellText(rowIndex, DB_TYPE) = ctlDatabaseOptions_lng.CscAssociativeSearchType
        End If
    End Sub


    Private Sub btnProperties_Click(sender As Object, e As EventArgs) Handles btnProperties.Click
        DoProperties()
    End Sub

    ''' <summary>
    ''' Opens the type-specific settings dialog for the selected database. Both grids' buttons are
    ''' disabled while it runs, and the Finally block restores them from the read-only flag even if
    ''' an exception escapes.
    ''' </summary>
    Private Sub DoProperties()
        UpdateButtonStates(False)
        UpdateButtonStatesConn(False)
        Try
            If MpsDBList.ListIndex >= 0 Then
                Dim dbName As String = MpsDBList.ItemDataString(MpsDBList.ListIndex)
                Dim database As CscDatabase = _cscProject.Databases.ItemByName(dbName)
                Dim importDb As CscDatabase = Nothing
                Dim sqlPropResult As Boolean
                Dim doImport As Boolean
                Dim dbType As CscDatabaseType = database.DatabaseType
                ' For SQL, ShowNewDatabase is also used to edit an existing database. A type with
                ' no Case here leaves sqlPropResult and doImport False, so nothing below changes.
                Select Case dbType
                    Case CscDatabaseType.CscLocalFUZZY
                        Dim sqlProp As New dlgDatabaseSettingsLocalFuzzy
                        sqlPropResult = sqlProp.ShowDatabaseSettings(Me, database, doImport)
                        sqlProp.Dispose()
                    Case CscDatabaseType.CscREMOTEFUZZY
                        Dim sqlProp As New dlgDatabaseSettingsRemoteFuzzy
                        sqlPropResult = sqlProp.ShowDatabaseSettings(Me, database)
                        ' For remote fuzzy, accepting the dialog sets doImport. Import returns
                        ' False at once for that type, so the effect is only a row refresh.
                        doImport = sqlPropResult
                        sqlProp.Dispose()
                    Case CscDatabaseType.CscSQL
                        Dim sqlProp As New dlgDatabaseSettingsSql
                        sqlPropResult = sqlProp.ShowNewDatabase(Me, database, _cscProject.Connections)
                        sqlProp.Dispose()
                    Case CscDatabaseType.CscAssociativeSearch
                        Dim sqlProp As New dlgDatabaseSettingsAssociativeSearch
                        sqlPropResult = sqlProp.ShowDatabaseSettings(Me, database, doImport)
                        importDb = sqlProp.Database
                        sqlProp.Dispose()
                End Select

                If sqlPropResult Then
                    RaiseEvent SettingsChanged()
                    RaiseEvent SettingsChangedIrreversible()
                End If

                ' For associative search, the dialog's importDb is imported, and its content is
                ' copied into the project database only when the import succeeds. A failed import
                ' leaves the project object as it was.
                If doImport Then
                    UpdateImportButtonState()
                    UpdateRefreshButtonState()
                    If dbType = CscDatabaseType.CscAssociativeSearch Then
                        If Import(importDb) Then
                            database.CopyFrom(importDb)
                        End If
                    Else
                        Import(database)
                    End If
                    UpdateDatabaseRow(MpsDBList.ListIndex, database)
                ElseIf sqlPropResult AndAlso dbType = CscDatabaseType.CscAssociativeSearch Then
                    database.CopyFrom(importDb)
                End If

                If sqlPropResult Or doImport Then
                    UpdateDatabaseRow(MpsDBList.ListIndex, database)
                End If

                ' Clear runs on the project database's associative search data for every
                ' associative search database, after the import and copy steps above.
                If dbType = CscDatabaseType.CscAssociativeSearch Then
                    database.AssociativeSearch.Clear()
                End If
            End If
        Finally
            ' Restores both button groups after the dialog, including the type-dependent Import
            ' and Refresh states.
            UpdateButtonStates()
            UpdateButtonStatesConn()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only for a local fuzzy or associative search database whose source could be
    ''' used. Any other type returns False with no message, which DoProperties relies on for remote
    ''' fuzzy.
    ''' </summary>
    Private Function Import(oDatabase As CscDatabase) As Boolean
        If oDatabase.DatabaseType <> CscDatabaseType.CscLocalFUZZY And oDatabase.DatabaseType <> CscDatabaseType.CscAssociativeSearch Then
            Return False
        End If

        If oDatabase.DatabaseType = CscDatabaseType.CscLocalFUZZY Then
            ' Asset-based data is fetched through GetAssetDataByName into the folder of
            ' AssetFilename, except in VRS projects. A reported failure is shown but does not stop
            ' the import; the file check below decides.
            If oDatabase.ImportFromAsset AndAlso _projectType <> ProjectType.VRS Then
                Dim assetName As String

                assetName = Path.GetFileName(oDatabase.AssetFilename)
                Dim fi As FileInfo = New FileInfo(oDatabase.AssetFilename)
                Dim destinationPath As String = fi.DirectoryName
                Dim exceptionMessageAssetGetData = String.Empty
                RaiseEvent GetAssetDataByName(assetName, destinationPath, exceptionMessageAssetGetData)
                If Not String.IsNullOrEmpty(exceptionMessageAssetGetData) Then
                    MessageBox.Show(exceptionMessageAssetGetData, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
            ' The import file check goes through Exists with the database's credentials. When the
            ' file is missing, the user is warned and False is returned, which makes the add flow
            ' roll the database back.
            If Exists(New Uri(oDatabase.ImportFilename), oDatabase.Credentials) Then

                Dim dlg As New dlgImportDatabase
                Try
                    dlg.StartDatabaseImport(Me, oDatabase)
                    ' With more than 20 invalid records the FirstN text is used, with 20 passed to
                    ' it; for example 25 invalid records give the FirstN text, while 5 give the
                    ' All text. GetImportErrors is called with 20 in both cases.
                    If oDatabase.InvalidRecordCount > 0 Then
                        Dim message As String
                        If oDatabase.InvalidRecordCount > 20 Then
                            message = String.Format(ctlDatabaseOptions_lng.InvalidRecordsFirstN, oDatabase.InvalidRecordCount.ToString, oDatabase.FieldCount, 20) & oDatabase.GetImportErrors(20)
                        Else
                            message = String.Format(ctlDatabaseOptions_lng.InvalidRecordsAll, oDatabase.InvalidRecordCount.ToString, oDatabase.FieldCount) & oDatabase.GetImportErrors(20)
                        End If
                        MessageBox.Show(message, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Catch ex As Exception
                    ' An exception from the import dialog is shown here and not passed on; once
                    ' the file existed, the method still returns True.
                    dlgErrorMessage.ShowErrorEx(ex, "", "")
                Finally
                    ' Runs on every path out of the import: the cursor is reset, dependents are
                    ' told that the project changed, and the dialog is disposed.
                    Cursor = Cursors.Default
                    RaiseEvent ProjectDependenciesModified()
                    dlg.Dispose()
                End Try
                Return True
            Else
                MessageBox.Show(String.Format(ctlDatabaseOptions_lng.DBImportFileNotFound, oDatabase.Name), MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
        ElseIf oDatabase.DatabaseType = CscDatabaseType.CscAssociativeSearch Then
            Dim associativeSearchDatabase As CscAssociativeSearchDatabase = oDatabase.AssociativeSearch
            ' Same asset step as for local fuzzy, but the asset settings are read from the
            ' associative search part of the database.
            If associativeSearchDatabase.ImportFromAsset AndAlso _projectType <> ProjectType.VRS Then
                Dim assetName As String

                assetName = Path.GetFileName(associativeSearchDatabase.AssetFilename)
                Dim fi As FileInfo = New FileInfo(associativeSearchDatabase.AssetFilename)
                Dim destinationPath As String = fi.DirectoryName
                Dim exceptionMessageAssetGetData = String.Empty
                RaiseEvent GetAssetDataByName(assetName, destinationPath, exceptionMessageAssetGetData)
                If Not String.IsNullOrEmpty(exceptionMessageAssetGetData) Then
                    MessageBox.Show(exceptionMessageAssetGetData, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
            ' Here a plain File.Exists is used, with no credentials, unlike the local fuzzy
            ' branch.
            If Not File.Exists(associativeSearchDatabase.ImportFilename) Then
                MessageBox.Show(String.Format(ctlDatabaseOptions_lng.DBImportFileNotFound, oDatabase.Name), MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            Else
                ' GeneratePool is used only as a check: its failure is reported with the database
                ' name and the exception text, and the import returns False.
                Try
                    'Just to assert that there are no errors
                    oDatabase.AssociativeSearch.GeneratePool()
                Catch ex As Exception
                    MessageBox.Show(String.Format(ctlDatabaseOptions_lng.ASEDatabaseCreateFileError, oDatabase.Name, ex.Message), MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End Try
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Imports the selected database again after a Yes/No/Cancel question; only Yes goes on, and
    ''' both No and Cancel do nothing.
    ''' </summary>
    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click
        Try
            If MpsDBList.ListIndex >= 0 Then
                Dim dbName As String = MpsDBList.ItemDataString(MpsDBList.ListIndex)
                If MessageBox.Show(String.Format(ctlDatabaseOptions_lng.DBImport, dbName), MsgBoxTitle, MessageBoxButtons.YesNoCancel) = DialogResult.Yes Then
                    Dim database As CscDatabase = _cscProject.Databases.ItemByName(dbName)
                    ' Import's result is not checked; the row is refreshed either way so its icon
                    ' reflects the current file state.
                    Import(database)
                    UpdateDatabaseRow(MpsDBList.ListIndex, database)
                End If
            End If
        Catch ex As Exception
            Cursor = Cursors.Default
            dlgErrorMessage.ShowErrorEx(ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the name unchanged if free; otherwise appends 1, 2, 3 and so on until a free name is
    ''' found. For example, with Db and Db1 taken it returns Db2. The loop ends only when ItemExists
    ''' reports a candidate as free.
    ''' </summary>
    Private Function GetUniqueDatabaseName(ByVal databaseName As String) As String
        If Not _cscProject.Databases.ItemExists(databaseName) Then
            Return databaseName
        Else
            Dim nr As Integer = 1
            Dim newdatabaseName As String
            Dim nameTaken As Boolean
            Do
                newdatabaseName = databaseName & nr.ToString()
                nr += 1
                nameTaken = _cscProject.Databases.ItemExists(newdatabaseName)
            Loop While nameTaken
            Return newdatabaseName
        End If
    End Function

    ''' <summary>
    ''' Edits the selected connection. It uses ListIndex without a range check, so it relies on
    ''' UpdateButtonStatesConn keeping a row selected.
    ''' </summary>
    Private Sub UpdateConnection()
        Dim connName As String = MpsConnections.ItemDataString(MpsConnections.ListIndex)
        If UpdateConnectionInfo(_cscProject.Connections.ItemByName(connName)) Then
            RaiseEvent SettingsChanged()
            RaiseEvent SettingsChangedIrreversible()
        End If
    End Sub

    ''' <summary>
    ''' Import is allowed only for local fuzzy and associative search rows, the two types Import
    ''' accepts. No row, or no selection, disables it.
    ''' </summary>
    Private Sub UpdateImportButtonState()
        If (MpsDBList.ListCount > 0) AndAlso (MpsDBList.ListIndex >= 0) Then
            ' The type comes from the row's cached ItemData, so this stays correct only while
            ' every row insertion also sets ItemData.
            Dim currentDatabaseType = CType(MpsDBList.ItemData(MpsDBList.ListIndex), CscDatabaseType)
            Dim enableImportButton = (currentDatabaseType = CscDatabaseType.CscLocalFUZZY) _
                                      OrElse (currentDatabaseType = CscDatabaseType.CscAssociativeSearch)
            btnImport.Enabled = enableImportButton
        Else
            btnImport.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Refresh is allowed only for remote fuzzy and SQL rows, the two types btnRefresh_Click
    ''' handles.
    ''' </summary>
    Private Sub UpdateRefreshButtonState()
        If (MpsDBList.ListCount > 0) AndAlso (MpsDBList.ListIndex >= 0) Then
            Dim currentDatabaseType As CscDatabaseType

            currentDatabaseType = CType(MpsDBList.ItemData(MpsDBList.ListIndex), CscDatabaseType)
            If (currentDatabaseType = CscDatabaseType.CscREMOTEFUZZY) OrElse
                (currentDatabaseType = CscDatabaseType.CscSQL) Then

                btnRefresh.Enabled = True
            Else
                btnRefresh.Enabled = False
            End If
        Else
            btnRefresh.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Public helper for the host that asks the MSSQL, ODBC and Oracle parts of the database
    ''' library to close their connections.
    ''' </summary>
    Public Sub CloseConnections()
        Galtarix.Database.MSsql.CloseConnection()
        Galtarix.Database.ODBC.CloseConnection()
        ' Only the Oracle close is wrapped, and any exception from it is ignored; an exception
        ' from the first two calls reaches the caller.
        Try
            Galtarix.Database.Oracle.CloseConnection()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The Enabled check stops a refresh for types that UpdateRefreshButtonState did not allow,
    ''' even if the handler is invoked some other way.
    ''' </summary>
    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        If btnRefresh.Enabled Then
            Try
                If MpsDBList.ListIndex >= 0 Then
                    Dim dbName As String = MpsDBList.ItemDataString(MpsDBList.ListIndex)
                    Dim database As CscDatabase = _cscProject.Databases.ItemByName(dbName)
                    Select Case database.DatabaseType
                        Case CscDatabaseType.CscSQL
                            ' A SQL database is refreshed through its connection, which also
                            ' updates the icons of every other SQL database using that connection.
                            RefreshConnection(database.Connection.Name)
                        Case CscDatabaseType.CscREMOTEFUZZY
                            If MessageBox.Show(ctlDatabaseOptions_lng.RefreshRemoteFuzzyDatabase, MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                                ' For remote fuzzy, the host list is reset and the database probed
                                ' again. Only a successful probe initialises the fallback cache
                                ' and raises the change events; a failed probe shows
                                ' CannotRefreshDB.
                                database.ADBSResetHosts()
                                If database.ADBSProbeForDB() Then
                                    database.InitFallBackCache()
                                    RaiseEvent SettingsChanged()
                                    RaiseEvent SettingsChangedIrreversible()
                                Else
                                    MessageBox.Show(ctlDatabaseOptions_lng.CannotRefreshDB, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End If
                            End If
                    End Select
                End If
            Catch ex As Exception
                Cursor = Cursors.Default
                MessageBox.Show(ex.Message, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Rechecks that the SQL table exists, but only when the connection itself is in the OK state;
    ''' otherwise the database's State is left unchanged.
    ''' </summary>
    Private Sub RefreshSqlDbState(ByVal database As CscDatabase)
        Dim conn As CscConnection = database.Connection
        If conn.State = CscInitializationState.CscInitOK Then
            ' checkTableName is run with the connection's ConnectionString1, the table name and
            ' the connection type; its result maps to the OK or NotOK state.
            Dim result As Boolean = New DBGeneral(conn.ConnectionString1, database.SQLTable.TableName, conn.ConnectionType).checkTableName()
            database.State = If(result, CscInitializationState.CscInitOK, CscInitializationState.CscInitNotOK)
        End If
    End Sub


    ''' <summary>
    ''' Only NotOK and NotInitialized get a picture; OK and any other state clear the picture, so a
    ''' healthy row shows no icon.
    ''' </summary>
    Private Sub SetStateImage(ByVal state As CscInitializationState, ByVal rowIndex As Integer, ByVal gridControl As AxMpsTreeGrid)
        Dim pic As Drawing.Image

        Select Case state
            Case CscInitializationState.CscInitNotOK
                pic = picFileNotFound.Image
            Case CscInitializationState.CscNotInitialized
                pic = picUnknown.Image
            Case Else
                pic = Nothing
        End Select
        ' The icon always goes in column 0, the name column, in whichever grid is passed.
        gridControl.CellPicture(rowIndex, 0) = pic
    End Sub

    ''' <summary>
    ''' Shared so it can be handed as a delegate to the library's connection dialogs, which call it
    ''' with the context id to show.
    ''' </summary>
    Private Shared Sub HelpCalled(sender As Object, e As HelpCalledEventArgs)
        InternalShowHelp(e.ContextID)
    End Sub

    Private Shared Sub InternalShowHelp(helpContextId As Integer)
        ShowHelp(helpContextId)
    End Sub

    ''' <summary>
    ''' Shows the library dialog for the connection's type and, if the user confirms with OK, stores
    ''' the new string on ConnectionString and returns True. Both button groups are disabled while
    ''' the dialog is open and restored in Finally.
    ''' </summary>
    Private Function UpdateConnectionInfo(ByVal conn As CscConnection) As Boolean
        ' Disabling both grids' buttons stops a second dialog from being opened from this control
        ' while this one is modal.
        UpdateButtonStates(False)
        UpdateButtonStatesConn(False)
        Try
            Dim newConnString As String
            Dim dlg As DialogResult
            Dim connState As CscInitializationState
            With conn
                ' For a type with no Case, and for an Oracle provider failure, dlg keeps its
                ' default DialogResult.None, so the function returns False and the connection is
                ' left untouched.
                newConnString = Nothing
                Select Case .ConnectionType
                    Case DBSQLCN.CscMSSQL
                        ' The database library's connection dialogs take the help handler when made and the
                        ' connection string as a property.
                        Dim conndlg As New Galtarix.Database.Forms.dlgDBConn(AddressOf HelpCalled)
                        conndlg.ConnectionString = .ConnectionString1
                        conndlg.MsgBoxTitle = MsgBoxTitle
                        dlg = conndlg.ShowDialog
                        newConnString = conndlg.ConnectionString
                        conndlg.Dispose()
                    Case DBSQLCN.CscODBC
                        Dim conndlg As New Galtarix.Database.Forms.dlgODBCDBConn(AddressOf HelpCalled)
                        conndlg.ConnectionString = .ConnectionString1
                        conndlg.MsgBoxTitle = MsgBoxTitle
                        dlg = conndlg.ShowDialog
                        newConnString = conndlg.ConnectionString
                        ' The database library's ODBC dialog reports no state (it keeps it to itself), so
                        ' connState keeps the enum's default value here too, as for MSSQL and Oracle.
                        conndlg.Dispose()
                    Case DBSQLCN.CscOracle
                        Try
                            Dim sqlError As Exception = Nothing
                            ' The Oracle dialog opens only if the provider component check passes;
                            ' otherwise, or if the check throws, the same provider-missing message
                            ' is shown with the error text.
                            If Not Galtarix.Database.Oracle.CheckOracleProviderComponent(sqlError) Then
                                MessageBox.Show(String.Format(My.Resources.dlgDatabaseSqlSettings_lng.OracleProviderIsNotInstalled, sqlError.Message), MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Else
                                Dim conndlg As New Galtarix.Database.Forms.dlgOracleDBConn(AddressOf HelpCalled)
                                conndlg.ConnectionString = .ConnectionString1
                                conndlg.MsgBoxTitle = MsgBoxTitle
                                dlg = conndlg.ShowDialog
                                newConnString = conndlg.ConnectionString
                                conndlg.Dispose()
                            End If
                        Catch exn As Exception
                            MessageBox.Show(String.Format(My.Resources.dlgDatabaseSqlSettings_lng.OracleProviderIsNotInstalled, exn.Message), MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                End Select
                ' Only OK commits. Cancel or any other result returns False, which
                ' buttonAddConnection_Click uses to decide whether to add the connection at all.
                If dlg = DialogResult.OK Then
                    .ConnectionString = newConnString
                    .State = connState
                    Return True
                Else
                    Return False
                End If
            End With
        Finally
            UpdateButtonStates()
            UpdateButtonStatesConn()
        End Try
    End Function

    ''' <summary>
    ''' Creates a connection: a dialog supplies name and type, then UpdateConnectionInfo supplies
    ''' the connection string. The connection is added to the project and grid only when that second
    ''' dialog returns OK.
    ''' </summary>
    Private Sub buttonAddConnection_Click(sender As Object, e As EventArgs) Handles buttonAddConnection.Click
        Dim creator As New dlgNewConnection
        ' The dialog is given the whole project before it is shown; its name and type are read
        ' before Dispose.
        creator.Project = _cscProject
        Dim res As DialogResult = creator.ShowDialog(Me)
        Dim connName As String = creator.ConnectionName
        Dim connType As DBSQLCN = creator.ConnectionType
        creator.Dispose()
        If res = DialogResult.OK Then
            Dim conn As New CscConnection
            conn.Name = connName
            conn.ConnectionType = connType
            ' If the connection dialog is cancelled, the new CscConnection is dropped without
            ' being added to the project.
            If UpdateConnectionInfo(conn) Then
                _cscProject.Connections.Add(conn)
                Dim connRow As Integer = MpsConnections.AddItem(conn.Name)
                MpsConnections.ItemDataString(connRow) = conn.Name
                MpsConnections.CellText(connRow, 1) = CscConnectionTypeToString(conn.ConnectionType)
                MpsConnections.Selected(connRow) = True
                MpsConnections.ListIndex = connRow
                MpsConnections.MakeRowVisible(connRow)
            End If
            ' These lines run whenever the name dialog was accepted, so the change events fire
            ' even when the connection dialog was then cancelled.
            UpdateButtonStatesConn()
            RaiseEvent SettingsChanged()
            RaiseEvent SettingsChangedIrreversible()
        End If

    End Sub

    ''' <summary>
    ''' Maps a connection type to its localized label for the grid's type column; an unhandled type
    ''' gives an empty cell.
    ''' </summary>
    Private Function CscConnectionTypeToString(ByVal connType As DBSQLCN) As String
        Select Case connType
            Case DBSQLCN.CscMSSQL
                Return ctlDatabaseOptions_lng.ConnTypeSQL
            Case DBSQLCN.CscODBC
                Return ctlDatabaseOptions_lng.ConnTypeODBC
            Case DBSQLCN.CscOracle
                Return ctlDatabaseOptions_lng.ConnTypeOracle
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Removes the selected connection after confirmation. A COMException from the project keeps
    ''' the grid row, as in btnRemove_Click.
    ''' </summary>
    Private Sub btnRemoveConn_Click(sender As Object, e As EventArgs) Handles btnRemoveConn.Click
        If MpsConnections.ListIndex >= 0 Then
            Dim connName As String = MpsConnections.ItemDataString(MpsConnections.ListIndex)
            If MessageBox.Show(String.Format(ctlDatabaseOptions_lng.DelConnection, connName), MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Try
                    _cscProject.Connections.RemoveByName(connName)
                Catch ex As COMException
                    MessageBox.Show(ex.Message, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return
                End Try
                ' The row is removed only after the project removal succeeded, keeping grid and
                ' project in step.
                MpsConnections.RemoveItem(MpsConnections.ListIndex)
                UpdateButtonStatesConn()
                RaiseEvent SettingsChanged()
                RaiseEvent SettingsChangedIrreversible()
                If MpsConnections.ListCount > 0 Then
                    MpsConnections.ListIndex = 0
                End If
                ' After a connection is removed, the Refresh button of the database grid is
                ' recomputed from its selected row.
                UpdateRefreshButtonState()
            End If
        End If
    End Sub

    Private Sub btnRenameConn_Click(sender As Object, e As EventArgs) Handles btnRenameConn.Click
        RenameConnection()
    End Sub

    Private Sub RenameConnection()
        If MpsConnections.ListIndex >= 0 Then
            Try
                MpsConnections.StartEdit(MpsConnections.ListIndex, 0)
            Catch e As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Commits a connection rename. The project is renamed first, then the row key, then the whole
    ''' database grid is rebuilt because SQL rows display their connection's name.
    ''' </summary>
    Private Sub MpsConnections_AfterEdit(sender As Object, e As _IMpsTreeGridEvents_AfterEditEvent) Handles MpsConnections.AfterEdit
        Dim oldName As String = MpsConnections.ItemDataString(e.index)
        Dim newName As String = e.newString

        If oldName <> newName Then
            If Not NameChecker.IsValidFilename(newName) Then
                MessageBox.Show(ctlDatabaseOptions_lng.This_is_not_a_valid_name, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                e.cancel = True
                Return
            End If
            Try
                ' A name already used by another connection cancels the edit; the message is
                ' formatted with the old name only.
                If _cscProject.Connections.ItemExists(newName) Then
                    e.cancel = True
                    MessageBox.Show(String.Format(ctlDatabaseOptions_lng.DBExists, oldName), MsgBoxTitle)
                Else
                    _cscProject.Connections.Rename(oldName, newName)
                    MpsConnections.ItemDataString(e.index) = newName
                    ' Rebuilding the database grid drops its current selection and state icons in
                    ' favour of freshly computed ones.
                    RefreshDbList()
                    RaiseEvent SettingsChanged()
                    RaiseEvent SettingsChangedIrreversible()
                End If
            Catch ex As Exception
                e.cancel = True
                MessageBox.Show(ex.Message, MsgBoxTitle)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' F2 renames the selected connection in place, like the Rename button.
    ''' </summary>
    Private Sub MpsConnections_KeyDownEvent(sender As Object, e As _IMpsTreeGridEvents_KeyDownEvent) Handles MpsConnections.KeyDownEvent
        If e.keyCode = Keys.F2 Then
            RenameConnection()
        End If
    End Sub

    Private Sub btnPropertiesConn_Click(sender As Object, e As EventArgs) Handles btnPropertiesConn.Click

        UpdateConnection()

    End Sub

    ''' <summary>
    ''' Rechecks the selected connection. Exceptions are shown in a message box, and the control's
    ''' own cursor is reset.
    ''' </summary>
    Private Sub btnRefreshConn_Click(sender As Object, e As EventArgs) Handles btnRefreshConn.Click
        Try
            If MpsConnections.ListIndex >= 0 Then
                Dim connName As String = MpsConnections.ItemDataString(MpsConnections.ListIndex)
                RefreshConnection(connName)
            End If
        Catch ex As Exception
            Cursor = Cursors.Default
            MessageBox.Show(ex.Message, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Tests the named connection and then pushes its state to every grid row that shows it: first
    ''' the connection row, then each SQL database using it.
    ''' </summary>
    Private Sub RefreshConnection(ByVal connectionName As String)
        Dim actConnection As CscConnection = _cscProject.Connections.ItemByName(connectionName)
        ' The wait cursor is set on the parent, so this needs the control to be placed in a
        ' parent; it is reset right after CheckConnection returns.
        Me.Parent.Cursor = Cursors.WaitCursor
        Dim result As Boolean = actConnection.CheckConnection()
        Me.Parent.Cursor = Cursors.Default
        If Not result Then
            MessageBox.Show(actConnection.GetLastError, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        ' Matches rows by ItemDataString rather than by visible text, so a row whose cell is being
        ' edited is still found.
        Dim connRow As Integer
        For connRow = 0 To MpsConnections.ListCount - 1
            If MpsConnections.ItemDataString(connRow) = connectionName Then
                SetStateImage(actConnection.State, connRow, MpsConnections)
            End If
        Next
        ' Runs even when the check failed, so SQL databases on this connection keep their icons in
        ' step with the connection's new state.
        RefreshDbStateByConnection(actConnection)
    End Sub

    ''' <summary>
    ''' Walks the database grid rows rather than the project list, so the row index i can be used
    ''' directly for the icon update.
    ''' </summary>
    Private Sub RefreshDbStateByConnection(ByVal conn As CscConnection)
        Dim i As Integer
        For i = 0 To MpsDBList.ListCount - 1
            Dim dbName As String = MpsDBList.ItemDataString(i)
            Dim database As CscDatabase = _cscProject.Databases.ItemByName(dbName)
            ' Only SQL databases have a connection here, and they are matched to it by connection
            ' name, so every SQL database using this connection is rechecked.
            If database.DatabaseType = CscDatabaseType.CscSQL Then
                If database.Connection.Name = conn.Name Then
                    RefreshSqlDbState(database)
                    SetStateImage(database.State, i, MpsDBList)
                End If
            End If
        Next
    End Sub


End Class
