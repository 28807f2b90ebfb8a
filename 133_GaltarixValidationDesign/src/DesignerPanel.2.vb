#Region "Imports"

Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinDock
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabs
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Image
Imports Galtarix.Shared
Imports Galtarix.Locator
Imports System.Runtime.InteropServices
Imports Galtarix.Transformation.Shared
Imports System.Math
Imports System.ComponentModel

#End Region

Partial Public Class DesignerPanel
    Inherits Panel

#Region "Private Events"

    ' The FieldDeleted event

    ' The ViewerDeleted event

    ' The FieldAdded event

    ' The Modified event

#End Region

#Region "Private Variables"

    ' Container Mode (Form, Folder, Group)

    ' Variable for the scanning panel

    ' Variable for the scanning form

    ' Variable for document class

    ' Sizes

    ' Selected Group

    ' Snap to Grid size

#End Region

    ''' <summary>
    ''' Moves marked items from this panel to oDP, stacking them below oDP's lowest item while
    ''' keeping their vertical spacing. With bMoveSelectedItemsOnly False every item is moved,
    ''' not just the selected ones.
    ''' </summary>
    Public Sub MoveSelectedItemsTo(ByVal oDP As DesignerPanel, Optional ByVal bMoveSelectedItemsOnly As Boolean = True)

        Dim oItem As Control
        Dim dX As Integer
        Dim dY As Integer
        Dim oValField As ValField
        Dim iFieldIndex As Integer
        Dim oValTable As ValGrid
        Dim iTableIndex As Integer
        Dim oValViewer As ValViewer
        Dim iViewerIndex As Integer
        Dim oValLabel As ValLabel
        Dim iLabelIndex As Integer
        Dim oValFieldLabel As ValFieldLabel
        Dim iFieldLabelIndex As Integer
        Dim oValButton As ValButton
        Dim iButtonIndex As Integer
        Dim oValGroup As ValGroup
        Dim iGroupIndex As Integer
        Dim iScrollPos As Integer
        Dim iMinTop As Integer
        Dim iMaxBot As Integer

        ' Get current scroll offset
        iScrollPos = Me.AutoScrollPosition.Y

        ' Get the active tab of the target panel or clear it
        Dim oTab As CscValidationTab = oDP.GetTab()

        ' Get the active group of the target panel or clear it.
        Dim oGroup As CscValidationGroup = oDP.GetGroup()

        ' The target keeps Top|Left anchoring while items are added; ResumeAnchoring at the
        ' end restores each item's stored anchoring.
        oDP.SuspendAnchoring()

        ' Get top
        If Not oDP Is Nothing Then
            ' Measured in this panel's displayed coordinates, which is why iScrollPos is added
            ' to each stored Top below.
            iMinTop = GetMinTopOfItems(bMoveSelectedItemsOnly)
        Else
            iMinTop = 0
        End If

        ' Bottom
        iMaxBot = oDP.GetMaxBottom() + 8

        ' First pass - Set tags on selected controls
        For i = Me.Controls.Count - 1 To 0 Step -1
            ' Marks the items to move before any are removed, so removing controls and
            ' selecting their copies in oDP cannot change which items the second pass picks
            ' up. 42 is only a marker compared in the second pass.
            oItem = Me.Controls(i)
            If (IsItem(oItem)) Then
                If (DirectCast(oItem, ValItem).GetSelected() And bMoveSelectedItemsOnly) Or Not bMoveSelectedItemsOnly Then
                    oItem.Tag = 42
                End If
            End If
        Next


        ' Second pass, move selected controls - iterate backwards so the top control is
        ' on top when we add it to the new panel.
        For i = Me.Controls.Count - 1 To 0 Step -1

            ' The backwards index walk stays valid as RemoveControl takes controls out of this
            ' collection.
            oItem = Me.Controls(i)

            ' Delete this controll from current location
            If (IsItem(oItem)) Then
                If CInt(oItem.Tag) = 42 Then
                    ' Each kind below follows the same order: add the definition to the
                    ' target's tab, group or panel collection, remove it here, drop the
                    ' control, rewrite Top, then let oDP build a new control from it. Top is
                    ' rewritten after removal but before the Add call, because the Add call
                    ' reads it to place the control. New Top = iMaxBot + (Top - iMinTop) +
                    ' iScrollPos. Example: scrolled down 30 px, iScrollPos is -30, so a stored
                    ' Top of 150 shows at 120. With iMinTop 120 and iMaxBot 200 that item
                    ' lands at 200, and an item shown 40 px lower lands at 240.
                    If (IsField(oItem)) Then
                        ' Get this Item and Fields ID
                        oValField = DirectCast(oItem, ValField)
                        ' Remove below takes this index into this panel's ValidationFields.
                        iFieldIndex = oValField.GetValidationField().Index

                        ' If tab mode, add item to tabs fields
                        If Not oTab Is Nothing Then
                            oTab.ValidationFields.Add(oValField.GetValidationField())
                        ElseIf Not oGroup Is Nothing Then
                            oGroup.ValidationFields.Add(oValField.GetValidationField())
                        ElseIf Not m_oValPanel Is Nothing Then
                            ' With no tab or group, fields fall back to m_oValPanel's
                            ' collection; viewers have no such fallback.
                            m_oValPanel.ValidationFields.Add(oValField.GetValidationField())
                        End If

                        ' Remove fromm base collection
                        Me.ValidationFields.Remove(iFieldIndex)
                        ' Fire event
                        RaiseEvent FieldDeleted(String.Concat("FieldTool_", oValField.GetValidationField().FieldName))
                        ' FieldDeleted goes out with the same "FieldTool_" name that oDP's
                        ' AddField raises through its own FieldAdded when it rebuilds the
                        ' control.
                        RemoveControl(oItem, True)
                        ' Adjust sizes
                        oValField.GetValidationField().Top = iMaxBot + (oValField.GetValidationField().Top - iMinTop) + iScrollPos
                        ' Add field to new involked panel
                        oDP.AddField(oValField.GetValidationField(), True).SetSelected(TriState.True, True)
                    ElseIf IsTable(oItem) And m_ContainerMode = ContainerMode.cmTab Then
                        ' Get this Item and Fields ID
                        oValTable = DirectCast(oItem, ValGrid)
                        ' Tables move only in tab mode and go only into the active tab's
                        ' collection; in other modes a marked table stays in this panel.
                        iTableIndex = oValTable.GetValidationTable().Index

                        ' If tab mode, add item to tabs tables
                        If Not oTab Is Nothing Then
                            oTab.ValidationTables.Add(oValTable.GetValidationTable())
                        End If

                        ' Remove fromm base collection
                        Me.ValidationTables.Remove(iTableIndex)
                        ' Fire event
                        RaiseEvent FieldDeleted(String.Concat("FieldTool_", oValTable.GetValidationTable().FieldName))
                        RemoveControl(oItem, True)
                        ' Adjust sizes
                        oValTable.GetValidationTable().Top = iMaxBot + (oValTable.GetValidationTable().Top - iMinTop) + iScrollPos
                        ' Add field to new involked panel
                        oDP.AddTable(oValTable.GetValidationTable()).SetSelected(TriState.True, True)

                    ElseIf IsViewer(oItem) Then

                        ' Get this Item and Viewer ID
                        oValViewer = DirectCast(oItem, ValViewer)
                        iViewerIndex = oValViewer.GetValidationViewer().Index

                        ' If tab mode, add item to tabs viewers
                        If Not oTab Is Nothing Then
                            oTab.ValidationViewers.Add(oValViewer.GetValidationViewer())
                        ElseIf Not oGroup Is Nothing Then
                            oGroup.ValidationViewers.Add(oValViewer.GetValidationViewer())
                        End If

                        ' Remove from base collection
                        Me.ValidationViewers.Remove(iViewerIndex)
                        ' Fire event
                        RaiseEvent ViewerDeleted(String.Concat("ViewerTool_", oValViewer.GetValidationViewer().FieldName))
                        ' Viewers raise ViewerDeleted with a "ViewerTool_" name; labels, field
                        ' labels and buttons below raise no event.
                        RemoveControl(oItem, True)
                        ' Adjust sizes
                        oValViewer.GetValidationViewer().Top = iMaxBot + (oValViewer.GetValidationViewer().Top - iMinTop) + iScrollPos
                        ' Add field to new involked panel
                        oDP.AddViewer(oValViewer.GetValidationViewer(), True).SetSelected(TriState.True, True)
                    ElseIf IsLabel(oItem) Then

                        ' Get this Item and Label ID
                        oValLabel = DirectCast(oItem, ValLabel)
                        iLabelIndex = oValLabel.GetValidationLabel().Index

                        ' If tab mode, add item to tabs labels
                        If Not oTab Is Nothing Then
                            oTab.ValidationLabels.Add(oValLabel.GetValidationLabel())
                        ElseIf Not oGroup Is Nothing Then
                            oGroup.ValidationLabels.Add(oValLabel.GetValidationLabel())
                        ElseIf Not m_oValPanel Is Nothing Then
                            m_oValPanel.ValidationLabels.Add(oValLabel.GetValidationLabel())
                        End If

                        ' Remove from base collection
                        Me.ValidationLabels.Remove(iLabelIndex)
                        RemoveControl(oItem, True)
                        ' Adjust sizes
                        oValLabel.GetValidationLabel().Top = iMaxBot + (oValLabel.GetValidationLabel().Top - iMinTop) + iScrollPos
                        ' Add label to new involked panel
                        oDP.AddLabel(oValLabel.GetValidationLabel(), True).SetSelected(TriState.True, True)

                    ElseIf IsFieldLabel(oItem) Then

                        ' Get this Item and Label ID
                        oValFieldLabel = DirectCast(oItem, ValFieldLabel)
                        iFieldLabelIndex = oValFieldLabel.GetValidationFieldLabel().Index

                        ' If tab mode, add item to tabs fieldlabels
                        If Not oTab Is Nothing Then
                            oTab.ValidationFieldLabels.Add(oValFieldLabel.GetValidationFieldLabel())
                        ElseIf Not oGroup Is Nothing Then
                            oGroup.ValidationFieldLabels.Add(oValFieldLabel.GetValidationFieldLabel())
                        ElseIf Not m_oValPanel Is Nothing Then
                            m_oValPanel.ValidationFieldLabels.Add(oValFieldLabel.GetValidationFieldLabel())
                        End If

                        ' Remove from base collection
                        Me.ValidationFieldLabels.Remove(iFieldLabelIndex)
                        RemoveControl(oItem, True)
                        ' Adjust sizes
                        oValFieldLabel.GetValidationFieldLabel().Top = iMaxBot + (oValFieldLabel.GetValidationFieldLabel().Top - iMinTop) + iScrollPos
                        ' Add fieldlabel to new involked panel
                        oDP.AddFieldLabel(oValFieldLabel.GetValidationFieldLabel(), True).SetSelected(TriState.True, True)
                    ElseIf IsButton(oItem) Then

                        ' Get this Item and Label ID
                        oValButton = DirectCast(oItem, ValButton)
                        iButtonIndex = oValButton.GetValidationButton().Index

                        ' If tab mode, add item to tabs buttons
                        If Not oTab Is Nothing Then
                            oTab.ValidationButtons.Add(oValButton.GetValidationButton())
                        ElseIf Not oGroup Is Nothing Then
                            oGroup.ValidationButtons.Add(oValButton.GetValidationButton())
                        ElseIf Not m_oValPanel Is Nothing Then
                            m_oValPanel.ValidationButtons.Add(oValButton.GetValidationButton())
                        End If

                        ' Remove from base collection
                        Me.ValidationButtons.Remove(iButtonIndex)
                        RemoveControl(oItem, True)
                        ' Adjust sizes
                        oValButton.GetValidationButton().Top = iMaxBot + (oValButton.GetValidationButton().Top - iMinTop) + iScrollPos
                        ' Add button to new involked panel
                        oDP.AddButton(oValButton.GetValidationButton(), True).SetSelected(TriState.True, True)
                    ElseIf IsGroup(oItem) And Not m_ContainerMode = ContainerMode.cmGroup Then
                        ' Get this Group's ID
                        oValGroup = DirectCast(oItem, ValGroup)
                        ' A marked group stays put when this panel is itself in group mode; in
                        ' other modes it goes to the active tab only.
                        iGroupIndex = oValGroup.GetValidationGroup().Index

                        ' If tab mode, add item to tabs groups
                        If Not oTab Is Nothing Then
                            oTab.ValidationGroups.Add(oValGroup.GetValidationGroup())
                        End If

                        ' Remove fromm base collection
                        Me.ValidationGroups.Remove(iGroupIndex)
                        RemoveControl(oItem, True)
                        ' Adjust sizes
                        oValGroup.GetValidationGroup().Top = iMaxBot + (oValGroup.GetValidationGroup().Top - iMinTop) + iScrollPos
                        ' Add group to new involked panel
                        oDP.AddGroup(oValGroup.GetValidationGroup(), True).SetSelected(TriState.True, True)

                    End If
                End If
            End If
        Next

        ' Restores stored anchoring on the target now that all items are in place.
        oDP.ResumeAnchoring()

    End Sub

    ''' <summary>
    ''' Pins every control to Top|Left so a resize of the panel during layout changes cannot
    ''' shift or stretch controls anchored Right or Bottom.
    ''' </summary>
    Private Sub SuspendAnchoring()

        For Each oControl As Control In Me.Controls
            oControl.Anchor = AnchorStyles.Top Or AnchorStyles.Left
        Next

    End Sub

    ''' <summary>
    ''' Reapplies each item's Anchoring value from its definition. Field labels and any other
    ''' controls not listed keep the Top|Left set by SuspendAnchoring.
    ''' </summary>
    Private Sub ResumeAnchoring()

        For Each oControl As Control In Me.Controls
            If (IsButton(oControl)) Then
                oControl.Anchor = CType(DirectCast(oControl, ValButton).GetValidationButton().Anchoring, AnchorStyles)
            ElseIf (IsField(oControl)) Then
                oControl.Anchor = CType(DirectCast(oControl, ValField).GetValidationField().Anchoring, AnchorStyles)
            ElseIf (IsTable(oControl)) Then
                Dim oValTable = DirectCast(oControl, ValGrid)
                ' Decided once per table; TableSizeInitialized is set below, so later calls
                ' just apply the stored value.
                If Not oValTable.GetValidationTable().TableSizeInitialized Then
                    ' If the table is near the bottom of the viewable window, do not stick it to the bottom of the designer panel
                    ' otherwise the user cannot size it except by scrolling down
                    If (oValTable.Top - Me.AutoScrollPosition.Y > m_ParentSize.Height - 100) Then
                        ' The Top|Left|Right choice is written back to the definition, so it
                        ' persists. Example: with m_ParentSize.Height 600, a table whose
                        ' unscrolled Top is 520 is past 500 and gets Top|Left|Right.
                        CType(oValTable.GetValidationTable(), CscValidationTable).Anchoring = CInt(AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right)
                        oValTable.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
                    Else
                        oValTable.Anchor = CType(oValTable.GetValidationTable().Anchoring, AnchorStyles)
                    End If
                    DirectCast(oValTable.GetValidationTable(), CscValidationTable).TableSizeInitialized = True
                Else
                    oValTable.Anchor = CType(oValTable.GetValidationTable().Anchoring, AnchorStyles)
                End If
            ElseIf (IsGroup(oControl)) Then
                oControl.Anchor = CType(DirectCast(oControl, ValGroup).GetValidationGroup().Anchoring, AnchorStyles)
            ElseIf (IsLabel(oControl)) Then
                oControl.Anchor = CType(DirectCast(oControl, ValLabel).GetValidationLabel().Anchoring, AnchorStyles)
            ElseIf (IsViewer(oControl)) Then
                oControl.Anchor = CType(DirectCast(oControl, ValViewer).GetValidationViewer().Anchoring, AnchorStyles)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Lowest bottom edge of any item in unscrolled coordinates (Bottom minus the negative
    ''' scroll offset), so the result can be stored as a definition Top. Returns 0 on an empty
    ''' panel, so the first new item lands at 8.
    ''' </summary>
    Public Function GetMaxBottom() As Integer

        Dim oControl As Control
        Dim iBottom As Integer

        iBottom = 0
        For i = 0 To Me.Controls.Count - 1
            oControl = Me.Controls(i)
            If IsItem(oControl) Then
                If (oControl.Bottom - Me.AutoScrollPosition.Y) > iBottom Then
                    iBottom = oControl.Bottom - Me.AutoScrollPosition.Y
                End If
            End If
        Next

        Return iBottom

    End Function

    ''' <summary>
    ''' Smallest displayed Top among the selected items (or all items), with no scroll correction,
    ''' unlike GetMaxBottom. With no such item it returns 99999999.
    ''' </summary>
    Public Function GetMinTopOfItems(ByVal bSelectedOnly As Boolean) As Integer

        Dim oControl As Control
        Dim iTop As Integer

        iTop = 99999999
        For i = 0 To Me.Controls.Count - 1
            oControl = Me.Controls(i)
            If IsItem(oControl) Then
                If Not bSelectedOnly OrElse DirectCast(oControl, ValItem).GetSelected() Then
                    If oControl.Top < iTop Then iTop = oControl.Top
                End If
            End If
        Next

        Return iTop

    End Function

    ''' <summary>
    ''' Removes every field label named FieldName here and in each group's inner panel; walking
    ''' backwards keeps indices valid as controls are removed.
    ''' </summary>
    Public Sub RemoveFieldLabel(ByVal FieldName As String)

        Dim oControl As Control

        For i = Me.Controls.Count - 1 To 0 Step -1

            oControl = Me.Controls(i)

            If IsFieldLabel(oControl) Then
                Dim oValFieldLabel As ValFieldLabel = DirectCast(oControl, ValFieldLabel)
                If oValFieldLabel.GetValidationFieldLabel().FieldName = FieldName Then
                    Me.ValidationFieldLabels.Remove(oValFieldLabel.GetValidationFieldLabel().Index)
                    RemoveControl(oControl, True)
                End If
            ElseIf IsGroup(oControl) Then
                Dim oValGroup As ValGroup = DirectCast(oControl, ValGroup)
                oValGroup.PanelFields.RemoveFieldLabel(FieldName)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Removes every field or table named FieldName, and passes the name on to each group's
    ''' inner panel. Walks backwards for the same reason as RemoveFieldLabel.
    ''' </summary>
    Public Sub RemoveField(ByVal FieldName As String)

        Dim oControl As Control

        For i = Me.Controls.Count - 1 To 0 Step -1

            oControl = Me.Controls(i)

            If IsField(oControl) Then
                Dim oValField As ValField = DirectCast(oControl, ValField)
                If oValField.GetValidationField().FieldName = FieldName Then
                    Me.ValidationFields.Remove(oValField.GetValidationField().Index)
                    RemoveControl(oControl, True)
                End If
            ElseIf IsGroup(oControl) Then
                Dim oValGroup As ValGroup = DirectCast(oControl, ValGroup)
                oValGroup.PanelFields.RemoveField(FieldName)
            ElseIf IsTable(oControl) Then
                Dim oValTable As ValGrid = DirectCast(oControl, ValGrid)
                If oValTable.GetValidationTable().FieldName = FieldName Then
                    Me.ValidationTables.Remove(oValTable.GetValidationTable().Index)
                    RemoveControl(oControl, True)
                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' Removes fieldName from the value side of Multiple-type button mappings. When container
    ''' sits in a group hosted by a DesignerPanel, the search restarts from that outer panel,
    ''' climbing until a panel not inside a group is reached.
    ''' </summary>
    Public Sub RemoveFieldFromMappings(ByVal container As DesignerPanel, ByVal fieldName As String, Optional ByVal parentCheck As Boolean = True)

        'if we are searching a group, do this first
        If parentCheck AndAlso IsGroup(container.Parent) AndAlso TypeOf (container.Parent.Parent) Is DesignerPanel Then
            RemoveFieldFromMappings(DirectCast(container.Parent.Parent, DesignerPanel), fieldName, True)
            Exit Sub
        End If

        For i = container.Controls.Count - 1 To 0 Step -1


            Dim oControl As Control = container.Controls(i)
            Dim oValButton As ValButton
            Dim oValButtonDef As CscValidationButton
            Dim appliesToAllSources As Boolean
            Dim fieldValue As String
            Dim sourceFieldName As String
            Dim oValGroup As ValGroup

            If IsButton(oControl) Then
                oValButton = DirectCast(oControl, ValButton)
                oValButtonDef = oValButton.GetValidationButton
                If oValButtonDef.Type = CscValidationButtonType.Multiple Then

                    ' Buttons of any other type keep their mappings.
                    For mapCount As Integer = 0 To oValButtonDef.MappingCount - 1
                        sourceFieldName = String.Empty
                        fieldValue = String.Empty
                        ' Only the field value is compared; the source field name is ignored.
                        oValButtonDef.GetMapping(mapCount, sourceFieldName, fieldValue, appliesToAllSources)

                        If fieldValue = fieldName Then
                            ' At most one mapping per button is removed; the loop stops right
                            ' after the delete.
                            oValButtonDef.DeleteMapping(mapCount)
                            Exit For
                        End If
                    Next
                End If

            ElseIf IsGroup(oControl) Then
                oValGroup = DirectCast(oControl, ValGroup)
                RemoveFieldFromMappings(oValGroup.PanelFields, fieldName, False)
            End If


        Next


    End Sub

    ''' <summary>
    ''' Removes every viewer named FieldName here and in each group's inner panel.
    ''' </summary>
    Public Sub RemoveViewer(ByVal FieldName As String)

        Dim oControl As Control

        For i = Me.Controls.Count - 1 To 0 Step -1

            oControl = Me.Controls(i)

            If IsViewer(oControl) Then
                If Not oControl Is Nothing Then

                    Dim oValViewer As ValViewer = DirectCast(oControl, ValViewer)

                    If oValViewer.GetValidationViewer().FieldName = FieldName Then
                        Me.ValidationViewers.Remove(oValViewer.GetValidationViewer().Index)
                        RemoveControl(oControl, True)
                    End If
                End If
            ElseIf IsGroup(oControl) Then
                Dim oValGroup As ValGroup = DirectCast(oControl, ValGroup)
                oValGroup.PanelFields.RemoveViewer(FieldName)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Adds a new table or field named FieldName below the lowest item. Always raises Modified
    ''' and returns True.
    ''' </summary>
    Public Function CreateField(ByVal FieldName As String, ByVal FieldType As CscExtractionFieldType) As Boolean

        Dim oValTable As ValGrid
        Dim oValField As ValField
        Dim oVT As CscValidationTable
        Dim oValGroup As ValGroup
        Dim oVF As CscValidationField

        ' Create table
        If FieldType = CscExtractionFieldType.cettTable Then

            SuspendAnchoring()

            ' Add a new table to the Fields collection
            oVT = New CscValidationTable
            oVT.FieldName = FieldName
            ' Stored Left is unscrolled; subtracting the negative scroll offset puts the table
            ' at the visible left edge. Scrolled right 50 px, X is -50 and Left is 50.
            oVT.Left = 0 - AutoScrollPosition.X
            ' 8 px below the lowest item, so 8 on an empty panel.
            oVT.Top = GetMaxBottom() + 8
            oVT.Width = 432
            oVT.Height = 82
            ' Add the new table to the collection
            Me.ValidationTables.Add(oVT)
            ' Add from the schema if found
            If DirectCast(m_oClass.Fields, CscFieldDefs).ItemByName(FieldName).TableModelName <> "" Then
                ' The table model name comes from the class's field definition of the same
                ' name when that name is not empty.
                oVT.TableModelName = DirectCast(m_oClass.Fields, CscFieldDefs).ItemByName(FieldName).TableModelName
            End If

            ' Add to our panel
            oValTable = Me.AddTable(oVT)
            ' Set the new textbox as selected
            ResumeAnchoring()
            oValTable.SetSelected(TriState.True, False)
            Me.ScrollControlIntoView(oValTable)

        Else

            SuspendAnchoring()

            ' Add a new field to the Fields collection
            oVF = New CscValidationField
            oVF.FieldName = FieldName
            ' Same scroll correction as for tables, 8 px in from the visible left edge.
            oVF.Left = 8 - AutoScrollPosition.X
            oVF.Width = 112
            If m_ContainerMode = ContainerMode.cmFolder Then
                ' Folder mode takes the default font from m_oValPanel, other modes from
                ' m_oValForm.
                oVF.FontDesc = m_oValPanel.DefaultFieldFontDesc
            Else
                oVF.FontDesc = m_oValForm.DefaultFieldFontDesc
            End If

            ' If processing a groups panel, get selected groups x and y and apply them to new field
            oValGroup = OneGroupSelected()
            ' When OneGroupSelected returns a group, the field goes into that group's
            ' definition and inner panel instead of this one.
            If oValGroup Is Nothing Then
                oVF.Top = GetMaxBottom() + 8

                ' Add a new table to the collection
                Me.ValidationFields.Add(oVF)
                ' Add to our panel
                oValField = Me.AddField(oVF, False)
                oValField.SetSelected(TriState.True, False)
            Else
                ' Undoes the scroll correction above, so Left is back to 8 within the group's
                ' inner panel.
                oVF.Left = oVF.Left + AutoScrollPosition.X
                oVF.Top = oValGroup.PanelFields.GetMaxBottom() + 8

                ' Add a new field to the fields collection
                oValGroup.GetValidationGroup.ValidationFields.Add(oVF)
                ' Add to our panel
                oValField = oValGroup.PanelFields.AddField(oVF, False)
                ' The group grows to fit the new field before it is selected; the group is
                ' selected here, the field is not.
                oValGroup.AdjustSize()
                oValGroup.SetSelected(TriState.True, True)
            End If

            Me.ScrollControlIntoView(oValField)

            ResumeAnchoring()

        End If

        RaiseEvent Modified()
        Return True

    End Function

    ''' <summary>
    ''' Builds the control for a definition, turning its stored unscrolled Left and Top into
    ''' display coordinates by adding the scroll offset. bIsExistingItem only picks the TriState
    ''' passed to the ValField constructor.
    ''' </summary>
    Private Function AddField(ByVal oVF As CscValidationField, Optional ByVal bIsExistingItem As Boolean = False) As ValField

        Dim oValField As ValField
        If bIsExistingItem Then
            oValField = New ValField(m_GridSize, TriState.False)
        Else
            oValField = New ValField(m_GridSize, TriState.UseDefault)
        End If

        oValField.Location = New Point(oVF.Left + AutoScrollPosition.X, oVF.Top + AutoScrollPosition.Y)
        oValField.SetValidationField(oVF)

        oValField.ApplyStyle()

        ' Currency and date styles get the definition's font applied explicitly after
        ' ApplyStyle.
        If oValField.GetValidationField.FieldStyle = CscValidationFieldStyle.cvfsCurrencyValue Or oValField.GetValidationField().FieldStyle = CscValidationFieldStyle.cvfsDateValue Then oValField.SetFont(modFont.GetFont(oVF.FontDesc), True)
        ' Width is set after style and font, so the definition's width is applied last here.
        oValField.Width = oVF.Width
        ' Raised before the control is added to Controls.
        RaiseEvent FieldAdded(String.Concat("FieldTool_", oVF.FieldName))

        ' Add event handlers
        Me.Controls.Add(oValField)
        ' Each added control comes to the front, so MoveSelectedItemsTo adds the frontmost
        ' item last to keep it on top.
        oValField.BringToFront()
        AddHandler oValField.Modified, AddressOf ValItem_Modified
        AddHandler oValField.DimensionsChanged, AddressOf ValItem_DimensionsChanged
        AddHandler oValField.StartDimensionChange, AddressOf ValItem_StartDimensionChange
        AddHandler oValField.EndDimensionChange, AddressOf ValItem_EndDimensionChange
        AddHandler oValField.MouseDown, AddressOf ValItem_MouseDown
        AddHandler oValField.KeyDown, AddressOf ValItem_KeyDown
        AddHandler oValField.SelectionChanging, AddressOf ValItem_SelectionChanging
        AddHandler oValField.SelectionChanged, AddressOf ValItem_SelectionChanged
        AddHandler oValField.SelectedPropertyChanged, AddressOf ValItem_SelectedPropertyChanged

        Return oValField

    End Function

    ''' <summary>
    ''' Same steps as the field branch of CreateField, with a 160 x 32 viewer; here Modified is
    ''' raised before anchoring is restored.
    ''' </summary>
    Public Sub CreateViewer(ByVal FieldName As String)

        Dim oValGroup As ValGroup
        Dim oValViewer As ValViewer

        SuspendAnchoring()

        ' Add a new field to the Fields collection
        Dim oVV As New CscValidationViewer
        oVV.FieldName = FieldName
        oVV.Left = 8 - AutoScrollPosition.X
        oVV.Width = 160
        oVV.Height = 32

        ' If processing a groups panel, get selected groups x and y and apply them to new field
        oValGroup = OneGroupSelected()
        If oValGroup Is Nothing Then
            oVV.Top = GetMaxBottom() + 8
            ' Add a new table to the collection
            Me.ValidationViewers.Add(oVV)
            ' Add to our panel
            oValViewer = Me.AddViewer(oVV, False)
            oValViewer.SetSelected(TriState.True, False)
        Else
            ' Undoes the scroll correction above, so Left is back to 8 within the group's
            ' inner panel.
            oVV.Left = oVV.Left + AutoScrollPosition.X
            oVV.Top = oValGroup.PanelFields.GetMaxBottom() + 8

            ' Add a new field to the Fields collection
            oValGroup.GetValidationGroup.ValidationViewers.Add(oVV)
            ' Add to our panel
            oValViewer = oValGroup.PanelFields.AddViewer(oVV, False)
            ' The group grows to fit the new viewer before it is selected; the group is
            ' selected, the viewer is not.
            oValGroup.AdjustSize()
            oValGroup.SetSelected(TriState.True, True)
        End If

        Me.ScrollControlIntoView(oValViewer)

        RaiseEvent Modified()
        ResumeAnchoring()
    End Sub

End Class
