' Hosts an editable grid of batch filter criteria that is bound to the FilterCriteria list of a
' clsKCBatchFilteringData, with a toolbar to add a row, delete one row or delete all rows. The
' caller first supplies batch classes and batch fields through the Set methods, then binds through
' FilterData or DataBind. Binding clears the layout flag, so InitializeGridLayout configures the
' columns once, and InitializeGridRow then shapes each row's editors, operator list and validity
' from its criterion name. Picking a criterion flows from AddFilter or CellChange, which set
' _criteriaChanged, to the list close-up handler, which fills in defaults for the row. Batch class
' and batch field values are chosen in dialogs, and field values are requested from the host
' through an event raised just before that dialog opens.
Imports Galtarix.Cascade.Common
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Galtarix.Requests
Imports Galtarix.DBLite
Imports Galtarix.Cascade.ImageEdit.Objects

Public Class BatchFilter

#Region "Constants"

    'Criteria
    Private Const COL_CRITERIA As String = "Name"
    ''' <summary>
    ''' Column keys match the FilterCriteria property names the grid binds to, so renaming one
    ''' detaches it from its column.
    ''' </summary>
    Private Const COL_BATCH_FIELD As String = "BatchField"
    Private Const COL_OPERATOR As String = "Operater"
    Private Const COL_VALUE As String = "Value"
    Private Const COL_ENABLED As String = "Enabled"

    'Field Criteria
    Private Const FC_BATCH_NAME As String = "Batch name"
    ''' <summary>
    ''' These criterion names are what FilterCriteria.Name holds, and they are matched
    ''' case-sensitively in FindByName and the Select Case blocks. Display text comes from
    ''' resources, so changing a constant here stops existing criteria from matching.
    ''' </summary>
    Private Const FC_BATCH_CLASS As String = "Batch class"
    Private Const FC_STATUS As String = "Status"
    Private Const FC_PRIORITY As String = "Priority"
    Private Const FC_HAS_ERROR As String = "Has error"
    Private Const FC_STATION_ID As String = "Station ID"
    Private Const FC_BATCH_CREATION_DATETIME As String = "Batch creation date/time"
    Private Const FC_BATCH_FIELD As String = "Batch field"
    Private Const FC_SCAN_STATION_ID As String = "Scan station ID"
    Private Const FC_SCAN_USER As String = "Scan user"


   'Operators
    Private Const OP_CONTAINS As String = "Contains"
    ''' <summary>
    ''' Operator values are stored in FilterCriteria.Operater. OP_SAME_DATE is also compared
    ''' directly to choose the date editor and to reformat the value after a row update.
    ''' </summary>
    Private Const OP_EQUAL As String = "Equal to"
    Private Const OP_NOT_EQUAL As String = "Not equal to"
    Private Const OP_GREATER As String = "Greater than"
    Private Const OP_LESS As String = "Less than"
    Private Const OP_STARTS As String = "Starts with"
    Private Const OP_SAME_DATE As String = "Same date as"

#End Region

    ' This enum is not used outside of this file.
    Private Enum eOperationType
        ''' <summary>
        ''' Selects which operator set GetOperatorValueList builds for a row's Operater cell.
        ''' </summary>
        eStringOperation = 0
        eBoolOperation = 1
        eIntOperation = 2
        eEqualityOperation = 3
        eDateOperation = 4
    End Enum

#Region "Private Member Variables"
    ''' <summary>
    ''' Created lazily by the FilterData getter. Most private methods read it directly, so they need
    ''' a binding to have happened first.
    ''' </summary>
    Private _filterData As clsKCBatchFilteringData
    ''' <summary>
    ''' Guards InitializeGridLayout so columns are configured once per binding. The FilterData
    ''' setter clears it so a new data source gets configured again.
    ''' </summary>
    Private m_bInitialized As Boolean = False
    ''' <summary>
    ''' Set when grid_CellChange throws. AddFilter then cancels the pending row update instead of
    ''' adding a row, and clears the flag.
    ''' </summary>
    Private _inErrorState As Boolean = False
    ''' <summary>
    ''' Set when the criterion of a row changes, either by typing in CellChange or by AddFilter. It
    ''' is consumed by grid_AfterCellListCloseUp, which then resets the row's operator, batch field
    ''' and value.
    ''' </summary>
    Private _criteriaChanged As Boolean = False
    ''' <summary>
    ''' Carries the target name into FindByName, because a List.Find predicate takes no extra
    ''' argument. Each caller assigns it immediately before calling Find.
    ''' </summary>
    Private _nameToSearch As String = ""
    ''' <summary>
    ''' Replaced as a whole by SetBatchFields. The Batch field column receives this instance only
    ''' when InitializeGridLayout runs, so set the fields before binding.
    ''' </summary>
    Private _batchFieldList As New Infragistics.Win.ValueList
    ''' <summary>
    ''' Count is read without a null check in CanAddNew, GetCriteriaValueList and InitializeGridRow,
    ''' so SetBatchClasses must be called before binding or toolbar updates.
    ''' </summary>
    Private _batchClasses As List(Of String)
    Private _batchFieldValues As List(Of String)
    ''' <summary>
    ''' Created on first use and shared by every free-text Value cell.
    ''' </summary>
    Private _valueTextEditor As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Private _MsgBoxTitle As String = ""
    Private _PrivateFolder As String = ""
    ''' <summary>
    ''' Pink tint applied to Value or Batch field cells whose contents do not match the available
    ''' classes or fields.
    ''' </summary>
    Private m_colorInvalidCell As Color = Color.FromArgb(255, 192, 192)
    Private m_CanFilterOnBatchField As Boolean = False
#End Region

#Region "Events raised to the Control"

    Delegate Sub RequestBatchFieldValuesEventHandler(ByVal batchFieldName As String)
    Delegate Sub InvalidFilterCriteriaFoundEventHandler()

    ''' <summary>
    ''' Raised synchronously by OpenBatchFieldDialog so a handler can call SetBatchFieldValues
    ''' before the dialog reads _batchFieldValues.
    ''' </summary>
    Event RequestBatchFieldValues As RequestBatchFieldValuesEventHandler
    ''' <summary>
    ''' Raised from InitializeGridRow whenever a Batch class or Batch field row is forced to
    ''' disabled because its contents are invalid.
    ''' </summary>
    Event InvalidFilterCriteriaFound As InvalidFilterCriteriaFoundEventHandler

#End Region
#Region "Public Properties"

    Public Property FilterData() As clsKCBatchFilteringData
        Get
            If _filterData Is Nothing Then
                _filterData = New clsKCBatchFilteringData
            End If

            Return _filterData
        End Get
        Set(ByVal Value As clsKCBatchFilteringData)

            ' Clearing the flag lets InitializeGridLayout reconfigure columns for the new source.
            ' Detaching the DataSource before reassigning it forces a full rebind even when the
            ' same list is passed again. Value must not be Nothing, because its FilterCriteria is
            ' read at once.
            m_bInitialized = False
            _filterData = Value
            Me.grid.SuspendLayout()
            grid.DataSource = Nothing
            grid.DataSource = Value.FilterCriteria
            grid.DataBind()
            Me.grid.ResumeLayout()
            ' Rebinding can change the row count and which criteria are used, so toolbar enabling
            ' is recomputed.
            AdjustToolItems()
        End Set
    End Property

    Public WriteOnly Property MsgBoxTitle() As String
        Set(ByVal Value As String)
            _MsgBoxTitle = Value
        End Set
    End Property

    Public WriteOnly Property PrivateFolder() As String
        Set(ByVal Value As String)
            _PrivateFolder = Value
        End Set
    End Property

    Public Property CanFilterOnBatchField() As Boolean
        Get
            Return m_CanFilterOnBatchField
        End Get
        Set(ByVal Value As Boolean)
            m_CanFilterOnBatchField = Value
        End Set
    End Property


#End Region

#Region "Public methods"
    Public Sub DataBind()

        ' Rebinds the current data through the FilterData setter. It throws only when nothing has
        ' been assigned yet, because the getter would otherwise create an empty source.
        If _filterData Is Nothing Then Throw New Exception("The Filter source needs to be initialized.")
        DataBind(_filterData)

    End Sub

    Public Sub DataBind(ByVal pFilterData As clsKCBatchFilteringData)
        FilterData = pFilterData
    End Sub

    Public Sub SetBatchFields(ByVal batchFieldList As List(Of String))

        ' Each entry uses the field name as both data value and display text.
        _batchFieldList = New Infragistics.Win.ValueList
        For Each batchField As String In batchFieldList
            _batchFieldList.ValueListItems.Add(batchField, batchField)
        Next
    End Sub

    Public Sub SetBatchFieldValues(ByVal batchFieldValueList As List(Of String))

        ' The list reference is kept as given and later handed to frmBatchFieldValues.
        _batchFieldValues = batchFieldValueList
    End Sub

    Public Sub SetBatchClasses(ByVal batchClasses As List(Of String))
        _batchClasses = batchClasses
    End Sub

    ''' <summary>
    ''' Returns the criteria name for batch field, if possible. Otherwise returns string.empty.
    ''' </summary>
    ''' <returns>Criteria name for batch field or string.empty</returns>
    ''' <remarks></remarks>
    Public Function GetCriteriaBatchFieldName() As String

        Dim criteriaName As String = String.Empty
        Dim criteria As FilterCriteria = Nothing

        ' Returns a field name only when batch field filtering is allowed, filtering is enabled on
        ' the source, and a Batch field criterion exists with Use checked. In every other case it
        ' returns String.Empty.
        If m_CanFilterOnBatchField Then
            If _filterData.FilteringEnabled Then
                _nameToSearch = FC_BATCH_FIELD
                criteria = _filterData.FilterCriteria.Find(AddressOf FindByName)
                If Not criteria Is Nothing AndAlso criteria.Enabled Then
                    criteriaName = criteria.BatchField
                End If
            End If
        End If

        Return criteriaName

    End Function
#End Region

#Region "Filter Control Implementation - event handlers"

    Private Sub BatchFilter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' setting captions for overflow toolbar tools 
        utmFilter.Tools("AddFilter").SharedProps.Caption = My.Resources.ToolAddFilter
        ' The tool keys used here are the same ones checked in utmFilter_ToolClick and
        ' AdjustToolItems.
        utmFilter.Tools("DeleteFilter").SharedProps.Caption = My.Resources.ToolDeleteFilter
        utmFilter.Tools("DeleteAll").SharedProps.Caption = My.Resources.ToolDeleteAll

        ' Activating the first row gives the toolbar actions an active row to work on.
        If Me.grid.Rows.Count > 0 Then
            Me.grid.Rows(0).Activate()
        End If
    End Sub

    Private Sub grid_AfterCellListCloseUp(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grid.AfterCellListCloseUp

        ' Acts only after the criterion dropdown closes on a changed choice. UpdateData first
        ' commits the new name to the bound FilterCriteria, so the defaults below are read from
        ' the row's cells after that commit.
        If e.Cell.Column.Key = COL_CRITERIA AndAlso _criteriaChanged Then
            Me.grid.UpdateData()
            Me.grid.Rows.Refresh(RefreshRow.RefreshDisplay)

            ' The operator defaults to the first item of the row's operator list. With the string
            ' operators that is Contains, and with the date operators it is Greater than.
            Dim operatorValue As Object = DirectCast(e.Cell.Row.Cells(COL_OPERATOR).ValueList, ValueList).ValueListItems(0).DataValue
            Dim batchFieldValue As Object = Nothing
            Dim valueValue As Object = Nothing
            ' A batch field default is taken only if the Batch field cell is editable and its
            ' column list has at least one item. Otherwise the value stays Nothing.
            If e.Cell.Row.Cells(COL_BATCH_FIELD).Activation = Activation.AllowEdit AndAlso Not e.Cell.Row.Cells(COL_BATCH_FIELD).Column.ValueList Is Nothing Then
                If e.Cell.Row.Cells(COL_BATCH_FIELD).Column.ValueList.ItemCount > 0 Then
                    batchFieldValue = DirectCast(e.Cell.Row.Cells(COL_BATCH_FIELD).Column.ValueList, ValueList).ValueListItems(0).DataValue
                End If
            End If
            ' Batch creation date/time starts at the current time as text. Other criteria take the
            ' first item of the Value list when there is one, for example 1 from the priority list
            ' 1 to 10. Free-text criteria get Nothing.
            If e.Cell.Value.ToString = FC_BATCH_CREATION_DATETIME Then
                valueValue = DateTime.Now.ToString
            Else
                If Not e.Cell.Row.Cells(COL_VALUE).ValueList Is Nothing Then
                    If e.Cell.Row.Cells(COL_VALUE).ValueList.ItemCount > 0 Then
                        valueValue = DirectCast(e.Cell.Row.Cells(COL_VALUE).ValueList, ValueList).ValueListItems(0).DataValue
                    End If
                Else
                    valueValue = Nothing
                End If
            End If
            e.Cell.Row.Cells(COL_OPERATOR).Value = operatorValue
            e.Cell.Row.Cells(COL_BATCH_FIELD).Value = batchFieldValue
            e.Cell.Row.Cells(COL_VALUE).Value = valueValue

            ' Batch class has no typed value, so the class dialog opens immediately. If that
            ' dialog returns an empty selection, the new row is deleted.
            If e.Cell.Value.ToString = FC_BATCH_CLASS Then HandleCellButton(e.Cell.Row.Cells(COL_VALUE))

            _criteriaChanged = False
        End If
        ' Runs after every list close-up, not only after a criterion change, so other dropdown
        ' edits are committed and toolbar state stays current.
        Me.grid.UpdateData()
        Me.grid.Rows.Refresh(RefreshRow.RefreshDisplay)
        AdjustToolItems()
    End Sub

    Private Sub grid_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grid.CellChange

        Try
            If e.Cell.Column.Key = COL_CRITERIA Then
                Dim currentValue As String = String.Empty
                Dim newValue As String = String.Empty
                ' currentValue is the committed criterion. newValue is the data value that the
                ' typed text maps to in the criterion list. The comparison ignores case, so only a
                ' real change in criterion marks the row for default values.
                If Not e.Cell.Value Is Nothing Then currentValue = e.Cell.Value.ToString
                If Not e.Cell.ValueList.GetValue(e.Cell.Text, 0) Is Nothing Then
                    newValue = e.Cell.ValueList.GetValue(e.Cell.Text, e.Cell.ValueList.SelectedItemIndex).ToString
                End If
                If String.Compare(currentValue, newValue, True) <> 0 Then
                    _criteriaChanged = True
                End If
            ElseIf e.Cell.Column.Key = COL_VALUE Then
                ' An emptied Value cell stores Nothing rather than an empty string.
                If e.Cell.Text = String.Empty Then
                    e.Cell.Value = Nothing
                End If
            End If
            _inErrorState = False

        Catch ex As Exception
            ' Any failure while reading the value list is recorded instead of raised. AddFilter
            ' uses this flag to cancel the edit.
            _inErrorState = True
        End Try

    End Sub

    Private Sub grid_CellDataError(ByVal sender As Object, ByVal e As CellDataErrorEventArgs) Handles grid.CellDataError
        ' Suppresses the grid's own error message, puts back the previous value and keeps the cell
        ' in edit mode with its text selected, so the user can retype.
        e.RaiseErrorEvent = False
        e.RestoreOriginalValue = True
        e.StayInEditMode = True
        If Not grid.ActiveCell Is Nothing Then
            grid.ActiveCell.SelectAll()
        End If
    End Sub

    Private Sub grid_ClickCellButton(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grid.ClickCellButton

        HandleCellButton(e.Cell)

    End Sub

    Private Sub HandleCellButton(ByVal cell As UltraGridCell)

        ' Only Batch class and Batch field rows react to the cell button. Clicks on other rows do
        ' nothing.
        Dim filterItem As FilterCriteria = TryCast(cell.Row.ListObject, FilterCriteria)

        If filterItem.Name = FC_BATCH_CLASS Then
            OpenBatchClassesDialog(cell, filterItem)
        ElseIf filterItem.Name = FC_BATCH_FIELD Then
            OpenBatchFieldDialog(cell, filterItem)
        End If

    End Sub

    Private Sub OpenBatchClassesDialog(ByVal cell As UltraGridCell, ByVal filterItem As FilterCriteria)
        ' The dialog receives every known class and the row's current selection, so it can
        ' preselect them.
        Dim dialog As New frmBatchClasses(_batchClasses, filterItem.ValueList, _MsgBoxTitle, _PrivateFolder)
        If dialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            filterItem.ValueList = dialog.SelectedClassesList
            ' ConcatValueListData rebuilds Value from the selected list. An empty result means
            ' nothing is selected, so the whole criterion row is removed rather than left with an
            ' empty value.
            filterItem.ConcatValueListData()
            If filterItem.Value = String.Empty Then
                cell.Row.Delete(False)
                AdjustToolItems()
            Else
                cell.Value = filterItem.Value
            End If
        End If
        ' The dialog is disposed whether it was confirmed or cancelled.
        dialog.Dispose()
    End Sub

    Private Sub OpenBatchFieldDialog(ByVal cell As UltraGridCell, ByVal filterItem As FilterCriteria)

        Me.Cursor = Cursors.WaitCursor
        ' A handler is expected to supply the values for this field through SetBatchFieldValues
        ' during the event. With no handler, the dialog gets whatever list was set before, which
        ' may be Nothing.
        RaiseEvent RequestBatchFieldValues(filterItem.BatchField)
        Me.Cursor = Cursors.Default

        Dim dialog As New frmBatchFieldValues(_batchFieldValues, filterItem.BatchField)
        If dialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' The chosen value is written to the bound item and mirrored to the cell so the grid
            ' shows it without a rebind.
            filterItem.Value = dialog.BatchFieldValue
            cell.Value = filterItem.Value
        End If
        dialog.Dispose()

    End Sub

    Private Sub grid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles grid.InitializeLayout
        InitializeGridLayout(e)
    End Sub

    Private Sub grid_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles grid.InitializeRow
        InitializeGridRow(e)
    End Sub

    Private Sub utmFilter_ToolClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmFilter.ToolClick
        Select Case e.Tool.Key
            Case "DeleteFilter"
                DeleteItem()

            Case "DeleteAll"
                DeleteAll()

            Case "AddFilter"
                AddFilter()

        End Select
    End Sub

    Private Sub grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grid.KeyDown
        If Not grid.ActiveCell Is Nothing Then
            ' On a Batch creation date/time row, Back and Delete are swallowed in every cell, so
            ' the date value cannot be cleared from the keyboard.
            If (e.KeyData = Keys.Back Or e.KeyData = Keys.Delete) AndAlso _
            grid.ActiveCell.Row.Cells(COL_CRITERIA).Value.ToString = FC_BATCH_CREATION_DATETIME Then

                e.Handled = True
            End If
        End If
    End Sub

    Private Sub grid_AfterRowUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles grid.AfterRowUpdate
        ' For Same date as, the value typed under the current culture is rewritten as
        ' year-month-day with no time part, so the stored text is the same on every workstation.
        Dim filterItem As FilterCriteria = DirectCast(e.Row.ListObject, FilterCriteria)
        If filterItem.Name = FC_BATCH_CREATION_DATETIME And filterItem.Operater = OP_SAME_DATE Then
            'Format it for entry into SQL, which is independent of workstation regional settings.
            filterItem.Value = Date.Parse(filterItem.Value).ToString("yyyy-MM-dd")
        End If

    End Sub
#End Region

    Private Sub InitializeGridLayout(ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs)

        ' InitializeLayout can fire again for the same binding. The flag keeps column setup to one
        ' pass until the FilterData setter clears it.
        If Me.m_bInitialized Then Exit Sub

        With e.Layout.Override
            ' Rows can be deleted only through the toolbar, which asks for confirmation and
            ' removes items from _filterData. Grouping is off, so grid row indexes keep matching
            ' list indexes for DeleteItem.
            .AllowDelete = DefaultableBoolean.False

            .AllowGroupBy = DefaultableBoolean.False
            .AllowGroupMoving = AllowGroupMoving.NotAllowed
            .AllowGroupSwapping = AllowGroupSwapping.NotAllowed

            .AllowColMoving = AllowColMoving.NotAllowed
            .AllowColSwapping = AllowColSwapping.NotAllowed

            .WrapHeaderText = DefaultableBoolean.True

            .SelectTypeCol = SelectType.None
            .SelectTypeRow = SelectType.None

        End With

        ' ResizeAllColumns scales the widths to fill the grid, so equal widths of 50 give the four
        ' columns equal shares.
        e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
        With e.Layout.Bands(0).Columns(COL_CRITERIA)
            .Header.Caption = My.Resources.ColCriteria
            .Header.Appearance.TextTrimming = TextTrimming.EllipsisWord
            .Width = 50
            .Style = ColumnStyle.DropDownList
            .ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate
            .CellClickAction = CellClickAction.Edit
        End With

        With e.Layout.Bands(0).Columns(COL_BATCH_FIELD)
            .Header.Caption = My.Resources.ColBatchField
            .Header.Appearance.TextTrimming = TextTrimming.EllipsisWord
            .Width = 50
            .Style = ColumnStyle.DropDownList
            .ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate
            .CellClickAction = CellClickAction.Edit
            ' The column holds the _batchFieldList instance current at this moment. A later
            ' SetBatchFields call creates a new list that this column will not see until the next
            ' binding.
            .ValueList = GetBatchFieldList()
        End With

        With e.Layout.Bands(0).Columns(COL_OPERATOR)
            .Header.Caption = My.Resources.ColFilter
            .Header.Appearance.TextTrimming = TextTrimming.EllipsisWord
            .Width = 50
            .Style = ColumnStyle.DropDownList
            .ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate
            .CellClickAction = CellClickAction.Edit
        End With

        With e.Layout.Bands(0).Columns(COL_VALUE)
            .Header.Caption = My.Resources.ColValue
            .Header.Appearance.TextTrimming = TextTrimming.EllipsisWord
            .Width = 50
            .CellClickAction = CellClickAction.Edit
            .Style = ColumnStyle.Edit
        End With

        With e.Layout.Bands(0).Columns(COL_ENABLED)
            .Header.Caption = My.Resources.ColUse
            .Header.ToolTipText = My.Resources.ColUseToolTip
        End With

        m_bInitialized = True

    End Sub

    Private Function FindByName(ByVal item As FilterCriteria) As Boolean
        ' Exact, case-sensitive match of the criterion name against _nameToSearch.
        If (item.Name = _nameToSearch) Then
            Return True
        End If

        Return False
    End Function

    Private Sub InitializeGridRow(ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs)

        ' Rows without a bound item, such as a template row, are left untouched.
        If e.Row.ListObject Is Nothing Then Exit Sub

        ' One editor is shared by all rows. It caps typed text at 256 characters for the
        ' free-text criteria that use it.
        If _valueTextEditor Is Nothing Then
            _valueTextEditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor
            _valueTextEditor.MaxLength = 256
        End If
        Dim editor As Infragistics.Win.UltraWinEditors.UltraTextEditor = _valueTextEditor

        Dim filterItem As FilterCriteria = TryCast(e.Row.ListObject, FilterCriteria)
        ' The criterion dropdown offers criteria not yet used by any row, plus this row's own
        ' criterion, so each criterion can appear at most once.
        e.Row.Cells(COL_CRITERIA).ValueList = GetCriteriaValueList(filterItem.Name)

        Select Case filterItem.Name
            Case FC_BATCH_CLASS
                e.Row.Cells(COL_VALUE).Style = ColumnStyle.EditButton
                e.Row.Cells(COL_VALUE).ButtonAppearance.Image = My.Resources.GridButtonIcon.ToBitmap
                e.Row.Cells(COL_VALUE).Activation = Activation.ActivateOnly
                e.Row.Cells(COL_BATCH_FIELD).Activation = Activation.Disabled
                ' Batch class rows get only Equal to, and their value comes only through the cell
                ' button, since the cell is activate-only.
                e.Row.Cells(COL_OPERATOR).ValueList = GetOperatorValueList(eOperationType.eEqualityOperation)
                e.Row.Cells(COL_VALUE).EditorControl = Nothing

                ' Highlight row if class name not defined in System
                filterItem.ConcatValueListData()
                ' Counts the semicolon-separated classes and how many are not in _batchClasses.
                ' For A; B; C where only A is known, the total is 3 and 2 are unknown: the cell is
                ' flagged but Use stays editable. If all 3 were unknown, the row is disabled and
                ' the event is raised. An empty value counts 0 and shows as normal.
                Dim value As String = filterItem.Value
                Dim nClasses As Integer = 0
                Dim nClassesTotal As Integer = 0
                If value.Trim.Length > 0 Then
                    For Each str As String In value.Split(New Char() {";"c})
                        nClassesTotal += 1
                        If Not _batchClasses.Contains(str.Trim) Then
                            nClasses += 1
                        End If
                    Next
                End If
                If nClasses > 0 Then
                    If nClassesTotal = nClasses Then
                        ' All classes not defined in System
                        RaiseEvent InvalidFilterCriteriaFound()
                        filterItem.Enabled = False
                        e.Row.Cells(COL_ENABLED).Value = False
                        e.Row.Cells(COL_ENABLED).Activation = Activation.Disabled
                    Else
                        ' Part of classes defined in System
                        ' Allow user to Enable/Disable
                        e.Row.Cells(COL_ENABLED).Activation = Activation.AllowEdit
                    End If
                    e.Row.Cells(COL_VALUE).Appearance.BackColor = m_colorInvalidCell
                    e.Row.Cells(COL_VALUE).ToolTipText = My.Resources.ErrorSelectionIsNotValid
                Else
                    e.Row.Cells(COL_VALUE).Appearance.BackColor = Drawing.Color.FromKnownColor(KnownColor.Window)
                    e.Row.Cells(COL_VALUE).ToolTipText = String.Empty
                    e.Row.Cells(COL_ENABLED).Activation = Activation.AllowEdit
                End If

            Case FC_BATCH_CREATION_DATETIME
                ' Same date as edits a date only. Greater than and Less than edit a full date and
                ' time. The choice follows the operator held when the row is initialized.
                If filterItem.Operater = OP_SAME_DATE Then
                    e.Row.Cells(COL_VALUE).Style = ColumnStyle.Date
                Else
                    e.Row.Cells(COL_VALUE).Style = ColumnStyle.DateTime
                End If
                e.Row.Cells(COL_VALUE).Activation = Activation.AllowEdit
                e.Row.Cells(COL_BATCH_FIELD).Activation = Activation.Disabled
                e.Row.Cells(COL_OPERATOR).ValueList = GetOperatorValueList(eOperationType.eDateOperation)
                e.Row.Cells(COL_VALUE).EditorControl = Nothing

            Case FC_BATCH_FIELD
                e.Row.Cells(COL_BATCH_FIELD).Activation = Activation.AllowEdit
                e.Row.Cells(COL_VALUE).Style = ColumnStyle.EditButton
                e.Row.Cells(COL_VALUE).ButtonAppearance.Image = My.Resources.GridButtonIcon.ToBitmap
                e.Row.Cells(COL_VALUE).ValueList = Nothing
                e.Row.Cells(COL_VALUE).Activation = Activation.AllowEdit
                e.Row.Cells(COL_OPERATOR).ValueList = GetOperatorValueList(eOperationType.eStringOperation)
                ' Batch field values can be typed through the shared 256-character editor or
                ' picked with the cell button.
                e.Row.Cells(COL_VALUE).EditorControl = editor

                ' If no batch fields, disable criteria and highlight row.
                If _batchFieldList.ValueListItems.Count = 0 OrElse (e.Row.Cells(COL_BATCH_FIELD).Text.Trim.Length > 0 AndAlso _batchFieldList.FindByDataValue(e.Row.Cells(COL_BATCH_FIELD).Text.Trim) Is Nothing) Then
                    RaiseEvent InvalidFilterCriteriaFound()
                    filterItem.Enabled = False
                    e.Row.Cells(COL_ENABLED).Value = False
                    e.Row.Cells(COL_ENABLED).Activation = Activation.Disabled
                    e.Row.Cells(COL_BATCH_FIELD).Appearance.BackColor = m_colorInvalidCell
                    e.Row.Cells(COL_BATCH_FIELD).ToolTipText = My.Resources.ErrorSelectionIsNotValid
                Else
                    e.Row.Cells(COL_ENABLED).Activation = Activation.AllowEdit
                    e.Row.Cells(COL_BATCH_FIELD).Appearance.BackColor = Drawing.Color.FromKnownColor(KnownColor.Window)
                    e.Row.Cells(COL_BATCH_FIELD).ToolTipText = String.Empty
                End If

            Case FC_BATCH_NAME
                e.Row.Cells(COL_BATCH_FIELD).Activation = Activation.Disabled
                e.Row.Cells(COL_VALUE).Style = ColumnStyle.Edit
                e.Row.Cells(COL_VALUE).ValueList = Nothing
                e.Row.Cells(COL_VALUE).Activation = Activation.AllowEdit
                e.Row.Cells(COL_OPERATOR).ValueList = GetOperatorValueList(eOperationType.eStringOperation)
                ' Batch name, Station ID, Scan station ID and Scan user share this setup: free
                ' text through the shared editor, the string operators, and no batch field.
                e.Row.Cells(COL_VALUE).EditorControl = editor
            Case FC_HAS_ERROR
                e.Row.Cells(COL_BATCH_FIELD).Activation = Activation.Disabled
                e.Row.Cells(COL_VALUE).Style = ColumnStyle.DropDownList
                e.Row.Cells(COL_VALUE).Activation = Activation.AllowEdit
                ' Has error compares with Equal to only, against the string values 0 and 1 from
                ' GetBooleanValueList.
                e.Row.Cells(COL_VALUE).ValueList = GetBooleanValueList()
                e.Row.Cells(COL_OPERATOR).ValueList = GetOperatorValueList(eOperationType.eEqualityOperation)
                e.Row.Cells(COL_VALUE).EditorControl = Nothing
            Case FC_PRIORITY
                e.Row.Cells(COL_BATCH_FIELD).Activation = Activation.Disabled
                e.Row.Cells(COL_VALUE).Style = ColumnStyle.DropDownList
                e.Row.Cells(COL_VALUE).Activation = Activation.AllowEdit
                e.Row.Cells(COL_VALUE).ValueList = GetPriorityValueList()
                ' Priority offers the numeric operators over the fixed values 1 to 10.
                e.Row.Cells(COL_OPERATOR).ValueList = GetOperatorValueList(eOperationType.eIntOperation)
                e.Row.Cells(COL_VALUE).EditorControl = Nothing

            Case FC_SCAN_STATION_ID
                e.Row.Cells(COL_BATCH_FIELD).Activation = Activation.Disabled
                e.Row.Cells(COL_VALUE).Style = ColumnStyle.Edit
                e.Row.Cells(COL_VALUE).ValueList = Nothing
                e.Row.Cells(COL_VALUE).Activation = Activation.AllowEdit
                e.Row.Cells(COL_OPERATOR).ValueList = GetOperatorValueList(eOperationType.eStringOperation)
                e.Row.Cells(COL_VALUE).EditorControl = editor

            Case FC_SCAN_USER
                e.Row.Cells(COL_BATCH_FIELD).Activation = Activation.Disabled
                e.Row.Cells(COL_VALUE).Style = ColumnStyle.Edit
                e.Row.Cells(COL_VALUE).ValueList = Nothing
                e.Row.Cells(COL_VALUE).Activation = Activation.AllowEdit
                e.Row.Cells(COL_OPERATOR).ValueList = GetOperatorValueList(eOperationType.eStringOperation)
                e.Row.Cells(COL_VALUE).EditorControl = editor

            Case FC_STATION_ID
                e.Row.Cells(COL_BATCH_FIELD).Activation = Activation.Disabled
                e.Row.Cells(COL_VALUE).Style = ColumnStyle.Edit
                e.Row.Cells(COL_VALUE).ValueList = Nothing
                e.Row.Cells(COL_VALUE).Activation = Activation.AllowEdit
                e.Row.Cells(COL_OPERATOR).ValueList = GetOperatorValueList(eOperationType.eStringOperation)
                e.Row.Cells(COL_VALUE).EditorControl = editor

            Case FC_STATUS
                e.Row.Cells(COL_BATCH_FIELD).Activation = Activation.Disabled
                e.Row.Cells(COL_VALUE).Style = ColumnStyle.DropDownList
                e.Row.Cells(COL_VALUE).Activation = Activation.AllowEdit
                ' True limits the status choices to the two items added before the bModuleMode
                ' check in GetStatusValueList.
                e.Row.Cells(COL_VALUE).ValueList = GetStatusValueList(True)
                e.Row.Cells(COL_OPERATOR).ValueList = GetOperatorValueList(eOperationType.eEqualityOperation)
                e.Row.Cells(COL_VALUE).EditorControl = Nothing

        End Select

    End Sub

    Private Sub DeleteItem()
        If MessageBox.Show(My.Resources.ConfirmRowDeletion, _MsgBoxTitle, _
                MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            If Not Me.grid.ActiveRow Is Nothing Then
                ' Removes by grid row index, which relies on grid order matching the list order of
                ' _filterData. After removal, the first row is activated again so later toolbar
                ' actions still have an active row.
                _filterData.RemoveAt(Me.grid.ActiveRow.Index)
                Me.grid.Rows.Refresh(RefreshRow.RefreshDisplay)
                AdjustToolItems()
                If Me.grid.Rows.Count > 0 Then
                    Me.grid.Rows(0).Activate()
                End If
            End If
        End If
    End Sub

    Private Sub AdjustToolItems()
        ' Both delete tools are enabled only while at least one row exists.
        If grid.Rows.Count > 0 Then
            utmFilter.Tools("DeleteFilter").SharedProps.Enabled = True
            utmFilter.Tools("DeleteAll").SharedProps.Enabled = True
        Else
            utmFilter.Tools("DeleteFilter").SharedProps.Enabled = False
            utmFilter.Tools("DeleteAll").SharedProps.Enabled = False
        End If
        utmFilter.Tools("AddFilter").SharedProps.Enabled = CanAddNew()
    End Sub

    Private Function CanAddNew() As Boolean

        ' Currently allow only one instance of each field criteria.
        ' Exception: One instance of BatchField criteria for each predefined field.

        _nameToSearch = FC_BATCH_NAME
        ' Returns True as soon as one criterion is still unused. Batch class and Batch field count
        ' only when classes, or filtering on batch fields with at least one field, are available.
        ' The same conditions must stay in step with GetCriteriaValueList, because AddFilter reads
        ' the first item of that list.
        If _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing Then Return True
        _nameToSearch = FC_BATCH_CLASS
        If _batchClasses.Count > 0 AndAlso _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing Then Return True
        _nameToSearch = FC_STATUS
        If _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing Then Return True
        _nameToSearch = FC_PRIORITY
        If _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing Then Return True
        _nameToSearch = FC_HAS_ERROR
        If _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing Then Return True
        _nameToSearch = FC_STATION_ID
        If _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing Then Return True
        _nameToSearch = FC_BATCH_CREATION_DATETIME
        If _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing Then Return True
        _nameToSearch = FC_BATCH_FIELD
        If m_CanFilterOnBatchField AndAlso _batchFieldList.ValueListItems.Count > 0 AndAlso _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing Then Return True
        _nameToSearch = FC_SCAN_STATION_ID
        If _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing Then Return True
        _nameToSearch = FC_SCAN_USER
        If _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing Then Return True

        Return False

    End Function

    Private Sub DeleteAll()
        If MessageBox.Show(My.Resources.ConfirmDeleteAll, _MsgBoxTitle, _
                MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            ' Clears all criteria from the source, then refreshes and recomputes tool state. The
            ' add tool stays enabled when CanAddNew finds a criterion free.
            _filterData.RemoveAll()
            Me.grid.Rows.Refresh(RefreshRow.RefreshDisplay)
            AdjustToolItems()
        End If
    End Sub

    Private Sub AddFilter()
        ' A previous CellChange failure cancels the pending row update and stops. The user has to
        ' click Add again to get a new row.
        If _inErrorState Then
            grid.PerformAction(UltraGridAction.CancelRowUpdate, False, False)
            _inErrorState = False
            Exit Sub
        End If

        ' An open edit is committed first. If committing throws, the edit is cancelled and no row
        ' is added.
        If Not grid.ActiveCell Is Nothing AndAlso grid.ActiveCell.IsInEditMode Then
            Try
                grid.ActiveCell.Row.Update()
            Catch ex As Exception
                grid.PerformAction(UltraGridAction.CancelRowUpdate, False, False)
                Exit Sub
            End Try
        End If

        Dim newRowItem As New FilterCriteria
        ' The new criterion is appended, so it becomes the last grid row, which is activated
        ' below.
        _filterData.AddNewFilter(newRowItem)
        Me.grid.Rows.Refresh(RefreshRow.RefreshDisplay)

        ' Name column active with dropdown open, and an item selected.
        grid.Rows(grid.Rows.Count - 1).Cells(COL_CRITERIA).Activate()
        ' String.Empty as the current value lists only unused criteria. CanAddNew has already
        ' ensured the list is not empty before the tool could be clicked.
        grid.ActiveRow.Cells(COL_CRITERIA).ValueList = GetCriteriaValueList(String.Empty)
        grid.ActiveRow.Cells(COL_CRITERIA).Value = DirectCast(grid.ActiveRow.Cells(COL_CRITERIA).ValueList, ValueList).ValueListItems(0).DataValue
        grid.ActiveRow.Cells(COL_CRITERIA).DroppedDown = True

        ' Marks the row as changed even when the user keeps the preselected criterion, so the
        ' close-up handler still fills in its operator and value defaults.
        _criteriaChanged = True
    End Sub


#Region "Populate ValueLists for Combo boxes"

    Private Function GetCriteriaValueList(ByVal CurrentValue As String) As ValueList
        Dim list As New ValueList

        ' Currently allow only one instance of each field criteria.
        ' Exception: One instance of BatchField criteria for each predefined field.

        _nameToSearch = FC_BATCH_NAME
        ' VB evaluates AndAlso before OrElse, so each entry is added when (its availability
        ' conditions hold and no row uses it) or it is the row's own current criterion.
        If _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing OrElse CurrentValue = FC_BATCH_NAME Then list.ValueListItems.Add(FC_BATCH_NAME, My.Resources.CriteriaBatchName)

        _nameToSearch = FC_BATCH_CLASS
        If _batchClasses.Count > 0 AndAlso _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing OrElse CurrentValue = FC_BATCH_CLASS Then list.ValueListItems.Add(FC_BATCH_CLASS, My.Resources.CriteriaBatchClass)

        _nameToSearch = FC_STATUS
        If _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing OrElse CurrentValue = FC_STATUS Then list.ValueListItems.Add(FC_STATUS, My.Resources.CriteriaStatus)

        _nameToSearch = FC_PRIORITY
        If _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing OrElse CurrentValue = FC_PRIORITY Then list.ValueListItems.Add(FC_PRIORITY, My.Resources.CriteriaPriority)

        _nameToSearch = FC_HAS_ERROR
        If _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing OrElse CurrentValue = FC_HAS_ERROR Then list.ValueListItems.Add(FC_HAS_ERROR, My.Resources.CriteriaHasError)

        _nameToSearch = FC_STATION_ID
        If _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing OrElse CurrentValue = FC_STATION_ID Then list.ValueListItems.Add(FC_STATION_ID, My.Resources.CriteriaStationID)

        _nameToSearch = FC_BATCH_CREATION_DATETIME
        If _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing OrElse CurrentValue = FC_BATCH_CREATION_DATETIME Then list.ValueListItems.Add(FC_BATCH_CREATION_DATETIME, My.Resources.CriteriaBatchCreationTime)

        _nameToSearch = FC_BATCH_FIELD
        If m_CanFilterOnBatchField AndAlso _batchFieldList.ValueListItems.Count > 0 AndAlso _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing OrElse CurrentValue = FC_BATCH_FIELD Then list.ValueListItems.Add(FC_BATCH_FIELD, My.Resources.CriteriaBatchField)

        _nameToSearch = FC_SCAN_STATION_ID
        If _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing OrElse CurrentValue = FC_SCAN_STATION_ID Then list.ValueListItems.Add(FC_SCAN_STATION_ID, My.Resources.CriteriaScanStationID)

        _nameToSearch = FC_SCAN_USER
        If _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing OrElse CurrentValue = FC_SCAN_USER Then list.ValueListItems.Add(FC_SCAN_USER, My.Resources.CriteriaScanUser)

        Return list

    End Function

    Private Function GetOperatorValueList(ByVal operationType As eOperationType) As ValueList
        Dim list As New ValueList

        ' Data values are the OP_ constants and display text comes from resources. The first item
        ' of each list becomes the default operator in the close-up handler.
        Select Case operationType
            Case eOperationType.eBoolOperation
                list.ValueListItems.Add(OP_EQUAL, My.Resources.BoolOperationEqualTo)
                list.ValueListItems.Add(OP_NOT_EQUAL, My.Resources.BoolOperationNotEqualTo)

            Case eOperationType.eDateOperation
                list.ValueListItems.Add(OP_GREATER, My.Resources.DateOperationGreaterThan)
                list.ValueListItems.Add(OP_LESS, My.Resources.DateOperationLessThan)
                list.ValueListItems.Add(OP_SAME_DATE, My.Resources.DateOperationSameDateAs)

            Case eOperationType.eEqualityOperation
                list.ValueListItems.Add(OP_EQUAL, My.Resources.EqualityOperationEqualTo)

            Case eOperationType.eIntOperation
                list.ValueListItems.Add(OP_EQUAL, My.Resources.IntOperationEqualTo)
                list.ValueListItems.Add(OP_NOT_EQUAL, My.Resources.IntOperationNotEqualTo)
                list.ValueListItems.Add(OP_GREATER, My.Resources.IntOperationGreaterThan)
                list.ValueListItems.Add(OP_LESS, My.Resources.IntOperationLessThan)

            Case eOperationType.eStringOperation
                list.ValueListItems.Add(OP_CONTAINS, My.Resources.StringOperationContains)
                list.ValueListItems.Add(OP_EQUAL, My.Resources.StringOperationEqualTo)
                list.ValueListItems.Add(OP_NOT_EQUAL, My.Resources.StringOperationNotEqualTo)
                list.ValueListItems.Add(OP_GREATER, My.Resources.StringOperationGreaterThan)
                list.ValueListItems.Add(OP_LESS, My.Resources.StringOperationLessThan)
                list.ValueListItems.Add(OP_STARTS, My.Resources.StringOperationStartsWith)

        End Select

        Return list

    End Function

    Private Function GetBatchFieldList() As ValueList
        ' Returns the shared instance itself, so the column and InitializeGridRow see the same
        ' items.
        Return _batchFieldList
    End Function

    Private Function GetStatusValueList(ByVal bModuleMode As Boolean) As ValueList
        ' Each status is stored as its integer data value with a resource caption. bModuleMode
        ' False adds four more statuses after the first two.
        Dim list As New ValueList

        list.ValueListItems.Add(2, My.Resources.StatusReady)
        list.ValueListItems.Add(8, My.Resources.StatusSuspended)

        If bModuleMode = False Then
            list.ValueListItems.Add(4, My.Resources.StatusInProgress)
            list.ValueListItems.Add(32, My.Resources.StatusError)
            list.ValueListItems.Add(64, My.Resources.StatusCompleted)
            list.ValueListItems.Add(128, My.Resources.StatusReserved)
        End If

        Return list

    End Function

    Private Function GetPriorityValueList() As ValueList
        Dim list As New ValueList

        ' Integer data values 1 through 10 with no separate display text.
        For ndx As Integer = 1 To 10
            list.ValueListItems.Add(ndx)
        Next

        Return list

    End Function

    Private Function GetBooleanValueList() As ValueList
        Dim list As New ValueList

        ' The data values are the strings 0 and 1, each paired with a localized caption.
        list.ValueListItems.Add("0", My.Resources.BooleanValueFalse)
        list.ValueListItems.Add("1", My.Resources.BooleanValueTrue)

        Return list

    End Function


#End Region

End Class
