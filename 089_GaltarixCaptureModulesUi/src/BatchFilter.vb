' Hosts a grid where the user builds batch filter criteria bound to the FilterCriteria list of a
' BatchFilteringData object. Each row holds a criterion name, an operator, an optional batch
' field, a value and an Enabled flag. InitializeRow sets up the editors and value lists for each
' row from its criterion name, and it checks batch class and batch field rows against lists the
' host supplies. Toolbar clicks add, delete or clear rows, and AdjustToolItems then re-enables the
' tools. All criterion lookups share _nameToSearch with the FindByName predicate, so each caller
' sets that field just before calling Find. The host must call SetBatchClasses before rows are
' initialized, and it must answer RequestBatchFieldValues by calling SetBatchFieldValues inside
' the handler.
Imports Galtarix.Capture.BatchData
Imports Galtarix.Transformation.Shared
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.Mailroom.Logger
Imports Galtarix.Capture.Backend.Filtering
Imports Galtarix.Capture.Backend.Interfaces
Imports System.ComponentModel

Public Class BatchFilter

#Region " Members "

    ''' <summary>
    ''' Raised from InitializeGridRow each time a batch class row has no known class or a batch
    ''' field row names an unknown field. Because rows are initialized again on every reload, it can
    ''' fire many times for the same row.
    ''' </summary>
    Public Event InvalidFilterCriteriaFound()
    ''' <summary>
    ''' Raised just before the batch field values dialog opens. That dialog reads _batchFieldValues
    ''' as soon as the event returns, so a handler that wants its values shown must call
    ''' SetBatchFieldValues before it returns.
    ''' </summary>
    Public Event RequestBatchFieldValues(ByVal batchFieldName As String)

#Region " Data Fields (minimize these) "
    ''' <summary>
    ''' The helpers read this field directly, so they depend on it being set through FilterData or
    ''' DataBind. Only the FilterData getter creates an empty instance when it is missing, and that
    ''' instance is never bound.
    ''' </summary>
    Private _filterData As BatchFilteringData 'Current object data is bound to
#End Region

#Region " Module variables "

    ''' <summary>
    ''' The FilterData setter clears this flag so the next InitializeLayout applies the column setup
    ''' again. InitializeGridLayout sets it once it has finished.
    ''' </summary>
    Private _gridInitialized As Boolean = False 'Determines if grid layout has been set
    ''' <summary>
    ''' Set when grid_CellChange throws and cleared on its next clean pass. While it is set,
    ''' AddFilter puts the grid back into edit mode instead of adding a row.
    ''' </summary>
    Private _inErrorState As Boolean = False 'Determines whether filter data is in error
    ''' <summary>
    ''' Set when the criterion cell's chosen text differs from its bound value, and also by
    ''' AddFilter for a new row. grid_AfterCellListCloseUp uses it once to reset the row's operator,
    ''' batch field and value, then clears it.
    ''' </summary>
    Private _criteriaChanged As Boolean = False 'Determines whether criteria changed
    ''' <summary>
    ''' List.Find passes only the item to its predicate, so FindByName reads the name to look for
    ''' from this field. Every search overwrites it.
    ''' </summary>
    Private _nameToSearch As String = "" 'Name of criteria for which to search
    ''' <summary>
    ''' SetBatchFields replaces this object rather than clearing it. The batch field column keeps
    ''' whichever object was current when the layout was initialized, while row validation always
    ''' reads the current field.
    ''' </summary>
    Private _batchFieldList As New ValueList
    ''' <summary>
    ''' Stays Nothing until SetBatchClasses is called. GetCriteriaValueList, CanAddNew and the batch
    ''' class row check all read it, so it has to be set before any row is initialized.
    ''' </summary>
    Private _batchClasses As List(Of String) 'Batch Classes as list
    ''' <summary>
    ''' Holds the list the host passes while handling RequestBatchFieldValues. It is handed as-is to
    ''' the batch field values dialog.
    ''' </summary>
    Private _batchFieldValues As List(Of String) 'Batch Field values as list
    Private _textEditor As Infragistics.Win.UltraWinEditors.UltraTextEditor 'Value editor shared by the text criteria rows

    ''' <summary>
    ''' Column keys must match the names of the FilterCriteria properties the grid binds to. For
    ''' example, COL_OPERATOR is "Operater" to match FilterCriteria.Operater, which is used below.
    ''' </summary>
    Private Const COL_CRITERIA As String = "Name"
    Private Const COL_BATCH_FIELD As String = "BatchField"
    Private Const COL_OPERATOR As String = "Operater"
    Private Const COL_VALUE As String = "Value"
    Private Const COL_ENABLED As String = "Enabled"

    'constants
    Private Const THIS_FILE As String = "BatchFilter"

    'help menu
    Private _help As Help


    'message box
    Private _msgBoxTitle As String = ""

    'If validation of criteria fails, then cell is represented by this color.
    Private ReadOnly _invalidCellColor As Color = Color.FromArgb(255, 192, 192)

#End Region

#End Region

#Region " Properties and Methods "

    ''' <summary>
    ''' The getter only creates an unbound empty object when none exists. The setter rebinds the
    ''' grid to the new object's FilterCriteria list, marks the layout for a fresh setup and
    ''' refreshes the tool states for the new row count.
    ''' </summary>
    Public Property FilterData() As BatchFilteringData
        Get
            If _filterData Is Nothing Then
                _filterData = New BatchFilteringData()
            End If
            Return _filterData
        End Get
        Set(ByVal value As BatchFilteringData)
            _gridInitialized = False
            _filterData = value

            grid.SuspendLayout()
            ' Clearing the data source first makes the grid drop its old bands and rows even when
            ' the same list is assigned again.
            grid.DataSource = Nothing
            grid.DataSource = value.FilterCriteria
            grid.DataBind()
            grid.ResumeLayout()
            ' Run after binding, because the tool states depend on the new row count and on which
            ' criterion names the new data already uses.
            AdjustToolItems()
        End Set
    End Property

    ''' <summary>
    ''' Passed to the batch classes dialog. It is not used elsewhere in this control.
    ''' </summary>
    Public WriteOnly Property Help() As Help
        Set(ByVal value As Help)
            _help = value
        End Set
    End Property

    ''' <summary>
    ''' Used as the caption of the delete confirmation boxes and passed on to the batch classes
    ''' dialog.
    ''' </summary>
    Public WriteOnly Property MsgBoxTitle() As String
        Set(ByVal value As String)
            _msgBoxTitle = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to False. While it is False, the "Batch field" criterion is never offered and
    ''' GetCriteriaBatchFieldName returns an empty string.
    ''' </summary>
    Public Property CanFilterByBatchField As Boolean

    ''' <summary>
    ''' Updates data binding
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DataBind()
        ' Checks the field rather than the FilterData getter, so calling this before any data has
        ' been assigned logs and throws instead of silently binding an empty object.
        If _filterData Is Nothing Then
            ApplicationLogger.LogError(THIS_FILE, "DataBind", "Error: The Filter source needs to be initialized", MethodStartEnd.None)
            Throw New Exception("The Filter source needs to be initialized.")
        Else
            DataBind(_filterData)
        End If
    End Sub

    ''' <summary>
    ''' Updates data binding
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DataBind(ByVal pFilterData As BatchFilteringData)
        ' Goes through the FilterData setter so the rebinding steps are kept in one place.
        FilterData = pFilterData
    End Sub

    ''' <summary>
    ''' Builds a new list in which each name is both the data value and the display text. The
    ''' current field then points to the new object; see the _batchFieldList note about the column
    ''' keeping the older list.
    ''' </summary>
    Public Sub SetBatchFields(batchFieldList As List(Of String))
        _batchFieldList = New ValueList

        For Each item As String In batchFieldList
            _batchFieldList.ValueListItems.Add(item, item)
        Next
    End Sub

    Public Sub SetBatchFieldValues(batchFieldValueList As List(Of String))
        ' Stores the caller's list reference, so later changes the caller makes to that list are
        ' seen by the next batch field values dialog.
        _batchFieldValues = batchFieldValueList
    End Sub

    Public Sub SetBatchClasses(batchClasses As List(Of String))
        ' Stores the caller's reference. An empty list hides the "Batch class" criterion from the
        ' new-row choices and from CanAddNew.
        _batchClasses = batchClasses
    End Sub

    ''' <summary>
    ''' Returns a field name only when batch field filtering is allowed, filtering is enabled on the
    ''' data, and a "Batch field" row exists with Enabled checked. For example, an enabled row whose
    ''' BatchField is "Invoice" returns "Invoice", but the same row with Enabled unchecked returns
    ''' an empty string.
    ''' </summary>
    Public Function GetCriteriaBatchFieldName() As String
        ApplicationLogger.LogDebug(THIS_FILE, "GetCriteriaBatchFieldName", "Get selected field name in 'Batch Field' criteria", MethodStartEnd.Start)

        Dim batchFieldName As String = String.Empty

        If Me.CanFilterByBatchField And _filterData.FilteringEnabled Then

            ' Must be set right before the Find below, because FindByName reads it.
            _nameToSearch = "Batch field"

            Dim batchFieldCriteria As FilterCriteria = _filterData.FilterCriteria.Find(AddressOf FindByName)

            If Not batchFieldCriteria Is Nothing AndAlso batchFieldCriteria.Enabled Then
                batchFieldName = batchFieldCriteria.BatchField
            End If
        End If

        ApplicationLogger.LogDebug(THIS_FILE, "GetCriteriaBatchFieldName", "Get selected field name in 'Batch Field' criteria: " & batchFieldName, MethodStartEnd.End)

        Return batchFieldName
    End Function

#End Region

#Region " Events "

    ''' <summary>
    ''' Captions come from the localized resources. Activating the first row gives the delete tool a
    ''' row to act on right after the control loads.
    ''' </summary>
    Private Sub BatchFilter_Load(sender As Object, e As EventArgs) Handles Me.Load
        utmFilter.Tools("AddFilter").SharedProps.Caption = Resources_lng.ToolAddFilter
        utmFilter.Tools("DeleteFilter").SharedProps.Caption = Resources_lng.ToolDeleteFilter
        utmFilter.Tools("DeleteAll").SharedProps.Caption = Resources_lng.ToolDeleteAll
        If grid.Rows.Count > 0 Then
            grid.Rows(0).Activate()
        End If
    End Sub

    ''' <summary>
    ''' When the criterion dropdown closes after the criterion really changed, the row's operator,
    ''' batch field and value are reset to the defaults of the newly chosen criterion. Every close
    ''' then commits the edit and reloads the grid so InitializeRow checks the row again.
    ''' </summary>
    Private Sub grid_AfterCellListCloseUp(sender As Object, e As CellEventArgs) Handles grid.AfterCellListCloseUp
        ApplicationLogger.LogDebug(THIS_FILE, "grid_AfterCellListCloseUp", "Clear cells for the row when criteria value is changed", MethodStartEnd.Start)

        If e.Cell.Column.Key = COL_CRITERIA AndAlso _criteriaChanged Then

            ' Reloading makes InitializeRow install the operator and value lists for the newly
            ' picked criterion before their first items are read below. The pick is committed
            ' first, as InitializeRow reads the criterion from the bound item.
            grid.UpdateData()
            grid.Rows.Refresh(RefreshRow.ReloadData)

            ' Uses the first entry of the operator list that InitializeRow has just installed for
            ' the new criterion as the default operator.
            Dim criteriaValue As Object = CType(e.Cell.Row.Cells(COL_OPERATOR).ValueList, ValueList).ValueListItems(0).DataValue
            Dim batchFieldValue As Object = Nothing
            Dim filterValue As Object

            ' A default batch field is taken only for rows whose batch field cell is editable,
            ' which only "Batch field" rows make it, and only when the field list has items. Other
            ' rows get Nothing, which clears any earlier field.
            If e.Cell.Row.Cells(COL_BATCH_FIELD).Activation = Activation.AllowEdit AndAlso e.Cell.Row.Cells(COL_BATCH_FIELD).Column.ValueList IsNot Nothing AndAlso e.Cell.Row.Cells(COL_BATCH_FIELD).Column.ValueList.ItemCount > 0 Then
                batchFieldValue = CType(e.Cell.Row.Cells(COL_BATCH_FIELD).Column.ValueList, ValueList).ValueListItems(0).DataValue
            End If

            ' Date rows start at the current time as text. Rows with a value list, such as Has
            ' error, Priority or Status, start at its first item. Free-text rows start empty.
            If e.Cell.Value.ToString = "Batch creation date/time" Then
                filterValue = DateTime.Now.ToString
            ElseIf e.Cell.Row.Cells(COL_VALUE).ValueList IsNot Nothing AndAlso e.Cell.Row.Cells(COL_VALUE).ValueList.ItemCount > 0 Then
                filterValue = CType(e.Cell.Row.Cells(COL_VALUE).ValueList, ValueList).ValueListItems(0).DataValue
            Else
                filterValue = Nothing
            End If

            ' These writes come after the reload above, so they land on cells that already have
            ' the new criterion's lists and styles.
            e.Cell.Row.Cells(COL_OPERATOR).Value = criteriaValue
            e.Cell.Row.Cells(COL_BATCH_FIELD).Value = batchFieldValue
            e.Cell.Row.Cells(COL_VALUE).Value = filterValue

            ' A new batch class row opens the class picker right away, because its value can only
            ' be set through that dialog.
            If e.Cell.Value.ToString = "Batch class" Then
                HandleCellButton(e.Cell.Row.Cells(COL_VALUE))
            End If

            _criteriaChanged = False
        End If

        ' Runs for every dropdown close, including batch field and operator picks. The reload lets
        ' InitializeRow recheck validity colors and switch the date editor style after an operator
        ' change.
        grid.UpdateData()
        grid.Rows.Refresh(RefreshRow.ReloadData)
        AdjustToolItems()

        ApplicationLogger.LogDebug(THIS_FILE, "grid_AfterCellListCloseUp", "Clear cells for the row when criteria value is changed", MethodStartEnd.End)
    End Sub

    ''' <summary>
    ''' Fires on each keystroke or list pick while a cell is being edited. A criterion change is
    ''' only flagged here and acted on when the list closes. Any exception sets the error state that
    ''' AddFilter checks.
    ''' </summary>
    Private Sub grid_CellChange(sender As Object, e As CellEventArgs) Handles grid.CellChange
        Try
            If e.Cell.Column.Key = COL_CRITERIA Then
                Dim currentText As String = String.Empty
                'Get current filter criteria value before change

                Dim newText As String = String.Empty
                'Determine this column's new value
                If e.Cell.Value IsNot Nothing Then
                    currentText = e.Cell.Value.ToString
                End If

                'Get the new criteria val
                If e.Cell.ValueList.GetValue(e.Cell.Text, 0) IsNot Nothing Then
                    newText = e.Cell.ValueList.GetValue(e.Cell.Text, e.Cell.ValueList.SelectedItemIndex).ToString()
                End If

                'If criteria value changed, update batch classes and sub criteria and refresh the layout.
                If String.Compare(currentText, newText, True) <> 0 Then
                    _criteriaChanged = True
                End If
            ElseIf e.Cell.Column.Key = COL_VALUE Then
                If e.Cell.Text = String.Empty Then
                    'Handles the scenario where invalid text has been entered into a cell of type "Date" and the text has to be removed from the edit area to be in a valid state.
                    e.Cell.Value = Nothing
                End If
            End If

            ' Reached only when the block above finished without an exception, so a clean edit
            ' clears an earlier error state.
            _inErrorState = False
        Catch ex As Exception
            _inErrorState = True
        End Try
    End Sub

    ''' <summary>
    ''' Suppresses the grid's own error message when typed text cannot be converted. The cell goes
    ''' back to its previous value and stays in edit mode with its text selected so the user can
    ''' type over it.
    ''' </summary>
    Private Sub grid_CellDataError(sender As Object, e As CellDataErrorEventArgs) Handles grid.CellDataError
        e.RaiseErrorEvent = False
        e.RestoreOriginalValue = True
        e.StayInEditMode = True
        If grid.ActiveCell IsNot Nothing Then
            grid.ActiveCell.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' The same routine also runs from grid_AfterCellListCloseUp when a row switches to "Batch
    ''' class".
    ''' </summary>
    Private Sub grid_ClickCellButton(sender As Object, e As CellEventArgs) Handles grid.ClickCellButton
        HandleCellButton(e.Cell)
    End Sub

    ''' <summary>
    ''' Chooses the dialog from the row's criterion name. Button clicks on rows with any other
    ''' criterion do nothing.
    ''' </summary>
    Private Sub HandleCellButton(cell As Infragistics.Win.UltraWinGrid.UltraGridCell)
        Dim filterItem As FilterCriteria = TryCast(cell.Row.ListObject, FilterCriteria)

        If filterItem.Name = "Batch class" Then
            OpenBatchClassesDialog(cell, filterItem)
        ElseIf filterItem.Name = "Batch field" Then
            OpenBatchFieldDialog(cell, filterItem)
        End If
    End Sub

    ''' <summary>
    ''' Passes the known classes and the row's current selection to the dialog. On OK, the row's
    ''' ValueList is replaced and ConcatValueListData rebuilds Value, which InitializeGridRow later
    ''' splits on semicolons.
    ''' </summary>
    Private Sub OpenBatchClassesDialog(cell As Infragistics.Win.UltraWinGrid.UltraGridCell, filterItem As FilterCriteria)
        ApplicationLogger.LogDebug(THIS_FILE, "OpenBatchClassesDialog", String.Format("Open batch classes dialog with filter item: {0}", filterItem.Value), MethodStartEnd.Start)
        Using dlg As New frmBatchClasses(_batchClasses, filterItem.ValueList, _msgBoxTitle, _help)
            Dim result As DialogResult = dlg.ShowDialog(Me)
            If result = Windows.Forms.DialogResult.OK Then
                filterItem.ValueList = dlg.SelectedClassesList
                filterItem.ConcatValueListData()
                ' An empty selection removes the row without a prompt. The tools are updated
                ' because the "Batch class" name becomes free again.
                If filterItem.Value = String.Empty Then
                    cell.Row.Delete(False)
                    AdjustToolItems()
                Else
                    ' Writes the joined value into the cell so the grid shows it and commits it
                    ' through the binding.
                    cell.Value = filterItem.Value
                End If
            End If
        End Using
        ApplicationLogger.LogDebug(THIS_FILE, "OpenBatchClassesDialog", String.Format("Open batch classes dialog with filter item: {0}", filterItem.Value), MethodStartEnd.End)
    End Sub

    Private Sub OpenBatchFieldDialog(cell As Infragistics.Win.UltraWinGrid.UltraGridCell, filterItem As FilterCriteria)
        ApplicationLogger.LogDebug(THIS_FILE, "OpenBatchClassesDialog", String.Format("Open batch field dialog with filter item: {0}", filterItem.Value), MethodStartEnd.Start)

        ' The wait cursor covers the RequestBatchFieldValues handler, which may take time to
        ' gather values.
        Me.Cursor = Cursors.WaitCursor

        ApplicationLogger.LogDebug(THIS_FILE, "OpenBatchClassesDialog", String.Format("Raising event Request batch field values for batch field: {0}", filterItem.BatchField), MethodStartEnd.None)

        RaiseEvent RequestBatchFieldValues(filterItem.BatchField)

        Me.Cursor = Cursors.Default

        ' Gets whatever list the handler stored, together with the row's field name. On OK, the
        ' chosen value goes to both the bound item and the cell.
        Using dlg As New frmBatchFieldValues(_batchFieldValues, filterItem.BatchField)
            Dim result As DialogResult = dlg.ShowDialog(Me)
            If result = Windows.Forms.DialogResult.OK Then
                filterItem.Value = dlg.BatchFieldValue
                cell.Value = filterItem.Value
            End If
        End Using
        ApplicationLogger.LogDebug(THIS_FILE, "OpenBatchClassesDialog", String.Format("Open batch field dialog with filter item: {0}", filterItem.Value), MethodStartEnd.End)
    End Sub

    Private Sub grid_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles grid.InitializeLayout
        InitializeGridLayout(e)
    End Sub

    Private Sub grid_InitializeRow(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles grid.InitializeRow
        InitializeGridRow(e)
    End Sub

    ''' <summary>
    ''' These keys must match the tool keys defined on utmFilter, which the Load handler and
    ''' AdjustToolItems also use.
    ''' </summary>
    Private Sub utmFilter_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmFilter.ToolClick
        Select Case e.Tool.Key
            Case "DeleteFilter"
                DeleteItem()
            Case "DeleteAll"
                DeleteAll()
            Case "AddFilter"
                AddFilter()
        End Select
    End Sub

    Private Sub grid_KeyDown(sender As Object, e As KeyEventArgs) Handles grid.KeyDown
        ' On a "Batch creation date/time" row, Backspace and Delete are swallowed in every cell of
        ' that row, so the date value cannot be emptied from the keyboard.
        If Not grid.ActiveCell Is Nothing AndAlso (e.KeyData = Keys.Back Or e.KeyData = Keys.Delete) Then
            If grid.ActiveCell.Row.Cells(COL_CRITERIA).Value.ToString = "Batch creation date/time" Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub grid_AfterRowUpdate(sender As Object, e As RowEventArgs) Handles grid.AfterRowUpdate
        Dim filterItem As FilterCriteria = CType(e.Row.ListObject, FilterCriteria)

        ' For "Same date as", the committed value is turned into yyyy-MM-dd text, so any time of
        ' day is dropped. Date.Parse reads the stored text using the current culture.
        If filterItem.Name = "Batch creation date/time" And filterItem.Operater = "Same date as" Then
            filterItem.Value = Date.Parse(filterItem.Value).ToString("yyyy-MM-dd")
        End If
    End Sub


#End Region

#Region " Helpers "

    Private Sub InitializeGridLayout(ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs)
        ' Runs once per binding. Rebinding through FilterData clears the flag so the setup is
        ' applied again to the new layout.
        If _gridInitialized = False Then
            ' Rows can only be deleted through the toolbar tools, which ask for confirmation
            ' first.
            e.Layout.Override.AllowDelete = DefaultableBoolean.False
            e.Layout.Override.AllowGroupBy = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.AllowGroupMoving = Infragistics.Win.UltraWinGrid.AllowGroupMoving.NotAllowed
            e.Layout.Override.AllowGroupSwapping = Infragistics.Win.UltraWinGrid.AllowGroupSwapping.NotAllowed
            e.Layout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.NotAllowed
            e.Layout.Override.AllowColSwapping = Infragistics.Win.UltraWinGrid.AllowColSwapping.NotAllowed
            e.Layout.Override.WrapHeaderText = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.SelectTypeCol = SelectType.None
            e.Layout.Override.SelectTypeRow = SelectType.None
            ' With ResizeAllColumns, the equal widths of 50 set below act as starting proportions,
            ' and the columns are stretched to fill the grid.
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            Dim gridColumn As UltraGridColumn

            gridColumn = e.Layout.Bands(0).Columns(COL_CRITERIA)
            gridColumn.Header.Caption = Resources_lng.ColCriteria
            gridColumn.Header.Appearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
            gridColumn.Width = 50
            gridColumn.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
            gridColumn.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
            gridColumn.CellClickAction = CellClickAction.Edit

            gridColumn = e.Layout.Bands(0).Columns(COL_BATCH_FIELD)
            gridColumn.Header.Caption = Resources_lng.ColBatchField
            gridColumn.Header.Appearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
            gridColumn.Width = 50
            gridColumn.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
            gridColumn.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
            gridColumn.CellClickAction = CellClickAction.Edit
            ' Every row shares the single batch field list object that is current at this point.
            gridColumn.ValueList = GetBatchFieldList()

            gridColumn = e.Layout.Bands(0).Columns(COL_OPERATOR)
            gridColumn.Header.Caption = Resources_lng.ColFilter
            gridColumn.Header.Appearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
            gridColumn.Width = 50
            gridColumn.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
            gridColumn.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
            gridColumn.CellClickAction = CellClickAction.Edit

            ' The plain Edit style is only the column default. InitializeGridRow overrides the
            ' style, value list and editor for each row.
            gridColumn = e.Layout.Bands(0).Columns(COL_VALUE)
            gridColumn.Header.Caption = Resources_lng.ColValue
            gridColumn.Header.Appearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
            gridColumn.Width = 50
            gridColumn.CellClickAction = CellClickAction.Edit
            gridColumn.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Edit

            ' The Enabled column keeps its default bound editor. Only its header caption and
            ' tooltip are localized.
            gridColumn = e.Layout.Bands(0).Columns(COL_ENABLED)
            gridColumn.Header.Caption = Resources_lng.ColUse
            gridColumn.Header.ToolTipText = Resources_lng.ColUseToolTip

            _gridInitialized = True
        End If
    End Sub

    Private Function FindByName(ByVal item As FilterCriteria) As Boolean
        ' The comparison is exact and case-sensitive, so criterion names must match the literals
        ' used throughout this control character for character.
        If item.Name = _nameToSearch Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub InitializeGridRow(ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs)
        ' Runs for each row on every bind and reload. It rebuilds the criterion list so names used
        ' by other rows are hidden, then sets up the row's value editor, operator list and batch
        ' field access for its criterion.
        If Not e.Row.ListObject Is Nothing Then

            ' Free-text values are limited to 256 characters. One editor instance is shared by
            ' the text-style criteria of all rows.
            If _textEditor Is Nothing Then
                _textEditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor
                _textEditor.MaxLength = 256
            End If
            Dim textEditor As Infragistics.Win.UltraWinEditors.UltraTextEditor = _textEditor

            Dim filterItem As FilterCriteria = TryCast(e.Row.ListObject, FilterCriteria)

            ' Passing the row's own name keeps its current criterion in the list even though this
            ' row itself uses it.
            e.Row.Cells(COL_CRITERIA).ValueList = GetCriteriaValueList(filterItem.Name)

            ' An empty or unknown name, such as a new row before its first pick, gets no
            ' criterion-specific setup.
            Select Case filterItem.Name

                Case "Batch class"

                    e.Row.Cells(COL_VALUE).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.EditButton
                    e.Row.Cells(COL_VALUE).ButtonAppearance.Image = My.Resources.Resources.GridButtonIcon.ToBitmap
                    ' ActivateOnly blocks typing, so batch class values change only through the
                    ' cell button and its dialog.
                    e.Row.Cells(COL_VALUE).Activation = Activation.ActivateOnly
                    e.Row.Cells(COL_BATCH_FIELD).Activation = Activation.Disabled
                    e.Row.Cells(COL_OPERATOR).ValueList = GetOperatorValueList(OperationType.EqualityOperation)
                    e.Row.Cells(COL_VALUE).EditorComponent = Nothing

                    ' validate filter values of its ValueList:
                    filterItem.ConcatValueListData()
                    Dim filterValue As String = filterItem.Value
                    Dim count As Integer = 0
                    Dim size As Integer = 0
                    ' An empty value skips the check and leaves count at zero, so the row is
                    ' treated as valid.
                    If Not filterValue.Trim.Length = 0 Then
                        Dim filterValues() As String = filterValue.Split(";"c)
                        size = filterValues.Length
                        For Each filterItemValue As String In filterValues
                            If _batchClasses.Contains(filterItemValue.Trim) = False Then
                                count += 1
                            End If
                        Next filterItemValue
                    End If

                    If count > 0 Then
                        ' For example, the value "A; B; X" with known classes A and B splits into
                        ' 3 trimmed parts, and only X is missing, so count is 1 and size is 3. The
                        ' row stays usable and only the cell turns red. If all 3 were unknown, the
                        ' row would also be disabled and the event raised.
                        If count = size Then
                            RaiseEvent InvalidFilterCriteriaFound()
                            filterItem.Enabled = False

                            e.Row.Cells(COL_ENABLED).Value = False
                            e.Row.Cells(COL_ENABLED).Activation = Activation.Disabled
                        Else
                            ' filterItem is partially valid:
                            e.Row.Cells(COL_ENABLED).Activation = Activation.AllowEdit
                        End If
                        e.Row.Cells(COL_VALUE).Appearance.BackColor = _invalidCellColor

                        e.Row.Cells(COL_VALUE).ToolTipText = Resources_lng.ErrorSelectionIsNotValid
                    Else
                        ' Valid rows are reset explicitly because the red color and tooltip set on
                        ' an earlier pass would otherwise stay.
                        e.Row.Cells(COL_VALUE).Appearance.BackColor = Color.FromKnownColor(KnownColor.Window)
                        e.Row.Cells(COL_VALUE).ToolTipText = String.Empty

                        e.Row.Cells(COL_ENABLED).Activation = Activation.AllowEdit
                    End If

                Case "Batch creation date/time"

                    ' "Same date as" edits a date only, while the other operators also take a
                    ' time. The reload after an operator pick is what switches the style.
                    If filterItem.Operater = "Same date as" Then
                        e.Row.Cells(COL_VALUE).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Date
                    Else
                        e.Row.Cells(COL_VALUE).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DateTime
                    End If

                    e.Row.Cells(COL_VALUE).Activation = Activation.AllowEdit
                    e.Row.Cells(COL_BATCH_FIELD).Activation = Activation.Disabled
                    e.Row.Cells(COL_OPERATOR).ValueList = GetOperatorValueList(OperationType.DateOperation)

                    e.Row.Cells(COL_VALUE).EditorComponent = Nothing

                Case "Batch field"
                    e.Row.Cells(COL_BATCH_FIELD).Activation = Activation.AllowEdit
                    e.Row.Cells(COL_VALUE).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.EditButton
                    e.Row.Cells(COL_VALUE).ButtonAppearance.Image = My.Resources.Resources.GridButtonIcon.ToBitmap
                    e.Row.Cells(COL_VALUE).ValueList = Nothing
                    e.Row.Cells(COL_VALUE).Activation = Activation.AllowEdit
                    e.Row.Cells(COL_OPERATOR).ValueList = GetOperatorValueList(OperationType.StringOperation)
                    e.Row.Cells(COL_VALUE).EditorComponent = textEditor

                    ' The row is invalid when no batch fields are known at all, or when it names a
                    ' field that is not in the list. An empty field name with a non-empty list
                    ' counts as valid.
                    If _batchFieldList.ValueListItems.Count = 0 OrElse (e.Row.Cells(COL_BATCH_FIELD).Text.Trim.Length > 0 AndAlso _batchFieldList.FindByDataValue(e.Row.Cells(COL_BATCH_FIELD).Text.Trim) Is Nothing) Then

                        RaiseEvent InvalidFilterCriteriaFound()

                        filterItem.Enabled = False

                        e.Row.Cells(COL_ENABLED).Value = False
                        e.Row.Cells(COL_ENABLED).Activation = Activation.Disabled
                        e.Row.Cells(COL_BATCH_FIELD).Appearance.BackColor = _invalidCellColor

                        e.Row.Cells(COL_BATCH_FIELD).ToolTipText = Resources_lng.ErrorSelectionIsNotValid
                    Else
                        e.Row.Cells(COL_ENABLED).Activation = Activation.AllowEdit

                        e.Row.Cells(COL_BATCH_FIELD).Appearance.BackColor = Color.FromKnownColor(KnownColor.Window)
                        e.Row.Cells(COL_BATCH_FIELD).ToolTipText = String.Empty
                    End If

                ' "Batch name", "Scan station ID", "Scan user" and "Station ID" are free-text rows
                ' that share the text editor and string operators. Has error, Priority and Status
                ' instead limit the value to a drop-down list with no separate editor.
                Case "Batch name"
                    e.Row.Cells(COL_BATCH_FIELD).Activation = Activation.Disabled
                    e.Row.Cells(COL_VALUE).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Edit
                    e.Row.Cells(COL_VALUE).ValueList = Nothing
                    e.Row.Cells(COL_VALUE).Activation = Activation.AllowEdit
                    e.Row.Cells(COL_OPERATOR).ValueList = GetOperatorValueList(OperationType.StringOperation)
                    e.Row.Cells(COL_VALUE).EditorComponent = textEditor

                Case "Has error"
                    e.Row.Cells(COL_BATCH_FIELD).Activation = Activation.Disabled
                    e.Row.Cells(COL_VALUE).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
                    e.Row.Cells(COL_VALUE).Activation = Activation.AllowEdit
                    e.Row.Cells(COL_VALUE).ValueList = GetBooleanValueList()
                    e.Row.Cells(COL_OPERATOR).ValueList = GetOperatorValueList(OperationType.EqualityOperation)
                    e.Row.Cells(COL_VALUE).EditorComponent = Nothing

                Case "Priority"
                    e.Row.Cells(COL_BATCH_FIELD).Activation = Activation.Disabled
                    e.Row.Cells(COL_VALUE).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
                    e.Row.Cells(COL_VALUE).Activation = Activation.AllowEdit
                    e.Row.Cells(COL_VALUE).ValueList = GetPriorityValueList()
                    e.Row.Cells(COL_OPERATOR).ValueList = GetOperatorValueList(OperationType.IntOperation)
                    e.Row.Cells(COL_VALUE).EditorComponent = Nothing

                Case "Scan station ID"
                    e.Row.Cells(COL_BATCH_FIELD).Activation = Activation.Disabled
                    e.Row.Cells(COL_VALUE).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Edit
                    e.Row.Cells(COL_VALUE).ValueList = Nothing
                    e.Row.Cells(COL_VALUE).Activation = Activation.AllowEdit
                    e.Row.Cells(COL_OPERATOR).ValueList = GetOperatorValueList(OperationType.StringOperation)
                    e.Row.Cells(COL_VALUE).EditorComponent = textEditor

                Case "Scan user"
                    e.Row.Cells(COL_BATCH_FIELD).Activation = Activation.Disabled
                    e.Row.Cells(COL_VALUE).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Edit
                    e.Row.Cells(COL_VALUE).ValueList = Nothing
                    e.Row.Cells(COL_VALUE).Activation = Activation.AllowEdit
                    e.Row.Cells(COL_OPERATOR).ValueList = GetOperatorValueList(OperationType.StringOperation)
                    e.Row.Cells(COL_VALUE).EditorComponent = textEditor

                Case "Station ID"
                    e.Row.Cells(COL_BATCH_FIELD).Activation = Activation.Disabled
                    e.Row.Cells(COL_VALUE).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Edit
                    e.Row.Cells(COL_VALUE).ValueList = Nothing
                    e.Row.Cells(COL_VALUE).Activation = Activation.AllowEdit
                    e.Row.Cells(COL_OPERATOR).ValueList = GetOperatorValueList(OperationType.StringOperation)
                    e.Row.Cells(COL_VALUE).EditorComponent = textEditor

                Case "Status"
                    e.Row.Cells(COL_BATCH_FIELD).Activation = Activation.Disabled
                    e.Row.Cells(COL_VALUE).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
                    e.Row.Cells(COL_VALUE).Activation = Activation.AllowEdit
                    e.Row.Cells(COL_VALUE).ValueList = GetStatusValueList()
                    e.Row.Cells(COL_OPERATOR).ValueList = GetOperatorValueList(OperationType.EqualityOperation)
                    e.Row.Cells(COL_VALUE).EditorComponent = Nothing

            End Select
        End If
    End Sub

    Private Sub DeleteItem()
        ' Deletes only after a Yes answer. The row is removed from the data list at the active
        ' row's index, and the grid is reloaded from that list.
        If MessageBox.Show(Resources_lng.ConfirmRowDeletion, _msgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            If Not grid.ActiveRow Is Nothing Then
                _filterData.RemoveAt(grid.ActiveRow.Index)
                grid.Rows.Refresh(RefreshRow.ReloadData)
                AdjustToolItems()

                If grid.Rows.Count > 0 Then
                    ' Activates the first remaining row so the delete tool keeps a target.
                    grid.Rows(0).Activate()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The delete tools need at least one row. Add depends on CanAddNew, so it turns off once every
    ''' criterion name is in use.
    ''' </summary>
    Private Sub AdjustToolItems()
        If grid.Rows.Count > 0 Then
            utmFilter.Tools("DeleteFilter").SharedProps.Enabled = True
            utmFilter.Tools("DeleteAll").SharedProps.Enabled = True
        Else
            utmFilter.Tools("DeleteFilter").SharedProps.Enabled = False
            utmFilter.Tools("DeleteAll").SharedProps.Enabled = False
        End If
        utmFilter.Tools("AddFilter").SharedProps.Enabled = CanAddNew()
    End Sub

    ''' <summary>
    ''' Determines if we can allow an addition of a new criteria
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CanAddNew() As Boolean
        ' return true as long as at least one criteria is not yet in use
        _nameToSearch = "Batch name"
        ' Checks names in the same order and under the same conditions as GetCriteriaValueList, so
        ' Add is enabled only when a new row's list would have at least one item. AddFilter reads
        ' that first item, so the two methods must stay in step. For example, with no batch
        ' classes, an unused "Batch class" does not count.
        If _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing Then
            Return True
        Else
            _nameToSearch = "Batch class"
            If _batchClasses.Count > 0 AndAlso _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing Then
                Return True
            Else
                _nameToSearch = "Status"
                If _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing Then
                    Return True
                Else
                    _nameToSearch = "Priority"
                    If _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing Then
                        Return True
                    Else
                        _nameToSearch = "Has error"
                        If _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing Then
                            Return True
                        Else
                            _nameToSearch = "Station ID"
                            If _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing Then
                                Return True
                            Else
                                _nameToSearch = "Batch creation date/time"
                                If _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing Then
                                    Return True
                                Else
                                    _nameToSearch = "Batch field"
                                    If Me.CanFilterByBatchField AndAlso _batchFieldList.ValueListItems.Count > 0 AndAlso _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing Then
                                        Return True
                                    Else
                                        _nameToSearch = "Scan station ID"
                                        If _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing Then
                                            Return True
                                        Else
                                            _nameToSearch = "Scan user"
                                            If _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing Then
                                                Return True
                                            Else
                                                Return False
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Function

    Private Sub DeleteAll()
        ' Empties the data list only after a Yes answer, then reloads the grid and updates the
        ' tools.
        If MessageBox.Show(Resources_lng.ConfirmDeleteAll, _msgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            _filterData.RemoveAll()
            grid.Rows.Refresh(RefreshRow.ReloadData)
            AdjustToolItems()
        End If
    End Sub

    Private Sub AddFilter()
        ' While a cell edit has failed, the click puts the grid back into edit mode instead of
        ' adding a row.
        If _inErrorState Then
            grid.PerformAction(UltraGridAction.EnterEditMode, False, False)
        Else
            If Not grid.ActiveCell Is Nothing AndAlso grid.ActiveCell.IsInEditMode Then
                Try
                    ' Commits a pending edit first. If the commit throws, the grid re-enters edit
                    ' mode and no row is added.
                    grid.ActiveCell.Row.Update()
                Catch ex As Exception
                    grid.PerformAction(UltraGridAction.EnterEditMode, False, False)
                    Exit Sub
                End Try
            End If
            Dim filterItem As FilterCriteria = New FilterCriteria()
            ' The new item is added to the data list and the grid reloaded, so the new row is the
            ' last one.
            _filterData.AddNewFilter(filterItem)
            grid.Rows.Refresh(RefreshRow.ReloadData)
            grid.Rows(grid.Rows.Count - 1).Cells(COL_CRITERIA).Activate()
            ' Passing an empty name offers only the criterion names no row uses yet.
            grid.ActiveRow.Cells(COL_CRITERIA).ValueList = GetCriteriaValueList(String.Empty)
            grid.ActiveRow.Cells(COL_CRITERIA).Value = CType(grid.ActiveRow.Cells(COL_CRITERIA).ValueList, ValueList).ValueListItems(0).DataValue
            grid.ActiveRow.Cells(COL_CRITERIA).DroppedDown = True
            ' Setting the flag makes the list close-up fill in defaults even when the user keeps
            ' the preselected first name.
            _criteriaChanged = True
        End If
    End Sub

    Private Function GetCriteriaValueList(currentValue As String) As ValueList
        ' Builds the list in a fixed order. Each name is included when no row uses it yet, or when
        ' it is the calling row's own current name. The data value is the literal name, and the
        ' display text comes from FilterResources.
        Dim list As New ValueList

        _nameToSearch = "Batch name"
        If _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing OrElse currentValue = "Batch name" Then
            list.ValueListItems.Add(New ValueListItem("Batch name", FilterResources.GetDisplayName(ColumnNames.BatchName)))
        End If

        _nameToSearch = "Batch class"
        ' AndAlso binds tighter than OrElse, so this reads as (classes exist AndAlso name unused)
        ' OrElse it is the current name. A row that is already "Batch class" keeps the name even
        ' when no classes are known.
        If _batchClasses.Count > 0 AndAlso _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing OrElse currentValue = "Batch class" Then
            list.ValueListItems.Add(New ValueListItem("Batch class", FilterResources.GetDisplayName(ColumnNames.BatchClass)))
        End If

        _nameToSearch = "Status"
        If _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing OrElse currentValue = "Status" Then
            list.ValueListItems.Add(New ValueListItem("Status", FilterResources.GetDisplayName(ColumnNames.BatchStatus)))
        End If

        _nameToSearch = "Priority"
        If _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing OrElse currentValue = "Priority" Then
            list.ValueListItems.Add(New ValueListItem("Priority", FilterResources.GetDisplayName(ColumnNames.Priority)))
        End If

        _nameToSearch = "Has error"
        If _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing OrElse currentValue = "Has error" Then
            list.ValueListItems.Add(New ValueListItem("Has error", FilterResources.GetDisplayName(ColumnNames.HasError)))
        End If

        _nameToSearch = "Station ID"
        If _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing OrElse currentValue = "Station ID" Then
            list.ValueListItems.Add(New ValueListItem("Station ID", FilterResources.GetDisplayName(ColumnNames.StationID)))
        End If

        _nameToSearch = "Batch creation date/time"
        If _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing OrElse currentValue = "Batch creation date/time" Then
            list.ValueListItems.Add(New ValueListItem("Batch creation date/time", FilterResources.GetDisplayName(ColumnNames.BatchCreation)))
        End If

        _nameToSearch = "Batch field"
        ' Same grouping as above: the feature flag, a non-empty field list and the name being
        ' unused are all required, unless the row is already "Batch field".
        If Me.CanFilterByBatchField AndAlso _batchFieldList.ValueListItems.Count > 0 AndAlso _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing OrElse currentValue = "Batch field" Then
            list.ValueListItems.Add(New ValueListItem("Batch field", FilterResources.GetDisplayName(ColumnNames.BatchField)))
        End If

        _nameToSearch = "Scan station ID"
        If _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing OrElse currentValue = "Scan station ID" Then
            list.ValueListItems.Add(New ValueListItem("Scan station ID", FilterResources.GetDisplayName(ColumnNames.ScanStationID)))
        End If

        _nameToSearch = "Scan user"
        If _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing OrElse currentValue = "Scan user" Then
            list.ValueListItems.Add(New ValueListItem("Scan user", FilterResources.GetDisplayName(ColumnNames.ScanUser)))
        End If

        Return list
    End Function

    Private Function GetOperatorValueList(operationType As OperationType) As ValueList
        Dim list As New ValueList
        ' Item1 becomes the data value stored in Operater, and Item2 becomes the text shown to the
        ' user.
        For Each item As Tuple(Of String, String) In FilterResources.GetOperatorValues(operationType)
            list.ValueListItems.Add(New ValueListItem(item.Item1, item.Item2))
        Next
        Return list
    End Function

    Private Function GetBatchFieldList() As ValueList
        ' Returns the same object held in _batchFieldList, not a copy.
        Return _batchFieldList
    End Function

    Private Function GetStatusValueList() As ValueList
        Dim list As New ValueList
        ' Status values are stored as integers, and each one is shown with its text label.
        For Each item As Tuple(Of Integer, String) In FilterResources.GetStatusValues()
            list.ValueListItems.Add(New ValueListItem(item.Item1, item.Item2))
        Next
        Return list
    End Function

    Private Function GetPriorityValueList() As ValueList
        Dim list As New ValueList
        For Each item As Tuple(Of String, Integer) In FilterResources.GetPriorityValues()
            ' Each item is built only from the integer Item2, so that number is what the Value
            ' cell holds.
            list.ValueListItems.Add(New ValueListItem(item.Item2))
        Next
        Return list
    End Function

    Private Function GetBooleanValueList() As ValueList
        Dim list As New ValueList
        Dim valueList As List(Of Tuple(Of String, String)) = FilterResources.GetBoolValues()
        ' Item1 becomes the stored data value and Item2 the text shown for it.
        For Each item As Tuple(Of String, String) In valueList
            list.ValueListItems.Add(New ValueListItem(item.Item1, item.Item2))
        Next
        Return list
    End Function

#End Region

End Class
