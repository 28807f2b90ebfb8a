' Runs the right-click menu and the selection bookkeeping for a designer panel whose child
' controls are validation items, groups, grids and fields. On a right-click of an item, the mouse
' handler sets whether the grouping tools are enabled. It then rebuilds the "popMoveToTab" submenu
' with button tools whose keys encode the target tab and group indices, choosing the set by
' m_ContainerMode (folder, group or tab), and shows "popDesignItem". ClearAllTabTools must run
' before each rebuild so that keys from the previous right-click are gone from the toolbar
' manager. Group event handlers keep m_oSelectedGroup current, clear selection elsewhere and
' re-raise events from the panel, while the query helpers scan Me.Controls for selected children.
Imports Galtarix.Cascade.Project
Imports Infragistics.Win.UltraWinToolbars
Partial Public Class DesignerPanel
	Inherits Panel

#Region " Private Fields "

#End Region

#Region " Events "

#End Region

#Region " Private Methods "

	''' <summary>
	''' Acts only on the right button; sender is cast with DirectCast, so any other sender type
	''' throws InvalidCastException.
	''' </summary>
	Private Sub ValItem_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
		Dim oValItem As ValItem
		oValItem = DirectCast(sender, ValItem)
		If e.Button = MouseButtons.Right Then
			Dim buttonToolGrp As ButtonTool
			Dim popMoveToTab As PopupMenuTool = Nothing
			buttonToolGrp = DirectCast(m_oToolbarManager.Tools("GroupSelection"), ButtonTool)
			' Grouping is refused when the selection already holds a table or a group, or when
			' this panel is itself a group's container; Or evaluates all three conditions.
			If SelectionContainsTable() Or SelectionContainsGroup() Or (m_ContainerMode = ContainerMode.cmGroup) Then
				buttonToolGrp.SharedProps.Enabled = False
			Else
				buttonToolGrp.SharedProps.Enabled = True
			End If
			buttonToolGrp = DirectCast(m_oToolbarManager.Tools("Ungroup"), ButtonTool)
			' OneGroupSelected returns Nothing for zero or for two or more selected groups, so
			' Ungroup is enabled for exactly one.
			If OneGroupSelected() IsNot Nothing Then
				buttonToolGrp.SharedProps.Enabled = True
			Else
				buttonToolGrp.SharedProps.Enabled = False
			End If
			popMoveToTab = DirectCast(m_oToolbarManager.Tools("popMoveToTab"), PopupMenuTool)
			' Re-enabled on every right-click, because the branches below may have disabled it on
			' an earlier one.
			popMoveToTab.SharedProps.Enabled = True
			Select Case m_ContainerMode
				Case ContainerMode.cmFolder
					' Both the submenu and the manager's keyed tools are cleared, so the same keys
					' can be added again without colliding.
					popMoveToTab.Tools.Clear()
					ClearAllTabTools()
					If Not m_oFolder Is Nothing Then
						Dim buttonToolLoop As ButtonTool
						Dim i As Integer
						For i = 0 To DirectCast(DirectCast(m_oFolder.FolderValidationPanel, CscFolderValidationPanel).ValidationGroups, CscValidationGroups).Count - 1
							' The test does not depend on i, so either every folder group gets a
							' tool or the submenu is disabled; with zero folder groups it stays
							' enabled but empty.
							If Not IsGroup(sender) And Not SelectionContainsGroup() And Not SelectionContainsTable() Then
								' With three folder groups the keys are MoveToGroupTool_0 to
								' MoveToGroupTool_2.
								buttonToolLoop = New ButtonTool("MoveToGroupTool_" & i.ToString)
								buttonToolLoop.SharedProps.Caption = String.Format(m_oResMgr.GetString("TOOL_MoveToGroup"), DirectCast(DirectCast(m_oFolder.FolderValidationPanel, CscFolderValidationPanel).ValidationGroups, CscValidationGroups).ItemByIndex(i).Name)
								m_oToolbarManager.Tools.AddRange(New ToolBase() {buttonToolLoop})
								popMoveToTab.Tools.AddRange(New ToolBase() {buttonToolLoop})
							Else
								popMoveToTab.SharedProps.Enabled = False
							End If
						Next
					End If
				Case ContainerMode.cmGroup
					popMoveToTab.Tools.Clear()
					ClearAllTabTools()
					Dim index As Integer
					' With no form the index is -1, giving a key such as
					' "FromGroup2MoveToTabTool_-1".
					If m_oValForm Is Nothing Then
						index = -1
					Else
						index = m_oValForm.ActiveTabIndex
					End If
					' This move-out tool takes the key of the active tab, e.g. group index 2 on
					' tab 1 gives "FromGroup2MoveToTabTool_1".
					Dim buttonToolLoop0 As ButtonTool = New ButtonTool("FromGroup" & m_oValGroup.Index.ToString & "MoveToTabTool_" & index.ToString)
					buttonToolLoop0.SharedProps.Caption = m_oResMgr.GetString("TOOL_MoveOutOfGroup")
					m_oToolbarManager.Tools.AddRange(New ToolBase() {buttonToolLoop0})
					popMoveToTab.Tools.AddRange(New ToolBase() {buttonToolLoop0})
					If Not m_oValForm Is Nothing Then
						Dim buttonToolLoop As ButtonTool
						Dim i As Integer
						For i = 0 To m_oValForm.ValidationTabs.Count - 1
							buttonToolLoop = New ButtonTool("FromGroup" & m_oValGroup.Index.ToString & "MoveToTabTool_" & i.ToString)
							' Skipping the active tab also avoids adding a second tool with the
							' move-out tool's key.
							If i <> m_oValForm.ActiveTabIndex Then
								buttonToolLoop.SharedProps.Caption = String.Format(m_oResMgr.GetString("TOOL_MoveToTab"), m_oValForm.ValidationTabs.ItemByIndex(i).Text)
								m_oToolbarManager.Tools.AddRange(New ToolBase() {buttonToolLoop})
								popMoveToTab.Tools.AddRange(New ToolBase() {buttonToolLoop})
							End If
						Next
					End If
					If Not m_oValForm Is Nothing Then
						Dim buttonToolLoop2 As ButtonTool
						Dim j As Integer
						For j = 0 To m_oValForm.ValidationTabs.Count - 1
							Dim i As Integer
							For i = 0 To m_oValForm.ValidationTabs.ItemByIndex(j).ValidationGroups.Count - 1
								If Not SelectionContainsGroup() And Not SelectionContainsTable() Then
									' Groups are matched by name, so this group and any same-named
									' group on another tab are left out.
									If m_oValGroup.Name <> DirectCast(m_oValForm.ValidationTabs.ItemByIndex(j).ValidationGroups.ItemByIndex(i), CscValidationGroup).Name Then
										' Group 2 moving to group 1 on tab 0 gives
										' "FromGroup2MoveToTabTool_0MoveToGroupTool_1"; the
										' caption format receives the group name and the tab text.
										buttonToolLoop2 = New ButtonTool("FromGroup" & m_oValGroup.Index.ToString & "MoveToTabTool_" & j.ToString & "MoveToGroupTool_" & i.ToString)
										buttonToolLoop2.SharedProps.Caption = String.Format(m_oResMgr.GetString("TOOL_MoveToGroup"), DirectCast(m_oValForm.ValidationTabs.ItemByIndex(j).ValidationGroups.ItemByIndex(i), CscValidationGroup).Name, DirectCast(m_oValForm.ValidationTabs.ItemByIndex(j), CscValidationTab).Text)
										m_oToolbarManager.Tools.AddRange(New ToolBase() {buttonToolLoop2})
										popMoveToTab.Tools.AddRange(New ToolBase() {buttonToolLoop2})
									End If
								End If
							Next
						Next
					End If
					If Not m_oFolder Is Nothing Then
						Dim i As Integer
						For i = 0 To DirectCast(DirectCast(m_oFolder.FolderValidationPanel, CscFolderValidationPanel).ValidationGroups, CscValidationGroups).Count - 1
							' Unlike the tab loop, only a selected group blocks these entries; a
							' selected table does not.
							If Not SelectionContainsGroup() Then
								If m_oValGroup.Name <> DirectCast(DirectCast(m_oFolder.FolderValidationPanel, CscFolderValidationPanel).ValidationGroups, CscValidationGroups).ItemByIndex(i).Name Then
									' Folder-level targets carry no tab segment, e.g.
									' "FromGroup2MoveToGroupTool_0".
									buttonToolLoop0 = New ButtonTool("FromGroup" & m_oValGroup.Index.ToString & "MoveToGroupTool_" & i.ToString)
									buttonToolLoop0.SharedProps.Caption = String.Format(m_oResMgr.GetString("TOOL_MoveToGroup"), DirectCast(DirectCast(m_oFolder.FolderValidationPanel, CscFolderValidationPanel).ValidationGroups, CscValidationGroups).ItemByIndex(i).Name)
									m_oToolbarManager.Tools.AddRange(New ToolBase() {buttonToolLoop0})
									popMoveToTab.Tools.AddRange(New ToolBase() {buttonToolLoop0})
								End If
							End If
						Next
					End If
				Case ContainerMode.cmTab
					If m_oValForm.ValidationTabs.Count <= 1 Then
						popMoveToTab.SharedProps.Enabled = False
					End If
					popMoveToTab.Tools.Clear()
					ClearAllTabTools()
					Dim buttonToolLoop As ButtonTool
					Dim i As Integer
					For i = 0 To m_oValForm.ValidationTabs.Count - 1
						If i <> m_oValForm.ActiveTabIndex Then
							buttonToolLoop = New ButtonTool("MoveToTabTool_" & i.ToString)
							buttonToolLoop.SharedProps.Caption = String.Format(m_oResMgr.GetString("TOOL_MoveToTab"), m_oValForm.ValidationTabs.ItemByIndex(i).Text)
							m_oToolbarManager.Tools.AddRange(New ToolBase() {buttonToolLoop})
							popMoveToTab.Tools.AddRange(New ToolBase() {buttonToolLoop})
						End If
					Next
					Dim buttonToolLoop2 As ButtonTool
					Dim j As Integer
					For j = 0 To m_oValForm.ValidationTabs.Count - 1
						Dim k As Integer
						For k = 0 To m_oValForm.ValidationTabs.ItemByIndex(j).ValidationGroups.Count - 1
							If Not SelectionContainsGroup() And Not SelectionContainsTable() Then
								' Groups on every tab are listed, the active tab included; tab 1,
								' group 0 gives "MoveToTabTool_1MoveToGroupTool_0".
								buttonToolLoop2 = New ButtonTool("MoveToTabTool_" & j.ToString & "MoveToGroupTool_" & k.ToString)
								buttonToolLoop2.SharedProps.Caption = String.Format(m_oResMgr.GetString("TOOL_MoveToGroup"), DirectCast(m_oValForm.ValidationTabs.ItemByIndex(j).ValidationGroups.ItemByIndex(k), CscValidationGroup).Name, DirectCast(m_oValForm.ValidationTabs.ItemByIndex(j), CscValidationTab).Text)
								m_oToolbarManager.Tools.AddRange(New ToolBase() {buttonToolLoop2})
								popMoveToTab.Tools.AddRange(New ToolBase() {buttonToolLoop2})
								popMoveToTab.SharedProps.Enabled = True
							End If
						Next
					Next
			End Select
			' Shown only after all enable states and the submenu contents are set.
			m_oToolbarManager.ShowPopup("popDesignItem")
		End If
	End Sub

	''' <summary>
	''' Removes every tool whose key starts with one of the three prefixes built by the mouse
	''' handler.
	''' </summary>
	Private Sub ClearAllTabTools()
		Dim i As Integer
		' Walks backwards so RemoveAt does not shift the indices still to be visited.
		For i = m_oToolbarManager.Tools.Count - 1 To 0 Step -1
			If m_oToolbarManager.Tools(i).Key.StartsWith("FromGroup") Or m_oToolbarManager.Tools(i).Key.StartsWith("MoveToTabTool_") Or m_oToolbarManager.Tools(i).Key.StartsWith("MoveToGroupTool_") Then
				m_oToolbarManager.Tools.RemoveAt(i)
			End If
		Next
	End Sub

	Private Sub Group_SelectionChanged(ByVal oValGroup As ValGroup)
		' AllowZone is raised with True only when PanelFields.OneFieldSelected returns a field.
		RaiseEvent AllowZone(Not (oValGroup.PanelFields.OneFieldSelected Is Nothing))
	End Sub

	Private Sub Group_UngroupAllItems(ByVal oDG As ValGroup)
		' Top-level selection is cleared and oDG becomes m_oSelectedGroup before
		' UngroupActiveGroup is called.
		ClearSelection()
		m_oSelectedGroup = oDG
		UngroupActiveGroup()
	End Sub

	''' <summary>
	''' Deselects every ValItem placed directly on the panel except the optional one passed in;
	''' items inside groups are not touched.
	''' </summary>
	Public Sub ClearSelection(Optional ByVal oValItem As ValItem = Nothing)
		Dim i As Integer
		For i = 0 To Me.Controls.Count - 1
			Dim oItem As Control = Me.Controls.Item(i)
			If IsItem(oItem) Then
				Dim oValItem2 As ValItem = DirectCast(oItem, ValItem)
				If oValItem Is Nothing OrElse oValItem2 IsNot oValItem Then
					oValItem2.SetSelected(TriState.False, True)
				End If
			End If
		Next
	End Sub

	''' <summary>
	''' Groups are compared by reference; the given group keeps its inner selection.
	''' </summary>
	Private Sub ClearSelectionInsideAllGroupsExcept(ByVal oGroup As ValGroup)
		Dim oCtrl As Control
		For Each oCtrl In Me.Controls
			If IsGroup(oCtrl) Then
				If DirectCast(oCtrl, ValGroup) IsNot oGroup Then
					DirectCast(oCtrl, ValGroup).ClearSelection()
				End If
			End If
		Next
	End Sub

	''' <summary>
	''' One pass that deselects top-level items and also clears the inner selection of each group.
	''' </summary>
	Public Sub ClearSelectionRecursive()
		Dim i As Integer
		For i = 0 To Me.Controls.Count - 1
			Dim oCtrl As Control = Me.Controls.Item(i)
			If IsItem(oCtrl) Then
				Dim oItem As ValItem
				oItem = DirectCast(oCtrl, ValItem)
				oItem.SetSelected(TriState.False, True)
			End If
			If IsGroup(oCtrl) Then
				Dim oGroup As ValGroup = DirectCast(oCtrl, ValGroup)
				oGroup.ClearSelection()
			End If
		Next
	End Sub

	Private Sub ClearSelectionForInactiveGroups()
		Dim i As Integer
		For i = 0 To Me.Controls.Count - 1
			If IsGroup(Me.Controls(i)) Then
				Dim oValContainer As ValGroup = CType(Me.Controls(i), ValGroup)
				' Groups are matched by their validation group's Index, not by reference; when no
				' group is selected, every group's fields are cleared.
				If m_oSelectedGroup Is Nothing OrElse DirectCast(oValContainer.GetValidationGroup(), ICscValidationGroup).Index <> DirectCast(m_oSelectedGroup.GetValidationGroup(), ICscValidationGroup).Index Then
					oValContainer.PanelFields.ClearSelection()
				End If
			End If
		Next
	End Sub

	''' <summary>
	''' Order: record the group, clear the other groups' fields, clear top-level items, then take
	''' focus onto the panel.
	''' </summary>
	Private Sub Group_ItemSelected(ByVal c As ValGroup)
		Dim oValContainer As ValGroup = c
		m_oSelectedGroup = oValContainer
		ClearSelectionForInactiveGroups()
		ClearSelection()
		' Focus is tried a second time if the first call returns False; the second result is not
		' checked.
		If Not Me.Focus() Then
			Me.Focus()
		End If ''to lose focus from items
	End Sub

	''' <summary>
	''' This and the handlers below re-raise a group's event from the panel with the same arguments.
	''' </summary>
	Private Sub Group_MoveStuffFromGroupTo(ByVal oSourceDesignerPanel As DesignerPanel, ByVal DestIndex As Integer)
		RaiseEvent MoveStuffFromGroupTo(oSourceDesignerPanel, DestIndex)
	End Sub

	Private Sub Group_ItemInGroupSelectedPropertyChanged(ByVal c As ValGroup, ByVal oValItem As ValItem)
		RaiseEvent ValItemSelectedPropertyChanged(oValItem)
	End Sub

	Private Sub Group_ItemInGroupSelected(ByVal c As ValGroup)
		m_oSelectedGroup = c
		ClearSelection()
		ClearSelectionInsideAllGroupsExcept(c)
		' The event carries the first selected item, or the group itself when nothing is selected;
		' GetFirstSelectedItem is called again for the event.
		Dim i As Object = GetFirstSelectedItem()
		If i Is Nothing Then
			RaiseEvent ValItemSelected(c)
		Else
			RaiseEvent ValItemSelected(GetFirstSelectedItem())
		End If
	End Sub

	Private Sub Group_FieldDeleted(ByVal ButtonName As String)
		RaiseEvent FieldDeleted(ButtonName)
	End Sub

	Private Sub Group_FieldLabelDeleted(ByVal ButtonName As String)
		RaiseEvent FieldLabelDeleted(ButtonName)
	End Sub

	Private Sub Group_ViewerDeleted(ByVal ButtonName As String)
		RaiseEvent ViewerDeleted(ButtonName)
	End Sub

	Private Sub Group_FieldAdded(ByVal ButtonName As String)
		RaiseEvent FieldAdded(ButtonName)
	End Sub

	Private Sub Group_FieldLabelAdded(ByVal ButtonName As String)
		RaiseEvent FieldLabelAdded(ButtonName)
	End Sub

	Private Sub Group_ViewerAdded(ByVal ButtonName As String)
		RaiseEvent ViewerAdded(ButtonName)
	End Sub

	Private Function SelectionContainsGroup() As Boolean
		''check if group is in the Selection
		Dim i As Integer
		' Returns on the first selected group found.
		For i = 0 To Me.Controls.Count - 1
			Dim oItem As Control = Me.Controls.Item(i)
			If IsGroup(oItem) Then
				If (DirectCast(oItem, ValGroup).GetSelected) Then
					Return True
				End If
			End If
		Next
		Return False
	End Function

	Private Function SelectionContainsTable() As Boolean
		''check if table is in the Selection
		Dim i As Integer
		' Returns on the first selected grid found.
		For i = 0 To Me.Controls.Count - 1
			Dim oItem As Control = Me.Controls.Item(i)
			If IsTable(oItem) Then
				If (DirectCast(oItem, ValGrid).GetSelected) Then
					Return True
				End If
			End If
		Next
		Return False
	End Function

	Private Function OneGroupSelected() As ValGroup
		' Counts hits so that two selected groups return Nothing rather than the last one found.
		Dim hits As Integer = 0
		Dim i As Integer
		Dim GroupSelected As ValGroup = Nothing
		For i = 0 To Me.Controls.Count - 1
			If IsGroup(Me.Controls(i)) Then
				If DirectCast((Me.Controls(i)), ValGroup).GetSelected Then
					GroupSelected = DirectCast((Me.Controls(i)), ValGroup)
					hits += 1
				End If
			End If
		Next
		If hits = 1 Then
			Return GroupSelected
		Else
			Return Nothing
		End If
	End Function

	Private Function OneFieldSelected() As ValField
		Dim hits As Integer = 0
		Dim i As Integer
		Dim FieldSelected As ValField = Nothing
		' Same exactly-one rule for fields: one selected field is returned, zero or several give
		' Nothing.
		For i = 0 To Me.Controls.Count - 1
			If IsField(Me.Controls(i)) Then
				If DirectCast((Me.Controls(i)), ValField).GetSelected Then
					FieldSelected = DirectCast((Me.Controls(i)), ValField)
					hits += 1
				End If
			End If
		Next
		If hits = 1 Then
			Return FieldSelected
		Else
			Return Nothing
		End If
	End Function

	Private Function OneTableSelectedAndNoAutoFitting() As ValGrid
		Dim hits As Integer = 0
		Dim i As Integer
		Dim TableSelected As ValGrid = Nothing
		For i = 0 To Me.Controls.Count - 1
			If IsTable(Me.Controls(i)) Then
				If DirectCast((Me.Controls(i)), ValGrid).GetSelected Then
					TableSelected = DirectCast((Me.Controls(i)), ValGrid)
					hits += 1
				End If
			End If
		Next
		' AndAlso matters: with no hits TableSelected is Nothing and GetValidationTable is not
		' called; a single selected table that auto-fits its columns also gives Nothing.
		If hits = 1 AndAlso Not TableSelected.GetValidationTable().AutoFittingColumns Then
			Return TableSelected
		Else
			Return Nothing
		End If
	End Function

#End Region

End Class
