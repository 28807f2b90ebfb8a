Imports Galtarix.Cascade.DBLoc
Imports Galtarix.Cascade.Project
Imports Galtarix.Memphis.TreeGrid
Imports Galtarix.Shared

''' <summary>
''' Shows one grid row per database locator subset and raises Changed after each add, delete or
''' toggle.
''' </summary>
Public Class ctlDBLocSubsets
    Inherits UserControl

#Region " Member Variables "
#End Region

#Region " Other Declarations "
    Dim _cscDatabaseLoc As CscDatabaseLocator 'The right locator is passed on initialization
    Dim _databaseLocatorSubsets As CscDBLocSubsets 'Reference to the database locator subsets
    ''' <summary>
    ''' While true, ResizeColumns and AdjustHorizontalScrollbar do nothing.
    ''' </summary>
    Private _duringLoad As Boolean = True   'While true, we do not process the mpsItemClick and mpsItemDblClick events

#End Region

#Region " Methods "
    Public Shadows Event Changed()

    Sub Initialize(cscLocatorDef As CscLocatorDef)
        ' Resize and column-size events raised while the grid is rebuilt are ignored until the
        ' columns exist.
        _duringLoad = True
        _cscDatabaseLoc = cscLocatorDef.LocatorMethod
        _databaseLocatorSubsets = _cscDatabaseLoc.Subsets

        InitFromLocatorDef()
        _duringLoad = False

        'This is needed to set the column widths based on the tree grid width
        ' That can only be done after InitFromLocatorDef has been executed, and
        ' _duringLoad set to false 
        ResizeColumns()
    End Sub

    ''' <summary>
    ''' Reinitializes the subsets pane when a database option is changed.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DatabaseChanged()
        ' Does nothing until Initialize has been called.
        If _cscDatabaseLoc IsNot Nothing Then
            _duringLoad = True
            InitFromLocatorDef()
            _duringLoad = False

            'This is needed to set the column widths based on the tree grid width
            ' That can only be done after InitFromLocatorDef has been executed, and
            ' _duringLoad set to false 
            ResizeColumns()
        End If
    End Sub

#End Region

#Region " Event Handlers "

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        'Adding a subset is done in two parts. The first thing is to create a new subset 
        ' in the database locator object, which we do here; the second part is to add 
        ' the subset to the treegrid, which is done in the routine TreeSubsets_UpdateFromSubset

        'Create a new subset and make sure that FieldCount is properly set before
        ' adding it to the database locator subset collection
        Dim newSubset As CscDBLocSubset
        newSubset = New CscDBLocSubset()
        ' The field count is set before Append so the new subset is sized to the current fields.
        newSubset.FieldCount = _cscDatabaseLoc.FieldCount
        Dim index As Integer
        index = _databaseLocatorSubsets.Append(newSubset)
        TreeSubsets_UpdateFromSubset(index, True)

        'Set the selection to the newly added subset
        tgSubsets.ListIndex = tgSubsets.ListCount - 1
        ' The new row was added last, so ListCount - 1 is the row just added.
        tgSubsets.Selected(tgSubsets.ListIndex) = True
        RaiseEvent Changed()
    End Sub

    Private Sub btnDel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDel.Click
        If tgSubsets.ListIndex = -1 Then Exit Sub 'Do nothing when no selection

        ' At least one subset must always remain, so removing the last one is refused.
        If _databaseLocatorSubsets.Count <= 1 Then
            'Don't delete the last subset
            Windows.Forms.MessageBox.Show(My.Resources.ctlDBLocSubsets_lng.CannotDeleteLastSubset, AppTitle)
            Exit Sub
        End If

        'Get the index of the current subset in the database locator object and
        ' remove it from that collection
        Dim objectIndex As Integer
        objectIndex = tgSubsets.ListIndex
        ' The same index is removed from the collection and the grid, which keeps the rows lined
        ' up with the subsets.
        _databaseLocatorSubsets.Remove(objectIndex)

        'Then remove the corresponding object from the tree grid
        tgSubsets.RemoveItem(objectIndex)

        'Selection logic
        If objectIndex < tgSubsets.ListCount Then
            'The currently selected item is deleted, so we will adjust the selection
            ' Easiest to do that by changing listIndex
            tgSubsets.ListIndex = objectIndex
        Else
            'The last item was deleted, so we need to select the previous one in the list
            tgSubsets.ListIndex = tgSubsets.ListCount - 1
        End If

        ' Count was above 1 before the delete, so at least one row is left and ListIndex is valid
        ' here.
        tgSubsets.Selected(tgSubsets.ListIndex) = True
        RaiseEvent Changed()
    End Sub

    ''' <summary>
    ''' A single click toggles only on the checkbox picture, while a double click toggles anywhere
    ''' in a cell.
    ''' </summary>
    Private Sub tgSubsets_ItemClick(sender As Object, e As _IMpsTreeGridEvents_ItemClickEvent) Handles tgSubsets.ItemClick
        'A single click will trigger a change if the user clicks on a checkbox(fields or 
        ' the "SD must exist all" field
        If e.areaType = AreaTypeConstants.TG_AREA_CELLPIC Then
            ToggleEntry(e.index, e.colNum)
        End If
    End Sub

    Private Sub tgSubsets_ItemDblClick(sender As Object, e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemDblClickEvent) Handles tgSubsets.ItemDblClick
        'Double-clicking will toggle the setting for all areas
        ToggleEntry(e.index, e.colNum)
    End Sub

    Private Sub tgSubsets_Resize(sender As Object, e As EventArgs) Handles tgSubsets.Resize
        'When the tree grid changes width, we will change the column width correspondingly
        ResizeColumns()
    End Sub


    Private Sub tgSubsets_ColumnSize(sender As Object, e As EventArgs) Handles tgSubsets.ColumnSize
        AdjustHorizontalScrollbar()
    End Sub

    Private Sub ResizeColumns()
        'This procedure will be called each time the treegrid is resized, meaning that
        ' the treegrid width changes. This happens automatically when the dialog containing
        ' the treegrid is expanded or contracted. In that case we want to change the column 
        ' width so that they automatically will take up the whole area of the treegrid.
        'Remember - we may be during load, in which case we should not do anything
        If _duringLoad Then Exit Sub

        'Calculate the column width, we want this to be equal for all columns
        Dim colWidth As Single
        ' Columns share the width equally, but never below 50. For example, a width of 400 with 4
        ' columns gives (400 - 21 - 18) / 4 = 90.25, while 6 columns would give 60.17. Narrow
        ' grids hit the 50 floor, so the columns can be wider in total than the grid.
        colWidth = Math.Max(50, (tgSubsets.Width - 21 - 18) / tgSubsets.Columns)

        'Set the column width for all columns to this value
        For i As Integer = 0 To tgSubsets.Columns - 1
            tgSubsets.ColumnWidth(CShort(i)) = colWidth
        Next

        AdjustHorizontalScrollbar()
    End Sub

    Private Sub AdjustHorizontalScrollbar()
        If _duringLoad Then Exit Sub

        ' The extent is the sum of all column widths plus 10, so the horizontal scrollbar appears
        ' once the 50 floor or a user resize makes the columns wider than the grid.
        Dim curWidth As Single = 0
        'Calculate the current width of the columns
        For i As Integer = 0 To tgSubsets.Columns - 1
            curWidth = curWidth + tgSubsets.ColumnWidth(CShort(i))
        Next
        'Tell the treegrid that this is the horizontal extent, so that
        ' it will set up horizonatal scrollbar
        tgSubsets.HorizontalExtent = curWidth + 10
    End Sub
#End Region


    Private Sub InitFromLocatorDef()
        'This sub is called to initialize the values in the dialog from the locator 
        ' definition
        'Called from each subpane in the dialog that has something to do the database locator
        _databaseLocatorSubsets.FieldCount = _cscDatabaseLoc.FieldCount
        InitTreeSubsets()
    End Sub

    Private Sub InitTreeSubsets()
        'Called when pane with tree with subset information is shown
        'Add columns for the "SD must exist all" check box plus ones for each field in
        ' the current list
        tgSubsets.BulkUpdate = True
        ' Clear drops all rows before they are rebuilt from the subset collection.
        tgSubsets.Clear()
        tgSubsets.OpenEnded = True
        ' Column 0 is the "all must exist" flag and column k holds field k - 1, so every field
        ' index is shifted by one between the grid and the subset.
        tgSubsets.Columns = CShort(_cscDatabaseLoc.FieldCount + 1)

        'First column - SD must be found
        tgSubsets.ColumnText(0) = My.Resources.ctlDBLocSubsets_lng.AllMustExist

        For i = 0 To _cscDatabaseLoc.FieldCount - 1
            tgSubsets.ColumnText(CShort(i + 1)) = _cscDatabaseLoc.FieldName(i)
            tgSubsets.MakeColumnOptimal(CShort(i + 1)) 'By default, make the column wide enough to display the full name
        Next

        'Add the items for the current list of subsets
        For i = 0 To _databaseLocatorSubsets.Count - 1
            TreeSubsets_UpdateFromSubset(i, True)
        Next

        'Select the first item
        If _databaseLocatorSubsets.Count > 0 Then
            tgSubsets.ListIndex = 0
            tgSubsets.Selected(0) = True
        End If

        ' Must be reached to end the bulk update begun above.
        tgSubsets.BulkUpdate = False
    End Sub

    Private Sub TreeSubsets_UpdateFromSubset(index As Integer, isNew As Boolean)
        'This sub is used to add a new entry or update an existing entry in the 
        'treeview control
        If isNew Then
            tgSubsets.AddItem("")
        End If

        Dim thisSubset As CscDBLocSubset
        ' Grid row n must show subset n. Adds, deletes and rebuilds keep both lists in the same
        ' order.
        thisSubset = _databaseLocatorSubsets(index)

        If thisSubset.AllMustExist Then
            tgSubsets.CellPicture(index, 0) = picChecked.Image
        Else
            tgSubsets.CellPicture(index, 0) = picUnchecked.Image
        End If

        For i As Integer = 0 To _cscDatabaseLoc.FieldCount - 1
            ' A field with group index -1 is always drawn disabled, whatever its Enabled value is.
            If _cscDatabaseLoc.FieldGroupIndex(i) = -1 Then
                'This is a field in a rule which cannot be used in the locator
                ' - it is therefore disabled
                tgSubsets.CellPicture(index, CShort(i + 1)) = picTriDisabled.Image
            ElseIf thisSubset.Enabled(i) Then
                'Notice that the subset index a one greater than the field index
                tgSubsets.CellPicture(index, CShort(i + 1)) = picChecked.Image
            Else
                tgSubsets.CellPicture(index, CShort(i + 1)) = picUnchecked.Image
            End If
        Next
    End Sub

    Private Sub ToggleEntry(index As Integer, colNum As Integer)
        ' A column number of -1 is ignored.
        If colNum = -1 Then Exit Sub

        Dim thisSubset As CscDBLocSubset

        'According to the spec, single or double clicking on the fields that are
        ' not searchable (and therefore cannot be used in the locator) will not
        ' have any effect
        If colNum > 0 AndAlso _cscDatabaseLoc.FieldGroupIndex(colNum - 1) = -1 Then
            'In this case, the user has clicked on a field which cannot be used
            ' in the locator - so the action should not have any effect
            Exit Sub
        End If

        ' The click is dropped before this point for disabled fields, so their Enabled value never
        ' changes here.
        thisSubset = _databaseLocatorSubsets(index)
        If colNum = 0 Then
            'First item has different meaning than the following
            thisSubset.AllMustExist = Not thisSubset.AllMustExist
        Else
            thisSubset.Enabled(colNum - 1) = Not thisSubset.Enabled(colNum - 1)
        End If
        ' Changed is raised before the row is redrawn.
        RaiseEvent Changed()

        'Update the treeview
        TreeSubsets_UpdateFromSubset(index, False)
    End Sub


End Class
