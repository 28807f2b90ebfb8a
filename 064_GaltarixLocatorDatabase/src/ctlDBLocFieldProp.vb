' Edits the field and group settings of a database locator through two grids. The field grid has
' one row per locator field, showing its group, hit distance, importance and a
' replace-with-database flag. The group grid has one row per group number, showing that group's
' distance and the fields it contains. Initialize must run first; it takes the locator from the
' definition and builds both grids, and DatabaseChanged rebuilds them later. Group choices, the
' replace flag and group distances reach the locator as soon as they are edited, but field
' distance and importance stay as cell text until Apply parses them back.
Imports Galtarix.Cascade.DBLoc
Imports Galtarix.Cascade.Project
Imports Galtarix.Shared
Imports Galtarix.Memphis.TreeGrid

Public Class ctlDBLocFieldProp

    Public Delegate Sub ChangedEventHandler()

    ''' <summary>
    ''' Set only by Initialize; every other member reads it, and DatabaseChanged uses Nothing to
    ''' tell that Initialize has not run yet.
    ''' </summary>
    Private _cscDatabaseLoc As CscDatabaseLocator
    ''' <summary>
    ''' Set by SetModified and cleared by Apply, which does nothing while it is False.
    ''' </summary>
    Private _changed As Boolean = False
    ''' <summary>
    ''' Highest group number offered in the group combo and listed in the group grid; recomputed
    ''' only by FillFieldTree.
    ''' </summary>
    Private _maxGroupIndex As Integer

    Public Event Changed As ChangedEventHandler

    Sub New()
        InitializeComponent()
        ' WinForms rejects a Transparent BackColor unless SupportsTransparentBackColor is enabled,
        ' so the style must be set before the colour.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = Color.Transparent
    End Sub

    Public Sub Initialize(ByVal cscLocatorDef As CscLocatorDef)
        ' CType on a reference type throws InvalidCastException if the definition's locator method
        ' is some other kind of locator.
        _cscDatabaseLoc = CType(cscLocatorDef.LocatorMethod, CscDatabaseLocator)
        InitFromLocatorDef()
    End Sub

    ''' <summary>
    ''' Rebuilds both grids from the locator, so any distance or importance text not yet applied is
    ''' replaced by the stored values.
    ''' </summary>
    Public Sub DatabaseChanged()
        If _cscDatabaseLoc IsNot Nothing Then
            InitFromLocatorDef()
        End If
    End Sub

    ''' <summary>
    ''' Treats grid row i as locator field i, matching the order in which FillFieldTree adds one row
    ''' per field. Errors are shown in the error dialog instead of being rethrown.
    ''' </summary>
    Public Sub Apply()
        Try
            If _changed Then
                Dim i As Integer
                For i = 0 To Tree_Fields.ListCount - 1
                    ' ItemData holds the row's group index, kept in step by FillFieldTree and
                    ' Tree_Fields_AfterEdit.
                    _cscDatabaseLoc.FieldGroupIndex(i) = Tree_Fields.get_ItemData(i)
                    ' Fields marked -1 (not on the document) have blank distance and importance
                    ' cells, so those cells are not parsed.
                    If _cscDatabaseLoc.FieldGroupIndex(i) >= 0 Then
                        Dim strDist As String = Tree_Fields.get_CellText(i, 2)
                        _cscDatabaseLoc.FieldDistance(i) = StringToDistance(strDist)

                        Dim strImport As String = Tree_Fields.get_CellText(i, 3)
                        _cscDatabaseLoc.FieldImportance(i) = StringToImportance(strImport)
                    End If
                Next

                Dim j As Integer
                ' Group row j holds group j+1, which FillGroupTree reads from GroupDistance(j), so
                ' the same slot is written back here.
                For j = 0 To Tree_Groups.ListCount - 1
                    Dim strDist As String = Tree_Groups.get_CellText(j, 1)
                    _cscDatabaseLoc.GroupDistance(j) = StringToDistance(strDist)
                Next

                _changed = False
                ' Raised again after committing, so listeners also see the end of the modified
                ' state.
                RaiseEvent Changed()
            End If
        Catch ex As Exception
            dlgErrorMessage.ShowErrorEx(ex, "", "")
        End Try
    End Sub

    Private Sub InitFromLocatorDef()
        ' Columns are set up before filling because the Init methods call Clear, which would also
        ' drop the rows.
        InitFieldTree()
        InitGroupTree()

        FillFieldTree()
        FillGroupTree()
    End Sub

    Private Sub SetModified()
        _changed = True
        RaiseEvent Changed()
    End Sub

    Private Sub InitFieldTree()
        Tree_Fields.Clear()
        Tree_Fields.Columns = 5
        Tree_Fields.set_ColumnText(0, My.Resources.ctlDBLocFieldProp_lng.FieldName)
        Tree_Fields.set_ColumnText(1, My.Resources.ctlDBLocFieldProp_lng.GroupIndex)
        Tree_Fields.set_ColumnText(2, My.Resources.ctlDBLocFieldProp_lng.Distance)
        Tree_Fields.set_ColumnText(3, My.Resources.ctlDBLocFieldProp_lng.Importance)
        Tree_Fields.set_ColumnText(4, My.Resources.ctlDBLocFieldProp_lng.ReplaceWithDB)

        ' Settings shared with InitGroupTree; columns 0-3 here keep their header buttons up.
        Tree_Fields.RowColText = " "
        Tree_Fields.NoFocusStyle = NoFocusStyleConstants.RowColSelect

        Tree_Fields.set_ColumnButtonRemainUp(0, True)
        Tree_Fields.set_ColumnButtonRemainUp(1, True)
        Tree_Fields.set_ColumnButtonRemainUp(2, True)
        Tree_Fields.set_ColumnButtonRemainUp(3, True)

        ' Column 1 gets a drop-down; columns 2-4 get combo editing, and all of them are started
        ' from Tree_Fields_ItemClick.
        Tree_Fields.set_ColumnStyle(1, Tree_Fields.get_ColumnStyle(1) Or TextStyleConstants.TextEditDropDown)
        Tree_Fields.set_ColumnStyle(2, Tree_Fields.get_ColumnStyle(2) Or TextStyleConstants.TextEditCombo)
        Tree_Fields.set_ColumnStyle(3, Tree_Fields.get_ColumnStyle(3) Or TextStyleConstants.TextEditCombo)
        Tree_Fields.set_ColumnStyle(4, Tree_Fields.get_ColumnStyle(4) Or TextStyleConstants.TextEditCombo)
    End Sub

    Private Sub InitGroupTree()
        Tree_Groups.Clear()
        Tree_Groups.Columns = 3
        Tree_Groups.set_ColumnText(0, My.Resources.ctlDBLocFieldProp_lng.GroupName)
        Tree_Groups.set_ColumnText(1, My.Resources.ctlDBLocFieldProp_lng.Distance)
        Tree_Groups.set_ColumnText(2, My.Resources.ctlDBLocFieldProp_lng.ContainedFields)

        Tree_Groups.RowColText = " "
        Tree_Groups.NoFocusStyle = NoFocusStyleConstants.RowColSelect

        Tree_Groups.set_ColumnButtonRemainUp(0, True)
        Tree_Groups.set_ColumnButtonRemainUp(1, True)
        Tree_Groups.set_ColumnButtonRemainUp(2, True)

        ' Groups grid is open-ended, unlike the fields grid.
        Tree_Groups.OpenEnded = True
    End Sub

    ''' <summary>
    ''' Besides filling rows, this sets _maxGroupIndex. Each on-document field counts one, and the
    ''' count is then raised to the highest group index in use. Example: fields with groups -1, 0
    ''' and 2 count 2, and the highest index is 2, so the result is 2. Fields with groups 1, 1 and 5
    ''' count 3 but end at 5.
    ''' </summary>
    Private Sub FillFieldTree()
        Dim maxGroupIndexInUse As Integer = 0

        _maxGroupIndex = 0
        Tree_Fields.Clear()
        For iFields As Integer = 0 To _cscDatabaseLoc.FieldCount - 1
            Dim index As Integer = Tree_Fields.AddItem(_cscDatabaseLoc.FieldName(iFields))
            Dim groupIndex As Integer = _cscDatabaseLoc.FieldGroupIndex(iFields)

            Dim groupIndexString As String = GroupIndexToString(groupIndex)
            Tree_Fields.set_CellText(index, 1, groupIndexString)

            ' Off-document rows are greyed and show the disabled picture; ItemData -1 later blocks
            ' editing them in Tree_Fields_ItemClick.
            If groupIndex = -1 Then
                'not on document
                Tree_Fields.set_CellForeColor(index, 0, Convert.ToUInt32(RGB(120, 120, 120)))
                Tree_Fields.set_CellForeColor(index, 1, Convert.ToUInt32(RGB(120, 120, 120)))
                Tree_Fields.set_CellPicture(index, 4, picCheckedDisabled.Image)
            Else
                Dim hitDistance As CscDBLocHitDistance = _cscDatabaseLoc.FieldDistance(iFields)
                Dim distanceString As String = DistanceToString(hitDistance)

                Dim fieldImportance As CscDBLocFieldImportance = _cscDatabaseLoc.FieldImportance(iFields)
                Dim fieldImportanceString As String = ImportanceToString(fieldImportance)

                Tree_Fields.set_CellText(index, 2, distanceString)
                Tree_Fields.set_CellText(index, 3, fieldImportanceString)

                If _cscDatabaseLoc.ReplaceFieldWithDBValues(iFields) Then
                    Tree_Fields.set_CellPicture(index, 4, picChecked.Image)
                Else
                    Tree_Fields.set_CellPicture(index, 4, picUnchecked.Image)
                End If

                ' Counts any group index other than -1, including 0 (not grouped).
                _maxGroupIndex += 1
            End If

            If groupIndex > maxGroupIndexInUse Then
                maxGroupIndexInUse = groupIndex
            End If

            ' Stored for every row, so ItemData is how the click, edit and Apply code learn a
            ' row's group index.
            Tree_Fields.set_ItemData(index, groupIndex)
        Next

        If maxGroupIndexInUse > _maxGroupIndex Then
            _maxGroupIndex = maxGroupIndexInUse
        End If

        Tree_Fields.set_ColumnWidth(0, 100.0!)
        Tree_Fields.set_ColumnWidth(1, 100.0!)
        Tree_Fields.set_ColumnWidth(2, 100.0!)
        Tree_Fields.set_ColumnWidth(3, 100.0!)
        Tree_Fields.MakeRowHeaderOptimal()

        ' Only columns 0-3 are summed, so column 4's width is not part of the horizontal extent.
        Tree_Fields.HorizontalExtent = Me.Tree_Fields.get_ColumnWidth(CShort(0)) + _
            Me.Tree_Fields.get_ColumnWidth(CShort(1)) + _
            Me.Tree_Fields.get_ColumnWidth(CShort(2)) + _
            Me.Tree_Fields.get_ColumnWidth(CShort(3))
    End Sub

    Private Sub FillGroupTree()
        Tree_Groups.Clear()
        ' Group numbers start at 1 because 0 means not grouped; row iGroup-1 shows group iGroup.
        For iGroup As Integer = 1 To _maxGroupIndex
            Dim groupIndex As String = GroupIndexToString(iGroup)
            Dim index As Integer = Tree_Groups.AddItem(groupIndex)

            Dim hitDistance As CscDBLocHitDistance = _cscDatabaseLoc.GroupDistance(iGroup - 1)
            Dim distanceString As String = DistanceToString(hitDistance)

            Dim strFieldsUsed As String = GetUsedFieldsByGroup(iGroup)
            Tree_Groups.set_CellText(index, 1, distanceString)
            Tree_Groups.set_CellText(index, 2, strFieldsUsed)

            ' ItemData 1 marks a group that has fields. Tree_Groups_ItemClick opens the distance
            ' combo only for those rows, so empty groups stay read-only.
            If strFieldsUsed.Length > 0 Then
                Tree_Groups.set_ItemData(index, 1)
            Else
                Tree_Groups.set_ItemData(index, 0)
            End If
        Next

        Tree_Groups.set_ColumnWidth(0, 100.0!)
        Tree_Groups.set_ColumnWidth(1, 100.0!)
        Tree_Groups.MakeRowHeaderOptimal()

        Tree_Groups.HorizontalExtent = Me.Tree_Groups.get_ColumnWidth(CShort(0)) + _
            Me.Tree_Groups.get_ColumnWidth(CShort(1)) + _
            Me.Tree_Groups.get_ColumnWidth(CShort(2))
    End Sub

    ''' <summary>
    ''' Joins, in field order and without spaces, the names of the fields whose stored group index
    ''' equals groupIndex, for example "Name,City"; returns "" when no field is in the group.
    ''' </summary>
    Private Function GetUsedFieldsByGroup(ByVal groupIndex As Integer) As String
        Dim strFields As String = ""

        Dim iField As Integer
        For iField = 0 To _cscDatabaseLoc.FieldCount - 1
            If _cscDatabaseLoc.FieldGroupIndex(iField) = groupIndex Then
                If strFields.Length > 0 Then
                    strFields += "," + _cscDatabaseLoc.FieldName(iField)
                Else
                    strFields += _cscDatabaseLoc.FieldName(iField)
                End If
            End If
        Next

        Return strFields
    End Function

    ''' <summary>
    ''' -1 and 0 map to their own resource texts; any other value becomes the Group text, a space
    ''' and the number, for example "Group 3".
    ''' </summary>
    Private Function GroupIndexToString(ByVal groupIndex As Integer) As String
        If groupIndex = -1 Then
            Return My.Resources.ctlDBLocFieldProp_lng.Not_present_on_document
        ElseIf groupIndex = 0 Then
            Return My.Resources.ctlDBLocFieldProp_lng.Not_grouped
        Else
            Return My.Resources.ctlDBLocFieldProp_lng.Group + " " + groupIndex.ToString
        End If
    End Function


    ''' <summary>
    ''' Searches 0 to _maxGroupIndex only, so the -1 text never matches. Unmatched text falls out of
    ''' the loop and returns the Integer default 0, the not-grouped index.
    ''' </summary>
    Private Function StringToGroupIndex(ByVal strGroupIndex As String) As Integer
        Dim iStr As Integer
        For iStr = 0 To _maxGroupIndex
            If strGroupIndex = GroupIndexToString(iStr) Then
                Return iStr
            End If
        Next
    End Function

    Private Function DistanceToString(ByVal hitDistance As CscDBLocHitDistance) As String
        Select Case hitDistance
            Case CscDBLocHitDistance.cscDBLocDistanceVeryClose
                Return My.Resources.ctlDBLocFieldProp_lng.DistanceVeryClose
            Case CscDBLocHitDistance.cscDBLocDistanceSameLine
                Return My.Resources.ctlDBLocFieldProp_lng.DistanceSameLine
            Case CscDBLocHitDistance.cscDBLocDistanceNear
                Return My.Resources.ctlDBLocFieldProp_lng.DistanceNear
            Case CscDBLocHitDistance.cscDBLocDistanceMedium
                Return My.Resources.ctlDBLocFieldProp_lng.DistanceMedium
        End Select

        ' Values not listed above give "", which is also what blank distance cells contain.
        Return ""
    End Function

    ''' <summary>
    ''' Tries every integer from 0 up to the value of cscDBLocDistanceMedium; if no text matches,
    ''' the enum value whose integer is 0 is returned as the function's default.
    ''' </summary>
    Private Function StringToDistance(ByVal strDist As String) As CscDBLocHitDistance
        Dim i As Integer
        For i = 0 To CInt(CscDBLocHitDistance.cscDBLocDistanceMedium)
            If strDist = DistanceToString(CType(i, CscDBLocHitDistance)) Then
                Return CType(i, CscDBLocHitDistance)
            End If
        Next
    End Function

    Private Function ImportanceToString(ByVal fieldImportance As CscDBLocFieldImportance) As String
        Select Case fieldImportance
            Case CscDBLocFieldImportance.cscDBLocImportanceVeryLow
                Return My.Resources.ctlDBLocFieldProp_lng.ImportanceVeryLow
            Case CscDBLocFieldImportance.cscDBLocImportanceLow
                Return My.Resources.ctlDBLocFieldProp_lng.ImportanceLow
            Case CscDBLocFieldImportance.cscDBLocImportanceNormal
                Return My.Resources.ctlDBLocFieldProp_lng.ImportanceNormal
            Case CscDBLocFieldImportance.cscDBLocImportanceHigh
                Return My.Resources.ctlDBLocFieldProp_lng.ImportanceHigh
            Case CscDBLocFieldImportance.cscDBLocImportanceMustExist
                Return My.Resources.ctlDBLocFieldProp_lng.ImportanceMustExist
        End Select

        Return ""
    End Function

    ''' <summary>
    ''' Same lookup as StringToDistance, bounded by cscDBLocImportanceMustExist and with the same
    ''' fallback to the enum value 0.
    ''' </summary>
    Private Function StringToImportance(ByVal strImportance As String) As CscDBLocFieldImportance
        Dim i As Integer
        For i = 0 To CInt(CscDBLocFieldImportance.cscDBLocImportanceMustExist)
            If strImportance = ImportanceToString(CType(i, CscDBLocFieldImportance)) Then
                Return CType(i, CscDBLocFieldImportance)
            End If
        Next
    End Function

    ''' <summary>
    ''' Builds a ";"-terminated list of every distance text, in the format StartCombo splits on ";".
    ''' </summary>
    Private Function GetDistanceComboString() As String
        Dim strDist As String = ""
        Dim iDist As Integer
        For iDist = 0 To CInt(CscDBLocHitDistance.cscDBLocDistanceMedium)
            strDist += DistanceToString(CType(iDist, CscDBLocHitDistance)) + ";"
        Next

        Return strDist
    End Function

    Private Function GetImportanceComboString() As String
        Dim strImport As String = ""
        Dim iImport As Integer
        For iImport = 0 To CInt(CscDBLocFieldImportance.cscDBLocImportanceMustExist)
            strImport += ImportanceToString(CType(iImport, CscDBLocFieldImportance)) + ";"
        Next

        Return strImport
    End Function

    ''' <summary>
    ''' Starts at 0, so the combo offers Not grouped and groups 1 to _maxGroupIndex but never the
    ''' not-present value. With _maxGroupIndex 2 it yields the texts for 0, 1 and 2, each followed
    ''' by ";".
    ''' </summary>
    Private Function GetFieldGroupComboString() As String
        Dim strDist As String = ""
        Dim iGroup As Integer
        For iGroup = 0 To _maxGroupIndex
            strDist += GroupIndexToString(iGroup) + ";"
        Next

        Return strDist
    End Function


#Region "Field Event Handler Functions"

    Private Sub Tree_Fields_ItemClick(ByVal sender As Object, ByVal e As _IMpsTreeGridEvents_ItemClickEvent) Handles Tree_Fields.ItemClick
        ' Rows with ItemData -1 (not on the document) ignore clicks, so their cells cannot be
        ' edited or toggled.
        If e.button = ButtonConstants.LeftButton And e.index >= 0 And Tree_Fields.get_ItemData(e.index) >= 0 Then
            Select Case e.colNum
                Case 1
                    'set group index combo
                    Dim strGroupIndex As String = GetFieldGroupComboString()
                    Tree_Fields.StartCombo(e.index, 1, strGroupIndex, ";")
                Case 2
                    'set distance combo
                    Dim strDist As String = GetDistanceComboString()
                    Tree_Fields.StartCombo(e.index, 2, strDist, ";")
                Case 3
                    'set importance combo
                    Dim strImport As String = GetImportanceComboString()
                    Tree_Fields.StartCombo(e.index, 3, strImport, ";")
                ' Unlike the combo columns, the replace flag is written to the locator
                ' immediately, and only for clicks inside the cell area.
                Case 4
                    If e.areaType = AreaTypeConstants.CellArea Then
                        'toggle pictures
                        If _cscDatabaseLoc.ReplaceFieldWithDBValues(e.index) Then
                            _cscDatabaseLoc.ReplaceFieldWithDBValues(e.index) = False
                            Tree_Fields.set_CellPicture(e.index, 4, picUnchecked.Image)
                        Else
                            _cscDatabaseLoc.ReplaceFieldWithDBValues(e.index) = True
                            Tree_Fields.set_CellPicture(e.index, 4, picChecked.Image)
                        End If
                        SetModified()
                    End If
            End Select
        End If
    End Sub

    Private Sub Tree_Fields_AfterEdit(ByVal sender As Object, ByVal e As _IMpsTreeGridEvents_AfterEditEvent) Handles Tree_Fields.AfterEdit
        Select Case e.colNum
            Case 1
                'set group index
                Dim iGroup As Integer = StringToGroupIndex(e.newString)
                If iGroup <> Tree_Fields.get_ItemData(e.index) Then
                    Tree_Fields.set_ItemData(e.index, iGroup)
                    _cscDatabaseLoc.FieldGroupIndex(e.index) = iGroup
                    SetModified()
                    FillGroupTree()
                End If
            ' Distance and importance edits only mark the control modified; Apply later parses the
            ' new cell text into the locator.
            Case 2
                SetModified()
            Case 3
                SetModified()
        End Select
    End Sub

    ''' <summary>
    ''' Columns 0-4 each get their own resource text; any other column gets an empty tooltip.
    ''' </summary>
    Private Sub Tree_Fields_ToolTipCell(ByVal sender As Object, ByVal e As _IMpsTreeGridEvents_ToolTipCellEvent) Handles Tree_Fields.ToolTipCell
        Dim strHelp As String = ""
        Select Case e.column
            Case 0
                strHelp = My.Resources.ctlDBLocFieldProp_lng.TooltipFieldsCol0
            Case 1
                strHelp = My.Resources.ctlDBLocFieldProp_lng.TooltipFieldsCol1
            Case 2
                strHelp = My.Resources.ctlDBLocFieldProp_lng.TooltipFieldsCol2
            Case 3
                strHelp = My.Resources.ctlDBLocFieldProp_lng.TooltipFieldsCol3
            Case 4
                strHelp = My.Resources.ctlDBLocFieldProp_lng.TooltipFieldsCol4
        End Select

        e.text = strHelp
    End Sub
#End Region

#Region "Group Event Handler Functions"

    Private Sub Tree_Groups_ItemClick(ByVal sender As Object, ByVal e As _IMpsTreeGridEvents_ItemClickEvent) Handles Tree_Groups.ItemClick
        ' Only column 1 (distance) is editable, and only for groups that contain fields.
        If e.button = ButtonConstants.LeftButton AndAlso e.colNum = 1 AndAlso e.index >= 0 AndAlso Tree_Groups.get_ItemData(e.index) > 0 Then
            'go to edit mode and set distance combo
            Dim strDist As String = GetDistanceComboString()
            Tree_Groups.StartCombo(e.index, 1, strDist, ";")
        End If
    End Sub

    Private Sub Tree_Groups_AfterEdit(ByVal sender As Object, ByVal e As _IMpsTreeGridEvents_AfterEditEvent) Handles Tree_Groups.AfterEdit
        SetModified()
        Dim strDist As String = e.newString
        ' Group row e.index corresponds to GroupDistance(e.index), following the row layout from
        ' FillGroupTree.
        _cscDatabaseLoc.GroupDistance(e.index) = StringToDistance(strDist)
    End Sub

    ''' <summary>
    ''' Columns 0-2 each get their own resource text; any other column gets an empty tooltip.
    ''' </summary>
    Private Sub Tree_Groups_ToolTipCell(ByVal sender As Object, ByVal e As _IMpsTreeGridEvents_ToolTipCellEvent) Handles Tree_Groups.ToolTipCell
        Dim strHelp As String = ""
        Select Case e.column
            Case 0
                strHelp = My.Resources.ctlDBLocFieldProp_lng.TooltipGroupsCol0
            Case 1
                strHelp = My.Resources.ctlDBLocFieldProp_lng.TooltipGroupsCol1
            Case 2
                strHelp = My.Resources.ctlDBLocFieldProp_lng.TooltipGroupsCol2
        End Select
        e.text = strHelp
    End Sub

#End Region
End Class
