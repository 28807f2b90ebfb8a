' Shows a collection of batches in a sortable details list, lets the user pick one and returns it
' through the Batch property. The host must set ProcessCollection, ProcessID, SetRegRoot and, when
' AscentInfo.KC10OrGreater is True, FilterDialog before assigning BatchCollection, because that
' setter reads all of them while building rows. Each row's Tag holds its 1-based index into the
' collection, which closing and double-clicking use to fetch the chosen batch again. Refreshing,
' filtering and batch-field lookups are passed to the host as events. Column widths and the sort
' column and direction are read from user settings under the registry root on first fill and
' written back on close.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports System.Collections.Generic
Imports Galtarix.AC7.BatchDef
Imports Galtarix.Shared

Friend Class frmBatchSelect
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Orders ListView rows by the text of one sub-item column, with per-column rules for text,
    ''' dates and numbers; the column indexes differ depending on AscentInfo.KC10OrGreater.
    ''' </summary>
    Public Class ListViewItemComparer
        Implements System.Collections.IComparer

        ''' <summary>
        ''' Index of the sub-item column being compared; SortList changes it in place when the user
        ''' picks another column.
        ''' </summary>
        Friend col As Integer

        ''' <summary>
        ''' Descending is handled by swapping the two arguments in Compare, so every column rule
        ''' only has to be written for ascending order.
        ''' </summary>
        Friend Sorting As System.Windows.Forms.SortOrder = SortOrder.Ascending

        Public Sub New()

            col = 0

        End Sub

        Public Sub New(ByVal column As Integer)
            col = column
        End Sub


        ''' <summary>
        ''' Returns negative, zero or positive for the two rows; rows lacking the column, and column
        ''' indexes that no Case lists, fall through to Return Nothing, which becomes 0 for an
        ''' Integer, so they count as equal.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

            Dim lb1, lb2 As Windows.Forms.ListViewItem

            ' Swapping x and y reverses the result of every column rule below without changing the
            ' rules themselves.
            If (Sorting = SortOrder.Ascending) Then
                lb1 = CType(x, Windows.Forms.ListViewItem)
                lb2 = CType(y, Windows.Forms.ListViewItem)
            Else
                lb1 = CType(y, Windows.Forms.ListViewItem)
                lb2 = CType(x, Windows.Forms.ListViewItem)
            End If

            Dim itemLB1 As Windows.Forms.ListViewItem.ListViewSubItem = Nothing
            Dim itemLB2 As Windows.Forms.ListViewItem.ListViewSubItem = Nothing

            ' A row may have fewer sub-items than col, so a missing one is left as Nothing instead
            ' of indexing out of range.
            If (lb1.SubItems.Count > col) Then
                itemLB1 = lb1.SubItems(col)
            End If

            If (lb2.SubItems.Count > col) Then
                itemLB2 = lb2.SubItems(col)
            End If

            ' Text search in case of SubItems and if items not found (Sub Item or Item)
            If (Not itemLB1 Is Nothing AndAlso Not itemLB2 Is Nothing) Then
                ' Without KC10OrGreater there is no error-status column, so the station is column
                ' 6 and the external ID is column 7; otherwise the inserted error column at 6
                ' shifts them to 7 and 8.
                If Not AscentInfo.KC10OrGreater Then
                    Select Case col
                        Case 0   'Name
                            Return String.Compare(itemLB1.Text, itemLB2.Text)
                        Case 2   'Date
                            Dim culture As System.Globalization.CultureInfo
                            Dim inDate, outDate As DateTime
                            Dim cultureType As Type = GetType(System.Globalization.CultureInfo)
                            ' The culture comes from the non-public static
                            ' CultureInfo.UserDefaultCulture property read by reflection, not from
                            ' the thread's current culture.
                            Dim [property] As System.Reflection.PropertyInfo = cultureType.GetProperty("UserDefaultCulture", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.GetProperty)
                            culture = TryCast([property].GetValue(Nothing, New Object() {}), System.Globalization.CultureInfo)
                            Dim bDate As Boolean = DateTime.TryParse(itemLB1.Text, culture, Globalization.DateTimeStyles.None, inDate)
                            If bDate Then
                                bDate = DateTime.TryParse(itemLB2.Text, culture, Globalization.DateTimeStyles.None, outDate)
                            End If
                            If (bDate) Then
                                Return CompareDateValues(inDate, outDate)
                            End If
                            ' If either date text fails to parse, the pair counts as equal instead
                            ' of throwing.
                            Return 0
                        Case 1, 3, 5, 6 'Batch class, status, queue, station
                            Return String.Compare(itemLB1.Text, itemLB2.Text)
                        Case 4 ' Priority is compared as a number
                            ' Priority uses CompareTo, so under Ascending a lower number sorts
                            ' first, for example 1 before 5; Convert.ToInt32 throws if the text is
                            ' not a whole number.
                            Return Convert.ToInt32(itemLB1.Text).CompareTo(Convert.ToInt32(itemLB2.Text))
                        Case 7 ' External Batch ID is a number
                            Return CompareNumValues(Convert.ToInt32(itemLB1.Text), Convert.ToInt32(itemLB2.Text))
                    End Select
                Else
                    Select Case col
                        Case 0   'Name
                            Return String.Compare(lb1.SubItems(col).Text, lb2.SubItems(col).Text)
                        Case 2   'Date
                            ' This branch parses with DateTime.Parse and the current culture, so
                            ' text it cannot parse throws rather than comparing as equal.
                            Return CompareDateValues(DateTime.Parse(lb1.SubItems(col).Text), DateTime.Parse(lb2.SubItems(col).Text))
                        Case 1, 3, 5, 6, 7, 9, 10, 11 'Batch class, status, queue, error status, station, scan station, scan user, batch field value
                            Return String.Compare(itemLB1.Text, itemLB2.Text)
                        Case 4 ' Priority is compared as a number
                            Return Convert.ToInt32(itemLB1.Text).CompareTo(Convert.ToInt32(itemLB2.Text))
                        Case 8 ' External Batch ID is number
                            Return CompareNumValues(Convert.ToInt32(lb1.SubItems(col).Text), Convert.ToInt32(lb2.SubItems(col).Text))
                    End Select
                End If
            End If
            ' Nothing in an Integer-returning function yields 0.
            Return Nothing
        End Function

        ''' <summary>
        ''' Reverses the numeric order: with extID1 = 7 and extID2 = 3 it returns -1, so under
        ''' Ascending the larger external ID comes first.
        ''' </summary>
        Private Function CompareNumValues(ByVal extID1 As Integer, ByVal extID2 As Integer) As Integer
            If (extID1 > extID2) Then
                Return -1
            ElseIf (extID1 = extID2) Then
                Return 0
            Else
                Return 1
            End If
        End Function

        ''' <summary>
        ''' Like CompareNumValues, a later date returns -1, so under Ascending the newest batch
        ''' comes first.
        ''' </summary>
        Private Function CompareDateValues(ByVal Date1 As DateTime, ByVal Date2 As DateTime) As Integer
            If (Date1 > Date2) Then
                Return -1
            ElseIf (Date1 = Date2) Then
                Return 0
            Else
                Return 1
            End If
        End Function

    End Class

    ''' <summary>
    ''' Used only to turn a process ID into the Queue column text through
    ''' modFunctions.ProcessString.
    ''' </summary>
    Dim m_oProcessColl As ACDB.ProcessCollection
    Dim m_RegRoot As String = ""

    Dim m_oBatchColl As ACDB.BatchCollection
    Dim m_oSelectedBatch As ACDB.Batch
    Dim m_MsgBoxTitle As String
    Dim m_PrivateFolder As String
    ''' <summary>
    ''' True until the first BatchCollection assignment; that first fill builds the columns and
    ''' loads the saved sort, and later fills keep the existing columns and comparer.
    ''' </summary>
    Dim m_bFirstTime As Boolean = True
    Dim m_oFilterData As clsKCBatchFilteringData
    ''' <summary>
    ''' Queue shown for a batch whose ProcessID is 0 when KC10OrGreater is True.
    ''' </summary>
    Dim m_procID As Integer

    Private WithEvents _filterDialog As frmFilter

    Private Const nContextID As Integer = 4009


    ''' <summary>
    ''' The filter check box and button are hidden without KC10OrGreater, since batch filtering is
    ''' only wired up in that mode.
    ''' </summary>
    Public Sub New(ByVal MsgBoxTitle As String, ByVal PrivateFolder As String)
        MyBase.New()
        InitializeComponent()
        m_MsgBoxTitle = MsgBoxTitle
        m_PrivateFolder = PrivateFolder

        If Not AscentInfo.KC10OrGreater Then
            cbEnableFilter.Visible = False
            btnFilter.Visible = False

        End If
        ' Puts the filter button one button-spacing to the left of OK; with OK at 300 and Cancel
        ' at 380 it lands at 220.
        btnFilter.Left = btnOK.Left - (btnCancel.Left - btnOK.Left)

    End Sub

    Public Sub SetRegRoot(ByVal RegRoot As String)
        m_RegRoot = RegRoot
    End Sub

    Public Property FilterDialog() As frmFilter
        Get
            Return _filterDialog
        End Get
        Set(ByVal value As frmFilter)
            ' The filter data is taken from the new dialog before the check box is updated,
            ' because setupFilterCheckBox reads m_oFilterData.
            m_oFilterData = value.BatchFilter1.FilterData
            _filterDialog = value
            setupFilterCheckBox()
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds every row from the collection and re-sorts; it is assigned again by the host on
    ''' each refresh, which is why the first-time work is guarded.
    ''' </summary>
    Public WriteOnly Property BatchCollection() As ACDB.BatchCollection

        Set(ByVal Value As ACDB.BatchCollection)
            m_oBatchColl = Value
            lstBatches.Items.Clear()

            Dim oBatch As ACDB.Batch
            Dim lb As System.Windows.Forms.ListViewItem
            Dim i As Integer
            Dim sortColumn As Integer = 4  'Default sort column is Priority
            Dim sortDirection As SortOrder = SortOrder.Ascending

            ' On the first fill the saved sort is read; with Option Strict Off the returned
            ' setting is converted implicitly to Integer and SortOrder, and the default is
            ' priority ascending.
            If m_bFirstTime Then
                InitBatchListView()
                If Not AscentInfo.KC10OrGreater Then
                    ' Separate setting names are kept per mode because the column indexes differ
                    ' between the two layouts.
                    sortColumn = Registry.GetUserSettings(m_RegRoot, "Settings", "SortColumnIndex", CStr(sortColumn))
                    sortDirection = Registry.GetUserSettings(m_RegRoot, "Settings", "SortOrder", CStr(sortDirection))
                Else
                    sortColumn = Registry.GetUserSettings(m_RegRoot, "Settings", "SortColumnIndex_KC10OrGreater", CStr(sortColumn))
                    sortDirection = Registry.GetUserSettings(m_RegRoot, "Settings", "SortOrder_KC10OrGreater", CStr(sortDirection))
                End If

                ' The comparer starts on the saved column, so the SortList call after filling sees
                ' an unchanged column and applies the saved direction.
                lstBatches.ListViewItemSorter = New ListViewItemComparer(sortColumn)
            Else
                UpdateBatchFieldColumnHeader()
            End If

            ' With a Count of 0 this declares an array with upper bound -1, which is empty; the
            ' loop is skipped and no rows are added.
            Dim oArr(m_oBatchColl.Count - 1) As ListViewItem
            For i = 1 To m_oBatchColl.Count
                oBatch = m_oBatchColl(i)
                lb = New System.Windows.Forms.ListViewItem(oBatch.Name)  ' fix a bug with Nothing name

                oArr(i - 1) = lb

                lb.ImageIndex = 0
                ' Tag stores the 1-based collection index rather than the list position, so the
                ' batch can still be found after the rows are re-sorted.
                lb.Tag = i

                lb.Text = oBatch.Name
                lb.SubItems.Add(oBatch.BatchClassName)
                lb.SubItems.Add(oBatch.CreateDate)
                lb.SubItems.Add(StateString(oBatch.State))
                lb.SubItems.Add(oBatch.Priority)
                ' A batch with ProcessID 0 is shown under the queue given through the ProcessID
                ' property instead.
                If AscentInfo.KC10OrGreater AndAlso oBatch.ProcessID = 0 Then
                    lb.SubItems.Add(modFunctions.ProcessString(m_procID, m_oProcessColl))
                Else
                    lb.SubItems.Add(modFunctions.ProcessString(oBatch.ProcessID, m_oProcessColl))
                End If


                lb.SubItems.Add(oBatch.StationID)
                lb.SubItems.Add(oBatch.ExternalBatchID)
                If AscentInfo.KC10OrGreater Then
                    ' The same collection is cast to its ACDB10 form to read the fields that exist
                    ' only there; the same index i points at the same batch.
                    Dim oBatchColl10 As ACDB10.BatchCollection = CType(m_oBatchColl, ACDB10.BatchCollection)
                    Dim oBatch10 As ACDB10.Batch = oBatchColl10(i)
                    Dim item As New System.Windows.Forms.ListViewItem.ListViewSubItem
                    item.Text = CStr(IIf(oBatch10.HasError, "!", String.Empty))
                    ' Inserting the error flag at 6 shifts station to 7 and external ID to 8,
                    ' matching the header layout built in InitBatchListView.
                    lb.SubItems.Insert(6, item)
                    lb.SubItems.Add(oBatch10.ScanStationID)
                    lb.SubItems.Add(oBatch10.ScanUser)
                    ' The batch field value is added only when the matching header exists;
                    ' otherwise the row is one sub-item short of the zero-width placeholder
                    ' column.
                    If _filterDialog.BatchFilter1.CanFilterOnBatchField Then
                        lb.SubItems.Add(oBatch10.BatchFieldValue)
                    End If
                End If


                ' Rows keep only text and the index, so each batch object is released once its
                ' values are copied; the chosen batch is looked up again by index later.
                System.Runtime.InteropServices.Marshal.ReleaseComObject(oBatch)
            Next i

            ' All rows are added in one AddRange call instead of one at a time.
            lstBatches.Items.AddRange(oArr)

            If (m_bFirstTime = True) Then
                m_bFirstTime = False
                ' This passes the saved column and direction from the settings read above; the
                ' comparer already has that column, so SortList only sets the direction.
                SortList(sortColumn, sortDirection)
            Else
                ' Later fills re-sort with the comparer's current column and direction, keeping
                ' whatever the user last chose.
                SortList(CType(lstBatches.ListViewItemSorter, ListViewItemComparer).col, CType(lstBatches.ListViewItemSorter, ListViewItemComparer).Sorting)
            End If

            ' Preselecting the first row lets OK or Enter choose a batch without clicking, and
            ' lets Load enable OK.
            If lstBatches.Items.Count > 0 Then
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
            Batch = m_oSelectedBatch
        End Get
    End Property


    ''' <summary>
    ''' Read only while rows are built, so it must be set before BatchCollection.
    ''' </summary>
    Public WriteOnly Property ProcessID() As Integer
        Set(ByVal Value As Integer)
            m_procID = Value
        End Set
    End Property

    ''' <summary>
    ''' Clearing the selection means a cancelled dialog returns Nothing from Batch.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        m_oSelectedBatch = Nothing
    End Sub

    Private Sub frmBatchSelect_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing with OK requires a selected row; if there is none, the close is cancelled and
        ' nothing is saved.
        If (Me.DialogResult = Windows.Forms.DialogResult.OK) Then
            If lstBatches.SelectedItems.Count = 0 Then
                MessageBox.Show(My.Resources.ErrorNoBatchSelected, m_MsgBoxTitle, MessageBoxButtons.OK)
                e.Cancel = True
                Exit Sub
            End If
            ' Tag holds the 1-based index stored when the row was built.
            m_oSelectedBatch = m_oBatchColl(lstBatches.SelectedItems(0).Tag)
        End If

        ' Save Column widths    
        Registry.SaveUserSettings(m_RegRoot, "Settings", "Column1Width", CStr(lstBatches.Columns(0).Width))
        Registry.SaveUserSettings(m_RegRoot, "Settings", "Column2Width", CStr(lstBatches.Columns(1).Width))
        Registry.SaveUserSettings(m_RegRoot, "Settings", "Column3Width", CStr(lstBatches.Columns(2).Width))
        Registry.SaveUserSettings(m_RegRoot, "Settings", "Column4Width", CStr(lstBatches.Columns(3).Width))
        Registry.SaveUserSettings(m_RegRoot, "Settings", "Column5Width", CStr(lstBatches.Columns(4).Width))
        Registry.SaveUserSettings(m_RegRoot, "Settings", "Column6Width", CStr(lstBatches.Columns(5).Width))
        ' Setting names follow the original column order, not the current index: the error column
        ' at index 6 is stored as Column12Width, and columns 7 to 10 keep names 7 to 10.
        If AscentInfo.KC10OrGreater Then
            Registry.SaveUserSettings(m_RegRoot, "Settings", "Column12Width", CStr(lstBatches.Columns(6).Width))
            Registry.SaveUserSettings(m_RegRoot, "Settings", "Column7Width", CStr(lstBatches.Columns(7).Width))
            Registry.SaveUserSettings(m_RegRoot, "Settings", "Column8Width", CStr(lstBatches.Columns(8).Width))
            Registry.SaveUserSettings(m_RegRoot, "Settings", "Column9Width", CStr(lstBatches.Columns(9).Width))
            Registry.SaveUserSettings(m_RegRoot, "Settings", "Column10Width", CStr(lstBatches.Columns(10).Width))
            If (_filterDialog.BatchFilter1.CanFilterOnBatchField) Then
                Registry.SaveUserSettings(m_RegRoot, "Settings", "Column11Width", CStr(lstBatches.Columns(11).Width))
            End If
        Else
            Registry.SaveUserSettings(m_RegRoot, "Settings", "Column7Width", CStr(lstBatches.Columns(6).Width))
            Registry.SaveUserSettings(m_RegRoot, "Settings", "Column8Width", CStr(lstBatches.Columns(7).Width))
        End If

        ' Widths and sort are saved on every close, including Cancel.
        Dim sortForSaving As ListViewItemComparer = CType(lstBatches.ListViewItemSorter, ListViewItemComparer)

        If (sortForSaving IsNot Nothing) Then
            If Not AscentInfo.KC10OrGreater Then
                Registry.SaveUserSettings(m_RegRoot, "Settings", "SortColumnIndex", CStr(sortForSaving.col))
                Registry.SaveUserSettings(m_RegRoot, "Settings", "SortOrder", CStr(sortForSaving.Sorting))
            Else
                Registry.SaveUserSettings(m_RegRoot, "Settings", "SortColumnIndex_KC10OrGreater", CStr(sortForSaving.col))
                Registry.SaveUserSettings(m_RegRoot, "Settings", "SortOrder_KC10OrGreater", CStr(sortForSaving.Sorting))
            End If
        End If
    End Sub

    Private Sub frmBatchSelect_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        If m_oBatchColl Is Nothing Then
            MsgBox("Please specify BatchCollection before loading this form.")
        End If
        ' OK starts enabled only if the BatchCollection setter preselected a row, that is, only if
        ' the list is not empty.
        btnOK.Enabled = lstBatches.SelectedItems.Count > 0
    End Sub

    Private Sub frmBatchSelect_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        If _filterDialog IsNot Nothing Then
            ' When the saved filter criteria are no longer valid, the filter is reapplied and the
            ' list refreshed before the user is told.
            If Not _filterDialog.FilterCriteriaValuesValid Then
                RaiseEvent ApplyNewFilter(Me)
                RaiseEvent RefreshBatchList(Me)
                MessageBox.Show(My.Resources.MessageFilterCriteriaChanged, m_MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub


    Private Sub lstBatches_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstBatches.ColumnClick

        ' The requested direction is the opposite of the current one, but SortList applies it only
        ' when the same column is clicked again; clicking a new column keeps the current direction
        ' and just switches the column.
        If CType(lstBatches.ListViewItemSorter, ListViewItemComparer).Sorting = SortOrder.Ascending Then
            SortList(e.Column, SortOrder.Descending)
        Else
            SortList(e.Column, SortOrder.Ascending)
        End If

    End Sub

    Private Sub setupFilterCheckBox()
        ' The check box is usable only when there are criteria; with none it is cleared and
        ' disabled so filtering cannot be switched on with nothing to filter by.
        If m_oFilterData.FilterCriteria.Count > 0 Then
            cbEnableFilter.Enabled = True
            cbEnableFilter.Checked = m_oFilterData.FilteringEnabled
        Else
            cbEnableFilter.Enabled = False
            cbEnableFilter.Checked = False
        End If
    End Sub


    ''' <summary>
    ''' Either changes the column or sets the direction, never both in one call; for example, with
    ''' column 4 ascending, clicking column 2 sorts column 2 ascending, and a second click on 2 sets
    ''' descending.
    ''' </summary>
    Private Sub SortList(ByVal colIndex As Integer, ByVal so As SortOrder)
        Try

            Dim plist As ListViewItemComparer = CType(lstBatches.ListViewItemSorter, ListViewItemComparer)

            If Not plist Is Nothing Then
                If plist.col <> colIndex Then
                    plist.col = colIndex
                Else
                    plist.Sorting = so
                End If
            Else
                ' Without a comparer a new one on column 0 ascending is used, and the requested
                ' column and direction are ignored for this call.
                lstBatches.ListViewItemSorter = New ListViewItemComparer()
            End If

            lstBatches.Sort()

        Catch ex As Exception
            dlgErrorMessage.ShowErrorEx(ex, "", "", False)
        End Try
    End Sub

    Private Sub lstBatches_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstBatches.DoubleClick
        If lstBatches.SelectedItems.Count = 0 Then
            MessageBox.Show(My.Resources.ErrorNoBatchSelected, m_MsgBoxTitle, MessageBoxButtons.OK)
            Exit Sub
        End If

        ' Double-clicking a row confirms it directly; FormClosing then looks up the same batch
        ' again by Tag.
        m_oSelectedBatch = m_oBatchColl(lstBatches.SelectedItems(0).Tag)

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        ' The handlers run before the check, so a collection that is still missing afterwards is
        ' reported.
        RaiseEvent RefreshBatchList(Me)
        If m_oBatchColl Is Nothing Then
            MsgBox("Please specify BatchCollection before refreshing this form.")
        End If
    End Sub

    Private Sub keyF5_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Windows.Forms.Keys.F5 Then
            RaiseEvent RefreshBatchList(Me)
            If m_oBatchColl Is Nothing Then
                MsgBox("Please specify BatchCollection before refreshing this form.")
            End If
        End If
    End Sub

    Private Sub btnFilter_Click(sender As Object, e As System.EventArgs) Handles btnFilter.Click
        ' OK applies the edited filter and any other result discards the changes; in both cases
        ' the filter data is read again and the list refreshed.
        If _filterDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            RaiseEvent ApplyNewFilter(Me)
        Else
            RaiseEvent DischargeFilterChanges(Me)
        End If
        ' The dialog's filter data is read again instead of keeping the old reference, so the
        ' check box matches what the dialog now holds.
        m_oFilterData = _filterDialog.BatchFilter1.FilterData
        setupFilterCheckBox()
        RaiseEvent RefreshBatchList(Me)

    End Sub


    ''' <summary>
    ''' Forwards the dialog's request to the host; values is passed ByRef so the host's list reaches
    ''' the dialog.
    ''' </summary>
    Private Sub _filterDialog_RequestBatchFieldValues(ByVal batchFieldName As String, ByRef values As System.Collections.Generic.List(Of String)) Handles _filterDialog.RequestBatchFieldValues
        If AscentInfo.KC10OrGreater Then
            RaiseEvent RequestBatchFieldValues(batchFieldName, values)
        End If
    End Sub

    Private Sub cbEnableFilter_Click(sender As Object, e As System.EventArgs) Handles cbEnableFilter.Click
        ' The check box state is written into the filter data before ApplyNewFilter is raised, so
        ' handlers see the new enabled flag.
        m_oFilterData.FilteringEnabled = cbEnableFilter.Checked
        RaiseEvent ApplyNewFilter(Me)
        m_oFilterData = _filterDialog.BatchFilter1.FilterData
        setupFilterCheckBox()
        RaiseEvent RefreshBatchList(Me)

    End Sub

    ''' <summary>
    ''' Builds the headers from settings or built-in default widths; settings are read only when
    ''' m_RegRoot is non-empty, so SetRegRoot must come before the first fill.
    ''' </summary>
    Private Sub InitBatchListView()
        Dim Column1width, Column2Width, Column3Width, Column4Width As Integer
        Dim Column5Width, Column6Width, Column7Width, Column8Width As Integer
        Dim Column9Width, Column10Width, Column11Width As Integer
        Dim Column12Width As Integer


        Column1width = 150
        Column2Width = 100
        Column3Width = 150
        Column4Width = 50
        Column5Width = 50
        Column6Width = 150
        Column7Width = 100
        Column8Width = 50
        Column9Width = 100
        Column10Width = 100
        Column11Width = 100
        Column12Width = 30

        ' Widths for columns 9 to 12 are read only when KC10OrGreater is True, since those headers
        ' exist only then.
        If (m_RegRoot.Length > 0) Then
            Column1width = Registry.GetUserSettings(m_RegRoot, "Settings", "Column1Width", CStr(Column1width))
            Column2Width = Registry.GetUserSettings(m_RegRoot, "Settings", "Column2Width", CStr(Column2Width))
            Column3Width = Registry.GetUserSettings(m_RegRoot, "Settings", "Column3Width", CStr(Column3Width))
            Column4Width = Registry.GetUserSettings(m_RegRoot, "Settings", "Column4Width", CStr(Column4Width))
            Column5Width = Registry.GetUserSettings(m_RegRoot, "Settings", "Column5Width", CStr(Column5Width))
            Column6Width = Registry.GetUserSettings(m_RegRoot, "Settings", "Column6Width", CStr(Column6Width))
            Column7Width = Registry.GetUserSettings(m_RegRoot, "Settings", "Column7Width", CStr(Column7Width))
            Column8Width = Registry.GetUserSettings(m_RegRoot, "Settings", "Column8Width", CStr(Column8Width))
            If AscentInfo.KC10OrGreater Then
                Column9Width = Registry.GetUserSettings(m_RegRoot, "Settings", "Column9Width", CStr(Column9Width))
                Column10Width = Registry.GetUserSettings(m_RegRoot, "Settings", "Column10Width", CStr(Column10Width))
                Column11Width = Registry.GetUserSettings(m_RegRoot, "Settings", "Column11Width", CStr(Column11Width))
                Column12Width = Registry.GetUserSettings(m_RegRoot, "Settings", "Column12Width", CStr(Column12Width))
            End If
        End If
        Dim batchFieldName As String

        With lstBatches
            .Columns.Clear()
            .Columns.Add(My.Resources.TheColName, CInt(Column1width), HorizontalAlignment.Left)
            .Columns.Add(My.Resources.ColBatchClass, CInt(Column2Width), HorizontalAlignment.Left)
            .Columns.Add(My.Resources.ColDate, CInt(Column3Width), HorizontalAlignment.Left)
            .Columns.Add(My.Resources.ColStatus, CInt(Column4Width), HorizontalAlignment.Left)
            .Columns.Add(My.Resources.ColPriority, CInt(Column5Width), HorizontalAlignment.Right)
            .Columns.Add(My.Resources.ColQueue, CInt(Column6Width), HorizontalAlignment.Left)
            .Columns.Add(My.Resources.ColStationID, CInt(Column7Width), HorizontalAlignment.Left)
            .Columns.Add(My.Resources.ColExternalBatchID, CInt(Column8Width), HorizontalAlignment.Right)
            If AscentInfo.KC10OrGreater Then
                .Columns.Add(My.Resources.ColScanStationID, CInt(Column9Width), HorizontalAlignment.Left)
                .Columns.Add(My.Resources.ColScanUser, CInt(Column10Width), HorizontalAlignment.Left)
                If (_filterDialog.BatchFilter1.CanFilterOnBatchField) Then
                    batchFieldName = _filterDialog.BatchFilter1.GetCriteriaBatchFieldName()
                    If batchFieldName = String.Empty Then
                        .Columns.Add(My.Resources.ColBatchFieldValue, CInt(Column11Width), HorizontalAlignment.Left)
                    Else
                        .Columns.Add(String.Format(My.Resources.ColBatchFieldValueWithName, batchFieldName), CInt(Column11Width), HorizontalAlignment.Left)
                    End If
                Else
                    ' A zero-width placeholder keeps the column count fixed, so Columns(11) exists
                    ' for saving and for UpdateBatchFieldColumnHeader.
                    .Columns.Add(String.Empty, 0, HorizontalAlignment.Left)
                End If
                ' Inserted last so the columns added after the station ID shift right by one,
                ' giving station 7, external ID 8, scan station 9, scan user 10 and batch field
                ' 11.
                .Columns.Insert(6, My.Resources.ColErrorStatus, CInt(Column12Width), HorizontalAlignment.Left)
            End If

            .HeaderStyle = ColumnHeaderStyle.Clickable
            .View = View.Details

            .FullRowSelect = True
        End With
    End Sub


    ''' <summary>
    ''' Headers are built only on the first fill, so later fills rename column 11 to the current
    ''' batch field name from the filter dialog.
    ''' </summary>
    Private Sub UpdateBatchFieldColumnHeader()
        If AscentInfo.KC10OrGreater AndAlso _filterDialog.BatchFilter1.CanFilterOnBatchField Then
            Dim batchFieldName As String = _filterDialog.BatchFilter1.GetCriteriaBatchFieldName()
            If batchFieldName = String.Empty Then
                lstBatches.Columns(11).Text = My.Resources.ColBatchFieldValue
            Else
                lstBatches.Columns(11).Text = String.Format(My.Resources.ColBatchFieldValueWithName, batchFieldName)
            End If
            ' The placeholder column was created with zero width when filtering on a batch
            ' field was not possible, so give it the default width now.
            If lstBatches.Columns(11).Width = 0 Then
                lstBatches.Columns(11).Width = 100
            End If
        End If
    End Sub


    Private Sub InternalHelp()
        ' Opens help at the form's help context nContextID, for both the Help button and F1.
        modHelp.ShowHelp(0, nContextID, System.Reflection.Assembly.GetEntryAssembly(), m_MsgBoxTitle, m_PrivateFolder)
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalHelp()
    End Sub

    Private Sub frmBatchSelect_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Windows.Forms.Keys.F1 Then
            InternalHelp()
        End If
    End Sub

    ''' <summary>
    ''' Raised for the Refresh button, F5, filter changes and when the form is first shown with
    ''' invalid criteria.
    ''' </summary>
    Public Event RefreshBatchList(ByVal Sender As Object)
    Public Event ApplyNewFilter(ByVal Sender As Object)
    Public Event DischargeFilterChanges(ByVal Sender As Object)

    ''' <summary>
    ''' values is ByRef so the handler can fill or replace the list that goes back to the filter
    ''' dialog.
    ''' </summary>
    Public Event RequestBatchFieldValues(ByVal batchFieldName As String, ByRef values As List(Of String))

End Class
