' Manages the controls on this designer surface and the model objects behind them. The model
' objects are groups, fields, viewers, buttons, labels and tables, held in the Validation*
' collections. CreateGroup makes a model group and AddGroup wraps it in a ValGroup control, hooks
' its events to this panel's handlers and initialises its inner field panel. RemoveDesignItems and
' RemoveControl reverse this, unhooking handlers before disposing each control. The handlers pass
' item events up as this panel's own events. They also move every selected item together during a
' drag, in the order StartDimensionChange, DimensionsChanged for each step, then
' EndDimensionChange.
Option Strict Off
Option Explicit On
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports System.Resources
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Math
Imports Galtarix.Cascade.Project
Imports Galtarix.Shared
Imports Galtarix.Mailroom.Common
Partial Public Class DesignerPanel
	Inherits Panel

#Region "Data Members"

#End Region

#Region "Event Declarations"

#End Region

#Region "Methods"

	''' <summary>
	''' Creates a group in the designer panel
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function CreateGroup(Optional ByVal bSelect As Boolean = True) As ValGroup
		' SuspendAnchoring and ResumeAnchoring bracket the whole creation, so anchoring stays off
		' while the new group is placed, scrolled into view and reported.
		Me.SuspendAnchoring()
		Dim oVG As CscValidationGroup = New CscValidationGroup
		oVG.Text = m_oResMgr.GetString("Group")
		' Model positions are stored unscrolled. AutoScrollPosition.X is zero or negative, so if
		' the panel is scrolled 100 pixels right it is -100, Left becomes 108, and AddGroup later
		' turns that back into a screen X of 8.
		oVG.Left = 8 - Me.AutoScrollPosition.X
		oVG.Name = GetNextUniqueGroupName()
		' Stacks the new group 8 pixels below the lowest existing item, as reported by
		' GetMaxBottom.
		oVG.Top = GetMaxBottom() + 8
		oVG.Width = 300
		oVG.Height = 240
		' The model group is added to ValidationGroups before the control is built, so the group
		' exists in the model even before AddGroup runs.
		ValidationGroups.Add(oVG)
		CreateGroup = AddGroup(oVG)
		If bSelect Then
			' Selects the new group; the second argument is passed as False here, whereas
			' RemoveControl passes True when it deselects.
			CreateGroup.SetSelected(TriState.True, False)
		End If
		Me.ScrollControlIntoView(CType(CreateGroup, System.Windows.Forms.Control))
		' Creating a group counts as an unsaved change, so Modified is raised.
		RaiseEvent Modified()
		Me.ResumeAnchoring()
	End Function

	''' <summary>
	''' Create a table group
	''' </summary>
	''' <param name="bSelect"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function CreateTempGroup(Optional ByVal bSelect As Boolean = True) As CscValidationGroup
		' Does the same model set-up as CreateGroup but creates no control, selects and scrolls
		' nothing, and raises no Modified event; the caller gets only the model group.
		Dim oVG As CscValidationGroup = New CscValidationGroup
		oVG.Text = m_oResMgr.GetString("Group")
		oVG.Left = 8 - Me.AutoScrollPosition.X
		oVG.Name = GetNextUniqueGroupName()
		oVG.Top = GetMaxBottom() + 8
		oVG.Width = 300
		oVG.Height = 240
		ValidationGroups.Add(oVG)
		CreateTempGroup = oVG
	End Function

	''' <summary>
	''' Builds the ValGroup control for a model group and places it on this panel. bIsExistingItem
	''' picks TriState.False for the constructor, while a new group gets TriState.UseDefault.
	''' </summary>
	Private Function AddGroup(ByVal oVG As CscValidationGroup, Optional ByVal bIsExistingItem As Boolean = False) As ValGroup
		Dim oVC As ValGroup
		If bIsExistingItem Then
			oVC = New ValGroup(m_GridSize, TriState.False)
		Else
			oVC = New ValGroup(m_GridSize, TriState.UseDefault)
		End If
		' Converts the stored unscrolled position to screen coordinates by adding
		' AutoScrollPosition, the reverse of the subtraction in CreateGroup.
		oVC.Bounds = New Rectangle(oVG.Left + Me.AutoScrollPosition.X, oVG.Top + Me.AutoScrollPosition.Y, oVG.Width, oVG.Height)
		oVC.SetValidationGroup(oVG)
		oVC.PanelFields.SetValidationForm(m_oValForm)
		oVC.PanelFields.SetValidationFolder(m_oFolder)
		Me.Controls.Add(oVC)
		oVC.BringToFront()

		' Every handler added here has a matching RemoveHandler in RemoveControl, spread between
		' its ValItem and ValGroup branches; a handler added here without a match there would keep
		' running for a disposed group.
		AddHandler oVC.ItemInGroupSelected, AddressOf Group_ItemInGroupSelected
		AddHandler oVC.FieldDeleted, AddressOf Group_FieldDeleted
		AddHandler oVC.FieldLabelDeleted, AddressOf Group_FieldLabelDeleted
		AddHandler oVC.ViewerDeleted, AddressOf Group_ViewerDeleted
		AddHandler oVC.FieldAdded, AddressOf Group_FieldAdded
		AddHandler oVC.FieldLabelAdded, AddressOf Group_FieldLabelAdded
		AddHandler oVC.ViewerAdded, AddressOf Group_ViewerAdded
		AddHandler oVC.Modified, AddressOf ValItem_Modified
		AddHandler oVC.DimensionsChanged, AddressOf ValItem_DimensionsChanged
		AddHandler oVC.StartDimensionChange, AddressOf ValItem_StartDimensionChange
		AddHandler oVC.EndDimensionChange, AddressOf ValItem_EndDimensionChange
		AddHandler oVC.MouseDown, AddressOf ValItem_MouseDown
		AddHandler oVC.SelectionChanging, AddressOf ValItem_SelectionChanging
		AddHandler oVC.SelectionChanged, AddressOf ValItem_SelectionChanged
		AddHandler oVC.MoveStuffFromGroupTo, AddressOf Group_MoveStuffFromGroupTo
		'Control (non-Microsoft) events
		AddHandler oVC.SelectedPropertyChanged, AddressOf ValItem_SelectedPropertyChanged
		AddHandler oVC.ItemInGroupSelectedPropertyChanged, AddressOf Group_ItemInGroupSelectedPropertyChanged

		' In folder mode the group's field panel also receives m_oValPanel; in the other modes it
		' is initialised without it.
		If m_ContainerMode = ContainerMode.cmFolder Then
			oVC.PanelFields.Init(oVG, m_oValPanel, m_oToolbarManager, m_oResMgr)
		Else
			oVC.PanelFields.Init(oVG, m_oToolbarManager, m_oResMgr)
		End If
		AddGroup = oVC
	End Function

	''' <summary>
	''' Wires a group control the same way AddGroup does, but always passes TriState.False and does
	''' not add the control to Controls or bring it to front, so the caller must place it.
	''' </summary>
	Private Function AddTempGroup(ByVal oVG As CscValidationGroup) As ValGroup
		Dim oVC As ValGroup = New ValGroup(m_GridSize, TriState.False)
		oVC.Bounds = New Rectangle(oVG.Left + Me.AutoScrollPosition.X, oVG.Top + Me.AutoScrollPosition.Y, oVG.Width, oVG.Height)
		oVC.SetValidationGroup(oVG)
		oVC.PanelFields.SetValidationForm(m_oValForm)
		oVC.PanelFields.SetValidationFolder(m_oFolder)

		AddHandler oVC.ItemInGroupSelected, AddressOf Group_ItemInGroupSelected
		AddHandler oVC.FieldDeleted, AddressOf Group_FieldDeleted
		AddHandler oVC.FieldLabelDeleted, AddressOf Group_FieldLabelDeleted
		AddHandler oVC.ViewerDeleted, AddressOf Group_ViewerDeleted
		AddHandler oVC.FieldAdded, AddressOf Group_FieldAdded
		AddHandler oVC.FieldLabelAdded, AddressOf Group_FieldLabelAdded
		AddHandler oVC.ViewerAdded, AddressOf Group_ViewerAdded
		AddHandler oVC.Modified, AddressOf ValItem_Modified
		AddHandler oVC.DimensionsChanged, AddressOf ValItem_DimensionsChanged
		AddHandler oVC.StartDimensionChange, AddressOf ValItem_StartDimensionChange
		AddHandler oVC.EndDimensionChange, AddressOf ValItem_EndDimensionChange
		AddHandler oVC.MouseDown, AddressOf ValItem_MouseDown
		AddHandler oVC.SelectionChanging, AddressOf ValItem_SelectionChanging
		AddHandler oVC.SelectionChanged, AddressOf ValItem_SelectionChanged
		AddHandler oVC.MoveStuffFromGroupTo, AddressOf Group_MoveStuffFromGroupTo
		'Control (non-Microsoft) events
		AddHandler oVC.SelectedPropertyChanged, AddressOf ValItem_SelectedPropertyChanged
		AddHandler oVC.ItemInGroupSelectedPropertyChanged, AddressOf Group_ItemInGroupSelectedPropertyChanged

		If m_ContainerMode = ContainerMode.cmFolder Then
			oVC.PanelFields.Init(oVG, m_oValPanel, m_oToolbarManager, m_oResMgr)
		Else
			oVC.PanelFields.Init(oVG, m_oToolbarManager, m_oResMgr)
		End If
		AddTempGroup = oVC
	End Function

	''' <summary>
	''' Removes all validation items from the panel.  If bRemoveOnlyControls is true, only remove the controls,
	''' not remove the underlying components.  The underlying components (ValidationFields, ValidationViewers, etc)
	''' are only removed when the user explicilty deletes them.
	''' </summary>
	''' <param name="bRemoveOnlyControls">True if only removing the UI controls.
	''' This is set to True when changing the document type that the folder is associated with: when this happens
	''' we do not want to have to remove all of the field positions.</param>
	''' <remarks>When RemoveOnlyControls is True we call RemoveControl with bRaiseModified=False: when removing
	''' the controls under a group we will therefore pass bRaiseModified = True, because we want to raise the
	''' Modified event to let the user know the changes will not be saved until the "Save" button is pressed.</remarks>
	Public Sub RemoveDesignItems(ByVal bRemoveOnlyControls As Boolean)
		Dim c As Control
		Dim v As ValGrid
		Dim f As ValField
		Dim viewer As ValViewer
		Dim b As ValButton
		Dim l As ValLabel
		Dim fl As ValFieldLabel
		Dim g As ValGroup
		Dim i As Integer

		' Walks backwards because RemoveControl takes controls out of Me.Controls; walking
		' forwards would skip the control after each one removed.
		For i = Me.Controls.Count - 1 To 0 Step -1
			c = Me.Controls(i)
			' When only controls are removed, the model collections are left untouched and only
			' the control loop below runs.
			If Not bRemoveOnlyControls Then
				If IsField(c) Then
					f = CType(c, ValField)
					ValidationFields.Remove(f.GetValidationField.Index)
					' The deleted field is reported by the name "FieldTool_" & FieldName; for a
					' field named Total the event carries "FieldTool_Total".
					RaiseEvent FieldDeleted("FieldTool_" & f.GetValidationField.FieldName)
				ElseIf IsViewer(c) Then
					viewer = CType(c, ValViewer)
					ValidationViewers.Remove(viewer.GetValidationViewer.Index)
					RaiseEvent ViewerDeleted("ViewerTool_" & viewer.GetValidationViewer.FieldName)
				ElseIf IsButton(c) Then
					b = CType(c, ValButton)
					ValidationButtons.Remove(b.GetValidationButton.Index)
				ElseIf IsLabel(c) Then
					l = CType(c, ValLabel)
					ValidationLabels.Remove(l.GetValidationLabel.Index)
				ElseIf IsFieldLabel(c) Then
					fl = CType(c, ValFieldLabel)
					ValidationFieldLabels.Remove(fl.GetValidationFieldLabel.Index)
				ElseIf IsGroup(c) And Not m_ContainerMode = ContainerMode.cmGroup Then
					g = CType(c, ValGroup)
					g.PanelFields.RemoveDesignItems(bRemoveOnlyControls)
					ValidationGroups.Remove(g.GetValidationGroup.Index)
				ElseIf IsTable(c) And m_ContainerMode = ContainerMode.cmTab Then
					v = CType(c, ValGrid)
					ValidationTables.Remove(v.GetValidationTable.Index)
					RaiseEvent FieldDeleted("FieldTool_" & v.GetValidationTable.FieldName)
				Else
					' Do nothing (no clause for ValPanel because DesignerPanel can only contain
					' a ValPanel if DesignerPanel is in "TabControl mode" and DesignerPanel only 
					' contains one ValPanel in that mode.
				End If
			End If
			If IsItem(c) Then
				' A Modified event is raised per control only when model data was removed as well.
				RemoveControl(c, Not bRemoveOnlyControls)
			End If
		Next i
	End Sub

	''' <summary>
	''' Detaches one control from this panel: deselects it, removes the handlers that AddGroup or
	''' other code attached, then removes and disposes the control.
	''' </summary>
	Private Sub RemoveControl(ByVal c As Control, ByVal bRaiseModified As Boolean)
		If IsItem(c) Then
			Dim oItem As ValItem
			oItem = CType(c, ValItem)

			' Deselects before unhooking, so the SelectionChanging and SelectionChanged handlers
			' still see the change and the panel's selection events stay accurate.
			If oItem.GetSelected Then
				oItem.SetSelected(TriState.False, True)
			End If

			RemoveHandler oItem.Modified, AddressOf ValItem_Modified
			RemoveHandler oItem.DimensionsChanged, AddressOf ValItem_DimensionsChanged
			RemoveHandler oItem.StartDimensionChange, AddressOf ValItem_StartDimensionChange
			RemoveHandler oItem.EndDimensionChange, AddressOf ValItem_EndDimensionChange
			RemoveHandler oItem.MouseDown, AddressOf ValItem_MouseDown
			RemoveHandler oItem.SelectionChanging, AddressOf ValItem_SelectionChanging
			RemoveHandler oItem.SelectionChanged, AddressOf ValItem_SelectionChanged
			RemoveHandler oItem.Click, AddressOf ValItem_Clicked
			'Control (non-Microsoft) events
			RemoveHandler oItem.SelectedPropertyChanged, AddressOf ValItem_SelectedPropertyChanged
		End If
		' Groups carry extra events beyond the common ValItem ones; these are unhooked here so the
		' panel holds no reference to the group after Dispose.
		If IsGroup(c) Then
			Dim oGroup As ValGroup
			oGroup = CType(c, ValGroup)

			If oGroup.GetSelected Then
				oGroup.SetSelected(TriState.False, True)
			End If

			RemoveHandler oGroup.FieldDeleted, AddressOf Group_FieldDeleted
			RemoveHandler oGroup.FieldLabelDeleted, AddressOf Group_FieldLabelDeleted
			RemoveHandler oGroup.ViewerDeleted, AddressOf Group_ViewerDeleted
			RemoveHandler oGroup.FieldAdded, AddressOf Group_FieldAdded
			RemoveHandler oGroup.FieldLabelAdded, AddressOf Group_FieldLabelAdded
			RemoveHandler oGroup.ViewerAdded, AddressOf Group_ViewerAdded
			RemoveHandler oGroup.ItemInGroupSelected, AddressOf Group_ItemInGroupSelected
			RemoveHandler oGroup.MoveStuffFromGroupTo, AddressOf Group_MoveStuffFromGroupTo
			RemoveHandler oGroup.ItemInGroupSelectedPropertyChanged, AddressOf Group_ItemInGroupSelectedPropertyChanged
		End If
		' Tables are unhooked from the SizeChanged and LocationChanged handlers.
		If IsTable(c) Then

			If CType(c, ValGrid).GetSelected Then
				CType(c, ValGrid).SetSelected(TriState.False, True)
			End If

			RemoveHandler c.SizeChanged, AddressOf ValItem_SizeChanged
			RemoveHandler c.LocationChanged, AddressOf ValItem_LocationChanged
		End If
		Me.Controls.Remove(c)
		c.Dispose()
		If bRaiseModified Then
			RaiseEvent Modified()
		End If
	End Sub

#End Region

#Region "Events"

	Private Sub ValItem_Modified()
		RaiseEvent Modified()
	End Sub

	Private Sub ValItem_SizeChanged(ByVal sender As Object, ByVal e As EventArgs)
		MoveAnchor(CType(sender, ValGrid))
	End Sub

	Private Sub ValItem_LocationChanged(ByVal sender As Object, ByVal e As EventArgs)
		RaiseEvent ValItemSelected(CType(sender, ValItem))
	End Sub

	''' <summary>
	''' Applies a drag delta to every selected item except the one being resized itself, which moves
	''' on its own. With l = 5 and t = -3, an item whose LeftBeforeExternalChange is 40 and
	''' TopBeforeExternalChange is 20 moves to 45, 17.
	''' </summary>
	Private Sub ValItem_DimensionsChanged(ByVal Sender As ValItem, ByVal l As Integer, ByVal t As Integer, ByVal w As Integer, ByVal h As Integer)
		Dim c As Control
		Dim o As ValItem
		With Me
			For Each c In .Controls
				If IsItem(c) Then
					o = CType(c, ValItem)

					If o.GetSelected() Then
						If Not o.IsBeingResized Then
							' Selection drawing is turned off while the bounds change and turned
							' back on afterwards, then the item is repainted once.
							o.ShowSelection = False
							'Set all properties, except height, now
							o.Left = o.LeftBeforeExternalChange + l
							o.Top = o.TopBeforeExternalChange + t
							o.Width = o.WidthBeforeExternalChange + w
							' Height is changed only for items that report VerticallySizable; the
							' others keep their current height.
							If o.VerticallySizable Then
								o.Height = o.HeightBeforeExternalChange + h
							End If
							o.ShowSelection = True
							o.Invalidate()
						End If
						'Save the parent to calculate min. left and top
						o.SaveDimensions(Me.AutoScrollPosition.X, Me.AutoScrollPosition.Y, Me.Width, Me.Height)

					End If
				End If
				If IsTable(c) Then
					MoveAnchor(CType(c, ValGrid))
				End If
			Next
		End With
	End Sub

	Private Sub MoveAnchor(ByVal oTable As ValGrid)
	End Sub

	Private Sub RemoveAnchor(ByVal oTable As ValGrid)
	End Sub

	''' <summary>
	''' Starts a multi-item move or resize. In tab mode the sender is lifted out to this panel's
	''' parent and brought to front, while xxx takes the sender's old bounds inside this panel;
	''' EndDimensionChange reverses this.
	''' </summary>
	Private Sub ValItem_StartDimensionChange(ByVal sender As ValItem)
		Dim o As ValItem
		Dim i As Integer
		If Me.m_ContainerMode = ContainerMode.cmTab Then
			' Subtracting the parent's AutoScrollPosition gives xxx the sender's unscrolled
			' position.
			xxx.SetBounds(sender.Left - CType(sender.Parent, Panel).AutoScrollPosition.X, sender.Top - CType(sender.Parent, Panel).AutoScrollPosition.Y, sender.Width, sender.Height)
			xxx.Visible = True
			xxx.Text = ""
			xxx.BorderStyle = BorderStyle.None
			xxx.BackColor = Color.Transparent
			xxx.Parent = Me
			sender.Parent = Me.Parent
			sender.BringToFront()
		End If

		With Me
			' Each selected item is told the change is starting, before DimensionsChanged applies
			' deltas to its ...BeforeExternalChange values.
			For i = 0 To .Controls.Count - 1
				If IsItem(.Controls(i)) Then
					o = CType(.Controls(i), ValItem)

					If o.GetSelected() Then
						o.ExternalStartDimensionChange()
					End If
				End If
			Next
		End With
		Me.Focus()
	End Sub

	Private Sub ValItem_EndDimensionChange(ByVal sender As ValItem)
		Dim o As ValItem
		Dim i As Integer

		' Returns the sender to this panel, reapplies its dimensions and detaches xxx, undoing
		' StartDimensionChange.
		If Me.m_ContainerMode = ContainerMode.cmTab Then
			sender.Parent = Me
			sender.SetDimensions()
			sender.BringToFront()
			xxx.Parent = Nothing
		End If

		With Me
			For i = 0 To .Controls.Count - 1
				If IsItem(.Controls(i)) Then
					o = CType(.Controls(i), ValItem)

					If o.GetSelected() Then
						o.ExternalEndDimensionChange()
					End If
					' If scroll position left of scroll zero, then move positions accordingly.
					If (o.Left - Me.AutoScrollPosition.X) <= -o.Width + 10 Then
						o.Left = -o.Width + 10 + Me.AutoScrollPosition.X
					End If
					If (o.Top - Me.AutoScrollPosition.Y) <= -o.Height + 10 Then
						o.Top = -o.Height + 10 + Me.AutoScrollPosition.Y
					End If
				End If
			Next
		End With

		RaiseEvent ValItemSelected(sender)
	End Sub

	Private Sub ValItem_SelectedPropertyChanged(ByVal oValItem As ValItem)
		RaiseEvent ValItemSelectedPropertyChanged(oValItem)
	End Sub

	''' <summary>
	''' Outside group mode, this reports the first selected item and whether exactly one field is
	''' selected. Inside a group it only signals that an item in the group was selected.
	''' </summary>
	Private Sub ValItem_SelectionChanged(ByVal oValItem As ValItem, ByVal bSelected As Boolean)
		'No item fires SelectionChanged unless it is already selected

		If m_ContainerMode <> ContainerMode.cmGroup Then
			'Move this selection event up from ValItem.SelectionChanged.  
			'This was done to fix LNK_01204.  In ValItem.SelectionChanged, the calling event was not being told if the
			'control was selected or deselected, which prevented us from sending the "First selection" event
			RaiseEvent ValItemSelected(GetFirstSelectedItem)
			RaiseEvent AllowZone(Not OneFieldSelected() Is Nothing)
		Else
			' need to do this to disable group box location and size
			If bSelected Then
				RaiseEvent ItemInGroupSelected()
			End If
		End If

	End Sub

	''' <summary>
	''' Runs before an item's selection changes. It clears any selection the new state conflicts
	''' with.
	''' </summary>
	Private Sub ValItem_SelectionChanging(ByVal oValItem As ValItem, ByVal bSelected As Boolean, ByVal bAlreadyCleared As Boolean)
		If m_ContainerMode = ContainerMode.cmGroup And bSelected Then
			RaiseEvent ItemInGroupSelected()
		End If

		' Selecting a group clears the selection of the items inside it, so a group and its
		' contents are not both selected.
		If IsGroup(oValItem) Then
			If bSelected Then
				CType(oValItem, ValGroup).PanelFields.ClearSelection(Nothing)
			End If
		End If

		m_oSelectedGroup = Nothing
		' With Ctrl held, only selections inside groups other than the active one are cleared, so
		' the top-level selection grows. Without Ctrl, the other top-level items are cleared too,
		' unless the caller says that is already done.
		If Keyboard.CtrlKeyPressed Then
			ClearSelectionForInactiveGroups()
		Else
			' Clear selection for items inside groups
			ClearSelectionForInactiveGroups()
			If Not bAlreadyCleared Then
				ClearSelection(oValItem)
			End If
		End If

	End Sub

	Private Sub ValItem_Clicked(ByVal sender As Object, ByVal e As EventArgs)
		Dim oCtl As ValItem = CType(sender, ValItem)
	End Sub

	Private Sub ValItem_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
	End Sub

#End Region

End Class
