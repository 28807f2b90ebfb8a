' Shows a dialog that lists the batches held in a BatchCollectionInfo in a details ListView and
' returns the name of the batch the user picks. Column layout, sort column and direction, and
' window size and position are read from the registry under regRoot\Settings when the form is
' built and loaded, and written back there when it closes. The form never fetches batches itself:
' refresh, filter changes, batch field value lookups and help are passed to the host through
' events, and the list is then rebuilt from the updated BatchCollectionInfo. A nested comparer
' sorts rows by the chosen column, using the data type stored in each subitem's Tag.
Option Explicit On
Imports System.Collections.Generic
Imports Galtarix.Capture.Backend
Imports Galtarix.Capture.Backend.Batch
Imports Galtarix.Capture.Backend.Interfaces

Imports Galtarix.Mailroom.Logger
Imports Galtarix.Capture.BatchData
Imports System.Globalization
Imports Galtarix.Transformation.Shared.Registry

Public Class FrmBatchSelect

	''' <summary>
	''' Serves as the registry default for SortColumnIndex, so it is kept as text and converted with
	''' CInt when read.
	''' </summary>
	Private Const DEFAULT_SORT_COLUMN_INDEX As String = "4"
	Private Const THIS_FILE As String = "FrmBatchSelect"
	''' <summary>
	''' Help topic sent with ShowHelp by both the Help button and the F1 key.
	''' </summary>
	Private Const CONTEXT_ID As Integer = 4009
	Private ReadOnly _msgBoxTitle As String
	Private ReadOnly _regRoot As String = ""
	''' <summary>
	''' Replaced by the filter control's FilterData after the Filter button or the enable checkbox
	''' is used.
	''' </summary>
	Private _filterData As BatchFilteringData
	Private _batchCollectionInfo As BatchCollectionInfo
	Private ReadOnly _moduleId As String
	''' <summary>
	''' Set when the dialog closes with OK or a row is double-clicked; cleared on Cancel and when a
	''' refresh fails.
	''' </summary>
	Private _selectedBatchName As String

	''' <summary>
	''' Declared WithEvents so its RequestBatchFieldValues requests can be forwarded to the host.
	''' </summary>
	Private WithEvents _filterDialog As frmFilter
	Public Event ShowHelp(ByVal topicId As Integer)
	Public Event ApplyNewFilter(ByVal filterData As BatchFilteringData)
	''' <summary>
	''' Passed ByRef so a handler may hand back a different collection; the form keeps whatever
	''' reference the handler leaves in _batchCollectionInfo.
	''' </summary>
	Public Event RefreshBatchCollectionInfo(ByRef batchCollectionInfo As BatchCollectionInfo)
	''' <summary>
	''' The handler fills or replaces the list through the ByRef parameter.
	''' </summary>
	Public Event GetBatchFieldValuesCollection(ByVal batchFieldName As String, ByRef values As List(Of String))

	Public Sub New(ByRef batchCollectionInfo As BatchCollectionInfo, _
				   filteringData As BatchFilteringData, batchFieldNames As List(Of String), _
				   publishedBatchClasses As List(Of String), _
				   moduleId As String, msgBoxTitle As String, regRoot As String)
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		_batchCollectionInfo = batchCollectionInfo
		_filterData = filteringData
		_moduleId = moduleId
		_msgBoxTitle = msgBoxTitle
		' Every registry read and write in this form uses this Settings subkey.
		_regRoot = regRoot & "\Settings"
		' One filter dialog is created here and reused until FormClosing disposes it.
		_filterDialog = New frmFilter(_filterData, batchFieldNames, publishedBatchClasses, _msgBoxTitle, batchCollectionInfo.CanFilterOnBatchField)

		' Init needs the controls from InitializeComponent and the fields set above, so it must
		' run last.
		Init()
	End Sub

	Private Sub Init()

		Dim columnPersistorr As New BatchOpenWindowColumnSettings(RegistryAccessor.Instance, _regRoot)
		Dim columnDefinitions As IList(Of ColumnDefinitionDto) = columnPersistorr.Load()
		' Taken before unsupported and hidden columns are removed, so the BatchName definition is
		' still available if removal empties the list.
		Dim fallbackColumn As ColumnDefinitionDto = GetFallbackColumn(columnDefinitions, ColumnNames.BatchName)

		Columns.RemoveUnsupportedColumns(columnDefinitions, _batchCollectionInfo.CanFilterOnBatchField)
		Columns.RemoveHiddenColumns(columnDefinitions, _moduleId)
		' If removal left no columns, the BatchName column is added back so the list always has at
		' least one column.
		ApplyFallbackColumn(columnDefinitions, fallbackColumn)

		InitBatchListColumns(columnDefinitions, lstBatches.Columns)

		InitBatchListContainerControl()
		' Must run before RefreshBatchList, which reads Col and Sorting from the installed sorter.
		InitializeSorting()
		RefreshBatchList()
		SetupFilterCheckBox()

	End Sub

	Private Sub InitializeSorting()
		Dim sortColumnIndex As Integer
		Dim sortDirection As SortOrder


		' Non-numeric registry text makes CInt throw here.
		sortColumnIndex = CInt(RegistryAccessor.Instance.GetValue(_regRoot, "SortColumnIndex", DEFAULT_SORT_COLUMN_INDEX))
		sortDirection = CInt(RegistryAccessor.Instance.GetValue(_regRoot, "SortOrder", CInt(SortOrder.Ascending).ToString))
		ApplicationLogger.LogDebug(THIS_FILE, "InitializeSorting", "Sort the batches by priority")
		Dim comparer As New ListViewItemComparer(sortColumnIndex)

		comparer.Col = sortColumnIndex
		comparer.Sorting = sortDirection

		lstBatches.ListViewItemSorter = comparer
	End Sub

	Public Shared Sub InitBatchListColumns(ByVal columns As IList(Of ColumnDefinitionDto), ByVal viewColumns As ListView.ColumnHeaderCollection)

		ApplicationLogger.LogDebug(THIS_FILE, "InitBatchListColumns", "Add column header for batch list")
		viewColumns.Clear()
		For Each dto As ColumnDefinitionDto In columns

			' The header key is the ColumnNames member's text, which PopulateBatchList turns back
			' into the enum with Enum.Parse; the Tag holds the data type the comparer reads.
			Dim header As ColumnHeader = viewColumns.Add(dto.ColumnName.ToString, dto.DisplayName, dto.Width, CType(dto.Alignment, HorizontalAlignment), String.Empty)
			header.Tag = dto.ColumnDataType
		Next
	End Sub


	Private Sub InitBatchListContainerControl()
		lstBatches.HeaderStyle = ColumnHeaderStyle.Clickable
		lstBatches.View = System.Windows.Forms.View.Details
		lstBatches.FullRowSelect = True
	End Sub

	''' <summary>
	''' Rebuilds the rows from the current collection, then re-sorts with the sorter's existing
	''' column and direction before selecting the first item.
	''' </summary>
	Private Sub RefreshBatchList()
		Using performanceLogger As New PerformanceLogger(ApplicationLogger.GetLogger, LogLevels.Debug, THIS_FILE, "RefreshBatchList", "Collection of batches")
			UpdateBatchFieldColumnHeader()
			PopulateBatchList(lstBatches, _batchCollectionInfo)
			Dim comparer As ListViewItemComparer = lstBatches.ListViewItemSorter
			SortList(comparer.Col, comparer.Sorting)
			SelectFirstItem()
		End Using

	End Sub

	Private Sub SelectFirstItem()
		If lstBatches.Items.Count > 0 Then
			lstBatches.Items(0).Selected = True
		End If
	End Sub

	''' <summary>
	''' Builds every row into an array first and adds them with a single AddRange call.
	''' </summary>
	Public Shared Sub PopulateBatchList(ByVal listView As ListView,
										ByVal batchCollectionInfo As BatchCollectionInfo)
		Dim itm As ListViewItem
		Dim col As ColumnHeader

		listView.Items.Clear()
		' With a batch count of 0 this declares an empty array, the loop does not run and the list
		' stays cleared.
		Dim itms(batchCollectionInfo.GetBatchCount() - 1) As ListViewItem
		ApplicationLogger.LogDebug(THIS_FILE, "PopulateBatchList",
								   String.Format("Batch collection count: {0}", batchCollectionInfo.GetBatchCount()))
		For i As Integer = 0 To batchCollectionInfo.GetBatchCount() - 1

			Dim bi As clsACBatchInfo = batchCollectionInfo.BatchInfos.Values(i)
			itm = New ListViewItem(bi.Name)
			itms(i) = itm
			itm.ImageIndex = 0
			' The Tag keeps the batch name even when the row text shows another column's value.
			itm.Tag = bi.Name
			itm.Text = bi.Name

			' Subitem 0 is the item's own text, so it is overwritten with the value for column 0;
			' if column 0 is not BatchName, the row shows that column's value.
			With itm.SubItems(0)
				col = listView.Columns(0)
				.Text = clsACBatchInfo.MapColumnHeaderToBatchValue(bi, [Enum].Parse(GetType(ColumnNames), col.Name))
				' The header's data type is copied onto each subitem because the comparer only
				' sees the items.
				.Tag = col.Tag
			End With

			' The remaining values are appended in header order, so subitem j always matches
			' column j.
			For j As Integer = 1 To listView.Columns.Count() - 1
				col = listView.Columns(j)
				Dim value As String = clsACBatchInfo.MapColumnHeaderToBatchValue(bi, [Enum].Parse(GetType(ColumnNames), col.Name))
				itm.SubItems.Add(value).Tag = col.Tag
			Next
		Next

		listView.Items.AddRange(itms)

	End Sub

	Public ReadOnly Property BatchCollectionInfo() As BatchCollectionInfo
		Get
			Return _batchCollectionInfo
		End Get
	End Property

	Public ReadOnly Property SelectedBatchName() As String
		Get
			Return _selectedBatchName
		End Get
	End Property

	''' <summary>
	''' First throws if the loaded definitions contain no entry for the requested column.
	''' </summary>
	Friend Shared Function GetFallbackColumn(testColumns As IList(Of ColumnDefinitionDto), fallbackColumn As ColumnNames) As ColumnDefinitionDto
		Return testColumns.First(Function(dto) dto.ColumnName.Equals(fallbackColumn))
	End Function

#Region "Event Handlers"

	Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
		_selectedBatchName = String.Empty
	End Sub

	Private Sub frmBatchSelect_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
		Using performanceLogger As New PerformanceLogger(ApplicationLogger.GetLogger, LogLevels.Debug, THIS_FILE, "frmBatchSelect_FormClosing", "Closing the batch select dialog")

			' With OK and no selection, the close is cancelled and the dialog stays open.
			If Me.DialogResult = DialogResult.OK Then
				If lstBatches.SelectedItems.Count = 0 Then
					performanceLogger.LogInformation("No batch selected")
					MessageBox.Show(Resources_lng.ErrorNoBatchSelected, _msgBoxTitle, MessageBoxButtons.OK)
					e.Cancel = True
					Exit Sub
				End If
				' Reads the Tag rather than the text, because the text may hold another column's
				' value.
				_selectedBatchName = lstBatches.SelectedItems(0).Tag
				performanceLogger.LogInformation(String.Format("Selected batchName: {0}", _selectedBatchName))
			End If

			_filterDialog.Dispose()
			_filterDialog = Nothing

			RegistryAccessor.Instance.SetValue(_regRoot, "BatchOpenDialogWidth", CStr(Width))
			RegistryAccessor.Instance.SetValue(_regRoot, "BatchOpenDialogHeight", CStr(Height))
			RegistryAccessor.Instance.SetValue(_regRoot, "BatchOpenDialogXPos", CStr(Me.Location.X))
			RegistryAccessor.Instance.SetValue(_regRoot, "BatchOpenDialogYPos", CStr(Me.Location.Y))

			Dim columnPersistor As New BatchOpenWindowColumnSettings(RegistryAccessor.Instance, _regRoot)
			columnPersistor.Save(lstBatches)

			Dim comparer As ListViewItemComparer = lstBatches.ListViewItemSorter
			' Without a sorter, the previously saved sort settings are left unchanged.
			If comparer Is Nothing Then
				Exit Sub
			End If

			' Stored as text to match the CInt parsing in InitializeSorting.
			RegistryAccessor.Instance.SetValue(_regRoot, "SortColumnIndex", comparer.Col.ToString)
			RegistryAccessor.Instance.SetValue(_regRoot, "SortOrder", CInt(comparer.Sorting).ToString)

		End Using

	End Sub

	Private Sub frmBatchSelect_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		If _batchCollectionInfo Is Nothing Then
			Throw New ArgumentException("Please specify BatchCollectionInfo before loading this form.")
		End If

		Dim frmWidth As Integer = 536
		Dim frmHeight As Integer = 382

		If _regRoot.Length > 0 Then
			frmWidth = CInt(RegistryAccessor.Instance.GetValue(_regRoot, "BatchOpenDialogWidth", CStr(536)))
			frmHeight = CInt(RegistryAccessor.Instance.GetValue(_regRoot, "BatchOpenDialogHeight", CStr(382)))
		End If

		' The width is raised to at least 606, so with no saved width the 536 default still opens
		' 606 wide; the height is not clamped.
		If frmWidth < 606 Then
			frmWidth = 606
		End If

		Me.Size = New Size(frmWidth, frmHeight)

		Dim xPos As Integer
		Dim yPos As Integer
		Dim pt As New Point()

		xPos = CInt(RegistryAccessor.Instance.GetValue(_regRoot, "BatchOpenDialogXPos", "-1"))
		yPos = CInt(RegistryAccessor.Instance.GetValue(_regRoot, "BatchOpenDialogYPos", "-1"))

		' X is used only when it lies between the first screen's left edge minus the form width
		' and the last listed screen's right edge, e.g. from -606 upward when that left edge is 0
		' and the width is 606; y is applied without any check.
		If xPos >= Screen.AllScreens(0).WorkingArea.Left - frmWidth Then
			If xPos <= Screen.AllScreens(Screen.AllScreens.Length - 1).WorkingArea.Right Then
				pt.X = xPos
				pt.Y = yPos
				Me.Location = pt
			End If
		End If

		' RefreshBatchList has already selected the first row if there was one, so OK starts
		' enabled only when the list has rows.
		btnOK.Enabled = (lstBatches.SelectedItems.Count > 0)
	End Sub

	Private Sub frmBatchSelect_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
		' Runs after the form is visible, so the host's refilter, the list rebuild and the message
		' all happen over the shown dialog.
		If (Not _filterDialog.FilterCriteriaValuesValid) Then
			RaiseEvent ApplyNewFilter(_filterData)
			RefreshBatchCollection()
			MessageBox.Show(Resources_lng.MessageFilterCriteriaChanged, _msgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
		End If
	End Sub

#Region "ListView"

	''' <summary>
	''' The direction is flipped from the current one, but SortList applies it only when the same
	''' column is clicked again. For example, with column 2 ascending, clicking column 3 keeps
	''' ascending, and clicking column 3 again switches to descending.
	''' </summary>
	Private Sub lstBatches_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstBatches.ColumnClick
		Dim comparerLocal As ListViewItemComparer
		comparerLocal = lstBatches.ListViewItemSorter

		If comparerLocal.Sorting = SortOrder.Ascending Then
			SortList(e.Column, SortOrder.Descending)
			Exit Sub
		End If

		SortList(e.Column, SortOrder.Ascending)
	End Sub

#End Region


	''' <summary>
	''' The checkbox is usable only when criteria exist; otherwise it is forced off and disabled.
	''' </summary>
	Private Sub SetupFilterCheckBox()
		If _filterData.FilterCriteria.Count > 0 Then
			cbEnableFilter.Enabled = True
			cbEnableFilter.Checked = _filterData.FilteringEnabled
		Else
			cbEnableFilter.Enabled = False
			cbEnableFilter.Checked = False
		End If
	End Sub

	''' <summary>
	''' Changes the column when it differs from the current one, otherwise only the direction. Sort
	''' errors, such as non-numeric text in a number column, are logged and shown rather than
	''' rethrown.
	''' </summary>
	Private Sub SortList(ByVal colIndex As Integer, ByVal so As SortOrder)

		Try
			Dim comparer As ListViewItemComparer = lstBatches.ListViewItemSorter

			If comparer IsNot Nothing Then
				If comparer.Col <> colIndex Then
					comparer.Col = colIndex
				Else
					comparer.Sorting = so
				End If
			Else
				' Without a sorter, a column 0 ascending comparer is installed and the requested
				' column and direction are ignored.
				lstBatches.ListViewItemSorter = New ListViewItemComparer()
			End If
			lstBatches.Sort()
		Catch ex As Exception
			ApplicationLogger.LogError(THIS_FILE, "SortList", String.Format("Error: {0}", ex.ToString))
			Galtarix.Shared.dlgErrorMessage.ShowErrorEx(ex, "", "")
		End Try

	End Sub

	Private Sub lstBatches_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstBatches.DoubleClick
		If lstBatches.SelectedItems.Count = 0 Then
			MessageBox.Show(Resources_lng.ErrorNoBatchSelected, _msgBoxTitle, MessageBoxButtons.OK)
			Exit Sub
		End If

		_selectedBatchName = lstBatches.SelectedItems(0).Tag
		ApplicationLogger.LogInformation(THIS_FILE, "lstBatches_DoubleClick", String.Format("Selected batchName: {0}", _selectedBatchName))
		' Closing with OK runs FormClosing, which reads the selected row's Tag again and saves the
		' layout.
		Me.DialogResult = DialogResult.OK
		Me.Close()
	End Sub

#Region "Refresh click"

	Private Sub btnRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
		RefreshBatchCollection()
	End Sub

	Private Sub keyF5_Click(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
		If e.KeyCode = Keys.F5 Then
			RefreshBatchCollection()
		End If
	End Sub

#End Region


	Private Sub btnFilter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFilter.Click

		' On OK the host is told to apply the filter; otherwise the filter control is rebound to
		' the current data. Either way _filterData then takes the control's FilterData and the
		' list is refreshed.
		If (_filterDialog.ShowDialog(Me) = DialogResult.OK) Then
			RaiseEvent ApplyNewFilter(_filterData)
		Else
			'Attention! When Filtering by Batch field we need to refresh the collection dropdown 
			'based on new listview.
			_filterDialog.BatchFilter1.DataBind(_filterData)
		End If

		_filterData = _filterDialog.BatchFilter1.FilterData

		SetupFilterCheckBox()
		RefreshBatchCollection()
	End Sub

	Private Sub _filterDialog_RequestBatchFieldValues(ByVal batchFieldName As String, ByRef values As System.Collections.Generic.List(Of String)) Handles _filterDialog.RequestBatchFieldValues
		RaiseEvent GetBatchFieldValuesCollection(batchFieldName, values)
	End Sub

	Private Sub cbEnableFilter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbEnableFilter.Click
		' The checkbox state is written to the current object before _filterData is replaced with
		' the filter control's FilterData, which is what the host receives.
		_filterData.FilteringEnabled = cbEnableFilter.Checked
		_filterData = _filterDialog.BatchFilter1.FilterData
		RaiseEvent ApplyNewFilter(_filterData)
		SetupFilterCheckBox()
		RefreshBatchCollection()
	End Sub

	Private Sub RefreshBatchCollection()
		Using performanceLogger As New PerformanceLogger(ApplicationLogger.GetLogger, LogLevels.Debug, THIS_FILE, "RefreshBatchCollection", "Refresh batch collection")

			Try
				' The host may replace _batchCollectionInfo here through the ByRef argument, and
				' the list is rebuilt from whatever it returns.
				RaiseEvent RefreshBatchCollectionInfo(_batchCollectionInfo)
				RefreshBatchList()
				btnOK.Enabled = (_batchCollectionInfo.GetBatchCount > 0)
			Catch ex As Exception
				_selectedBatchName = String.Empty
				performanceLogger.LogError(String.Format("Error: {0}", ex.ToString))
				' The exception goes on to the calling event handler after the selection is
				' cleared and the error logged.
				Throw
			End Try

		End Using
	End Sub

	Private Sub UpdateBatchFieldColumnHeader()
		' Does nothing unless the batch field value column is shown and the collection supports
		' filtering on a batch field.
		If (Not lstBatches.Columns.ContainsKey(ColumnNames.BatchFieldValue.ToString()) OrElse Not _batchCollectionInfo.CanFilterOnBatchField) Then
			Return
		End If

		ApplicationLogger.LogDebug(THIS_FILE, "UpdateBatchFieldColumnHeader", "Update batch field column header text")
		Dim batchFieldName As String
		batchFieldName = _filterDialog.BatchFilter1.GetCriteriaBatchFieldName()

		Dim header As ColumnHeader = lstBatches.Columns(ColumnNames.BatchFieldValue.ToString())
		' Without a batch field in the criteria, the generic column title is used.
		If batchFieldName = String.Empty Then
			header.Text = Resources_lng.ColBatchFieldValue
		Else
			header.Text = String.Format(Resources_lng.ColBatchFieldValueWithName, batchFieldName)
		End If
	End Sub

	Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
		RaiseEvent ShowHelp(CONTEXT_ID)
	End Sub

	Private Sub frmBatchSelect_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		If (e.KeyCode = Keys.F1) Then
			RaiseEvent ShowHelp(CONTEXT_ID)
		End If
	End Sub

#End Region

	Public Shared Sub ApplyFallbackColumn(ByVal columns As IList(Of ColumnDefinitionDto), fallbackColumn As ColumnDefinitionDto)
		' Adds the fallback only to an empty list, so a list that already has columns keeps them
		' unchanged.
		If Not columns.Any() Then
			columns.Add(fallbackColumn)
		End If
	End Sub

#Region "Comparer"
	Private Class ListViewItemComparer
		Implements IComparer

		''' <summary>
		''' The form changes these fields directly between sorts.
		''' </summary>
		Friend Col As Integer
		Friend Sorting As SortOrder = SortOrder.Ascending

		Public Sub New()
			Col = 0
		End Sub

		Public Sub New(ByVal column As Integer)
			Col = column
		End Sub


		Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
			Dim returnVal As Integer
			Dim listViewItemX As ListViewItem
			Dim listViewItemY As ListViewItem
			Dim subItem1 As ListViewItem.ListViewSubItem = Nothing
			Dim subItem2 As ListViewItem.ListViewSubItem = Nothing

			' Descending order is produced by swapping the two items before comparing.
			If Sorting = SortOrder.Ascending Then
				listViewItemX = x	'Copy x to listViewItemX
				listViewItemY = y	'Copy y to listViewItemY
			Else
				listViewItemX = y	'Copy y to listViewItemX
				listViewItemY = x	'Copy x to listViewItemY
			End If

			If listViewItemX.SubItems.Count > Col Then subItem1 = listViewItemX.SubItems(Col) 'Get subitem text from first item
			If listViewItemY.SubItems.Count > Col Then subItem2 = listViewItemY.SubItems(Col)	'Get subitem text from second item

			' A row with fewer subitems than Col compares equal to every other row.
			If (subItem1 Is Nothing) OrElse (subItem2 Is Nothing) Then
				Return 0
			End If

			' The data type comes from the first item's subitem Tag, which PopulateBatchList
			' copied from the column header.
			Dim dataType As ColumnDefinitionDto.ListColumnDataType = subItem1.Tag
			' Perform sort
			Select Case dataType
				Case ColumnDefinitionDto.ListColumnDataType.ColumnTypeDate
					Dim date1 As DateTime
					Dim date2 As DateTime
					Dim userDefaultCulture As CultureInfo
					Dim canConvert As Boolean

					' Reads CultureInfo's non-public static UserDefaultCulture property through
					' reflection on every date comparison and uses it to parse both dates.
					userDefaultCulture = TryCast(GetType(CultureInfo).GetProperty("UserDefaultCulture", System.Reflection.BindingFlags.Static _
							Or System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.GetProperty).GetValue(Nothing, New Object(-1) {}), _
							CultureInfo)

					canConvert = DateTime.TryParse(subItem1.Text, userDefaultCulture, DateTimeStyles.None, date1)

					' If either text fails to parse as a date, the pair compares equal.
					If canConvert Then
						canConvert = DateTime.TryParse(subItem2.Text, userDefaultCulture, DateTimeStyles.None, date2)
					End If

					If canConvert Then
						returnVal = CompareDateValues(date1, date2)
					Else
						returnVal = 0
					End If

				Case ColumnDefinitionDto.ListColumnDataType.ColumnTypeNumber
					' Convert.ToInt32 throws on empty or non-numeric text; SortList catches and
					' reports it.
					returnVal = CompareNumValues(Convert.ToInt32(subItem1.Text), Convert.ToInt32(subItem2.Text))
				Case ColumnDefinitionDto.ListColumnDataType.ColumnTypeText
					' Culture-sensitive and case-sensitive comparison, giving A to Z for
					' ascending.
					returnVal = String.Compare(subItem1.Text, subItem2.Text)
				Case Else
					returnVal = 0
			End Select

			Return returnVal

		End Function

		''' <summary>
		''' Inverted on purpose: 5 against 3 gives -1, so ascending order puts larger numbers first.
		''' </summary>
		Private Function CompareNumValues(ByVal number1 As Integer, ByVal number2 As Integer) As Integer

			Dim retval As Integer

			If number1 > number2 Then
				retval = -1
			ElseIf number1 = number2 Then
				retval = 0
			Else
				retval = 1
			End If

			Return retval

		End Function

		''' <summary>
		''' Later dates return -1, so ascending order lists the newest dates first.
		''' </summary>
		Private Function CompareDateValues(ByVal date1 As DateTime, ByVal date2 As DateTime) As Integer
			Dim compareRes As Integer

			If DateTime.Compare(date1, date2) > 0 Then
				compareRes = -1
			ElseIf DateTime.Compare(date1, date2) = 0 Then
				compareRes = 0
			Else
				compareRes = 1
			End If

			Return compareRes
		End Function


	End Class

#End Region

End Class
