' Shows the fields, buttons, tables and groups of one validation tab or folder validation panel in
' a tree grid keyed by tab index, and lets the user reorder them. Start records which parent is in
' use, and the ValidationFields, ValidationButtons, ValidationGroups and ValidationTables
' accessors read from that parent, so Start must run before anything reads them. Each move button
' swaps the tab indexes of the selected row and its neighbour on the underlying objects, then
' FillTree rebuilds the grid and reselects the moved row. The default button renumbers everything
' by on-screen position, top first and then left. Group members carry their own numbering inside
' their group, and the dialog's size is kept in the registry between uses.
Imports System.Windows.Forms
Imports Galtarix.Cascade.Project
Imports Galtarix.Mailroom.Common
Imports Galtarix.Shared
Imports Galtarix.Transformation.Shared
Imports Galtarix.Locator

''' <summary>
''' Dialog box to set tab orders on a validation tab or a folder validation panel.
''' </summary>
Public Class frmTabOrder
	''' <summary>
	''' Raised after each swap with the collection index and type string of both swapped entries;
	''' for group members the indexes are packed tags (group index times 10000 plus member index).
	''' </summary>
	Public Event TabIndecesChanged(ByVal index1 As Integer, ByVal type1 As String, ByVal index2 As Integer, ByVal type2 As String)
	''' <summary>
	''' Raised from the caret handler with the current row's tag and type string, so for a group
	''' member the tag is the packed value.
	''' </summary>
	Public Event SelectionChanged(ByVal index1 As Integer, ByVal type1 As String)
	''' <summary>
	''' Raised once after the default order has been applied to every item and group member.
	''' </summary>
	Public Event AllTabIndecesChanged()

	Private Const CONTEXTID As Integer = 3001

    ''' <summary>
    ''' Start sets only one of these two fields; the other is Nothing, and _parentType tells the
    ''' accessors which one to read.
    ''' </summary>
    Private _cscValidationTab As CscValidationTab
    Private _cscFolderValidationPanel As CscFolderValidationPanel
	''' <summary>
	''' Tables are only listed or swapped when this is Tab; with Folder, ValidationTables returns
	''' Nothing.
	''' </summary>
	Private _parentType As ParentType = ParentType.Tab

	''' <summary>
	''' Prefix for the ".Height" and ".Width" value names that Start reads and FormClosing writes.
	''' </summary>
	Private Const REG_NAME As String = "frmTabOrder"

    Private Enum ParentType

        Tab
		Folder
	End Enum


	''' <summary>
	''' Displays the tab order dialog and allows the user to check or set the tab order for a validation tab.
	''' </summary>
    ''' <param name="ownerWindow">Window handle of owner window.</param>
    ''' <param name="oValTab">CscValidationTab object containing the validation fields, buttons and groups.</param>
    Public Function [Start](ByVal ownerWindow As IWin32Window, ByVal oValTab As CscValidationTab) As DialogResult

        ' The parent must be set before InitControls, because FillTree reads every collection
        ' through the accessors.
        _parentType = ParentType.Tab
        _cscValidationTab = oValTab
        _cscFolderValidationPanel = Nothing
        InitControls()

        Dim origHeight As Integer
        Dim origWidth As Integer

        Text = String.Format(My.Resources.frmTabOrder_lng.DefineSequence, oValTab.Text)
        ' The current size is passed as the default, so with no saved value the size stays as it
        ' is; CInt raises an exception if the stored text is not numeric.
        origHeight = CInt(Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_NAME & ".Height", Me.Height.ToString))
		origWidth = CInt(Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_NAME & ".Width", Me.Width.ToString))
		
		If Me.Height <> origHeight Then
			Me.Height = origHeight
		End If
		If Me.Width <> origWidth Then
			Me.Width = origWidth
		End If

		' Shown modally; tab index changes are written to the objects as the user moves rows, not
		' when the dialog closes.
		Return ShowDialog(ownerWindow)
	End Function

	''' <summary>
	''' Displays the tab order dialog and allows the user to check or set the tab order for a folder validation panel.
	''' </summary>
    ''' <param name="ownerWindow">Window handle of owner window.</param>
    ''' <param name="oValPanel">CscValidationFolderPanel object containing the validation fields, buttons and groups.</param>
    Public Function [Start](ByVal ownerWindow As IWin32Window, ByVal oValPanel As CscFolderValidationPanel) As DialogResult

        ' Same steps as the tab overload, except the caption is not changed here.
        _parentType = ParentType.Folder
        _cscValidationTab = Nothing
        _cscFolderValidationPanel = oValPanel
        InitControls()

        Dim origHeight As Integer
        Dim origWidth As Integer

        origHeight = CInt(Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_NAME & ".Height", Me.Height.ToString))
        origWidth = CInt(Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_NAME & ".Width", Me.Width.ToString))

        If Me.Height <> origHeight Then
            Me.Height = origHeight
        End If
        If Me.Width <> origWidth Then
            Me.Width = origWidth
        End If

        Return ShowDialog(ownerWindow)
    End Function
    ''' <summary>
    ''' All four accessors switch on _parentType, so they are only meaningful after Start has
    ''' assigned the matching parent.
    ''' </summary>
    Private Function ValidationFields() As CscValidationFields

        If _parentType = ParentType.Folder Then
            Return _cscFolderValidationPanel.ValidationFields
        End If

        Return _cscValidationTab.ValidationFields
    End Function

    Private Function ValidationButtons() As CscValidationButtons

        If _parentType = ParentType.Folder Then
            Return _cscFolderValidationPanel.ValidationButtons
        End If

        Return _cscValidationTab.ValidationButtons
    End Function

    Private Function ValidationGroups() As CscValidationGroups

        If _parentType = ParentType.Folder Then
            Return _cscFolderValidationPanel.ValidationGroups
        End If

        Return _cscValidationTab.ValidationGroups
    End Function

    ''' <summary>
    ''' For a folder panel this returns Nothing, so each caller checks _parentType before it touches
    ''' tables.
    ''' </summary>
    Private Function ValidationTables() As CscValidationTables

        If _parentType = ParentType.Folder Then
            Return Nothing
        End If

        Return _cscValidationTab.ValidationTables
    
    End Function

	''' <summary>
	''' Column 0 holds the tab index as text, which FillTree searches and sorts on; column 1 holds
	''' the name and icon.
	''' </summary>
	Private Sub InitTree()

		' set up the treegrid for columns & column names
		Me.FieldList.Clear()
		Me.FieldList.Columns = 2
		Me.FieldList.ColumnText(0) = My.Resources.frmTabOrder_lng.TabIndex
		Me.FieldList.ColumnText(1) = My.Resources.frmTabOrder_lng.Fields___Groups
		Me.FieldList.RowHeaderAppearance = Memphis.TreeGrid.RowHeaderAppearanceConstants.nmpshdrNone
		Me.FieldList.OpenEnded = True

	End Sub

	''' <summary>
	''' Both move buttons start disabled; the caret handler that FillTree calls at its end enables
	''' them as the selected row allows.
	''' </summary>
	Private Sub InitControls()

		btnUp.Enabled = False
		btnDown.Enabled = False

		InitTree()
		FillTree()

	End Sub

	''' <summary>
	''' Each row stores its collection index in ItemDataTag, its type in ItemDataString ("FIELD",
	''' "BUTTON", "TABLE", "GROUP", "GROUPFIELD" or "GROUPBUTTON") and a numeric tab index in
	''' ItemDataFloat. An index of -2 means select the last row.
	''' </summary>
	Private Sub FillTree(Optional ByVal index As Integer = -2)
		Dim iIdxDetail As Integer
		Dim iIdxMain As Integer
		Dim iIdxTemp As Integer
		Dim iIdxParent As Integer
		Dim j As Integer
		Dim i As Integer
		Dim iTabIndex As Integer
		Dim iTabIndexTmp As Integer
		Dim cscFieldCur As CscValidationField
		Dim cscButtonCur As CscValidationButton

		' Redraw stays suspended until the whole list is rebuilt and sorted.
		Me.FieldList.BulkUpdate = True
		Me.FieldList.Clear()
		' Top-level fields are read in tab index order through ItemByTabIndex.
		For i = 0 To Me.ValidationFields.Count - 1
			iIdxTemp = Me.FieldList.AddItem(Me.ValidationFields.ItemByTabIndex(i).TabIndex.ToString)
			Me.FieldList.CellText(iIdxTemp, 1) = Me.ValidationFields.ItemByTabIndex(i).FieldName
			Me.FieldList.ItemDataTag(iIdxTemp) = Me.ValidationFields.ItemByTabIndex(i).Index
			Me.FieldList.ItemDataString(iIdxTemp) = "FIELD"
			Me.FieldList.ItemDataFloat(iIdxTemp) = Me.ValidationFields.ItemByTabIndex(i).TabIndex
			Me.FieldList.CellPicture(iIdxTemp, 1) = Me.picField.Image
		Next

		For i = 0 To Me.ValidationButtons.Count - 1
			iIdxTemp = Me.FieldList.AddItem(Me.ValidationButtons.ItemByTabIndex(i).TabIndex.ToString)
			Me.FieldList.CellText(iIdxTemp, 1) = Me.ValidationButtons.ItemByTabIndex(i).Name
			Me.FieldList.ItemDataTag(iIdxTemp) = Me.ValidationButtons.ItemByTabIndex(i).Index
			Me.FieldList.ItemDataString(iIdxTemp) = "BUTTON"
			Me.FieldList.ItemDataFloat(iIdxTemp) = Me.ValidationButtons.ItemByTabIndex(i).TabIndex
			Me.FieldList.CellPicture(iIdxTemp, 1) = Me.picButton.Image
		Next

		' Tables exist only on a validation tab.
		If _parentType = ParentType.Tab Then
			For i = 0 To Me.ValidationTables.Count - 1
				iIdxTemp = Me.FieldList.AddItem(Me.ValidationTables.ItemByTabIndex(i).TabIndex.ToString)
				Me.FieldList.CellText(iIdxTemp, 1) = Me.ValidationTables.ItemByTabIndex(i).FieldName
				Me.FieldList.ItemDataTag(iIdxTemp) = Me.ValidationTables.ItemByTabIndex(i).Index
				Me.FieldList.ItemDataString(iIdxTemp) = "TABLE"
				Me.FieldList.ItemDataFloat(iIdxTemp) = Me.ValidationTables.ItemByTabIndex(i).TabIndex
				Me.FieldList.CellPicture(iIdxTemp, 1) = Me.picTable.Image
			Next
		End If

		For i = 0 To Me.ValidationGroups.Count - 1
            iTabIndexTmp = Me.ValidationGroups.ItemByTabIndex(i).TabIndex
            ' The group row is inserted at the row that FindStringExact finds whose column 0 text
            ' is one less than the group's tab index; for example, a group with tab index 4 is
            ' placed at the row showing "3".
            iIdxMain = Me.FieldList.InsertItem(Me.FieldList.FindStringExact(, 0, CStr(iTabIndexTmp - 1)), CStr(iTabIndexTmp))
			Me.FieldList.CellText(iIdxMain, 1) = Me.ValidationGroups.ItemByTabIndex(i).Text
			Me.FieldList.ItemDataTag(iIdxMain) = Me.ValidationGroups.ItemByTabIndex(i).Index
			Me.FieldList.ItemDataString(iIdxMain) = "GROUP"
			Me.FieldList.ItemDataFloat(iIdxMain) = iTabIndexTmp
			Me.FieldList.CellPicture(iIdxMain, 1) = Me.picGroup.Image

			iIdxParent = iIdxMain
			For j = 0 To Me.ValidationGroups.ItemByTabIndex(i).ValidationFields.Count - 1
				cscFieldCur = Me.ValidationGroups.ItemByTabIndex(i).ValidationFields.ItemByTabIndex(j)
				iTabIndex = cscFieldCur.TabIndex
				' Each member goes right after the group row and its members so far; a group at
				' row 5 that already has 2 members gets the next one at row 8.
				iIdxDetail = Me.FieldList.InsertItem(iIdxParent + Me.FieldList.DependentCount(iIdxParent) + 1, iTabIndex.ToString)
				' Level 1 makes the row a dependent of the group row above it, which
				' DependentCount and ParentItem rely on.
				Me.FieldList.ItemLevel(iIdxDetail) = 1
				Me.FieldList.CellText(iIdxDetail, 1) = cscFieldCur.FieldName
				' The group index is packed above the member index: member 3 of group 2 gets the
				' tag 20003, which SwapItems splits with division and Mod by 10000.
				Me.FieldList.ItemDataTag(iIdxDetail) = cscFieldCur.Index + 10000 * Me.ValidationGroups.ItemByTabIndex(i).Index
				Me.FieldList.ItemDataString(iIdxDetail) = "GROUPFIELD"
				' The member's tab index becomes a fraction of the group's, e.g. group 4, member 3
				' gives 4.003.
				Me.FieldList.ItemDataFloat(iIdxDetail) = iTabIndexTmp + iTabIndex / 1000
				Me.FieldList.CellPicture(iIdxDetail, 1) = CType(Me.picField.Image, Drawing.Image)
			Next

			For j = 0 To Me.ValidationGroups.ItemByTabIndex(i).ValidationButtons.Count - 1
				cscButtonCur = Me.ValidationGroups.ItemByTabIndex(i).ValidationButtons.ItemByTabIndex(j)
				iTabIndex = cscButtonCur.TabIndex
				iIdxDetail = Me.FieldList.InsertItem(iIdxParent + Me.FieldList.DependentCount(iIdxParent) + 1, iTabIndex.ToString)
				Me.FieldList.ItemLevel(iIdxDetail) = 1
				Me.FieldList.CellText(iIdxDetail, 1) = cscButtonCur.Name
				Me.FieldList.ItemDataTag(iIdxDetail) = cscButtonCur.Index + 10000 * Me.ValidationGroups.ItemByTabIndex(i).Index
				Me.FieldList.ItemDataString(iIdxDetail) = "GROUPBUTTON"
				Me.FieldList.ItemDataFloat(iIdxDetail) = iTabIndexTmp + iTabIndex / 1000
				Me.FieldList.CellPicture(iIdxDetail, 1) = CType(Me.picButton.Image, Drawing.Image)
			Next
		Next
		' The top-level rows are sorted on column 0 first, then the dependents of every row that
		' has any.
		Me.FieldList.SortDependents(, 0, Memphis.TreeGrid.SortTypeConstants.sysimgSortTypeDescending)
		For j = 0 To Me.FieldList.ListCount - 1
			If Me.FieldList.DependentCount(j) > 0 Then
				Me.FieldList.SortDependents(j, 0, Memphis.TreeGrid.SortTypeConstants.sysimgSortTypeDescending)
			End If
		Next
		' -2 is the sentinel for "no row given", which selects the last row.
		If index = -2 Then
			index = Me.FieldList.ListCount - 1
		End If
		Me.FieldList.BulkUpdate = False
		Me.FieldList.Selected(index) = True
		Me.FieldList.ListIndex = index
		' The caret handler is called directly so the button states and SelectionChanged are
		' refreshed after every rebuild.
		FieldList_CaretChange(FieldList, New Memphis.TreeGrid._IMpsTreeGridEvents_CaretChangeEvent(index))
	End Sub

	Private Sub FieldList_CaretChange(ByVal sender As System.Object, ByVal e As Memphis.TreeGrid._IMpsTreeGridEvents_CaretChangeEvent) Handles FieldList.CaretChange
		'fires when the ListIndex property changes

		btnUp.Enabled = True
		btnDown.Enabled = True

		' The first row cannot move up and the last cannot move down; with no selection the
		' handler stops before indexing any row.
		If FieldList.ListIndex <= 0 Then btnUp.Enabled = False
		If FieldList.ListIndex = FieldList.ListCount - 1 Then btnDown.Enabled = False
		If FieldList.ListIndex < 0 Then Exit Sub

        'Disable down button if we selected the last group
        If FieldList.ItemDataString(FieldList.ListIndex) = "GROUP" AndAlso _
           FieldList.ListCount - 1 = FieldList.ListIndex + FieldList.DependentCount(FieldList.ListIndex) Then
            ' For example, a group at row 6 with 3 members in a 10-row list ends at row 9, so no
            ' top-level row follows it.
            btnDown.Enabled = False
        End If

		' A member cannot move onto its own group row or onto a top-level row after its group, so
		' moves stay within one group.
		If FieldList.ItemLevel(FieldList.ListIndex) = 1 Then
			'If selected element is a dependent, then enables only if it's depends on the same  or more different groups depends on between it and it's parent.
			If FieldList.ListIndex > 0 AndAlso FieldList.ItemLevel(FieldList.ListIndex - 1) = 0 Then btnUp.Enabled = False
			If FieldList.ListIndex < FieldList.ListCount - 1 AndAlso FieldList.ItemLevel(FieldList.ListIndex + 1) = 0 Then btnDown.Enabled = False
		End If

		RaiseEvent SelectionChanged(CInt(Me.FieldList.ItemDataTag(Me.FieldList.ListIndex)), Me.FieldList.ItemDataString(Me.FieldList.ListIndex))

	End Sub

	''' <summary>
	''' Down passes +1 as the row distance; Up passes -1.
	''' </summary>
	Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
		SwapItems(1)
	End Sub

	Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
		SwapItems(-1)
	End Sub

	''' <summary>
	''' Swaps the tab index of the selected row with the row prevIndexDistance away (or with the
	''' group that row belongs to). It also sets i, the row offset where the moved item will sit
	''' after FillTree rebuilds the grid, so that it stays selected.
	''' </summary>
	Private Sub SwapItems(ByVal prevIndexDistance As Integer)
		Dim iIndexCur As Integer
		Dim iTabIndexCur As Integer
		Dim iIndexNext As Integer
		Dim iTabIndexNext As Integer
		Dim sTypeCur As String
		Dim sTypeNext As String
		Dim i As Integer

		' A top-level field, button or table is selected.
		If Me.FieldList.ItemDataString(Me.FieldList.ListIndex) = "BUTTON" Or Me.FieldList.ItemDataString(Me.FieldList.ListIndex) = "FIELD" Or Me.FieldList.ItemDataString(Me.FieldList.ListIndex) = "TABLE" Then
			iIndexCur = CInt(Me.FieldList.ItemDataTag(Me.FieldList.ListIndex))
			sTypeCur = Me.FieldList.ItemDataString(Me.FieldList.ListIndex)
			If sTypeCur = "FIELD" Then
				iTabIndexCur = Me.ValidationFields.ItemByIndex(iIndexCur).TabIndex
			End If
			If sTypeCur = "BUTTON" Then
				iTabIndexCur = Me.ValidationButtons.ItemByIndex(iIndexCur).TabIndex
			End If
			If sTypeCur = "TABLE" Then
				iTabIndexCur = Me.ValidationTables.ItemByIndex(iIndexCur).TabIndex
			End If

			' The neighbour is another plain top-level entry, so the two tab indexes are exchanged
			' directly and the moved row shifts by one.
			If Me.FieldList.ItemDataString(Me.FieldList.ListIndex + prevIndexDistance) = "FIELD" Or Me.FieldList.ItemDataString(Me.FieldList.ListIndex + prevIndexDistance) = "BUTTON" Or Me.FieldList.ItemDataString(Me.FieldList.ListIndex + prevIndexDistance) = "TABLE" Then
				iIndexNext = CInt(Me.FieldList.ItemDataTag(Me.FieldList.ListIndex + prevIndexDistance))
				sTypeNext = Me.FieldList.ItemDataString(Me.FieldList.ListIndex + prevIndexDistance)
				If sTypeCur = "FIELD" And sTypeNext = "FIELD" Then
					Me.ValidationFields.ItemByIndex(iIndexCur).TabIndex = Me.ValidationFields.ItemByIndex(iIndexNext).TabIndex
					Me.ValidationFields.ItemByIndex(iIndexNext).TabIndex = iTabIndexCur
				ElseIf sTypeCur = "FIELD" And sTypeNext = "TABLE" And _parentType = ParentType.Tab Then
					Me.ValidationFields.ItemByIndex(iIndexCur).TabIndex = Me.ValidationTables.ItemByIndex(iIndexNext).TabIndex
					Me.ValidationTables.ItemByIndex(iIndexNext).TabIndex = iTabIndexCur
				ElseIf sTypeCur = "FIELD" And sTypeNext = "BUTTON" Then
					Me.ValidationFields.ItemByIndex(iIndexCur).TabIndex = Me.ValidationButtons.ItemByIndex(iIndexNext).TabIndex
					Me.ValidationButtons.ItemByIndex(iIndexNext).TabIndex = iTabIndexCur
				ElseIf sTypeCur = "BUTTON" And sTypeNext = "BUTTON" Then
					Me.ValidationButtons.ItemByIndex(iIndexCur).TabIndex = Me.ValidationButtons.ItemByIndex(iIndexNext).TabIndex
					Me.ValidationButtons.ItemByIndex(iIndexNext).TabIndex = iTabIndexCur
				ElseIf sTypeCur = "BUTTON" And sTypeNext = "FIELD" Then
					Me.ValidationButtons.ItemByIndex(iIndexCur).TabIndex = Me.ValidationFields.ItemByIndex(iIndexNext).TabIndex
					Me.ValidationFields.ItemByIndex(iIndexNext).TabIndex = iTabIndexCur
				ElseIf sTypeCur = "BUTTON" And sTypeNext = "TABLE" And _parentType = ParentType.Tab Then
					Me.ValidationButtons.ItemByIndex(iIndexCur).TabIndex = Me.ValidationTables.ItemByIndex(iIndexNext).TabIndex
					Me.ValidationTables.ItemByIndex(iIndexNext).TabIndex = iTabIndexCur
				ElseIf sTypeCur = "TABLE" And sTypeNext = "TABLE" And _parentType = ParentType.Tab Then
					Me.ValidationTables.ItemByIndex(iIndexCur).TabIndex = Me.ValidationTables.ItemByIndex(iIndexNext).TabIndex
					Me.ValidationTables.ItemByIndex(iIndexNext).TabIndex = iTabIndexCur
				ElseIf sTypeCur = "TABLE" And sTypeNext = "FIELD" And _parentType = ParentType.Tab Then
					Me.ValidationTables.ItemByIndex(iIndexCur).TabIndex = Me.ValidationFields.ItemByIndex(iIndexNext).TabIndex
					Me.ValidationFields.ItemByIndex(iIndexNext).TabIndex = iTabIndexCur
				ElseIf sTypeCur = "TABLE" And sTypeNext = "BUTTON" And _parentType = ParentType.Tab Then
					Me.ValidationTables.ItemByIndex(iIndexCur).TabIndex = Me.ValidationButtons.ItemByIndex(iIndexNext).TabIndex
					Me.ValidationButtons.ItemByIndex(iIndexNext).TabIndex = iTabIndexCur
				End If
				i = prevIndexDistance
			Else
				' The neighbour belongs to a group, either as the group row itself or, when moving
				' up, as the group's last member.
				If Me.FieldList.ItemDataString(Me.FieldList.ListIndex + prevIndexDistance) = "GROUP" Then
					iIndexNext = CInt(Me.FieldList.ItemDataTag(Me.FieldList.ListIndex + prevIndexDistance))
					' Moving down past a group skips its members: at row 3 with a group at row 4
					' that has 2 members, i is 3, and after the rebuild the item sits at row 6
					' below the group's block.
					i = prevIndexDistance + Me.FieldList.DependentCount(Me.FieldList.ListIndex + prevIndexDistance)
				ElseIf Me.FieldList.ItemDataString(Me.FieldList.ListIndex + prevIndexDistance) = "GROUPFIELD" Or Me.FieldList.ItemDataString(Me.FieldList.ListIndex + prevIndexDistance) = "GROUPBUTTON" Then
					iIndexNext = CInt(Me.FieldList.ItemDataTag(Me.FieldList.ParentItem(Me.FieldList.ListIndex + prevIndexDistance)))
					' Moving up lands on the group row; from row 7 with the group at row 4, i is
					' -3, so the item is selected at row 4 ahead of the group.
					i = Me.FieldList.ParentItem(Me.FieldList.ListIndex + prevIndexDistance) - Me.FieldList.ListIndex
				End If

				sTypeNext = "GROUP"
				If sTypeCur = "FIELD" Then
					' Only the item and the group row exchange tab indexes; the members keep their
					' numbers, which count within the group.
					Me.ValidationFields.ItemByIndex(iIndexCur).TabIndex = Me.ValidationGroups.ItemByIndex(iIndexNext).TabIndex
				ElseIf sTypeCur = "BUTTON" Then
					Me.ValidationButtons.ItemByIndex(iIndexCur).TabIndex = Me.ValidationGroups.ItemByIndex(iIndexNext).TabIndex
				ElseIf sTypeCur = "TABLE" And _parentType = ParentType.Tab Then
					Me.ValidationTables.ItemByIndex(iIndexCur).TabIndex = Me.ValidationGroups.ItemByIndex(iIndexNext).TabIndex
				End If
				Me.ValidationGroups.ItemByIndex(iIndexNext).TabIndex = iTabIndexCur
			End If
		ElseIf Me.FieldList.ItemDataString(Me.FieldList.ListIndex) = "GROUP" Then
			iIndexCur = CInt(Me.FieldList.ItemDataTag(Me.FieldList.ListIndex))
			If prevIndexDistance > 0 Then
				' Moving down skips the group's own members to reach the next top-level row, and i
				' becomes 1 plus that row's member count. For example, group A at row 2 with 2
				' members and group B after it with 2 members: i is 3, and A is reselected at row
				' 5.
				i = Me.FieldList.DependentCount(Me.FieldList.ListIndex)
				iIndexNext = CInt(Me.FieldList.ItemDataTag(Me.FieldList.ListIndex + i + 1))
				sTypeNext = Me.FieldList.ItemDataString(Me.FieldList.ListIndex + i + 1)
				i = prevIndexDistance + Me.FieldList.DependentCount(Me.FieldList.ListIndex + i + 1)
			Else
				sTypeNext = Me.FieldList.ItemDataString(Me.FieldList.ListIndex + prevIndexDistance)
				' The row above is a member of another group, so the swap partner is that group's
				' row, and the offset is the distance back to it.
				If sTypeNext = "GROUPFIELD" Or sTypeNext = "GROUPBUTTON" Then
					Dim iParent As Integer
					iParent = Me.FieldList.ParentItem(Me.FieldList.ListIndex + prevIndexDistance)
					iIndexNext = CInt(Me.FieldList.ItemDataTag(iParent))
					i = iParent - Me.FieldList.ListIndex
					sTypeNext = "GROUP"
				Else
					iIndexNext = CInt(Me.FieldList.ItemDataTag(Me.FieldList.ListIndex + prevIndexDistance))
					i = prevIndexDistance
				End If
			End If
			sTypeCur = "GROUP"
			iTabIndexCur = Me.ValidationGroups.ItemByIndex(iIndexCur).TabIndex
			If sTypeNext = "FIELD" Then
				Me.ValidationGroups.ItemByIndex(iIndexCur).TabIndex = Me.ValidationFields.ItemByIndex(iIndexNext).TabIndex
				Me.ValidationFields.ItemByIndex(iIndexNext).TabIndex = iTabIndexCur
			ElseIf sTypeNext = "BUTTON" Then
				Me.ValidationGroups.ItemByIndex(iIndexCur).TabIndex = Me.ValidationButtons.ItemByIndex(iIndexNext).TabIndex
				Me.ValidationButtons.ItemByIndex(iIndexNext).TabIndex = iTabIndexCur
			ElseIf sTypeNext = "TABLE" And _parentType = ParentType.Tab Then
				Me.ValidationGroups.ItemByIndex(iIndexCur).TabIndex = Me.ValidationTables.ItemByIndex(iIndexNext).TabIndex
				Me.ValidationTables.ItemByIndex(iIndexNext).TabIndex = iTabIndexCur
			ElseIf sTypeNext = "GROUP" Then
				Me.ValidationGroups.ItemByIndex(iIndexCur).TabIndex = Me.ValidationGroups.ItemByIndex(iIndexNext).TabIndex
				Me.ValidationGroups.ItemByIndex(iIndexNext).TabIndex = iTabIndexCur
			End If
		Else
			' A group member is selected; the caret handler only enables the move when the
			' neighbour is also a level 1 row, which is then a member of the same group.
			sTypeCur = Me.FieldList.ItemDataString(Me.FieldList.ListIndex)
			sTypeNext = Me.FieldList.ItemDataString(Me.FieldList.ListIndex + prevIndexDistance)

			Dim iGrpIndex As Integer
			' The group index is recovered from the packed tag: 20003 divided by 10000 gives 2.
			iGrpIndex = CInt((CInt(Me.FieldList.ItemDataTag(Me.FieldList.ListIndex))) / 10000)

			Dim iIndexCurIncrLevel As Integer
			Dim iIndexNextIncrLevel As Integer
			iIndexCurIncrLevel = CInt(Me.FieldList.ItemDataTag(Me.FieldList.ListIndex))
			iIndexNextIncrLevel = CInt(Me.FieldList.ItemDataTag(Me.FieldList.ListIndex + prevIndexDistance))

			' Mod 10000 gives the member index within the group: 20003 gives 3.
			iIndexCur = iIndexCurIncrLevel Mod 10000
			iIndexNext = iIndexNextIncrLevel Mod 10000

			If sTypeCur = "GROUPFIELD" Then
				iTabIndexCur = Me.ValidationGroups.ItemByIndex(iGrpIndex).ValidationFields.ItemByIndex(iIndexCur).TabIndex
			End If
			If sTypeCur = "GROUPBUTTON" Then
				iTabIndexCur = Me.ValidationGroups.ItemByIndex(iGrpIndex).ValidationButtons.ItemByIndex(iIndexCur).TabIndex
			End If

			If sTypeCur = "GROUPFIELD" And sTypeNext = "GROUPFIELD" Then
				Me.ValidationGroups.ItemByIndex(iGrpIndex).ValidationFields.ItemByIndex(iIndexCur).TabIndex = Me.ValidationGroups.ItemByIndex(iGrpIndex).ValidationFields.ItemByIndex(iIndexNext).TabIndex
				Me.ValidationGroups.ItemByIndex(iGrpIndex).ValidationFields.ItemByIndex(iIndexNext).TabIndex = iTabIndexCur
			ElseIf sTypeCur = "GROUPFIELD" And sTypeNext = "GROUPBUTTON" Then
				Me.ValidationGroups.ItemByIndex(iGrpIndex).ValidationFields.ItemByIndex(iIndexCur).TabIndex = Me.ValidationGroups.ItemByIndex(iGrpIndex).ValidationButtons.ItemByIndex(iIndexNext).TabIndex
				Me.ValidationGroups.ItemByIndex(iGrpIndex).ValidationButtons.ItemByIndex(iIndexNext).TabIndex = iTabIndexCur
			ElseIf sTypeCur = "GROUPBUTTON" And sTypeNext = "GROUPBUTTON" Then
				Me.ValidationGroups.ItemByIndex(iGrpIndex).ValidationButtons.ItemByIndex(iIndexCur).TabIndex = Me.ValidationGroups.ItemByIndex(iGrpIndex).ValidationButtons.ItemByIndex(iIndexNext).TabIndex
				Me.ValidationGroups.ItemByIndex(iGrpIndex).ValidationButtons.ItemByIndex(iIndexNext).TabIndex = iTabIndexCur
			ElseIf sTypeCur = "GROUPBUTTON" And sTypeNext = "GROUPFIELD" Then
				Me.ValidationGroups.ItemByIndex(iGrpIndex).ValidationButtons.ItemByIndex(iIndexCur).TabIndex = Me.ValidationGroups.ItemByIndex(iGrpIndex).ValidationFields.ItemByIndex(iIndexNext).TabIndex
				Me.ValidationGroups.ItemByIndex(iGrpIndex).ValidationFields.ItemByIndex(iIndexNext).TabIndex = iTabIndexCur
			End If

            ' Member swaps always move the selection by exactly one row.
            i = prevIndexDistance
            btnDown.Enabled = False
            btnUp.Enabled = False
            FillTree(i + Me.FieldList.ListIndex)
            ' Member swaps report the packed tags, so listeners can tell which group is affected.
            RaiseEvent TabIndecesChanged(iIndexCurIncrLevel, sTypeCur, iIndexNextIncrLevel, sTypeNext)
			Exit Sub
		End If
		' The buttons are disabled before the rebuild; FillTree's call to the caret handler
		' enables them again as the new row allows.
		btnDown.Enabled = False
		btnUp.Enabled = False
		FillTree(i + Me.FieldList.ListIndex)
		RaiseEvent TabIndecesChanged(iIndexCur, sTypeCur, iIndexNext, sTypeNext)
	End Sub


	''' <summary>
	''' Asks for confirmation, then collects every top-level item with its position and orders them
	''' through InsertItem. It numbers them from 1 in that order, renumbers each group's members the
	''' same way, and rebuilds the grid.
	''' </summary>
	Private Sub btnDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDefault.Click

		Dim lRetVal As MsgBoxResult
		Dim objItems As List(Of CItem)
		Dim i As Integer
		Dim objItem As CItem

		lRetVal = MsgBox(My.Resources.frmTabOrder_lng.Are_you_sure_you_want_to_apply_the_default_Tab_order_to_this_form_, MsgBoxStyle.YesNoCancel, m_sMsgBoxTitle)
		' Both No and Cancel leave the current order unchanged.
		If lRetVal <> MsgBoxResult.Yes Then Exit Sub

		objItems = New List(Of CItem)

		For i = 0 To Me.ValidationFields.Count - 1
			objItem = New CItem
			objItem.Type = "FIELD"
			objItem.Index = Me.ValidationFields.ItemByIndex(i).Index
			objItem.Left = Me.ValidationFields.ItemByIndex(i).Left
			objItem.Top = Me.ValidationFields.ItemByIndex(i).Top
			InsertItem(objItems, objItem)
		Next

		For i = 0 To Me.ValidationButtons.Count - 1
			objItem = New CItem
			objItem.Type = "BUTTON"
			objItem.Index = Me.ValidationButtons.ItemByIndex(i).Index
			objItem.Left = Me.ValidationButtons.ItemByIndex(i).Left
			objItem.Top = Me.ValidationButtons.ItemByIndex(i).Top
			InsertItem(objItems, objItem)
		Next

		If _parentType = ParentType.Tab Then
			For i = 0 To Me.ValidationTables.Count - 1
				objItem = New CItem
				objItem.Type = "TABLE"
				objItem.Index = Me.ValidationTables.ItemByIndex(i).Index
				objItem.Left = Me.ValidationTables.ItemByIndex(i).Left
				objItem.Top = Me.ValidationTables.ItemByIndex(i).Top
				InsertItem(objItems, objItem)
			Next
		End If

		For i = 0 To Me.ValidationGroups.Count - 1
			objItem = New CItem
			objItem.Type = "GROUP"
			objItem.Index = Me.ValidationGroups.ItemByIndex(i).Index
			objItem.Left = Me.ValidationGroups.ItemByIndex(i).Left
			objItem.Top = Me.ValidationGroups.ItemByIndex(i).Top
			InsertItem(objItems, objItem)
		Next

		For i = 0 To objItems.Count - 1
			objItem = objItems.Item(i)
			If objItem.Type = "FIELD" Then
				' Tab indexes are numbered from 1 in position order.
				Me.ValidationFields.ItemByIndex(objItem.Index).TabIndex = i + 1
			ElseIf objItem.Type = "BUTTON" Then
				Me.ValidationButtons.ItemByIndex(objItem.Index).TabIndex = i + 1
			ElseIf objItem.Type = "TABLE" And _parentType = ParentType.Tab Then
				Me.ValidationTables.ItemByIndex(objItem.Index).TabIndex = i + 1
			Else
				Me.ValidationGroups.ItemByIndex(objItem.Index).TabIndex = i + 1
			End If
		Next
        Dim cscValidationGroup As CscValidationGroup
		' Member numbering is independent of the top-level numbers; each group's members start at
		' 1 again.
		For i = 0 To Me.ValidationGroups.Count - 1
            cscValidationGroup = Me.ValidationGroups.ItemByIndex(i)
            SortGroup(cscValidationGroup)
		Next
		' The rebuild keeps the row number that was selected, although that row may now show a
		' different item.
		FillTree(Me.FieldList.ListIndex)

		RaiseEvent AllTabIndecesChanged()
	End Sub

    ''' <summary>
    ''' Numbers the members of one group from 1 by their position, top first and then left, mixing
    ''' fields and buttons in a single sequence.
    ''' </summary>
    Public Sub SortGroup(ByRef cscValidationGroup As CscValidationGroup)

		Dim objItems As List(Of CItem)
		Dim i As Integer
		Dim objItem As CItem

        objItems = New List(Of CItem)

		For i = 0 To cscValidationGroup.ValidationFields.Count - 1
			objItem = New CItem
			objItem.Type = "GROUPFIELD"
            objItem.Index = cscValidationGroup.ValidationFields.ItemByIndex(i).Index
            objItem.Left = cscValidationGroup.ValidationFields.ItemByIndex(i).Left
            objItem.Top = cscValidationGroup.ValidationFields.ItemByIndex(i).Top
			InsertItem(objItems, objItem)
		Next

        For i = 0 To cscValidationGroup.ValidationButtons.Count - 1
			objItem = New CItem
			objItem.Type = "GROUPBUTTON"
            objItem.Index = cscValidationGroup.ValidationButtons.ItemByIndex(i).Index
            objItem.Left = cscValidationGroup.ValidationButtons.ItemByIndex(i).Left
            objItem.Top = cscValidationGroup.ValidationButtons.ItemByIndex(i).Top
			InsertItem(objItems, objItem)
		Next

		For i = 0 To objItems.Count - 1
			objItem = objItems.Item(i)
			If objItem.Type = "GROUPFIELD" Then
                cscValidationGroup.ValidationFields.ItemByIndex(objItem.Index).TabIndex = i + 1
			ElseIf objItem.Type = "GROUPBUTTON" Then
                cscValidationGroup.ValidationButtons.ItemByIndex(objItem.Index).TabIndex = i + 1
			End If
		Next

	End Sub

	''' <summary>
	''' Insertion sort step that places ci before the first listed item that is lower on screen, or
	''' on the same row but further right. An item at the same position as an existing one goes
	''' after it. For example, with (top 10, left 50) and (top 20, left 0) listed, an item at (top
	''' 10, left 20) is inserted at position 0.
	''' </summary>
	Private Sub InsertItem(ByVal items As List(Of CItem), ByVal ci As CItem)
		Dim i As Integer
		Dim オブジェクト As CItem

		For i = 0 To items.Count - 1
			オブジェクト = items.Item(i)
			If ci.Top = オブジェクト.Top AndAlso ci.Left < オブジェクト.Left OrElse ci.Top < オブジェクト.Top Then
				Exit For
			End If
		Next
		' If the loop ends without Exit For, i equals items.Count, so the item is appended at the
		' end.
		items.Insert(i, ci)

	End Sub

	''' <summary>
	''' Holds an item's collection index, type string and screen position while the default order is
	''' computed.
	''' </summary>
	Public Class CItem
		Public Index As Integer
		Public Type As String
		Public Left As Integer
		Public Top As Integer
	End Class

	Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
		InternalHelp()
	End Sub

	''' <summary>
	''' Saves the current size under the same value names that Start reads at the next opening.
	''' </summary>
	Private Sub frmTabOrder_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

		Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.SetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_NAME & ".Height", Me.Height.ToString)
		Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.SetValue(REG_ROOT & "\\" & REG_SEC_SETTINGS, REG_NAME & ".Width", Me.Width.ToString)

	End Sub

	Private Sub frmTabOrder_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

		If e.KeyCode = System.Windows.Forms.Keys.F1 Then InternalHelp()
	End Sub

	''' <summary>
	''' Opens web help with this form's context id under the ProjectBuilder component path.
	''' </summary>
	Private Sub InternalHelp()

		Const COMPONENT_KEY_PATH As String = "ProjectBuilder"

		Call Galtarix.Shared.modHelp.ShowWebHelp(CONTEXTID, COMPONENT_KEY_PATH, GetWebHelpRegistryPath(_oem.RegSection), "HelpRootPath", m_sMsgBoxTitle)

	End Sub

End Class
