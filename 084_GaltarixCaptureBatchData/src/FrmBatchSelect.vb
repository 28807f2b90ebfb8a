' Shows a dialog that lists batches from a host-supplied batch collection in a sortable ListView
' and returns the chosen one through the Batch property. The host sets the registry root, process
' collection and filter dialog, then the batch collection. The first batch-collection assignment
' loads saved column and sort settings, drops columns the running version cannot show, and builds
' the headers and sorter. Every assignment repopulates the rows, re-sorts them and selects the
' first row. Refresh, F5 and the filter actions only raise events, so the host can respond by
' assigning a new collection. On closing, the selected row's Tag indexes back into the collection,
' and column and sort settings are written to the registry.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports Galtarix.Capture.BatchDef
Imports Galtarix.Mailroom.Common
Imports Galtarix.Mailroom.Logger
Imports Galtarix.Shared
Imports Galtarix.Transformation.Shared.Registry

Partial Friend Class FrmBatchSelect

    Private _processColl As ACDB.ProcessCollection
    ''' <summary>
    ''' Registry path given by SetRegRoot; the first BatchCollection assignment appends \Settings,
    ''' and both the load at that point and the saves on closing use the extended path.
    ''' </summary>
    Private _regRoot As String = ""
    Private _batchColl As ACDB.BatchCollection
    Private _selectedBatch As ACDB.Batch
    Private ReadOnly _moduleName As String
    Private ReadOnly _msgBoxTitle As String
    ''' <summary>
    ''' True until the first BatchCollection assignment finishes, so column and sort setup runs once
    ''' and later assignments only update the batch-field header and the rows.
    ''' </summary>
    Private _firstTime As Boolean = True
    ''' <summary>
    ''' Taken from the filter dialog and re-read after each filter action, so the enable checkbox
    ''' reflects the dialog's current data.
    ''' </summary>
    Private _filterData As clsKCBatchFilteringData
    Private _procID As Integer
    Private WithEvents _filterDialog As frmFilter

    Private Const ContextID As Integer = 4009

    ''' <summary>
    ''' Computed once in the constructor; on KC10 or later it decides whether the page and document
    ''' count columns are kept.
    ''' </summary>
    Private _DisplayDocPageCount As Boolean

    Private Property DisplayDocPageCount() As Boolean
        Get
            Return _DisplayDocPageCount
        End Get
        Set(value As Boolean)
            Me._DisplayDocPageCount = value
        End Set
    End Property


#Region "protname"
    ''' <summary>
    ''' Must be called before the first BatchCollection assignment, since that assignment appends
    ''' \Settings to this value and loads column settings from it.
    ''' </summary>
    Public Sub SetRegRoot(ByVal regRoot As String)
        _regRoot = regRoot
    End Sub

    Private _columns As IList(Of ColumnDefinitionDto)

    ''' <summary>
    ''' Column sorted on when the registry holds no stored index; kept as a string because it also
    ''' serves as the registry default.
    ''' </summary>
    Private Const DEFAULT_SORT_COLUMN_INDEX As String = "4"
    ''' <summary>
    ''' Text shown in the error status column for batches whose filtered view reports an error.
    ''' </summary>
    Private Const ERROR_STATUS_VALUE As String = "!"

    Public Sub New(ByVal MsgBoxTitle As String, Optional ByVal sModuleName As String = "")
        InitializeComponent()
        _moduleName = sModuleName
        _msgBoxTitle = MsgBoxTitle

        ' Read here, before any columns exist, because RemoveUnsupportedColumns consults it on the
        ' first batch assignment.
        DisplayDocPageCount = GetDisplayDocPageCount()

        If Not AscentInfo.KC10OrGreater Then
            '* Hide Filter Controls for KC lower than 10
            Me.cbEnableFilter.Visible = False
            Me.cbEnableFilter.Enabled = False
            Me.btnFilter.Visible = False
            Me.btnFilter.Enabled = False

            '* Reposition the Cancel and the OK buttons
            Dim tmpLeft As Integer = Me.btnFilter.Left
            Dim tmpLeft2 As Integer = Me.btnCancel.Left
            ' Both positions are read before either button moves, so Cancel lands where the filter
            ' button was and OK where Cancel was, closing the gap left by the hidden filter
            ' button.
            Me.btnCancel.Left = tmpLeft
            Me.btnOK.Left = tmpLeft2
        End If
    End Sub
#End Region

    ''' <summary>
    ''' The host can answer RefreshBatchList by assigning a new BatchCollection, which repopulates
    ''' the list; ApplyNewFilter and DischargeFilterChanges ask it to commit or drop the dialog's
    ''' filter edits.
    ''' </summary>
    Public Event RefreshBatchList(sender As Object)
    Public Event ApplyNewFilter(sender As Object)
    Public Event DischargeFilterChanges(sender As Object)
    ''' <summary>
    ''' values is ByRef so the handler can fill or replace the list, which flows back to the filter
    ''' dialog through _filterDialog_RequestBatchFieldValues.
    ''' </summary>
    Public Event RequestBatchFieldValues(batchFieldName As String, ByRef values As List(Of String))

    ''' <summary>
    ''' On KC10 or later this must be set before the first BatchCollection assignment, because
    ''' column removal and header updates read BatchFilter1 from it.
    ''' </summary>
    Public Property FilterDialog() As frmFilter
        Get
            Return _filterDialog
        End Get
        Set(value As frmFilter)
            ' The filter data is captured before SetupFilterCheckBox runs because that method
            ' reads _filterData.
            _filterData = value.BatchFilter1.FilterData
            _filterDialog = value
            SetupFilterCheckBox()
        End Set
    End Property

    ''' <summary>
    ''' Each assignment rebuilds the rows; _processColl is read during population, so
    ''' ProcessCollection must already be set for the queue column to be filled.
    ''' </summary>
    Public WriteOnly Property BatchCollection() As ACDB.BatchCollection
        Set(ByVal value As ACDB.BatchCollection)
            ApplicationLogger.LogDebug("FrmBatchSelect", "BatchCollection", "Collection of batches", MethodStartEnd.Start)

            _batchColl = value

            If _firstTime Then
                ' The suffix is appended only on the first pass, so later assignments and the
                ' closing save reuse the same path.
                _regRoot = _regRoot & "\Settings"
                ApplicationLogger.LogDebug("FrmBatchSelect", "BatchCollection", "Initialize columns from ColumnDefinitionDto", MethodStartEnd.None)
                Dim columnSettingsManager As New BatchOpenWindowColumnSettings(RegistryAccessor.Instance, _regRoot)
                _columns = columnSettingsManager.Load()
                ' Unsupported definitions are removed before headers are created, so the headers
                ' match the remaining definitions one for one.
                RemoveUnsupportedColumns()
                InitBatchListColumns(_columns, lstBatches.Columns)
                InitBatchListContainerControl()
                ' Sorting is set up before population because PopulateBatchListView reads the
                ' sorter's column and order.
                InitializeSorting()
            Else
                ' On later passes only the batch-field header text changes, following the current
                ' filter criteria.
                UpdateBatchFieldColumnHeader()
            End If

            PopulateBatchListView(_batchColl, _processColl)

            If _firstTime Then
                _firstTime = False
            End If
            ApplicationLogger.LogDebug("FrmBatchSelect", "BatchCollection", "Collection of batches", MethodStartEnd.End)
        End Set
    End Property

    ''' <summary>
    ''' Must be assigned before BatchCollection, whose setter reads it while filling the queue
    ''' column.
    ''' </summary>
    Public WriteOnly Property ProcessCollection() As ACDB.ProcessCollection
        Set(ByVal value As ACDB.ProcessCollection)
            _processColl = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing until a row is chosen by OK or double-click; Cancel resets it to Nothing.
    ''' </summary>
    Public ReadOnly Property Batch() As ACDB.Batch
        Get
            Return _selectedBatch
        End Get
    End Property

    Public WriteOnly Property ProcessID() As Integer
        Set(ByVal value As Integer)
            _procID = value
        End Set
    End Property

    Private Sub btnCancel_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles btnCancel.Click
        _selectedBatch = Nothing
    End Sub

    Private Sub frmBatchSelect_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ApplicationLogger.LogDebug("FrmBatchSelect", "frmBatchSelect_FormClosing", "Closing the batch", MethodStartEnd.Start)

        ' On OK with nothing selected, the close is cancelled and the method exits before settings
        ' are saved, leaving the dialog open.
        If DialogResult = System.Windows.Forms.DialogResult.OK Then
            If lstBatches.SelectedItems.Count = 0 Then
                ApplicationLogger.LogWarning("FrmBatchSelect", "frmBatchSelect_FormClosing", "No batch selected", MethodStartEnd.None)
                MessageBox.Show(My.Resources.ErrorNoBatchSelected, _msgBoxTitle, MessageBoxButtons.OK)
                e.Cancel = True
                Exit Sub
            End If
            ' The row's Tag is the 1-based position in the batch collection set during population,
            ' so the lookup stays correct after the rows are sorted.
            _selectedBatch = _batchColl.Item(lstBatches.SelectedItems.Item(0).Tag)

            ApplicationLogger.LogDebug("FrmBatchSelect", "frmBatchSelect_FormClosing", String.Format("Selected batch: {0}", _selectedBatch.BatchClassName), MethodStartEnd.None)
        End If

        ' Column layout and sort are saved on every close that gets this far, whatever the dialog
        ' result.
        Dim settingsManager As New BatchOpenWindowColumnSettings(RegistryAccessor.Instance, _regRoot)
        settingsManager.Save(lstBatches)

        SaveSortingSetting()

        ApplicationLogger.LogDebug("FrmBatchSelect", "frmBatchSelect_FormClosing", "Closing the batch", MethodStartEnd.End)
    End Sub

    ''' <summary>
    ''' Writes the sorter's column and order under version-specific value names, the same ones
    ''' InitializeSorting reads, so the two version paths keep separate settings; the order is
    ''' stored as SortOrder's integer value.
    ''' </summary>
    Private Sub SaveSortingSetting()
        ApplicationLogger.LogDebug("FrmBatchSelect", "SaveSortingSetting", "Save sort settings", MethodStartEnd.Start)
        Dim lvwColumnSorter As ListViewItemComparer = CType(lstBatches.ListViewItemSorter, ListViewItemComparer)
        If lvwColumnSorter IsNot Nothing Then
            If AscentInfo.KC10OrGreater = False Then
                RegistryAccessor.Instance.SetValue(_regRoot, "SortColumnIndex", lvwColumnSorter.Col.ToString())
                RegistryAccessor.Instance.SetValue(_regRoot, "SortOrder", CType(lvwColumnSorter.Sorting, Integer).ToString())
            Else
                RegistryAccessor.Instance.SetValue(_regRoot, "SortColumnIndex_KC10OrGreater", lvwColumnSorter.Col.ToString())
                RegistryAccessor.Instance.SetValue(_regRoot, "SortOrder_KC10OrGreater", CType(lvwColumnSorter.Sorting, Integer).ToString())
            End If
        End If

        ApplicationLogger.LogDebug("FrmBatchSelect", "SaveSortingSetting", "Save sort settings", MethodStartEnd.End)
    End Sub

    Private Sub frmBatchSelect_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        ApplicationLogger.LogDebug("FrmBatchSelect", "frmBatchSelect_Load", "Ensure that the batch collection has been set before the form is loaded", MethodStartEnd.None)
        ' Only warns; loading continues even without a collection.
        If _batchColl Is Nothing Then
            MsgBox("Please specify BatchCollection before loading this form.")
        End If

        ' SelectFirstItem has already selected row 0 when batches were assigned, so OK starts
        ' enabled exactly when the list has rows.
        btnOK.Enabled = lstBatches.SelectedItems.Count > 0
    End Sub

    Private Sub frmBatchSelect_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ApplicationLogger.LogDebug("FrmBatchSelect", "frmBatchSelect_Shown", "Display information message if filter criterias are not valid", MethodStartEnd.None)
        ' When the stored criteria are no longer valid, the filter is re-applied and the list
        ' refreshed before the message, so the list behind it already reflects the change.
        If Not _filterDialog Is Nothing AndAlso Not _filterDialog.FilterCriteriaValuesValid Then
            RaiseEvent ApplyNewFilter(Me)
            RaiseEvent RefreshBatchList(Me)

            MessageBox.Show(My.Resources.MessageFilterCriteriaChanged, _msgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' The requested order is the opposite of the current one, but SortList applies it only when
    ''' the clicked column is already the sort column. Example: sorted ascending on column 2, a
    ''' click on column 3 switches to column 3 and stays ascending; a second click on column 3 makes
    ''' it descending.
    ''' </summary>
    Private Sub lstBatches_ColumnClick(ByVal sender As Object, ByVal e As ColumnClickEventArgs) Handles lstBatches.ColumnClick
        ApplicationLogger.LogDebug("FrmBatchSelect", "lstBatches_ColumnClick", "Sorting based on column clicked", MethodStartEnd.None)
        'get the column header that was clicked
        Dim col As Integer = e.Column

        'Determine if clicked column is already the column that is being sorted.
        If CType(lstBatches.ListViewItemSorter, ListViewItemComparer).Sorting = SortOrder.Ascending Then
            SortList(col, SortOrder.Descending)
        Else
            SortList(col, SortOrder.Ascending)
        End If
    End Sub

    ''' <summary>
    ''' The checkbox is usable only when at least one criterion exists; with none it is disabled and
    ''' cleared regardless of the stored FilteringEnabled flag.
    ''' </summary>
    Private Sub SetupFilterCheckBox()
        ApplicationLogger.LogDebug("FrmBatchSelect", "SetupFilterCheckBox", "Checks or unchecks the Enable Filters", MethodStartEnd.None)

        If _filterData.FilterCriteria.Count > 0 Then
            cbEnableFilter.Enabled = True
            cbEnableFilter.Checked = _filterData.FilteringEnabled
        Else
            cbEnableFilter.Enabled = False
            cbEnableFilter.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' When the column changes only Col is updated and the previous order is kept, so the passed
    ''' order takes effect only for the current column. With no sorter installed, a new one on
    ''' column 0 ascending is used and both arguments are ignored.
    ''' </summary>
    Private Sub SortList(ByVal colIndex As Integer, ByVal so As SortOrder)
        ApplicationLogger.LogDebug("FrmBatchSelect", "SortList", "Sort list", MethodStartEnd.None)
        Try
            ' Get the sorter object
            Dim lvwColumnSorter As ListViewItemComparer = CType(lstBatches.ListViewItemSorter, ListViewItemComparer)
            ' Determine whether the column is the same as the last column clicked.

            If lvwColumnSorter IsNot Nothing Then
                If lvwColumnSorter.Col <> colIndex Then
                    ' Set the column number that is to be sorted; default to ascending.
                    lvwColumnSorter.Col = colIndex
                Else
                    lvwColumnSorter.Sorting = so
                End If
            Else
                'If Lvel Sorter is null, stick the one we just created
                lstBatches.ListViewItemSorter = New ListViewItemComparer()
            End If
            ' Perform the sort with these new sort options.
            Me.lstBatches.Sort()

        Catch ex As Exception
            ' Errors are logged and shown rather than rethrown, so a failed sort leaves the form
            ' open.
            ApplicationLogger.LogError("FrmBatchSelect", "SortList", String.Format("Error: {0}", ex.ToString), MethodStartEnd.None)
            dlgErrorMessage.ShowErrorEx(ex, "", "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Double-click closes with OK; Close then raises FormClosing, which reads the selected row
    ''' once more and saves the settings.
    ''' </summary>
    Private Sub lstBatches_DoubleClick(sender As Object, e As EventArgs) Handles lstBatches.DoubleClick
        If lstBatches.SelectedItems.Count = 0 Then
            ApplicationLogger.LogWarning("FrmBatchSelect", "lstBatches_DoubleClick", "No batch selected", MethodStartEnd.None)
            MessageBox.Show(My.Resources.ErrorNoBatchSelected, _msgBoxTitle, MessageBoxButtons.OK)
            Exit Sub
        End If

        _selectedBatch = _batchColl.Item(lstBatches.SelectedItems.Item(0).Tag)

        ApplicationLogger.LogDebug("FrmBatchSelect", "lstBatches_DoubleClick", String.Format("Selected batch: {0}", _selectedBatch.BatchClassName), MethodStartEnd.None)
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRefresh.Click
        ApplicationLogger.LogDebug("FrmBatchSelect", "btnRefresh_Click", "Refresh batch list", MethodStartEnd.None)
        ' The null check runs after the event, so it warns only if the host has still not assigned
        ' a collection by then.
        RaiseEvent RefreshBatchList(Me)

        If _batchColl Is Nothing Then
            MsgBox("Please specify BatchCollection before refreshing this form.")
        End If
    End Sub

    ''' <summary>
    ''' Handles the form's KeyDown for F5 only; F1 is handled by frmBatchSelect_KeyDown on the same
    ''' event.
    ''' </summary>
    Private Sub keyF5_Click(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F5 Then
            ApplicationLogger.LogDebug("FrmBatchSelect", "keyF5_Click", "Refresh batch list using F5", MethodStartEnd.None)
            RaiseEvent RefreshBatchList(Me)

            If _batchColl Is Nothing Then
                MsgBox("Please specify BatchCollection before refreshing this form.")
            End If
        End If
    End Sub

    ''' <summary>
    ''' OK commits the dialog's edits through ApplyNewFilter and any other result discards them;
    ''' either way the filter data is re-read, the checkbox resynced and the list refreshed.
    ''' </summary>
    Private Sub btnFilter_Click(sender As Object, e As EventArgs) Handles btnFilter.Click
        ApplicationLogger.LogDebug("FrmBatchSelect", "btnFilter_Click", "Show the batch filter dialog and apply defined filter upon closing", MethodStartEnd.None)
        If _filterDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            RaiseEvent ApplyNewFilter(Me)
        Else
            RaiseEvent DischargeFilterChanges(Me)
        End If

        _filterData = _filterDialog.BatchFilter1.FilterData
        SetupFilterCheckBox()
        RaiseEvent RefreshBatchList(Me)
    End Sub

    Private Sub _filterDialog_RequestBatchFieldValues(batchFieldName As String, ByRef values As List(Of String)) Handles _filterDialog.RequestBatchFieldValues
        ' Below KC10 the request is not forwarded, so values stays as the dialog passed it.
        If AscentInfo.KC10OrGreater Then
            ApplicationLogger.LogDebug("FrmBatchSelect", "_filterDialog_RequestBatchFieldValues", "Request batch field values (KC10 or greater)", MethodStartEnd.None)
            RaiseEvent RequestBatchFieldValues(batchFieldName, values)
        End If
    End Sub

    ''' <summary>
    ''' The checkbox's new state is copied into the filter data before the filter is applied. The
    ''' data is then re-read from the dialog and the checkbox resynced, which disables and clears it
    ''' if no criteria exist.
    ''' </summary>
    Private Sub cbEnableFilter_Click(sender As Object, e As EventArgs) Handles cbEnableFilter.Click
        ApplicationLogger.LogDebug("FrmBatchSelect", "cbEnableFilter_Click", "Enable or disable filtering", MethodStartEnd.None)
        _filterData.FilteringEnabled = cbEnableFilter.Checked
        RaiseEvent ApplyNewFilter(Me)
        _filterData = _filterDialog.BatchFilter1.FilterData
        SetupFilterCheckBox()
        RaiseEvent RefreshBatchList(Me)
    End Sub

    ''' <summary>
    ''' True only when the page-count feature is available and the server configuration does not
    ''' hide the counts; the configuration is read in either case.
    ''' </summary>
    Private Function GetDisplayDocPageCount() As Boolean
        Dim settingsManager As New ACConfig(AscentInfo.ServerPath)
        Dim hideDocAndPageCountInBatchOperWindow As Boolean = settingsManager.HideDocAndPageCountInBatchOpenWindow

        Return AscentInfo.KC10_2Sp1DocPageCountEnabled And (Not hideDocAndPageCountInBatchOperWindow)
    End Function

    ''' <summary>
    ''' Below KC10 five columns are dropped outright. On KC10 or later the batch-field column goes
    ''' only when the filter cannot filter by batch field, and the two count columns go when
    ''' DisplayDocPageCount is false.
    ''' </summary>
    Private Sub RemoveUnsupportedColumns()
        ApplicationLogger.LogDebug("FrmBatchSelect", "RemoveUnsupportedColumns", "Remove unsupported columns", MethodStartEnd.Start)
        If Not AscentInfo.KC10OrGreater Then
            '* KC lower than 10
            ApplicationLogger.LogDebug("FrmBatchSelect", "RemoveUnsupportedColumns", "Remove unsupported columns For KC Lower than 10", MethodStartEnd.None)
            RemoveColumn(BatchColumnNames.ColScanStationID)
            RemoveColumn(BatchColumnNames.ColScanUser)
            RemoveColumn(BatchColumnNames.ColBatchField)
            RemoveColumn(BatchColumnNames.ColPageCount)
            RemoveColumn(BatchColumnNames.ColDocumentCount)
        End If

        If AscentInfo.KC10OrGreater Then

            '* KC next or greater than 10
            If Not _filterDialog.BatchFilter1.CanFilterByBatchField Then
                RemoveColumn(BatchColumnNames.ColBatchField)
            End If
            If Not DisplayDocPageCount Then
                RemoveColumn(BatchColumnNames.ColPageCount)
                RemoveColumn(BatchColumnNames.ColDocumentCount)
            End If

        End If
        ApplicationLogger.LogDebug("FrmBatchSelect", "RemoveUnsupportedColumns", "Remove unsupported columns", MethodStartEnd.End)
    End Sub

    Private Sub RemoveColumn(ByVal column As BatchColumnNames)
        Dim columnName As BatchColumnNames = column
        ' Matches the definition whose Name equals the enum member name, the same text later used
        ' as the header key and parsed back in PopulateBatchList.
        Dim columnDefinitionToRemove As ColumnDefinitionDto = (From c As ColumnDefinitionDto In _columns Where c.Name = columnName.ToString).First()
        _columns.Remove(columnDefinitionToRemove)
    End Sub

    ''' <summary>
    ''' Each header's key is the definition name, its text the resource string of that name, and its
    ''' Tag the column type. PopulateBatchList copies that Tag to every cell so ListViewItemComparer
    ''' can choose text, number or date comparison.
    ''' </summary>
    Private Sub InitBatchListColumns(ByVal columns As IList(Of ColumnDefinitionDto), ByVal viewColumns As ListView.ColumnHeaderCollection)
        ApplicationLogger.LogDebug("FrmBatchSelect", "InitBatchListColumns", "Add column header for batch list", MethodStartEnd.Start)
        viewColumns.Clear()

        For Each columnDef In columns
            Dim tmp As String = My.Resources.ResourceManager.GetString(columnDef.Name)
            Dim newColumnHeader As ColumnHeader = viewColumns.Add(columnDef.Name, tmp, columnDef.Width, columnDef.Alignment, String.Empty)
            newColumnHeader.Tag = columnDef.ColumnType
        Next

        ApplicationLogger.LogDebug("FrmBatchSelect", "InitBatchListColumns", "Add column header for batch list", MethodStartEnd.End)
    End Sub

    Private Sub InitBatchListContainerControl()
        lstBatches.HeaderStyle = ColumnHeaderStyle.Clickable
        lstBatches.View = View.Details
        lstBatches.FullRowSelect = True
    End Sub

    ''' <summary>
    ''' Starts from column 4 ascending and overrides both with the values saved for the running
    ''' version path; using the start values as registry defaults means a missing value falls back
    ''' to them.
    ''' </summary>
    Private Sub InitializeSorting()
        ApplicationLogger.LogDebug("FrmBatchSelect", "InitializeSorting", "Initialize sorting for batch list", MethodStartEnd.Start)
        Dim sortColumnIndex As Integer = CInt(DEFAULT_SORT_COLUMN_INDEX)
        Dim sortOrder As SortOrder = SortOrder.Ascending

        If Not AscentInfo.KC10OrGreater Then
            ApplicationLogger.LogDebug("FrmBatchSelect", "InitializeSorting", "Less than KC10", MethodStartEnd.None)
            sortColumnIndex = CInt(RegistryAccessor.Instance.GetValue(_regRoot, "SortColumnIndex", sortColumnIndex.ToString))
            sortOrder = CType(RegistryAccessor.Instance.GetValue(_regRoot, "SortOrder", CType(sortOrder, Integer).ToString), SortOrder)
        Else
            ApplicationLogger.LogDebug("FrmBatchSelect", "InitializeSorting", "KC10 or Greater", MethodStartEnd.None)
            sortColumnIndex = CInt(RegistryAccessor.Instance.GetValue(_regRoot, "SortColumnIndex_KC10OrGreater", sortColumnIndex.ToString))
            sortOrder = CType(RegistryAccessor.Instance.GetValue(_regRoot, "SortOrder_KC10OrGreater", CType(sortOrder, Integer).ToString), SortOrder)
        End If

        '-- initialize sorting (by priority)
        ' Create an instance of a ListView column sorter and assign 
        ' it to the ListView control.
        ApplicationLogger.LogDebug("FrmBatchSelect", "InitializeSorting", "Sort the batches by priority", MethodStartEnd.None)
        ' The sorter is only installed here; the sort itself runs in PopulateBatchListView.
        Dim listViewItemSorter As New ListViewItemComparer(sortColumnIndex)
        listViewItemSorter.Col = sortColumnIndex
        listViewItemSorter.Sorting = sortOrder
        lstBatches.ListViewItemSorter = listViewItemSorter

        ApplicationLogger.LogDebug("FrmBatchSelect", "InitializeSorting", "Initialize sorting for batch list", MethodStartEnd.End)
    End Sub

    Private Sub PopulateBatchListView(ByVal batchCollection As ACDB.BatchCollection, ByVal processCollection As ACDB.ProcessCollection)
        ApplicationLogger.LogDebug("FrmBatchSelect", "PopulateBatchListView", "Collection of batches", MethodStartEnd.Start)
        PopulateBatchList(lstBatches, batchCollection, processCollection)
        ' Passing the sorter's own column and order makes SortList keep both and just re-sort the
        ' new rows.
        SortList(CType(lstBatches.ListViewItemSorter, ListViewItemComparer).Col, CType(lstBatches.ListViewItemSorter, ListViewItemComparer).Sorting)
        SelectFirstItem()
        ApplicationLogger.LogDebug("FrmBatchSelect", "PopulateBatchListView", "Collection of batches", MethodStartEnd.End)
    End Sub

    ''' <summary>
    ''' Builds all rows into an array and adds them in one AddRange call. With an empty collection
    ''' the array has no elements, the loop does not run and the list ends up empty.
    ''' </summary>
    Private Sub PopulateBatchList(ByVal listView As ListView, ByVal batchCollection As ACDB.BatchCollection, ByVal processCollection As ACDB.ProcessCollection)
        ApplicationLogger.LogDebug("FrmBatchSelect", "PopulateBatchList", "Populate Collection of batches", MethodStartEnd.Start)
        listView.Items.Clear()

        Const NAME_COL_INDEX As Integer = 0
        ' Upper bound Count - 1 gives one slot per batch; batch i of the 1-based collection goes
        ' to slot i - 1.
        Dim batchList(batchCollection.Count - 1) As ListViewItem

        ApplicationLogger.LogDebug("FrmBatchSelect", "PopulateBatchList", String.Format("Batch collection count: {0}", batchCollection.Count), MethodStartEnd.None)
        Dim iBatchCount As Integer
        For iBatchCount = 1 To batchCollection.Count
            Dim oBatch As ACDB.Batch = batchCollection(iBatchCount)

            ' Create a new list view item.
            Dim ListItem As New ListViewItem(oBatch.Name)
            batchList(iBatchCount - 1) = ListItem

            ' Set the image index so it point to the batch ststus image.
            ListItem.ImageIndex = 0

            ' This tag refers to the index into the PBS COM objects Batch 
            ' collection.
            ListItem.Tag = iBatchCount

            ' This sub-item will display the required data.
            ListItem.Text = oBatch.Name

            ' Stays Nothing below KC10. The columns that read it are removed for those
            ' versions by RemoveUnsupportedColumns, except the error status column, which
            ' stays empty.
            Dim oBatchFiltered As ACDB10.Batch = Nothing
            If AscentInfo.KC10OrGreater Then
                Dim batchCollection10 = CType(batchCollection, ACDB10.BatchCollection)
                oBatchFiltered = batchCollection10.Item(iBatchCount)
            End If

            ' Set the first column
            Dim listSubItem1 As ListViewItem.ListViewSubItem = ListItem.SubItems(NAME_COL_INDEX)
            ' The first cell already exists as SubItems(0), so it is overwritten here while the
            ' remaining columns are appended below; cell n thus lines up with header n.
            Dim headerCol1 = listView.Columns(NAME_COL_INDEX)
            ' Header names are BatchColumnNames member names, so parsing turns the key back into
            ' the enum value that selects the cell text.
            Dim columnKey1 = CType([Enum].Parse(GetType(BatchColumnNames), headerCol1.Name), BatchColumnNames)

            listSubItem1.Text = MapColumnHeaderToBatchValue(oBatch, columnKey1, oBatchFiltered, CType(batchCollection, ACDB10.BatchCollection), iBatchCount, processCollection)
            listSubItem1.Tag = headerCol1.Tag

            ' Set the rest of columns
            Dim iCount As Integer
            ' Example: with five headers, cells 1 to 4 are added here, giving each row five cells
            ' to match.
            For iCount = 1 To listView.Columns.Count - 1
                Dim headerCol = listView.Columns(iCount)
                Dim columnKey = CType([Enum].Parse(GetType(BatchColumnNames), headerCol.Name), BatchColumnNames)
                Dim text As String = MapColumnHeaderToBatchValue(oBatch, columnKey, oBatchFiltered, CType(batchCollection, ACDB10.BatchCollection), iBatchCount, processCollection)
                Dim listSubItem = ListItem.SubItems.Add(text)
                listSubItem.Tag = headerCol.Tag
            Next

            ' We now need to release base class references on the Batch object
            System.Runtime.InteropServices.Marshal.ReleaseComObject(oBatch)
        Next iBatchCount

        listView.Items.AddRange(batchList)
        ApplicationLogger.LogDebug("FrmBatchSelect", "PopulateBatchList", "Populate Collection of batches", MethodStartEnd.End)
    End Sub

    ''' <summary>
    ''' Picks the batch property shown for a column; a key with no case returns an empty string.
    ''' Batch field, scan station and scan user come from the KC10 view of the batch, and page count
    ''' from the item at batchIndex in the KC10 collection cast to the page-count batch type.
    ''' </summary>
    Public Function MapColumnHeaderToBatchValue(ByVal oBatch As ACDB.Batch, ByVal columnKey As BatchColumnNames, ByVal oBatchFiltered As ACDB10.Batch, ByVal batchCollection As ACDB10.BatchCollection, ByVal batchIndex As Integer, ByVal processCollection As ACDB.ProcessCollection) As String

        Dim itemText As String = String.Empty

        Select Case columnKey
            Case BatchColumnNames.TheColName
                itemText = oBatch.Name
            Case BatchColumnNames.ColBatchClass
                itemText = oBatch.BatchClassName
            Case BatchColumnNames.ColBatchField
                itemText = oBatchFiltered.BatchFieldValue
            Case BatchColumnNames.ColDate
                itemText = oBatch.CreateDate
            Case BatchColumnNames.ColDocumentCount
                itemText = oBatch.DocumentCount
            Case BatchColumnNames.ColErrorStatus
                ' Empty when there is no KC10 view, so the column stays blank below KC10.
                itemText = CStr(IIf(oBatchFiltered IsNot Nothing AndAlso oBatchFiltered.HasError, ERROR_STATUS_VALUE, String.Empty))
            Case BatchColumnNames.ColExternalBatchID
                itemText = oBatch.ExternalBatchID
            Case BatchColumnNames.ColPageCount
                Dim batchCollection102 As ACDB10.BatchCollection = batchCollection
                Dim batch102 As ACDB_10_2_PageCount.Batch = CType(batchCollection102(batchIndex), ACDB_10_2_PageCount.Batch)
                itemText = CStr(batch102.PageCount)
            Case BatchColumnNames.ColPriority
                itemText = CStr(oBatch.Priority)
            Case BatchColumnNames.ColQueue
                ' The queue text is looked up from the batch's process ID in the process
                ' collection.
                itemText = get_ProcessString(oBatch.ProcessID, processCollection)
            Case BatchColumnNames.ColScanStationID
                itemText = oBatchFiltered.ScanStationID
            Case BatchColumnNames.ColScanUser
                itemText = oBatchFiltered.ScanUser
            Case BatchColumnNames.ColStationID
                itemText = oBatch.StationID
            Case BatchColumnNames.ColStatus
                itemText = get_StateString(oBatch.State)
        End Select

        Return itemText
    End Function

    ''' <summary>
    ''' Runs after sorting, so the highlighted row is whichever batch sorts first.
    ''' </summary>
    Private Sub SelectFirstItem()
        If lstBatches.Items.Count > 0 Then
            lstBatches.Items.Item(0).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Leaves the header alone when the column was removed at setup. Otherwise, on KC10 or later
    ''' with batch-field filtering, the text names the criteria's batch field, or uses a generic
    ''' caption when that name is empty.
    ''' </summary>
    Private Sub UpdateBatchFieldColumnHeader()
        ApplicationLogger.LogDebug("FrmBatchSelect", "UpdateBatchFieldColumnHeader", "Update batch field column header text", MethodStartEnd.Start)
        If Not lstBatches.Columns.ContainsKey(BatchColumnNames.ColBatchField.ToString()) Then
            Exit Sub
        End If

        If AscentInfo.KC10OrGreater AndAlso _filterDialog.BatchFilter1.CanFilterByBatchField Then
            Dim batchFieldName As String = _filterDialog.BatchFilter1.GetCriteriaBatchFieldName()
            Dim col As ColumnHeader = lstBatches.Columns(BatchColumnNames.ColBatchField.ToString())

            If batchFieldName = String.Empty Then
                col.Text = My.Resources.ColBatchFieldValue
            Else
                col.Text = String.Format(My.Resources.ColBatchFieldValueWithName, batchFieldName)
            End If
        End If
        ApplicationLogger.LogDebug("FrmBatchSelect", "UpdateBatchFieldColumnHeader", "Update batch field column header text", MethodStartEnd.End)
    End Sub

    ''' <summary>
    ''' Shared by the Help button and F1; passes ContextID and the module name to the web help
    ''' lookup.
    ''' </summary>
    Private Sub InternalHelp()
        ApplicationLogger.LogDebug("FrmBatchSelect", "InternalHelp", "Show help", MethodStartEnd.None)
        ShowWebHelp(ContextID, _moduleName, GetWebHelpRegistryPath("Transformation"), "HelpRootPath", _msgBoxTitle)
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        InternalHelp()
    End Sub

    Private Sub frmBatchSelect_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalHelp()
        End If
    End Sub

    ''' <summary>
    ''' Sorts rows by one column, reading each cell's Tag for the column type set in
    ''' InitBatchListColumns.
    ''' </summary>
    Public Class ListViewItemComparer
        Implements IComparer

        Friend Col As Integer
        ''' <summary>
        ''' Read and written by SortList and SaveSortingSetting; descending order comes from Compare
        ''' swapping its operands.
        ''' </summary>
        Friend Sorting As SortOrder = SortOrder.Ascending

        ''' <summary>
        ''' Column 0 ascending, used when SortList finds no sorter installed.
        ''' </summary>
        Public Sub New()
            Col = 0
        End Sub


        Public Sub New(ByVal column As Integer)
            Col = column
        End Sub

        Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
            Dim numX As Integer, numY As Integer
            Dim dateX As DateTime, dateY As DateTime
            Dim returnVal As Integer


            ApplicationLogger.LogDebug("ListViewItemComparer", "Compare", "Compare objects", MethodStartEnd.None)
            Dim listItemX As ListViewItem
            Dim listItemY As ListViewItem

            'changes sorting order accordingly
            If Sorting = SortOrder.Ascending Then
                ' Swapping x and y for any order other than Ascending reverses every comparison
                ' below without separate descending code.
                listItemX = CType(x, ListViewItem)
                listItemY = CType(y, ListViewItem)
            Else
                listItemX = CType(y, ListViewItem)
                listItemY = CType(x, ListViewItem)
            End If

            Dim sub1 As ListViewItem.ListViewSubItem = Nothing
            Dim sub2 As ListViewItem.ListViewSubItem = Nothing

            ' A row with fewer cells than Col has no cell there; if either row lacks one, the pair
            ' compares equal.
            If listItemX.SubItems.Count > Col Then
                sub1 = listItemX.SubItems(Col)
            End If

            If listItemY.SubItems.Count > Col Then
                sub2 = listItemY.SubItems(Col)
            End If

            If Not sub1 Is Nothing AndAlso Not sub2 Is Nothing Then

                ' A column type with no case leaves returnVal at 0, so such columns do not reorder
                ' rows.
                Select Case CType(sub1.Tag, ColumnDefinitionDto.ListColumnType)
                    Case ColumnDefinitionDto.ListColumnType.ColumnTypeText
                        ApplicationLogger.LogDebug("ListViewItemComparer", "Compare", "Compare text type objects", MethodStartEnd.None)
                        ' String.Compare with two arguments compares by the current culture.
                        returnVal = [String].Compare(sub1.Text, sub2.Text)

                    Case ColumnDefinitionDto.ListColumnType.ColumnTypeNumber
                        ApplicationLogger.LogDebug("ListViewItemComparer", "Compare", "Compare number type objects", MethodStartEnd.None)
                        ' Both cell texts are converted to integers before comparing.
                        numX = Convert.ToInt32(sub1.Text)
                        numY = Convert.ToInt32(sub2.Text)
                        returnVal = CompareNumValues(numX, numY)

                    Case ColumnDefinitionDto.ListColumnType.ColumnTypeDate
                        ApplicationLogger.LogDebug("ListViewItemComparer", "Compare", "Compare date type objects", MethodStartEnd.None)
                        Dim parseSuccess As Boolean
                        Dim userCulture As System.Globalization.CultureInfo

                        ' we cannot specify UserDefaultCulture 'cos CultureInfo class doesn't expose this property,
                        ' however the property exists in CultureInfo class and we can get to it in the following way
                        Dim ci As System.Type = GetType(System.Globalization.CultureInfo)
                        Dim pi As Reflection.PropertyInfo = ci.GetProperty("UserDefaultCulture", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.GetProperty)
                        userCulture = TryCast(pi.GetValue(Nothing, New Object() {}), System.Globalization.CultureInfo)

                        ' Both texts must parse in the user culture; if either fails, the pair is
                        ' treated as equal.
                        parseSuccess = DateTime.TryParse(sub1.Text, userCulture, Globalization.DateTimeStyles.None, dateX)
                        If parseSuccess Then
                            parseSuccess = DateTime.TryParse(sub2.Text, userCulture, Globalization.DateTimeStyles.None, dateY)
                        End If

                        If parseSuccess Then
                            returnVal = CompareDateValues(dateX, dateY)
                        Else
                            returnVal = 0
                        End If

                End Select
                Return returnVal
            End If

            Return 0
        End Function
        ''' <summary>
        ''' Returns -1 when the first value is larger, so under Ascending larger numbers come first.
        ''' Example: 5 and 3 give -1, placing 5 before 3.
        ''' </summary>
        Private Function CompareNumValues(ByVal extID1 As Integer, ByVal extID2 As Integer) As Integer
            If extID1 > extID2 Then
                Return -1
            ElseIf extID1 = extID2 Then
                Return 0
            Else
                Return 1
            End If
        End Function

        ''' <summary>
        ''' Same rule as CompareNumValues: the later date returns -1 and sorts first under
        ''' Ascending.
        ''' </summary>
        Private Function CompareDateValues(ByVal date1 As DateTime, ByVal date2 As DateTime) As Integer
            If date1 > date2 Then
                Return -1
            ElseIf date1 = date2 Then
                Return 0
            Else
                Return 1
            End If
        End Function
    End Class
End Class
