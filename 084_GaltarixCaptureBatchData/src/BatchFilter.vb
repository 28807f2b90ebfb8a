' Provides a grid editor for a list of batch filter criteria, where each row binds one
' FilterCriteria from a clsKCBatchFilteringData. The host supplies lookup lists through
' SetBatchClasses, SetBatchFields and SetBatchFieldValues, then binds data through FilterData or
' DataBind. Row initialization uses those lists to set each row's operator choices, value editor
' and validity. Toolbar clicks add, delete or clear criteria, and each change refreshes the rows
' so that InitializeGridRow runs again and AdjustToolItems recomputes which tools are available.
' All lookups by criterion name go through FindByName, which reads the shared _nameToSearch field,
' so every search assigns that field first.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Galtarix.Mailroom.Logger

Imports Infragistics.Win.UltraWinEditors

''' <summary>
''' Hosts the criteria grid and the utmFilter toolbar, both created by InitializeComponent and used
''' by nearly every member below.
''' </summary>
Public Class BatchFilter

#Region "Member Variables"

    ''' <summary>
    ''' Bound criteria container. The FilterData getter creates it on first read, but the private
    ''' methods read this field directly, so data must be bound before rows are shown or tools are
    ''' adjusted.
    ''' </summary>
    Private _filterData As clsKCBatchFilteringData

    ''' <summary>
    ''' Lets InitializeGridLayout run its column setup once per data source; the FilterData setter
    ''' clears it before rebinding.
    ''' </summary>
    Private _gridInitialized As Boolean = False
    ''' <summary>
    ''' Set when grid_CellChange catches an exception. AddFilter then undoes the row's pending
    ''' changes instead of adding, and clears it.
    ''' </summary>
    Private _inErrorState As Boolean = False
    ''' <summary>
    ''' Set when the criterion text differs from the bound value, or by AddFilter.
    ''' grid_AfterCellListCloseUp consumes it to reset the row's other cells once the dropdown
    ''' closes.
    ''' </summary>
    Private _criteriaChanged As Boolean = False
    ''' <summary>
    ''' Carries the target name into FindByName, because a List.Find predicate receives only the
    ''' item. Each search assigns it just before calling Find, and later searches overwrite it.
    ''' </summary>
    Private _nameToSearch As String = ""

    ''' <summary>
    ''' Batch field names offered in the Batch field column. Its item count also decides whether the
    ''' Batch field criterion can be added and whether existing Batch field rows count as valid.
    ''' </summary>
    Private _batchFieldList As New Infragistics.Win.ValueList

    ''' <summary>
    ''' Known batch class names. Set them through SetBatchClasses before rows are initialized or
    ''' tools adjusted, because those paths call Count and Contains on this list without a Nothing
    ''' check.
    ''' </summary>
    Private _batchClasses As List(Of String)
    ''' <summary>
    ''' Filled by the host during RequestBatchFieldValues and handed to the batch field values
    ''' dialog.
    ''' </summary>
    Private _batchFieldValues As List(Of String)

    ''' <summary>
    ''' Chooses which operator set GetOperatorValueList builds for a row.
    ''' </summary>
    Private Enum OperationType
        StringOperation
        BoolOperation
        IntOperation
        EqualityOperation
        DateOperation
    End Enum

#End Region

#Region "Consts"

    ''' <summary>
    ''' Column keys. They match the FilterCriteria properties read elsewhere (Name, BatchField,
    ''' Operater, Value, Enabled), so they must keep this exact spelling for the bound columns to
    ''' resolve.
    ''' </summary>
    Private Const COL_CRITERIA As String = "Name"
    Private Const COL_BATCH_FIELD As String = "BatchField"
    Private Const COL_OPERATOR As String = "Operater"
    Private Const COL_VALUE As String = "Value"
    Private Const COL_ENABLED As String = "Enabled"

    ''' <summary>
    ''' Criterion names as stored in FilterCriteria.Name and used as data values of the criterion
    ''' dropdown. The visible captions come from resources, so changing these strings changes what
    ''' is saved and matched.
    ''' </summary>
    Private Const FC_BATCH_NAME As String = "Batch name"
    Private Const FC_BATCH_CLASS As String = "Batch class"
    Private Const FC_STATUS As String = "Status"
    Private Const FC_PRIORITY As String = "Priority"
    Private Const FC_HAS_ERROR As String = "Has error"
    Private Const FC_STATION_ID As String = "Station ID"
    Private Const FC_BATCH_CREATION_DATETIME As String = "Batch creation date/time"
    Private Const FC_BATCH_FIELD As String = "Batch field"
    Private Const FC_SCAN_STATION_ID As String = "Scan station ID"
    Private Const FC_SCAN_USER As String = "Scan user"

    ''' <summary>
    ''' Operator data values written into FilterCriteria.Operater. The first one added for each
    ''' operation type becomes a row's default operator.
    ''' </summary>
    Private Const OP_CONTAINS As String = "Contains"
    Private Const OP_EQUAL As String = "Equal to"
    Private Const OP_NOT_EQUAL As String = "Not equal to"
    Private Const OP_GREATER As String = "Greater than"
    Private Const OP_LESS As String = "Less than"
    Private Const OP_STARTS As String = "Starts with"
    Private Const OP_SAME_DATE As String = "Same date as"

#End Region

#Region "Private Members"

    ''' <summary>
    ''' Passed to frmBatchClasses; set only through the ModuleName property.
    ''' </summary>
    Private _sModuleName As String = ""
    ''' <summary>
    ''' Caption for the confirmation boxes; also passed to frmBatchClasses.
    ''' </summary>
    Private _msgBoxTitle As String = ""

    ''' <summary>
    ''' Background for Value or Batch field cells that fail validation in InitializeGridRow; valid
    ''' cells are set back to the Window color.
    ''' </summary>
    Private ReadOnly _invalidCellColor As System.Drawing.Color = System.Drawing.Color.FromArgb(255, 192, 192)

    ''' <summary>
    ''' Turns on the Batch field criterion. While it is False that criterion is not offered for new
    ''' rows, and GetCriteriaBatchFieldName returns an empty string.
    ''' </summary>
    Private _canFilterByBatchField As Boolean = False

    ''' <summary>
    ''' One text editor reused by every free-text row, created on the first row initialization.
    ''' </summary>
    Private _valueTextEditor As UltraTextEditor


#End Region

#Region "Public Events"
    ''' <summary>
    ''' Raised just before the batch field values dialog opens. Handlers run synchronously, so a
    ''' handler should call SetBatchFieldValues for the given field before returning, because the
    ''' dialog is built from _batchFieldValues right afterwards.
    ''' </summary>
    Public Event RequestBatchFieldValues(ByVal batchFieldName As String)

    ''' <summary>
    ''' Raised during row initialization when a Batch class row has only unknown classes, or a Batch
    ''' field row has no usable field. Every refresh initializes the rows again, so it can fire
    ''' repeatedly for the same row.
    ''' </summary>
    Public Event InvalidFilterCriteriaFound()

#End Region

#Region "Constructor"

    ''' <summary>
    ''' InitializeComponent must run first, since it creates the grid and toolbar the other members
    ''' use.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' The getter creates an empty container on first read. The setter rebinds the grid: clearing
    ''' DataSource before assigning forces a full rebind, and resetting _gridInitialized lets
    ''' InitializeGridLayout apply the column setup again for the new source. The setter reads
    ''' value.FilterCriteria, so it needs a non-Nothing value.
    ''' </summary>
    Public Property FilterData() As clsKCBatchFilteringData
        Get
            If _filterData Is Nothing Then
                _filterData = New clsKCBatchFilteringData()

            End If
            Return _filterData
        End Get
        Set(ByVal value As clsKCBatchFilteringData)
            _gridInitialized = False
            _filterData = value
            ' Suspending layout avoids repainting between unbinding and rebinding.
            grid.SuspendLayout()
            grid.DataSource = Nothing
            grid.DataSource = value.FilterCriteria
            grid.DataBind()
            grid.ResumeLayout()
            ' Tool states depend on the new row count and on which criteria are already in use.
            AdjustToolItems()
        End Set
    End Property

    ''' <summary>
    ''' Stored only to pass on to frmBatchClasses.
    ''' </summary>
    Public WriteOnly Property ModuleName() As String
        Set(ByVal value As String)
            _sModuleName = value
        End Set
    End Property

    Public WriteOnly Property MsgBoxTitle() As String
        Set(ByVal value As String)
            _msgBoxTitle = value
        End Set
    End Property

    Public Property CanFilterByBatchField() As Boolean
        Get
            Return _canFilterByBatchField
        End Get
        Set(ByVal value As Boolean)
            _canFilterByBatchField = value
        End Set
    End Property

    ''' <summary>
    ''' Rebinds the current data through the setter. It throws when _filterData is still Nothing,
    ''' meaning nothing has been bound or read through FilterData yet.
    ''' </summary>
    Public Sub DataBind()

        If _filterData Is Nothing Then
            ApplicationLogger.LogError("BatchFilter", "DataBind", "Error: The Filter source needs to be initialized", MethodStartEnd.None)
            Throw New Exception("The Filter source needs to be initialized.")
        End If

        DataBind(_filterData)

    End Sub

    ''' <summary>
    ''' Routes through the FilterData setter so both overloads rebind in the same way.
    ''' </summary>
    Public Sub DataBind(ByVal pFilterData As clsKCBatchFilteringData)

        FilterData = pFilterData

    End Sub
   
    ''' <summary>
    ''' Builds a new ValueList rather than clearing the old one. The Batch field column keeps the
    ''' list it received in InitializeGridLayout, so call this before binding, or rebind afterwards,
    ''' for the column to show the new names.
    ''' </summary>
    Public Sub SetBatchFields(ByVal batchFieldList As List(Of String))
        ApplicationLogger.LogDebug("BatchFilter", "SetBatchFields", "Set batch fields", MethodStartEnd.None)

        _batchFieldList = New Infragistics.Win.ValueList()
        For Each batchField As String In batchFieldList
            _batchFieldList.ValueListItems.Add(batchField, batchField)
        Next
    End Sub

    ''' <summary>
    ''' Keeps a reference to the caller's list rather than a copy; the dialog opened in
    ''' OpenBatchFieldDialog reads it.
    ''' </summary>
    Public Sub SetBatchFieldValues(ByVal batchFieldValueList As List(Of String))
        ApplicationLogger.LogDebug("BatchFilter", "SetBatchFieldValues", "Set batch fields", MethodStartEnd.None)

        _batchFieldValues = batchFieldValueList
    End Sub

    Public Sub SetBatchClasses(ByVal batchClasses As List(Of String))
        ApplicationLogger.LogDebug("BatchFilter", "SetBatchClasses", "Set batch classes", MethodStartEnd.None)

        _batchClasses = batchClasses
    End Sub

    ''' <summary>
    ''' Returns the field chosen in the Batch field row only when batch field filtering is allowed,
    ''' filtering is on, such a row exists and it is enabled; otherwise it returns an empty string.
    ''' It reads _filterData directly, so data must be bound whenever the first check passes.
    ''' </summary>
    Public Function GetCriteriaBatchFieldName() As String
        ApplicationLogger.LogDebug("BatchFilter", "GetCriteriaBatchFieldName", "Get selected field name in 'Batch Field' criteria", MethodStartEnd.Start)
        Dim criteriaBatchField As String = String.Empty
        If _canFilterByBatchField Then
            If _filterData.FilteringEnabled Then
                Dim fc As FilterCriteria
                _nameToSearch = FC_BATCH_FIELD
                ' FindByName reads _nameToSearch, so the name is set just before Find.
                fc = _filterData.FilterCriteria.Find(AddressOf FindByName)
                If fc IsNot Nothing Then
                    If fc.Enabled Then
                        criteriaBatchField = fc.BatchField
                    End If
                End If
            End If
        End If
        ApplicationLogger.LogDebug("BatchFilter", "GetCriteriaBatchFieldName", "Get selected field name in 'Batch Field' criteria", MethodStartEnd.End)
        Return criteriaBatchField
    End Function

#End Region

#Region "Events"

    ''' <summary>
    ''' Applies localized tool captions and activates the first row so the grid opens with a current
    ''' row.
    ''' </summary>
    Private Sub BatchFilter_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles MyBase.Load
        ApplicationLogger.LogDebug("BatchFilter", "BatchFilter_Load", _
                                   "Activate first row when the form loads", MethodStartEnd.Start)

        utmFilter.Tools("AddFilter").SharedProps.Caption = My.Resources.ToolAddFilter
        utmFilter.Tools("DeleteFilter").SharedProps.Caption = My.Resources.ToolDeleteFilter
        utmFilter.Tools("DeleteAll").SharedProps.Caption = My.Resources.ToolDeleteAll

        If grid.Rows.Count > 0 Then
            grid.Rows(0).Activate()
            ApplicationLogger.LogDebug("BatchFilter", "BatchFilter_Load", _
                           "Activate first row when the form loads", MethodStartEnd.End)
        End If
    End Sub

    ''' <summary>
    ''' Runs when any cell's dropdown closes. After a real change in the criterion column, it
    ''' commits the edit and refreshes the rows so InitializeGridRow installs the new criterion's
    ''' lists. It then fills operator, batch field and value with defaults taken from those lists.
    ''' </summary>
    Private Sub grid_AfterCellListCloseUp(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) _
        Handles grid.AfterCellListCloseUp
        ApplicationLogger.LogDebug("BatchFilter", "grid_AfterCellListCloseUp", _
                                   "Clear cells for the row when criteria value is changed", MethodStartEnd.Start)

        If e.Cell.Column.Key = COL_CRITERIA Then
            If _criteriaChanged Then
                ' Committing and refreshing first matters: the defaults below are read from the
                ' value lists that InitializeGridRow has just set for the new criterion.
                grid.UpdateData()
                grid.Rows.Refresh(RefreshRow.FireInitializeRow)
                ' Takes the first operator of the new list, for example Contains for a Batch name
                ' row or Greater than for a Batch creation date/time row.
                Dim oldOperator As Object = CType(e.Cell.Row.Cells(COL_OPERATOR).ValueList, Infragistics.Win.ValueList).ValueListItems(0).DataValue
                Dim oldBatchField As Object = Nothing
                ' A batch field default is taken only when the cell is editable, which
                ' InitializeGridRow allows only for Batch field rows; other rows get Nothing.
                If e.Cell.Row.Cells(COL_BATCH_FIELD).Activation = UltraWinGrid.Activation.AllowEdit Then
                    If e.Cell.Row.Cells(COL_BATCH_FIELD).Column.ValueList IsNot Nothing Then
                        If e.Cell.Row.Cells(COL_BATCH_FIELD).Column.ValueList.ItemCount > 0 Then
                            oldBatchField = CType(e.Cell.Row.Cells(COL_BATCH_FIELD).Column.ValueList, Infragistics.Win.ValueList).ValueListItems(0).DataValue
                        End If
                    End If
                End If
                Dim oldValue As Object
                ' Date rows have no value list, so they start at the current local date and time
                ' as text.
                If e.Cell.Value.ToString() = FC_BATCH_CREATION_DATETIME Then
                    oldValue = Date.Now.ToString()
                Else
                    ' Rows with a dropdown (Status, Priority, Has error) default to its first
                    ' item; free-text and button rows get Nothing.
                    If e.Cell.Row.Cells(COL_VALUE).ValueList IsNot Nothing Then
                        If e.Cell.Row.Cells(COL_VALUE).ValueList.ItemCount > 0 Then
                            oldValue = CType(e.Cell.Row.Cells(COL_VALUE).ValueList, Infragistics.Win.ValueList).ValueListItems(0).DataValue
                        Else
                            oldValue = Nothing
                        End If
                    Else
                        oldValue = Nothing
                    End If
                End If
                e.Cell.Row.Cells(COL_OPERATOR).Value = oldOperator
                e.Cell.Row.Cells(COL_BATCH_FIELD).Value = oldBatchField
                e.Cell.Row.Cells(COL_VALUE).Value = oldValue
                ' A new Batch class row has no usable value yet, so the classes dialog opens right
                ' away. Choosing no classes there deletes the row.
                If e.Cell.Value.ToString = FC_BATCH_CLASS Then
                    HandleCellButton(e.Cell.Row.Cells(COL_VALUE))
                End If
                ' Clearing the flag keeps later close-ups of the same cell from wiping the row
                ' again.
                _criteriaChanged = False
            End If
        End If

        ' Commits and refreshes on every close-up so that changes such as a new operator run row
        ' initialization again (for example switching the date editor style), and tool states stay
        ' current.
        grid.UpdateData()
        grid.Rows.Refresh(RefreshRow.FireInitializeRow)

        AdjustToolItems()
        ApplicationLogger.LogDebug("BatchFilter", "grid_AfterCellListCloseUp", _
                                                          "Clear cells for the row when criteria value is changed", MethodStartEnd.End)

    End Sub

    ''' <summary>
    ''' Detects real criterion changes while the user edits. It only sets the flag; resetting the
    ''' row waits until the dropdown closes.
    ''' </summary>
    Private Sub grid_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) _
        Handles grid.CellChange
        ApplicationLogger.LogDebug("BatchFilter", "grid_CellChange", "Change the cell value", MethodStartEnd.Start)

        Try
            If e.Cell.Column.Key = COL_CRITERIA Then

                Dim strOldValue As String = String.Empty
                Dim strNewValue As String = String.Empty

                If Not (e.Cell.Value Is Nothing) Then
                    strOldValue = e.Cell.Value.ToString
                End If

                ' Looks up the data value for the displayed text. GetValue returns Nothing when
                ' the text matches no item, which leaves strNewValue empty.
                If Not (e.Cell.ValueList.GetValue(e.Cell.Text, 0) Is Nothing) Then
                    strNewValue = e.Cell.ValueList.GetValue(e.Cell.Text, e.Cell.ValueList.SelectedItemIndex).ToString
                End If
                ApplicationLogger.LogDebug("BatchFilter", "grid_CellChange", String.Format("Old value of cell: {0}, New value of cell: {1}", _
                                                                                                         strOldValue, _
                                                                                                         strNewValue), MethodStartEnd.None)

                ' The compare ignores case, so reselecting the same criterion does not reset the
                ' row.
                If String.Compare(strOldValue, strNewValue, True) <> 0 Then
                    _criteriaChanged = True
                End If
            ElseIf (e.Cell.Column.Key = COL_VALUE) AndAlso (e.Cell.Text = String.Empty) Then
                ' Stores Nothing rather than an empty string when the value text is cleared.
                e.Cell.Value = Nothing
            End If
            ' A successful pass clears the error flag that AddFilter checks.
            _inErrorState = False
        Catch ex As Exception
            ApplicationLogger.LogError("BatchFilter", "grid_CellChange", String.Format("Error: {0}", ex.Message), MethodStartEnd.None)
            _inErrorState = True
        End Try
        ApplicationLogger.LogDebug("BatchFilter", "grid_CellChange", "Change the cell value", MethodStartEnd.End)

    End Sub

    ''' <summary>
    ''' Rejects invalid typed input quietly. The grid's own error message is suppressed, and the
    ''' cell reverts to its original value and stays in edit mode with its text selected for
    ''' retyping.
    ''' </summary>
    Private Sub grid_CellDataError(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellDataErrorEventArgs) _
        Handles grid.CellDataError
        ApplicationLogger.LogDebug("BatchFilter", "grid_CellDataError", "Focus the cell with error", MethodStartEnd.Start)

        e.RaiseErrorEvent = False
        e.RestoreOriginalValue = True
        e.StayInEditMode = True
        If grid.ActiveCell IsNot Nothing Then
            grid.ActiveCell.SelectAll()
        End If
        ApplicationLogger.LogDebug("BatchFilter", "grid_CellDataError", "Focus the cell with error", MethodStartEnd.End)

    End Sub

    ''' <summary>
    ''' Triggered by the edit button on Value cells of Batch class and Batch field rows.
    ''' </summary>
    Private Sub grid_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) _
        Handles grid.ClickCellButton
        HandleCellButton(e.Cell)
    End Sub

    ''' <summary>
    ''' Chooses the dialog by the bound criterion name. Rows for any other criterion have no button,
    ''' so nothing happens for them.
    ''' </summary>
    Private Sub HandleCellButton(ByVal cell As UltraGridCell)
        ApplicationLogger.LogDebug("BatchFilter", "HandleCellButton", "Handle cell button depending on the cell filter criteria", MethodStartEnd.Start)

        Dim filterItem As FilterCriteria = TryCast(cell.Row.ListObject, FilterCriteria)
        If filterItem.Name = FC_BATCH_CLASS Then
            OpenBatchClassesDialog(cell, filterItem)
        ElseIf filterItem.Name = FC_BATCH_FIELD Then
            OpenBatchFieldDialog(cell, filterItem)
        End If
        ApplicationLogger.LogDebug("BatchFilter", "HandleCellButton", "Handle cell button depending on the cell filter criteria", MethodStartEnd.End)

    End Sub

    ''' <summary>
    ''' Lets the user pick batch classes, starting from the row's current selection. On OK the
    ''' selection replaces ValueList, and ConcatValueListData rebuilds Value from it.
    ''' </summary>
    Private Sub OpenBatchClassesDialog(ByVal cell As UltraGridCell, ByVal filterItem As FilterCriteria)

        ApplicationLogger.LogDebug("BatchFilter", "OpenBatchClassesDialog", _
                                   String.Format("Open batch classes dialog with filter item: {0}", filterItem.Value), MethodStartEnd.Start)

        Dim dialog As frmBatchClasses = New frmBatchClasses(_batchClasses, filterItem.ValueList, _msgBoxTitle, _sModuleName, "")
        If (dialog.ShowDialog(Me) = DialogResult.OK) Then
            filterItem.ValueList = dialog.SelectedClassesList
            filterItem.ConcatValueListData()
            ' An empty result removes the whole criterion without asking. Tool states are then
            ' recomputed, because that criterion becomes available again.
            If filterItem.Value = String.Empty Then
                cell.Row.Delete(False)
                AdjustToolItems()
            Else
                ' Writing the cell keeps the grid display in step with the object changed above.
                cell.Value = filterItem.Value
            End If
        End If
        ' Forms shown with ShowDialog are not disposed when they close, so the dialog is disposed
        ' here.
        dialog.Dispose()
        ApplicationLogger.LogDebug("BatchFilter", "OpenBatchClassesDialog", _
                                   String.Format("Open batch classes dialog with filter item: {0}", filterItem.Value), MethodStartEnd.End)

    End Sub

    ''' <summary>
    ''' Asks the host for the values of the row's chosen batch field, then shows them in a dialog.
    ''' On OK the chosen value becomes the criterion value; Cancel leaves it unchanged.
    ''' </summary>
    Private Sub OpenBatchFieldDialog(ByVal cell As UltraGridCell, ByVal filterItem As FilterCriteria)

        ApplicationLogger.LogDebug("BatchFilter", "OpenBatchClassesDialog", _
                                   String.Format("Open batch field dialog with filter item: {0}", filterItem.Value), MethodStartEnd.Start)

        ' The wait cursor covers the time the host's handler takes and is restored before the
        ' dialog shows.
        Me.Cursor = Cursors.WaitCursor
        ApplicationLogger.LogDebug("BatchFilter", "OpenBatchClassesDialog", _
                                   String.Format("Raising event Request batch field values for batch field: {0}", filterItem.BatchField), MethodStartEnd.None)

        RaiseEvent RequestBatchFieldValues(filterItem.BatchField)
        Me.Cursor = Cursors.Default

        ' Built after the event so it receives the list the handler supplied. If no handler set
        ' one, it gets whatever list was stored before, which may be Nothing.
        Dim batchFieldValuesDialog As New frmBatchFieldValues(_batchFieldValues, filterItem.BatchField)

        If batchFieldValuesDialog.ShowDialog(Me) = DialogResult.OK Then
            filterItem.Value = batchFieldValuesDialog.BatchFieldValue
            cell.Value = filterItem.Value
        End If
        batchFieldValuesDialog.Dispose()

        ApplicationLogger.LogDebug("BatchFilter", "OpenBatchClassesDialog", _
                                   String.Format("Open batch field dialog with filter item: {0}", filterItem.Value), MethodStartEnd.End)
    End Sub

    ''' <summary>
    ''' Column setup runs once per data source; see InitializeGridLayout.
    ''' </summary>
    Private Sub grid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) _
        Handles grid.InitializeLayout
        InitializeGridLayout(e)
    End Sub

    ''' <summary>
    ''' Fires for each row on binding and on every Rows.Refresh(FireInitializeRow) call made in this
    ''' class.
    ''' </summary>
    Private Sub grid_InitializeRow(ByVal sender As Object, _
                                  ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) _
                              Handles grid.InitializeRow
        InitializeGridRow(e)
    End Sub

    ''' <summary>
    ''' These tool keys must match the ones enabled in AdjustToolItems and captioned in
    ''' BatchFilter_Load.
    ''' </summary>
    Private Sub utmFilter_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) _
        Handles utmFilter.ToolClick
        Select Case e.Tool.Key
            Case "DeleteFilter"
                DeleteItem()
            Case "DeleteAll"
                DeleteAll()
            Case "AddFilter"
                AddFilter()
        End Select
    End Sub

    ''' <summary>
    ''' On Batch creation date/time rows the value cannot be erased with Backspace or Delete; the
    ''' key press is marked handled and goes no further.
    ''' </summary>
    Private Sub grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles grid.KeyDown

        If (grid.ActiveCell IsNot Nothing) Then
            If e.KeyData = Keys.Back Or e.KeyData = Keys.Delete Then
                If grid.ActiveCell.Row.Cells(COL_CRITERIA).Value.ToString = FC_BATCH_CREATION_DATETIME Then
                    e.Handled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' After a row commits, a Same date as criterion keeps only the date part. A value holding a
    ''' date and a time of day becomes the date alone in year-month-day form. Date.Parse uses the
    ''' current culture and throws on text it cannot read.
    ''' </summary>
    Private Sub grid_AfterRowUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles grid.AfterRowUpdate

        Dim filterItem As FilterCriteria = CType(e.Row.ListObject, FilterCriteria)

        If filterItem.Name = FC_BATCH_CREATION_DATETIME And filterItem.Operater = OP_SAME_DATE Then
            filterItem.Value = Date.Parse(filterItem.Value).ToString("yyyy-MM-dd")
        End If


    End Sub

#End Region

#Region "Private Code"

    ''' <summary>
    ''' Sets up band 0 columns once: no deleting, grouping, column moving or selection, and columns
    ''' auto-fit. Criterion, batch field and operator are dropdown lists that edit on click, and
    ''' every caption comes from resources.
    ''' </summary>
    Private Sub InitializeGridLayout(ByVal e As InitializeLayoutEventArgs)
        If _gridInitialized Then
            Exit Sub
        End If
        With e.Layout
            .Override.AllowDelete = DefaultableBoolean.False
            .Override.AllowGroupBy = DefaultableBoolean.False
            .Override.AllowGroupMoving = AllowGroupMoving.NotAllowed
            .Override.AllowGroupSwapping = AllowGroupSwapping.NotAllowed
            .Override.AllowColMoving = AllowColMoving.NotAllowed
            .Override.AllowColSwapping = AllowColSwapping.NotAllowed
            .Override.WrapHeaderText = DefaultableBoolean.True
            .Override.SelectTypeCol = SelectType.None
            .Override.SelectTypeRow = SelectType.None
            .AutoFitStyle = AutoFitStyle.ResizeAllColumns
            Dim col As UltraGridColumn = .Bands(0).Columns(COL_CRITERIA)
            col.Header.Caption = My.Resources.ColCriteria
            col.Header.Appearance.TextTrimming = TextTrimming.EllipsisWord
            col.Width = 50
            col.Style = ColumnStyle.DropDownList
            col.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnMouseEnter
            col.CellClickAction = CellClickAction.Edit

            col = .Bands(0).Columns(COL_BATCH_FIELD)
            col.Header.Caption = My.Resources.ColBatchField
            col.Header.Appearance.TextTrimming = TextTrimming.EllipsisWord
            col.Width = 50
            col.Style = ColumnStyle.DropDownList
            col.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnMouseEnter
            col.CellClickAction = CellClickAction.Edit
            ' A single list for the whole column; row initialization decides whether each row's
            ' cell can be edited.
            col.ValueList = GetBatchFieldList()

            col = .Bands(0).Columns(COL_OPERATOR)
            col.Header.Caption = My.Resources.ColFilter
            col.Header.Appearance.TextTrimming = TextTrimming.EllipsisWord
            col.Width = 50
            col.Style = ColumnStyle.DropDownList
            col.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnMouseEnter
            col.CellClickAction = CellClickAction.Edit

            col = .Bands(0).Columns(COL_VALUE)
            col.Header.Caption = My.Resources.ColValue
            col.Header.Appearance.TextTrimming = TextTrimming.EllipsisWord
            col.Width = 50
            col.CellClickAction = CellClickAction.Edit
            ' Plain edit style by default; InitializeGridRow overrides the style, list and editor
            ' for each row.
            col.Style = ColumnStyle.Edit

            col = .Bands(0).Columns(COL_ENABLED)
            col.Header.Caption = My.Resources.ColUse
            col.Header.ToolTipText = My.Resources.ColUseToolTip
        End With

        _gridInitialized = True
    End Sub

    ''' <summary>
    ''' Predicate for List.Find. It takes the target from _nameToSearch because the predicate
    ''' receives only the item, and it matches exactly and case-sensitively.
    ''' </summary>
    Private Function FindByName(ByVal item As FilterCriteria) As Boolean
        If item.Name = _nameToSearch Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Sets up one row from its criterion: which cells are editable, the operator list, the value
    ''' editor or dropdown, and the validity checks. Every refresh runs this again, so a setting
    ''' left out of a case keeps whatever the cell had before.
    ''' </summary>
    Private Sub InitializeGridRow(ByVal e As InitializeRowEventArgs)
        If (e.Row.ListObject Is Nothing) Then
            Exit Sub
        End If
        ' One text editor is shared by all rows. It limits typed values to 256 characters for the
        ' text criteria of this row.
        If _valueTextEditor Is Nothing Then
            _valueTextEditor = New UltraTextEditor()
            _valueTextEditor.MaxLength = 256
        End If
        Dim tb As UltraTextEditor = _valueTextEditor
        Dim fc As FilterCriteria = TryCast(e.Row.ListObject, FilterCriteria)
        ' Each row gets its own criterion list, holding the unused criteria plus its own, so no
        ' criterion can be chosen twice.
        e.Row.Cells(COL_CRITERIA).ValueList = GetCriteriaValueList(fc.Name)

        ' A name that matches no case leaves the row with only its criterion list set.
        Select Case fc.Name
            Case FC_BATCH_CLASS
                ' The value shows as read-only text with a button, so classes are chosen only
                ' through the dialog.
                e.Row.Cells(COL_VALUE).Style = ColumnStyle.EditButton
                e.Row.Cells(COL_VALUE).ButtonAppearance.Image = My.Resources.GridButtonIcon.ToBitmap

                e.Row.Cells(COL_VALUE).Activation = Activation.ActivateOnly
                e.Row.Cells(COL_BATCH_FIELD).Activation = Activation.Disabled
                e.Row.Cells(COL_OPERATOR).ValueList = GetOperatorValueList(OperationType.EqualityOperation)
                e.Row.Cells(COL_VALUE).EditorComponent = Nothing
                ' Rebuilds Value from the stored class list before validating it.
                fc.ConcatValueListData()
                Dim strValue As String = fc.Value
                Dim invalidClassCount As Integer = 0
                Dim validClassCount As Integer = 0
                ' Each ';'-separated entry is trimmed and checked against the known classes;
                ' validClassCount holds the total number of entries. For example, the value A; B;
                ' X with known classes A and B gives 3 entries and 1 unknown, so the cell is
                ' marked but the row stays enabled. If all 3 were unknown, the row would be
                ' disabled.
                If strValue.Trim.Length > 0 Then
                    Dim classes As String() = strValue.Split(";"c)
                    validClassCount = classes.Length
                    For Each classname As String In classes
                        If Not _batchClasses.Contains(classname.Trim) Then
                            invalidClassCount += 1

                        End If
                    Next
                End If
                If invalidClassCount > 0 Then
                    ' When every entry is unknown, the criterion is switched off and its Enabled
                    ' cell is locked, so it cannot be turned back on.
                    If validClassCount = invalidClassCount Then
                        RaiseEvent InvalidFilterCriteriaFound()
                        fc.Enabled = False
                        e.Row.Cells(COL_ENABLED).Value = False
                        e.Row.Cells(COL_ENABLED).Activation = Activation.Disabled
                    Else
                        ' When some entries are still valid, the user may keep using the
                        ' criterion.
                        e.Row.Cells(COL_ENABLED).Activation = Activation.AllowEdit
                    End If

                    e.Row.Cells(COL_VALUE).Appearance.BackColor = _invalidCellColor
                    e.Row.Cells(COL_VALUE).ToolTipText = My.Resources.ErrorSelectionIsNotValid
                Else
                    e.Row.Cells(COL_VALUE).Appearance.BackColor = System.Drawing.Color.FromKnownColor(Drawing.KnownColor.Window)
                    e.Row.Cells(COL_VALUE).ToolTipText = String.Empty
                    e.Row.Cells(COL_ENABLED).Activation = Activation.AllowEdit
                End If
            Case FC_BATCH_CREATION_DATETIME
                ' Same date as edits a date only, while the other operators also edit the time.
                ' The style follows the operator each time the rows refresh.
                If fc.Operater = OP_SAME_DATE Then
                    e.Row.Cells(COL_VALUE).Style = ColumnStyle.Date
                Else
                    e.Row.Cells(COL_VALUE).Style = ColumnStyle.DateTime
                End If
                e.Row.Cells(COL_VALUE).Activation = Activation.AllowEdit
                e.Row.Cells(COL_BATCH_FIELD).Activation = Activation.Disabled
                e.Row.Cells(COL_OPERATOR).ValueList = GetOperatorValueList(OperationType.DateOperation)
                e.Row.Cells(COL_VALUE).EditorComponent = Nothing
            Case FC_BATCH_FIELD
                e.Row.Cells(COL_BATCH_FIELD).Activation = Activation.AllowEdit
                e.Row.Cells(COL_VALUE).Style = ColumnStyle.EditButton
                e.Row.Cells(COL_VALUE).ButtonAppearance.Image = My.Resources.GridButtonIcon.ToBitmap
                e.Row.Cells(COL_VALUE).ValueList = Nothing
                e.Row.Cells(COL_VALUE).Activation = Activation.AllowEdit

                e.Row.Cells(COL_OPERATOR).ValueList = GetOperatorValueList(OperationType.StringOperation)
                ' The typed value uses the shared editor limited to 256 characters.
                e.Row.Cells(COL_VALUE).EditorComponent = tb

                ' The row is invalid when no batch fields are known at all, or when it names a
                ' field that is not in the list. An empty choice counts as valid while the list
                ' has items. For example, with the list {Invoice, Account}, a row with the field
                ' Customer is marked and disabled.
                If (_batchFieldList.ValueListItems.Count = 0) OrElse (e.Row.Cells(COL_BATCH_FIELD).Text.Trim.Length > 0 AndAlso _batchFieldList.FindByDataValue(e.Row.Cells(COL_BATCH_FIELD).Text.Trim()) Is Nothing) Then
                    RaiseEvent InvalidFilterCriteriaFound()
                    fc.Enabled = False
                    e.Row.Cells(COL_ENABLED).Value = False
                    e.Row.Cells(COL_ENABLED).Activation = Activation.Disabled
                    e.Row.Cells(COL_BATCH_FIELD).Appearance.BackColor = _invalidCellColor
                    e.Row.Cells(COL_BATCH_FIELD).ToolTipText = My.Resources.ErrorSelectionIsNotValid
                Else
                    e.Row.Cells(COL_ENABLED).Activation = Activation.AllowEdit
                    e.Row.Cells(COL_BATCH_FIELD).Appearance.BackColor = System.Drawing.Color.FromKnownColor(Drawing.KnownColor.Window)
                    e.Row.Cells(COL_BATCH_FIELD).ToolTipText = String.Empty
                End If
            ' Free-text criteria get the string operators and the shared length-limited editor.
            Case FC_BATCH_NAME
                e.Row.Cells(COL_BATCH_FIELD).Activation = Activation.Disabled
                e.Row.Cells(COL_VALUE).Style = ColumnStyle.Edit

                e.Row.Cells(COL_VALUE).ValueList = Nothing
                e.Row.Cells(COL_VALUE).Activation = Activation.AllowEdit

                e.Row.Cells(COL_OPERATOR).ValueList = GetOperatorValueList(OperationType.StringOperation)
                e.Row.Cells(COL_VALUE).EditorComponent = tb
            ' Has error offers the string data values "0" and "1" with localized captions, and
            ' only Equal to.
            Case FC_HAS_ERROR
                e.Row.Cells(COL_BATCH_FIELD).Activation = Activation.Disabled
                e.Row.Cells(COL_VALUE).Style = ColumnStyle.DropDownList
                e.Row.Cells(COL_VALUE).Activation = Activation.AllowEdit
                e.Row.Cells(COL_VALUE).ValueList = GetBooleanValueList()

                e.Row.Cells(COL_OPERATOR).ValueList = GetOperatorValueList(OperationType.EqualityOperation)
                e.Row.Cells(COL_VALUE).EditorComponent = Nothing
            ' Priority offers 1 to 10 with the numeric operators.
            Case FC_PRIORITY
                e.Row.Cells(COL_BATCH_FIELD).Activation = Activation.Disabled
                e.Row.Cells(COL_VALUE).Style = ColumnStyle.DropDownList
                e.Row.Cells(COL_VALUE).Activation = Activation.AllowEdit
                e.Row.Cells(COL_VALUE).ValueList = GetPriorityValueList()

                e.Row.Cells(COL_OPERATOR).ValueList = GetOperatorValueList(OperationType.IntOperation)
                e.Row.Cells(COL_VALUE).EditorComponent = Nothing
            Case FC_SCAN_STATION_ID
                e.Row.Cells(COL_BATCH_FIELD).Activation = Activation.Disabled
                e.Row.Cells(COL_VALUE).Style = ColumnStyle.Edit
                e.Row.Cells(COL_VALUE).ValueList = Nothing
                e.Row.Cells(COL_VALUE).Activation = Activation.AllowEdit
                e.Row.Cells(COL_OPERATOR).ValueList = GetOperatorValueList(OperationType.StringOperation)
                e.Row.Cells(COL_VALUE).EditorComponent = tb
            Case FC_SCAN_USER
                e.Row.Cells(COL_BATCH_FIELD).Activation = Activation.Disabled
                e.Row.Cells(COL_VALUE).Style = ColumnStyle.Edit
                e.Row.Cells(COL_VALUE).ValueList = Nothing
                e.Row.Cells(COL_VALUE).Activation = Activation.AllowEdit
                e.Row.Cells(COL_OPERATOR).ValueList = GetOperatorValueList(OperationType.StringOperation)
                e.Row.Cells(COL_VALUE).EditorComponent = tb
            Case FC_STATION_ID
                e.Row.Cells(COL_BATCH_FIELD).Activation = Activation.Disabled
                e.Row.Cells(COL_VALUE).Style = ColumnStyle.Edit
                e.Row.Cells(COL_VALUE).ValueList = Nothing
                e.Row.Cells(COL_VALUE).Activation = Activation.AllowEdit
                e.Row.Cells(COL_OPERATOR).ValueList = GetOperatorValueList(OperationType.StringOperation)
                e.Row.Cells(COL_VALUE).EditorComponent = tb
            ' Status always gets the short status list (module mode True) and only Equal to.
            Case FC_STATUS
                e.Row.Cells(COL_BATCH_FIELD).Activation = Activation.Disabled
                e.Row.Cells(COL_VALUE).Style = ColumnStyle.DropDownList
                e.Row.Cells(COL_VALUE).Activation = Activation.AllowEdit
                e.Row.Cells(COL_VALUE).ValueList = GetStatusValueList(True)

                e.Row.Cells(COL_OPERATOR).ValueList = GetOperatorValueList(OperationType.EqualityOperation)
                e.Row.Cells(COL_VALUE).EditorComponent = Nothing
        End Select

    End Sub

    ''' <summary>
    ''' Removes the active criterion after confirmation. The grid row index is used as the index
    ''' into _filterData, so it relies on rows appearing in list order. The first row is activated
    ''' afterwards so a row stays current.
    ''' </summary>
    Private Sub DeleteItem()

        ApplicationLogger.LogDebug("BatchFilter", "DeleteItem", "Deletes currently selected filter criteria", MethodStartEnd.Start)

        Dim result As DialogResult

        result = MessageBox.Show(My.Resources.ConfirmRowDeletion, _msgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If result = DialogResult.Yes Then

            If grid.ActiveRow IsNot Nothing Then

                _filterData.RemoveAt(grid.ActiveRow.Index)
                ' The refresh lets the remaining rows rebuild their criterion lists, which now
                ' include the freed criterion.
                grid.Rows.Refresh(RefreshRow.FireInitializeRow)
                AdjustToolItems()

                If grid.Rows.Count > 0 Then
                    grid.Rows(0).Activate()
                End If

            End If

        End If
        ApplicationLogger.LogDebug("BatchFilter", "DeleteItem", "Deletes currently selected filter criteria", MethodStartEnd.End)

    End Sub

    ''' <summary>
    ''' The delete tools need at least one row; Add needs an unused criterion, as decided by
    ''' CanAddNew.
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
    ''' Returns True as soon as one criterion is not used by any row, and False when all available
    ''' ones are taken. Batch class counts only when classes are known, and Batch field only when it
    ''' is allowed and at least one field name is known. These are the same conditions
    ''' GetCriteriaValueList uses.
    ''' </summary>
    Private Function CanAddNew() As Boolean
        ApplicationLogger.LogDebug("BatchFilter", "CanAddNew", "Check if all predefined criteria values are used in batch filter data", MethodStartEnd.Start)
        Dim fc As FilterCriteria

        _nameToSearch = FC_BATCH_NAME
        fc = _filterData.FilterCriteria.Find(AddressOf FindByName)
        If fc Is Nothing Then
            Return True
        End If

        _nameToSearch = FC_BATCH_CLASS
        If _batchClasses.Count > 0 Then
            fc = _filterData.FilterCriteria.Find(AddressOf FindByName)
            If fc Is Nothing Then
                Return True
            End If
        End If

        _nameToSearch = FC_STATUS
        fc = _filterData.FilterCriteria.Find(AddressOf FindByName)
        If fc Is Nothing Then
            Return True
        End If

        _nameToSearch = FC_PRIORITY
        fc = _filterData.FilterCriteria.Find(AddressOf FindByName)
        If fc Is Nothing Then
            Return True
        End If

        _nameToSearch = FC_HAS_ERROR
        fc = _filterData.FilterCriteria.Find(AddressOf FindByName)
        If fc Is Nothing Then
            Return True
        End If

        _nameToSearch = FC_STATION_ID
        fc = _filterData.FilterCriteria.Find(AddressOf FindByName)
        If fc Is Nothing Then
            Return True
        End If

        _nameToSearch = FC_BATCH_CREATION_DATETIME
        fc = _filterData.FilterCriteria.Find(AddressOf FindByName)
        If fc Is Nothing Then
            Return True
        End If

        _nameToSearch = FC_BATCH_FIELD
        If _canFilterByBatchField AndAlso (_batchFieldList.ValueListItems.Count > 0) Then
            fc = _filterData.FilterCriteria.Find(AddressOf FindByName)
            If fc Is Nothing Then
                Return True
            End If
        End If

        _nameToSearch = FC_SCAN_STATION_ID
        fc = _filterData.FilterCriteria.Find(AddressOf FindByName)
        If fc Is Nothing Then
            Return True
        End If

        _nameToSearch = FC_SCAN_USER
        fc = _filterData.FilterCriteria.Find(AddressOf FindByName)
        If fc Is Nothing Then
            Return True
        End If

        ApplicationLogger.LogDebug("BatchFilter", "CanAddNew", "Check if all predefined criteria values are used in batch filter data", MethodStartEnd.End)
        Return False

    End Function

    ''' <summary>
    ''' Clears all criteria after confirmation, then refreshes, which disables the delete tools.
    ''' </summary>
    Private Sub DeleteAll()
        ApplicationLogger.LogDebug("BatchFilter", "DeleteAll", "Delete all filter criteria", MethodStartEnd.Start)
        Dim result As DialogResult
        result = MessageBox.Show(My.Resources.ConfirmDeleteAll, _msgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If result = DialogResult.Yes Then
            _filterData.RemoveAll()
            grid.Rows.Refresh(RefreshRow.FireInitializeRow)
            AdjustToolItems()
        End If
        ApplicationLogger.LogDebug("BatchFilter", "DeleteAll", "Delete all filter criteria", MethodStartEnd.End)
    End Sub

    ''' <summary>
    ''' Adds a blank criterion row and opens its criterion dropdown. If the last cell change failed,
    ''' or committing the row under edit throws, the pending row changes are undone and no row is
    ''' added.
    ''' </summary>
    Private Sub AddFilter()
        ApplicationLogger.LogDebug("BatchFilter", "AddFilter", "Add new filter criteria in the list", MethodStartEnd.Start)

        If _inErrorState Then
            grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.UndoRowChanges, False, False)
            _inErrorState = False
            Exit Sub
        End If
        Dim newItem As FilterCriteria

        ' A cell still in edit mode is committed first, so its value is not lost when focus moves
        ' to the new row.
        If Not (grid.ActiveCell Is Nothing) AndAlso grid.ActiveCell.IsInEditMode Then
            Try
                grid.ActiveCell.Row.Update()
            Catch ex As Exception
                grid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.UndoRowChanges, False, False)
                Exit Sub
            End Try
        End If
        newItem = New FilterCriteria()
        _filterData.AddNewFilter(newItem)
        ' The refresh initializes the new row before it is activated.
        grid.Rows.Refresh(RefreshRow.FireInitializeRow)
        grid.Rows(grid.Rows.Count() - 1).Cells(COL_CRITERIA).Activate()
        ' With an empty current value the list holds only unused criteria, and its first item
        ' becomes the new row's criterion. This relies on the list having at least one item, which
        ' is the case CanAddNew enables the Add tool for.
        grid.ActiveRow.Cells(COL_CRITERIA).ValueList = GetCriteriaValueList(String.Empty)
        grid.ActiveRow.Cells(COL_CRITERIA).Value = CType(grid.ActiveRow.Cells(COL_CRITERIA).ValueList, Infragistics.Win.ValueList).ValueListItems(0).DataValue
        grid.ActiveRow.Cells(COL_CRITERIA).DroppedDown = True
        ' Marks the row as changed so that closing the dropdown fills in the default operator and
        ' value for the chosen criterion.
        _criteriaChanged = True

        ApplicationLogger.LogDebug("BatchFilter", "AddFilter", String.Format("Add new filter criteria in the list with value: {0}", newItem.Value), MethodStartEnd.End)
    End Sub

    ''' <summary>
    ''' Builds the criterion choices for one row. A criterion appears if no row uses it yet, or if
    ''' it equals currentValue, the row's own criterion. For example, with rows for Status and
    ''' Priority, the Status row's list contains Status and every unused criterion but not Priority.
    ''' The order of adding sets the display order.
    ''' </summary>
    Private Function GetCriteriaValueList(ByVal currentValue As String) As Infragistics.Win.ValueList

        ApplicationLogger.LogDebug("BatchFilter", "GetCriteriaValueList", "Setup the value list used as datasource for the drop down in Criteria cell", MethodStartEnd.Start)
        Dim criteriaList As New Infragistics.Win.ValueList()
        Dim fc As FilterCriteria

        _nameToSearch = FC_BATCH_NAME
        fc = _filterData.FilterCriteria.Find(AddressOf FindByName)
        If fc Is Nothing OrElse (fc.Name = currentValue) Then
            criteriaList.ValueListItems.Add(New Infragistics.Win.ValueListItem(FC_BATCH_NAME, My.Resources.CriteriaBatchName))
        End If

        _nameToSearch = FC_BATCH_CLASS
        ' Batch class also needs known classes, and Batch field needs the feature flag and known
        ' field names, unless the row already holds that criterion.
        If (_batchClasses.Count > 0 AndAlso _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing) OrElse (currentValue = FC_BATCH_CLASS) Then
            criteriaList.ValueListItems.Add(New Infragistics.Win.ValueListItem(FC_BATCH_CLASS, My.Resources.CriteriaBatchClass))
        End If

        _nameToSearch = FC_STATUS
        fc = _filterData.FilterCriteria.Find(AddressOf FindByName)
        If fc Is Nothing OrElse (fc.Name = currentValue) Then
            criteriaList.ValueListItems.Add(New Infragistics.Win.ValueListItem(FC_STATUS, My.Resources.CriteriaStatus))
        End If

        _nameToSearch = FC_PRIORITY
        fc = _filterData.FilterCriteria.Find(AddressOf FindByName)
        If fc Is Nothing OrElse (fc.Name = currentValue) Then
            criteriaList.ValueListItems.Add(New Infragistics.Win.ValueListItem(FC_PRIORITY, My.Resources.CriteriaPriority))
        End If

        _nameToSearch = FC_HAS_ERROR
        fc = _filterData.FilterCriteria.Find(AddressOf FindByName)
        If fc Is Nothing OrElse (fc.Name = currentValue) Then
            criteriaList.ValueListItems.Add(New Infragistics.Win.ValueListItem(FC_HAS_ERROR, My.Resources.CriteriaHasError))
        End If

        _nameToSearch = FC_STATION_ID
        fc = _filterData.FilterCriteria.Find(AddressOf FindByName)
        If fc Is Nothing OrElse (fc.Name = currentValue) Then
            criteriaList.ValueListItems.Add(New Infragistics.Win.ValueListItem(FC_STATION_ID, My.Resources.CriteriaStationID))
        End If

        _nameToSearch = FC_BATCH_CREATION_DATETIME
        fc = _filterData.FilterCriteria.Find(AddressOf FindByName)
        If fc Is Nothing OrElse (fc.Name = currentValue) Then
            criteriaList.ValueListItems.Add(New Infragistics.Win.ValueListItem(FC_BATCH_CREATION_DATETIME, My.Resources.CriteriaBatchCreationTime))
        End If

        _nameToSearch = FC_BATCH_FIELD
        If (_canFilterByBatchField AndAlso _batchFieldList.ValueListItems.Count > 0 AndAlso _filterData.FilterCriteria.Find(AddressOf FindByName) Is Nothing) OrElse (currentValue = FC_BATCH_FIELD) Then
            criteriaList.ValueListItems.Add(New Infragistics.Win.ValueListItem(FC_BATCH_FIELD, My.Resources.CriteriaBatchField))
        End If

        _nameToSearch = FC_SCAN_STATION_ID
        fc = _filterData.FilterCriteria.Find(AddressOf FindByName)
        If fc Is Nothing OrElse (fc.Name = currentValue) Then
            criteriaList.ValueListItems.Add(New Infragistics.Win.ValueListItem(FC_SCAN_STATION_ID, My.Resources.CriteriaScanStationID))
        End If

        _nameToSearch = FC_SCAN_USER
        fc = _filterData.FilterCriteria.Find(AddressOf FindByName)
        If fc Is Nothing OrElse (fc.Name = currentValue) Then
            criteriaList.ValueListItems.Add(New Infragistics.Win.ValueListItem(FC_SCAN_USER, My.Resources.CriteriaScanUser))
        End If
        ApplicationLogger.LogDebug("BatchFilter", "GetCriteriaValueList", "Setup the value list used as datasource for the drop down in Criteria cell", MethodStartEnd.End)

        Return criteriaList
    End Function

    ''' <summary>
    ''' Builds a new operator list for the given type. Its first item is the default used when a
    ''' criterion is chosen.
    ''' </summary>
    Private Function GetOperatorValueList(ByVal operationType As OperationType) As Infragistics.Win.ValueList
        ApplicationLogger.LogDebug("BatchFilter", "GetOperatorValueList", "Get operator value list in filter", MethodStartEnd.Start)
        Dim operatorList As New Infragistics.Win.ValueList()

        Select Case operationType

            Case OperationType.BoolOperation
                operatorList.ValueListItems.Add(New Infragistics.Win.ValueListItem(OP_EQUAL, _
                                          My.Resources.BoolOperationEqualTo))
                operatorList.ValueListItems.Add(New Infragistics.Win.ValueListItem(OP_NOT_EQUAL, _
                                          My.Resources.BoolOperationNotEqualTo))
            Case OperationType.DateOperation
                operatorList.ValueListItems.Add(New Infragistics.Win.ValueListItem(OP_GREATER, _
                                          My.Resources.DateOperationGreaterThan))
                operatorList.ValueListItems.Add(New Infragistics.Win.ValueListItem(OP_LESS, _
                                          My.Resources.DateOperationLessThan))
                operatorList.ValueListItems.Add(New Infragistics.Win.ValueListItem(OP_SAME_DATE, _
                                          My.Resources.DateOperationSameDateAs))
            Case OperationType.EqualityOperation
                operatorList.ValueListItems.Add(New Infragistics.Win.ValueListItem(OP_EQUAL, _
                                          My.Resources.EqualityOperationEqualTo))
            Case OperationType.IntOperation
                operatorList.ValueListItems.Add(New Infragistics.Win.ValueListItem(OP_EQUAL, _
                                         My.Resources.IntOperationEqualTo))
                operatorList.ValueListItems.Add(New Infragistics.Win.ValueListItem(OP_NOT_EQUAL, _
                                         My.Resources.IntOperationNotEqualTo))
                operatorList.ValueListItems.Add(New Infragistics.Win.ValueListItem(OP_GREATER, _
                                         My.Resources.IntOperationGreaterThan))
                operatorList.ValueListItems.Add(New Infragistics.Win.ValueListItem(OP_LESS, _
                                         My.Resources.IntOperationLessThan))
            Case OperationType.StringOperation
                operatorList.ValueListItems.Add(New Infragistics.Win.ValueListItem(OP_CONTAINS, _
                                         My.Resources.StringOperationContains))
                operatorList.ValueListItems.Add(New Infragistics.Win.ValueListItem(OP_EQUAL, _
                                         My.Resources.StringOperationEqualTo))
                operatorList.ValueListItems.Add(New Infragistics.Win.ValueListItem(OP_NOT_EQUAL, _
                                         My.Resources.StringOperationNotEqualTo))
                operatorList.ValueListItems.Add(New Infragistics.Win.ValueListItem(OP_GREATER, _
                                         My.Resources.StringOperationGreaterThan))
                operatorList.ValueListItems.Add(New Infragistics.Win.ValueListItem(OP_LESS, _
                                         My.Resources.StringOperationLessThan))
                operatorList.ValueListItems.Add(New Infragistics.Win.ValueListItem(OP_STARTS, _
                                         My.Resources.StringOperationStartsWith))
        End Select

        ApplicationLogger.LogDebug("BatchFilter", "GetOperatorValueList", "Get operator value list in filter", MethodStartEnd.End)
        Return operatorList
    End Function

    ''' <summary>
    ''' Returns the shared list itself, so the column and the validity checks see the same object
    ''' until SetBatchFields replaces it.
    ''' </summary>
    Private Function GetBatchFieldList() As Infragistics.Win.ValueList
        ApplicationLogger.LogDebug("BatchFilter", "GetBatchFieldList", "Getting the list of batch field names that is used as datasource of dropdown list in batch field cell for batch filter", MethodStartEnd.None)
        Return _batchFieldList
    End Function

    ''' <summary>
    ''' The data values are the numeric codes stored as the status criterion value, and the captions
    ''' come from resources. A bModuleMode of True limits the list to the first two items.
    ''' </summary>
    Private Function GetStatusValueList(ByVal bModuleMode As Boolean) As Infragistics.Win.ValueList
        ApplicationLogger.LogDebug("BatchFilter", "GetStatusValueList", "Gets the status value list when filter criteria is 'Status'", MethodStartEnd.Start)
        Dim statusList As New Infragistics.Win.ValueList()

        statusList.ValueListItems.Add(New Infragistics.Win.ValueListItem(2, My.Resources.StatusReady))
        statusList.ValueListItems.Add(New Infragistics.Win.ValueListItem(8, My.Resources.StatusSuspended))
        If Not bModuleMode Then
            statusList.ValueListItems.Add(New Infragistics.Win.ValueListItem(4, My.Resources.StatusInProgress))
            statusList.ValueListItems.Add(New Infragistics.Win.ValueListItem(32, My.Resources.StatusError))
            statusList.ValueListItems.Add(New Infragistics.Win.ValueListItem(64, My.Resources.StatusCompleted))
            statusList.ValueListItems.Add(New Infragistics.Win.ValueListItem(128, My.Resources.StatusReserved))
        End If

        ApplicationLogger.LogDebug("BatchFilter", "GetStatusValueList", "Gets the status value list when filter criteria is 'Status'", MethodStartEnd.End)
        Return statusList
    End Function

    ''' <summary>
    ''' Each item's data value is an integer from 1 to 10, which is also its display text.
    ''' </summary>
    Private Function GetPriorityValueList() As Infragistics.Win.ValueList
        ApplicationLogger.LogDebug("BatchFilter", "GetPriorityValueList", "Gets the priority value list when filter criteria is 'Priority'", MethodStartEnd.None)
        Dim priorityList As New Infragistics.Win.ValueList()
        For i As Integer = 1 To 10
            priorityList.ValueListItems.Add(New Infragistics.Win.ValueListItem(i))
        Next
        Return priorityList
    End Function

    ''' <summary>
    ''' The data values are the strings "0" and "1", not Booleans; the captions are localized.
    ''' </summary>
    Private Function GetBooleanValueList() As Infragistics.Win.ValueList
        ApplicationLogger.LogDebug("BatchFilter", "GetBooleanValueList", "Gets the boolean value list when filter critera is 'Has Error'", MethodStartEnd.None)
        Dim booleanList As New Infragistics.Win.ValueList()
        booleanList.ValueListItems.Add(New Infragistics.Win.ValueListItem("0", _
                                          My.Resources.BooleanValueFalse))
        booleanList.ValueListItems.Add(New Infragistics.Win.ValueListItem("1", _
                                          My.Resources.BooleanValueTrue))
        Return booleanList
    End Function

#End Region
End Class
