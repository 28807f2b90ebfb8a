' Presents a dialog listing batches from an ACDB.BatchCollection in a details-view ListView, lets
' the user sort by clicking column headers and pick one batch, and exposes that choice through the
' Batch property. The owner sets RegRoot, ProcessCollection, ProcessID and FilterDialog, then
' assigns BatchCollection, which builds the columns on its first call and only refreshes rows
' afterwards. Column widths and the sort column and order are read from and saved to per-user
' registry settings under RegRoot. The sort keys are kept separately depending on KC10OrGreater,
' because that flag changes the column layout. Filtering, refreshing and batch-field lookups are
' handed to the owner through events, while ListViewItemComparer orders rows per column as text,
' numbers or dates.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports Galtarix.Capture.BatchDef.AscentInfo
Imports Galtarix.Shared
Imports Galtarix.Mailroom.Common

Friend Class frmBatchSelect
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Help context number passed to ShowWebHelp by InternalHelp.
    ''' </summary>
    Private Const nContextID As Integer = 4009

    Private m_oProcessColl As ACDB.ProcessCollection
    Private m_RegRoot As String = ""
    Private m_oBatchColl As ACDB.BatchCollection
    ''' <summary>
    ''' Batch chosen when the dialog closes with OK or by double-click; reset to Nothing by Cancel
    ''' and returned by the Batch property.
    ''' </summary>
    Private m_oSelectedBatch As ACDB.Batch
    Private m_sModuleName As String
    Private m_MsgBoxTitle As String
    Private m_PrivateFolder As String
    ''' <summary>
    ''' True until the first BatchCollection assignment has built the columns and applied the saved
    ''' sort; later assignments only refill rows and update the batch-field header.
    ''' </summary>
    Private m_bFirstTime As Boolean = True
    ''' <summary>
    ''' Filter settings taken from the filter dialog's BatchFilter1; re-read from the dialog after
    ''' each filter action so the check box reflects the dialog's current data.
    ''' </summary>
    Private m_oFilterData As clsKCBatchFilteringData
    ''' <summary>
    ''' Process ID used for the queue column when, under KC10OrGreater, a batch reports ProcessID 0.
    ''' </summary>
    Private m_procID As Integer

    ''' <summary>
    ''' Must be called before the first BatchCollection assignment, since that call reads the saved
    ''' widths and sort settings under this root.
    ''' </summary>
    Public Sub SetRegRoot(ByVal RegRoot As String)
        m_RegRoot = RegRoot
    End Sub
    Public Sub New(ByVal MsgBoxTitle As String, _
        ByVal PrivateFolder As String, _
        Optional ByVal sModuleName As String = "")
        MyBase.New()

        InitializeComponent()
        m_sModuleName = sModuleName

        m_MsgBoxTitle = MsgBoxTitle

        m_PrivateFolder = PrivateFolder

        ' Without KC10OrGreater the filter controls are hidden, and Cancel moves into the Filter
        ' button's slot and OK into Cancel's, so the remaining buttons close the gap.
        If Not KC10OrGreater Then
            cbEnableFilter.Visible = False
            cbEnableFilter.Enabled = False
            btnFilter.Visible = False
            btnFilter.Enabled = False
            Dim oldFilter As Integer = btnFilter.Left
            Dim oldCancel As Integer = btnCancel.Left
            btnCancel.Left = oldFilter
            btnOK.Left = oldCancel
        End If
    End Sub

    Private WithEvents _filterDialog As frmFilter

    ''' <summary>
    ''' Setting the dialog also captures its filter data and updates the enable-filter check box;
    ''' under KC10OrGreater this must happen before BatchCollection is assigned, because row and
    ''' column building read _filterDialog.BatchFilter1.
    ''' </summary>
    Public Property FilterDialog() As frmFilter
        Get
            Return _filterDialog
        End Get
        Set(ByVal value As frmFilter)
            m_oFilterData = value.BatchFilter1.FilterData
            _filterDialog = value
            setupFilterCheckBox()
        End Set
    End Property

    ''' <summary>
    ''' Fills the list from the given collection, and each row's Tag holds the batch's 1-based
    ''' position so FormClosing and the double-click handler can fetch it again with Item. Under
    ''' KC10OrGreater each row also gets an error marker at sub-item 6, then the scan station and
    ''' scan user, and the batch field value when batch-field filtering is possible, matching the
    ''' layout from InitBatchListView. An empty collection leaves the list empty with nothing
    ''' selected.
    ''' </summary>
    Public WriteOnly Property BatchCollection() As ACDB.BatchCollection
        Set(ByVal NewBatchColl As ACDB.BatchCollection)
            m_oBatchColl = NewBatchColl

            Dim oNewBatch As ACDB.Batch
            Dim oNewItem As ListViewItem
            Dim arrNewItems() As ListViewItem

            Dim i As Integer
            ' Index 4 is the priority column in both layouts, so the list is sorted by priority
            ' when no setting is saved.
            Dim defaultColumnIndex As Integer = 4

            Dim defaultSortOrder As SortOrder = SortOrder.Ascending

            ' Clear the listview contents
            lstBatches.Items.Clear()

            ' Initialize the column headers if this is the first time this routine is called
            If m_bFirstTime Then
                InitBatchListView()

                If Not KC10OrGreater Then
                    ' Sort settings use separate keys per layout because the same index means a
                    ' different column in each, e.g. index 7 is the external batch ID without
                    ' KC10OrGreater but the station ID with it.
                    defaultColumnIndex = CInt(Registry.Instance.GetUserSettings(m_RegRoot, "Settings", "SortColumnIndex", defaultColumnIndex.ToString))
                    defaultSortOrder = CType(CInt(Registry.Instance.GetUserSettings(m_RegRoot, "Settings", "SortOrder", (CInt(defaultSortOrder).ToString()))), SortOrder)
                Else
                    defaultColumnIndex = CInt(Registry.Instance.GetUserSettings(m_RegRoot, "Settings", "SortColumnIndex_KC10OrGreater", defaultColumnIndex.ToString))
                    defaultSortOrder = CType(CInt(Registry.Instance.GetUserSettings(m_RegRoot, "Settings", "SortOrder_KC10OrGreater", (CInt(defaultSortOrder).ToString()))), SortOrder)
                End If
                ' The comparer is created with the saved column here, so the SortList call below
                ' finds the same column and only applies the saved order.
                lstBatches.ListViewItemSorter = New ListViewItemComparer(defaultColumnIndex)
            Else
                ' On later calls the columns already exist; only the batch-field header text and
                ' width may need updating.
                UpdateBatchFieldColumnHeader()
            End If

            ' Loop thru all the batches...
            ReDim arrNewItems(m_oBatchColl.Count - 1)
            ' The collection is indexed from 1, so batch i goes into array slot i - 1.
            For i = 1 To m_oBatchColl.Count
                oNewBatch = m_oBatchColl.Item(i)

                ' Add a listview item for each of the Surrogate Entities
                oNewItem = New ListViewItem(oNewBatch.Name)
                arrNewItems(i - 1) = oNewItem
                oNewItem.ImageIndex = 0
                oNewItem.Tag = i
                oNewItem.Text = oNewBatch.Name
                oNewItem.SubItems.Add(oNewBatch.BatchClassName)
                oNewItem.SubItems.Add(oNewBatch.CreateDate)
                oNewItem.SubItems.Add(modFunctions.get_StateString(oNewBatch.State))
                oNewItem.SubItems.Add((oNewBatch.Priority))

                ' Under KC10OrGreater, a ProcessID of 0 is shown with the queue name of m_procID
                ' instead.
                If KC10OrGreater AndAlso (oNewBatch.ProcessID = 0) Then
                    oNewItem.SubItems.Add(get_ProcessString(m_procID, m_oProcessColl))
                Else
                    oNewItem.SubItems.Add(get_ProcessString(oNewBatch.ProcessID, m_oProcessColl))
                End If
                oNewItem.SubItems.Add(oNewBatch.StationID)
                oNewItem.SubItems.Add(oNewBatch.ExternalBatchID)
                If KC10OrGreater Then
                    Dim oBatchCollKC10 As ACDB10.BatchCollection
                    ' The same collection is read through the ACDB10 types to get HasError,
                    ' ScanStationID, ScanUser and BatchFieldValue for batch i.
                    oBatchCollKC10 = m_oBatchColl
                    Dim oBatchKC101 As ACDB10.Batch
                    oBatchKC101 = oBatchCollKC10(i)
                    Dim errorStatus As New ListViewItem.ListViewSubItem()
                    errorStatus.Text = IIf(oBatchKC101.HasError, "!", String.Empty)
                    ' Inserting at 6 places the error marker between the queue and station ID
                    ' sub-items, matching the error column inserted into the headers, so station
                    ' ID becomes index 7 and external batch ID index 8.
                    oNewItem.SubItems.Insert(6, errorStatus)
                    oNewItem.SubItems.Add(oBatchKC101.ScanStationID)
                    oNewItem.SubItems.Add(oBatchKC101.ScanUser)

                    ' When this is False no value is added, so the row has no sub-item 11 and the
                    ' comparer treats that column as equal for every pair.
                    If _filterDialog.BatchFilter1.CanFilterOnBatchField Then
                        oNewItem.SubItems.Add(oBatchKC101.BatchFieldValue)
                    End If
                End If

                ' The COM reference for this batch is released once its values are copied into the
                ' row; the selected batch is later fetched anew from the collection by its Tag.
                System.Runtime.InteropServices.Marshal.ReleaseComObject(oNewBatch)
            Next i

            ' Update the contents of the listview
            lstBatches.Items.AddRange(arrNewItems)

            ' Sort the data
            If m_bFirstTime Then
                m_bFirstTime = False
                ' The comparer already holds defaultColumnIndex, so SortList only sets the saved
                ' order.
                SortList(defaultColumnIndex, defaultSortOrder)
            Else
                ' Passing the comparer's own column and order re-sorts the new rows without
                ' changing the user's current sort.
                SortList(CType(lstBatches.ListViewItemSorter, ListViewItemComparer).col, CType(lstBatches.ListViewItemSorter, ListViewItemComparer).Sorting)
            End If

            ' Select/highlight the first item in the list
            If lstBatches.Items.Count > 0 Then
                ' Selecting the first row gives the Load handler a selection, so OK starts enabled
                ' whenever the collection has rows and is assigned before the form loads.
                lstBatches.Items(0).Selected = True
            End If
        End Set
    End Property

    Public WriteOnly Property ProcessCollection() As ACDB.ProcessCollection
        Set(ByVal Value As ACDB.ProcessCollection)
            m_oProcessColl = Value
        End Set
    End Property
    Public ReadOnly Property Batch() As ACDB.Batch
        Get
            ' Nothing unless the dialog closed with OK on a selected row or a row was
            ' double-clicked.
            Batch = m_oSelectedBatch
        End Get
    End Property
    Public WriteOnly Property ProcessID() As Integer
        Set(ByVal Value As Integer)
            m_procID = Value
        End Set
    End Property

    Event RefreshBatchList(ByVal Sender As Object)
    Event ApplyNewFilter(ByVal Sender As Object)
    Event DischargeFilterChanges(ByVal Sender As Object)
    ''' <summary>
    ''' values is ByRef so the owner's handler can fill or replace the list the filter dialog asked
    ''' for.
    ''' </summary>
    Event RequestBatchFieldValues(ByVal batchFieldName As String, ByRef values As Collections.Generic.List(Of String))

    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        ' Clears any earlier choice so Batch returns Nothing after Cancel.
        m_oSelectedBatch = Nothing
    End Sub
    Private Sub frmBatchSelect_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing with OK but no selected row is refused: the user is told and the form stays
        ' open.
        If Me.DialogResult = System.Windows.Forms.DialogResult.OK Then
            If lstBatches.SelectedItems.Count = 0 Then
                MessageBox.Show(My.Resources.ErrorNoBatchSelected, m_MsgBoxTitle, MessageBoxButtons.OK)
                e.Cancel = True
                Exit Sub
            End If
            ' Tag holds the 1-based collection index set when the rows were built.
            Me.m_oSelectedBatch = m_oBatchColl.Item(lstBatches.SelectedItems(0).Tag)
        End If

        ' Widths are saved on every close, including Cancel. Keys follow the column's content
        ' rather than its position, so under KC10OrGreater the error column at index 6 is stored
        ' as Column12Width and station ID at index 7 still uses Column7Width.
        Registry.Instance.SaveUserSettings(m_RegRoot, "Settings", "Column1Width", lstBatches.Columns(0).Width)
        Registry.Instance.SaveUserSettings(m_RegRoot, "Settings", "Column2Width", lstBatches.Columns(1).Width)
        Registry.Instance.SaveUserSettings(m_RegRoot, "Settings", "Column3Width", lstBatches.Columns(2).Width)
        Registry.Instance.SaveUserSettings(m_RegRoot, "Settings", "Column4Width", lstBatches.Columns(3).Width)
        Registry.Instance.SaveUserSettings(m_RegRoot, "Settings", "Column5Width", lstBatches.Columns(4).Width)
        Registry.Instance.SaveUserSettings(m_RegRoot, "Settings", "Column6Width", lstBatches.Columns(5).Width)
        If KC10OrGreater Then
            Registry.Instance.SaveUserSettings(m_RegRoot, "Settings", "Column12Width", lstBatches.Columns(6).Width)
            Registry.Instance.SaveUserSettings(m_RegRoot, "Settings", "Column7Width", lstBatches.Columns(7).Width)
            Registry.Instance.SaveUserSettings(m_RegRoot, "Settings", "Column8Width", lstBatches.Columns(8).Width)
            Registry.Instance.SaveUserSettings(m_RegRoot, "Settings", "Column9Width", lstBatches.Columns(9).Width)
            Registry.Instance.SaveUserSettings(m_RegRoot, "Settings", "Column10Width", lstBatches.Columns(10).Width)
            ' Column 11 is written only when batch-field filtering is possible, so the zero-width
            ' placeholder does not overwrite the saved width.
            If _filterDialog.BatchFilter1.CanFilterOnBatchField Then
                Registry.Instance.SaveUserSettings(m_RegRoot, "Settings", "Column11Width", lstBatches.Columns(11).Width)
            End If
        Else
            Registry.Instance.SaveUserSettings(m_RegRoot, "Settings", "Column7Width", lstBatches.Columns(6).Width)
            Registry.Instance.SaveUserSettings(m_RegRoot, "Settings", "Column8Width", lstBatches.Columns(7).Width)
        End If

        Dim compare As ListViewItemComparer = CType(lstBatches.ListViewItemSorter, ListViewItemComparer)
        ' The sort is saved only when a comparer exists, which the first BatchCollection
        ' assignment creates.
        If Not compare Is Nothing Then
            If Not KC10OrGreater Then
                Registry.Instance.SaveUserSettings(m_RegRoot, "Settings", "SortColumnIndex", compare.col.ToString())
                Registry.Instance.SaveUserSettings(m_RegRoot, "Settings", "SortOrder", CInt(compare.Sorting).ToString())
            Else
                Registry.Instance.SaveUserSettings(m_RegRoot, "Settings", "SortColumnIndex_KC10OrGreater", compare.col.ToString())
                Registry.Instance.SaveUserSettings(m_RegRoot, "Settings", "SortOrder_KC10OrGreater", CInt(compare.Sorting).ToString())
            End If
        End If
    End Sub
    Private Sub frmBatchSelect_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The collection is expected before the form loads; this only warns, and loading
        ' continues.
        If m_oBatchColl Is Nothing Then
            MsgBox("Please specify BatchCollection before loading this form.")
        End If

        btnOK.Enabled = (lstBatches.SelectedItems.Count > 0)
    End Sub
    ''' <summary>
    ''' Once the form is visible, if the filter dialog reports its criteria values as no longer
    ''' valid, the filter is applied again and the list refreshed through the owner's handlers
    ''' before the user is told the criteria changed.
    ''' </summary>
    Private Sub frmBatchSelect_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If Not _filterDialog Is Nothing Then
            If Not _filterDialog.FilterCriteriaValuesValid Then
                RaiseEvent ApplyNewFilter(Me)
                RaiseEvent RefreshBatchList(Me)
                MessageBox.Show(My.Resources.MessageFilterCriteriaChanged, m_MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Requests the opposite of the current order, which SortList applies only when the same column
    ''' is clicked again. Example: sorted ascending on column 0, clicking column 2 sorts column 2
    ''' still ascending, and clicking column 2 again turns it descending.
    ''' </summary>
    Private Sub lstBatches_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstBatches.ColumnClick
        If CType(lstBatches.ListViewItemSorter, ListViewItemComparer).Sorting = SortOrder.Ascending Then
            SortList(e.Column, SortOrder.Descending)
        Else
            SortList(e.Column, SortOrder.Ascending)
        End If
    End Sub

    ''' <summary>
    ''' The check box is usable only when the filter data has at least one criterion; with none it
    ''' is disabled and unchecked whatever FilteringEnabled holds.
    ''' </summary>
    Private Sub setupFilterCheckBox()
        If (m_oFilterData.FilterCriteria.Count > 0) Then
            cbEnableFilter.Enabled = True
            cbEnableFilter.Checked = m_oFilterData.FilteringEnabled
        Else
            cbEnableFilter.Enabled = False
            cbEnableFilter.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' A different column only moves the comparer to colIndex and keeps its order, while the same
    ''' column takes the order in so. With no comparer yet, a new one sorting column 0 ascending is
    ''' set and both arguments are ignored. Any exception while sorting, such as a non-numeric
    ''' priority, is shown through dlgErrorMessage instead of propagating.
    ''' </summary>
    Private Sub SortList(ByVal colIndex As Integer, ByVal so As SortOrder)
        Try
            ' Create a new sorter or update the existing sorter
            Dim oldComparer As ListViewItemComparer
            oldComparer = CType(lstBatches.ListViewItemSorter, ListViewItemComparer)
            If Not (oldComparer Is Nothing) Then
                If Not (oldComparer.col = colIndex) Then
                    oldComparer.col = colIndex
                Else
                    oldComparer.Sorting = so
                End If
            Else
                lstBatches.ListViewItemSorter = New ListViewItemComparer
            End If

            ' Sort the data
            lstBatches.Sort()
        Catch ex As Exception
            dlgErrorMessage.ShowErrorEx(ex, "", "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking takes the selected row as the result and closes with OK, which also runs the
    ''' FormClosing checks and saves the settings.
    ''' </summary>
    Private Sub lstBatches_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstBatches.DoubleClick
        If lstBatches.SelectedItems.Count = 0 Then
            MessageBox.Show(My.Resources.ErrorNoBatchSelected, m_MsgBoxTitle, MessageBoxButtons.OK)
            Exit Sub
        End If
        Me.m_oSelectedBatch = m_oBatchColl.Item(lstBatches.SelectedItems(0).Tag)

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' The owner's RefreshBatchList handler runs first; the check afterwards warns if no collection
    ''' has been assigned.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        RaiseEvent RefreshBatchList(Me)

        If m_oBatchColl Is Nothing Then
            MsgBox("Please specify BatchCollection before refreshing this form.")
        End If
    End Sub

    ''' <summary>
    ''' F5 does the same as the Refresh button.
    ''' </summary>
    Private Sub keyF5_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If (e.KeyCode = Keys.F5) Then
            RaiseEvent RefreshBatchList(Me)

            If m_oBatchColl Is Nothing Then
                MsgBox("Please specify BatchCollection before refreshing this form.")
            End If
        End If
    End Sub

    ''' <summary>
    ''' OK from the filter dialog applies the edited filter; any other result asks the owner to
    ''' discard the changes. In both cases the check box is synchronised with the dialog's data and
    ''' the list refreshed.
    ''' </summary>
    Private Sub btnFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFilter.Click
        If _filterDialog.ShowDialog(CType(Me, System.Windows.Forms.IWin32Window)) = System.Windows.Forms.DialogResult.OK Then
            RaiseEvent ApplyNewFilter(Me)
        Else
            RaiseEvent DischargeFilterChanges(Me)
        End If
        m_oFilterData = _filterDialog.BatchFilter1.FilterData

        setupFilterCheckBox()
        RaiseEvent RefreshBatchList(Me)
    End Sub

    ''' <summary>
    ''' Forwards the filter dialog's request for a batch field's values to the owner only under
    ''' KC10OrGreater; otherwise values is left as passed in.
    ''' </summary>
    Private Sub _filterDialog_RequestBatchFieldValues(ByVal batchFieldName As String, ByRef values As System.Collections.Generic.List(Of String)) Handles _filterDialog.RequestBatchFieldValues
        If KC10OrGreater Then
            RaiseEvent RequestBatchFieldValues(batchFieldName, values)
        End If
    End Sub

    ''' <summary>
    ''' Toggling the box turns filtering on or off in the current filter data, then applies it and
    ''' refreshes; setupFilterCheckBox may then uncheck and disable the box if there are no
    ''' criteria.
    ''' </summary>
    Private Sub cbEnableFilter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbEnableFilter.Click
        m_oFilterData.FilteringEnabled = cbEnableFilter.Checked
        RaiseEvent ApplyNewFilter(Me)

        m_oFilterData = _filterDialog.BatchFilter1.FilterData

        setupFilterCheckBox()
        RaiseEvent RefreshBatchList(Me)
    End Sub

    ''' <summary>
    ''' Builds the header columns in the same order as the sub-items added in BatchCollection; saved
    ''' widths replace the defaults only when a registry root has been set.
    ''' </summary>
    Private Sub InitBatchListView()
        Dim WidthBatchName As Integer = 150
        Dim WidthBatchClass As Integer = 100
        Dim WidthStatus As Integer = 150
        Dim WidthState As Integer = 50
        Dim WidthPriority As Integer = 50
        Dim WidthProcess As Integer = 150
        Dim WidthStationID As Integer = 100
        Dim WidthBactchID As Integer = 50
        Dim WidthStationName As Integer = 100
        Dim WidthScanUser As Integer = 100
        Dim WidthBatchFieldValue As Integer = 100
        Dim WidthHasError As Integer = 30

        If Not (m_RegRoot.Length() = 0) Then
            WidthBatchName = CInt(Registry.Instance.GetUserSettings(m_RegRoot, "Settings", "Column1Width", WidthBatchName.ToString))
            WidthBatchClass = CInt(Registry.Instance.GetUserSettings(m_RegRoot, "Settings", "Column2Width", WidthBatchClass.ToString))
            WidthStatus = CInt(Registry.Instance.GetUserSettings(m_RegRoot, "Settings", "Column3Width", WidthStatus.ToString))
            WidthState = CInt(Registry.Instance.GetUserSettings(m_RegRoot, "Settings", "Column4Width", WidthState.ToString))
            WidthPriority = CInt(Registry.Instance.GetUserSettings(m_RegRoot, "Settings", "Column5Width", WidthPriority.ToString))
            WidthProcess = CInt(Registry.Instance.GetUserSettings(m_RegRoot, "Settings", "Column6Width", WidthProcess.ToString))
            WidthStationID = CInt(Registry.Instance.GetUserSettings(m_RegRoot, "Settings", "Column7Width", WidthStationID.ToString))
            WidthBactchID = CInt(Registry.Instance.GetUserSettings(m_RegRoot, "Settings", "Column8Width", WidthBactchID.ToString))
            If KC10OrGreater Then
                WidthStationName = CInt(Registry.Instance.GetUserSettings(m_RegRoot, "Settings", "Column9Width", WidthStationName.ToString))
                WidthScanUser = CInt(Registry.Instance.GetUserSettings(m_RegRoot, "Settings", "Column10Width", WidthScanUser.ToString))
                WidthBatchFieldValue = CInt(Registry.Instance.GetUserSettings(m_RegRoot, "Settings", "Column11Width", WidthBatchFieldValue.ToString))
                ' Column12Width belongs to the error-marker column, numbered after the others so
                ' the lower keys keep the same column content in both layouts.
                WidthHasError = CInt(Registry.Instance.GetUserSettings(m_RegRoot, "Settings", "Column12Width", WidthHasError.ToString))
            End If
        End If

        With Me.lstBatches
            Dim columnName As String

            ' Clear the listview contents
            .Columns.Clear()

            ' Create the columns that will be displayed
            .Columns.Add(My.Resources.TheColName, WidthBatchName, HorizontalAlignment.Left)
            .Columns.Add(My.Resources.ColBatchClass, WidthBatchClass, HorizontalAlignment.Left)
            .Columns.Add(My.Resources.ColDate, WidthStatus, HorizontalAlignment.Left)
            .Columns.Add(My.Resources.ColStatus, WidthState, HorizontalAlignment.Left)
            .Columns.Add(My.Resources.ColPriority, WidthPriority, HorizontalAlignment.Right)
            .Columns.Add(My.Resources.ColQueue, WidthProcess, HorizontalAlignment.Left)
            .Columns.Add(My.Resources.ColStationID, WidthStationID, HorizontalAlignment.Left)
            .Columns.Add(My.Resources.ColExternalBatchID, WidthBactchID, HorizontalAlignment.Right)

            If KC10OrGreater Then
                .Columns.Add(My.Resources.ColScanStationID, WidthStationName, HorizontalAlignment.Left)
                .Columns.Add(My.Resources.ColScanUser, WidthScanUser, HorizontalAlignment.Left)
                ' Column for batch field value with name when filtering. 
                ' Add an empty column for batch field value whithout name when not filtering on batch field
                If _filterDialog.BatchFilter1.CanFilterOnBatchField Then
                    columnName = _filterDialog.BatchFilter1.GetCriteriaBatchFieldName()
                    If columnName = String.Empty Then
                        .Columns.Add(My.Resources.ColBatchFieldValue, WidthBatchFieldValue, HorizontalAlignment.Left)
                    Else
                        .Columns.Add(String.Format(My.Resources.ColBatchFieldValueWithName, columnName), WidthBatchFieldValue, HorizontalAlignment.Left)
                    End If
                Else
                    ' The placeholder keeps the column count fixed, so the batch-field column
                    ' stays at index 11 for UpdateBatchFieldColumnHeader and FormClosing.
                    .Columns.Add(String.Empty, 0, HorizontalAlignment.Left)
                End If
                ' Inserted last, at index 6, so it sits between queue and station ID, matching the
                ' rows. The resulting layout is 0 name, 1 class, 2 date, 3 status, 4 priority, 5
                ' queue, 6 error, 7 station ID, 8 external batch ID, 9 scan station, 10 scan user,
                ' 11 batch field value.
                .Columns.Insert(6, My.Resources.ColErrorStatus, WidthHasError, HorizontalAlignment.Left)
            End If

            ' Clickable headers are needed for lstBatches_ColumnClick to fire.
            .HeaderStyle = ColumnHeaderStyle.Clickable
            .View = System.Windows.Forms.View.Details
            .FullRowSelect = True
        End With
    End Sub
    ''' <summary>
    ''' Runs on later BatchCollection assignments, when the columns already exist, to rename column
    ''' 11 after the current criteria batch field, using the generic header when no field name is
    ''' returned.
    ''' </summary>
    Private Sub UpdateBatchFieldColumnHeader()
        If KC10OrGreater Then
            If _filterDialog.BatchFilter1.CanFilterOnBatchField Then
                Dim columnName As String
                columnName = _filterDialog.BatchFilter1.GetCriteriaBatchFieldName()
                If columnName = String.Empty Then
                    lstBatches.Columns(11).Text = My.Resources.ColBatchFieldValue
                Else
                    lstBatches.Columns(11).Text = String.Format(My.Resources.ColBatchFieldValueWithName, columnName)
                End If
                ' The placeholder column was created with zero width when filtering on a batch
                ' field was not possible, so give it the default width now.
                If lstBatches.Columns(11).Width = 0 Then
                    lstBatches.Columns(11).Width = 100
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Orders ListView rows by the sub-item at col, choosing text, number or date comparison by
    ''' column index and layout; Sorting reverses the order by swapping the two items rather than
    ''' negating the result.
    ''' </summary>
    Public Class ListViewItemComparer
        Implements IComparer

        Friend col As Integer
        Friend Sorting As SortOrder = SortOrder.Ascending

        Public Sub New()
            col = 0
        End Sub

        Public Sub New(ByVal column As Integer)
            col = column
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim item1, item2 As ListViewItem

            If Sorting = SortOrder.Ascending Then
                item1 = CType(x, ListViewItem)
                item2 = CType(y, ListViewItem)
            Else
                item1 = CType(y, ListViewItem)
                item2 = CType(x, ListViewItem)
            End If
            Dim sub1, sub2 As ListViewItem.ListViewSubItem

            sub1 = Nothing
            sub2 = Nothing

            ' A row without a sub-item at col, such as a missing batch-field value, leaves sub1 or
            ' sub2 Nothing, and the pair then compares as equal.
            If item1.SubItems.Count > col Then
                sub1 = item1.SubItems(col)
            End If
            If item2.SubItems.Count > col Then
                sub2 = item2.SubItems(col)
            End If

            If (Not sub1 Is Nothing) AndAlso (Not sub2 Is Nothing) Then
                If Not KC10OrGreater Then
                    ' Send the strings to the comparision function based on the column clicked
                    Select Case col
                        Case 0
                            Return String.Compare(sub1.Text, sub2.Text)
                        Case 2
                            ' Dates are parsed with the culture read by reflection from
                            ' CultureInfo's non-public static UserDefaultCulture property; if
                            ' either text fails to parse, the pair counts as equal.
                            Dim cultureInfo As Globalization.CultureInfo
                            Dim currentType As Type = GetType(Globalization.CultureInfo)
                            Dim cip As Reflection.PropertyInfo = currentType.GetProperty("UserDefaultCulture", _
                                Reflection.BindingFlags.GetProperty Or _
                                        Reflection.BindingFlags.NonPublic Or _
                                        Reflection.BindingFlags.Static)
                            cultureInfo = TryCast(cip.GetValue(Nothing, Nothing), Globalization.CultureInfo)
                            Dim success As Boolean
                            Dim dateTime1 As DateTime
                            Dim dateTime2 As DateTime
                            success = DateTime.TryParse(sub1.Text, cultureInfo, Globalization.DateTimeStyles.None, dateTime1)
                            If success Then
                                success = DateTime.TryParse(sub2.Text, cultureInfo, Globalization.DateTimeStyles.None, dateTime2)
                            End If
                            If success Then
                                ' CompareDateValues puts later dates first when Sorting is
                                ' Ascending.
                                return CompareDateValues(dateTime1, dateTime2)
                            End If
                            Return 0
                        Case 1, 3, 5, 6
                            ' Send the strings to the comparision function based on the column clicked
                            Return String.Compare(sub1.Text, sub2.Text)
                        Case 4
                            ' Priority is compared as a number
                            Return Convert.ToInt32(sub1.Text).CompareTo(Convert.ToInt32(sub2.Text))
                        ' CompareNumValues reverses the natural order, so under Ascending a larger
                        ' external ID comes first: 5 against 3 returns -1.
                        Case 7
                            ' Send the ID to the comparision function based on the column clicked
                            Return CompareNumValues(Convert.ToInt32(sub1.Text), Convert.ToInt32(sub2.Text))
                    End Select
                Else
                    ' Send the strings to the comparision function based on the column clicked
                    Select Case col
                        Case 0
                            Return String.Compare(item1.SubItems(col).Text, item2.SubItems(col).Text)
                        Case 2
                            ' Same culture lookup and parsing as the layout without KC10OrGreater;
                            ' an unparsable date makes the pair equal.
                            Dim cultureInfo As Globalization.CultureInfo
                            Dim currentType As Type = GetType(Globalization.CultureInfo)
                            Dim cip As Reflection.PropertyInfo = currentType.GetProperty("UserDefaultCulture", _
                                Reflection.BindingFlags.GetProperty Or _
                                        Reflection.BindingFlags.NonPublic Or _
                                        Reflection.BindingFlags.Static)
                            cultureInfo = TryCast(cip.GetValue(Nothing, Nothing), Globalization.CultureInfo)
                            Dim success As Boolean
                            Dim dateTime1 As DateTime
                            Dim dateTime2 As DateTime
                            success = DateTime.TryParse(item1.SubItems(col).Text, cultureInfo, Globalization.DateTimeStyles.None, dateTime1)
                            If success Then
                                success = DateTime.TryParse(item2.SubItems(col).Text, cultureInfo, Globalization.DateTimeStyles.None, dateTime2)
                            End If
                            If success Then
                                return CompareDateValues(dateTime1, dateTime2)
                            End If
                            Return 0
                        ' In this layout index 7 is station ID and index 8 the external batch ID,
                        ' so the numeric case moves from 7 to 8.
                        Case 1, 3, 5, 6, _
                             7, 9, 10, 11
                                ' Send the strings to the comparision function based on the column clicked
                                Return String.Compare(sub1.Text, sub2.Text)
                        Case 4
                            ' Priority is compared as a number
                            Return Convert.ToInt32(sub1.Text).CompareTo(Convert.ToInt32(sub2.Text))
                        Case 8
                            ' Send the ID to the comparision function based on the column clicked
                            Return CompareNumValues(Convert.ToInt32(item1.SubItems(col).Text), Convert.ToInt32(item2.SubItems(col).Text))
                    End Select
                End If
            End If

            Return 0
        End Function

        ''' <summary>
        ''' Returns -1 when the first value is larger: 10 against 4 gives -1, 4 against 10 gives 1,
        ''' and equal values give 0.
        ''' </summary>
        Private Function CompareNumValues(ByVal extID1 As Int32, ByVal extID2 As Int32) As Integer
            If extID1 > extID2 Then
                Return -1
            ElseIf extID1 = extID2 Then
                Return 0
            Else
                Return 1
            End If
        End Function

        ''' <summary>
        ''' Same inverted order as CompareNumValues, applied to dates: the later date yields -1 and
        ''' so sorts first.
        ''' </summary>
        Private Function CompareDateValues(ByVal Date1 As DateTime, ByVal Date2 As DateTime) As Integer
            If DateTime.Compare(Date1, Date2) > 0 Then
                Return -1
            ElseIf DateTime.Compare(Date1, Date2) = 0 Then
                Return 0
            Else
                Return 1
            End If
        End Function
    End Class

    ''' <summary>
    ''' Opens web help for nContextID, using HelpRootPath under the registry path that
    ''' GetWebHelpRegistryPath returns for Transformation.
    ''' </summary>
    Private Sub InternalHelp()
        Galtarix.Shared.modHelp.ShowWebHelp(nContextID, m_sModuleName, GetWebHelpRegistryPath("Transformation"), "HelpRootPath", m_MsgBoxTitle)
    End Sub
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalHelp()
    End Sub

    ''' <summary>
    ''' F1 opens the same help as the Help button.
    ''' </summary>
    Private Sub frmBatchSelect_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalHelp()
        End If
    End Sub

End Class
