' Turns the currently selected items into a group and dissolves a group back into loose items. It
' also finds selected items, generates unique default names and resets fonts. Grouping and
' ungrouping move each item's validation data object between this panel's collections and the
' group's own collections. The item's Left/Top is translated between panel and group coordinates,
' the visual control is rebuilt on the receiving side and the old control is removed. Both
' directions shift controls below the group by 40 pixels: down on grouping, up on ungrouping. Font
' helpers update top-level controls first, then the nested panel of each group on this panel.
Option Explicit On
Option Strict On

Imports System.Resources
Imports Galtarix.Cascade.Project
Imports Galtarix.Shared
Imports Galtarix.Shared.modFont

Partial Public Class DesignerPanel
    Inherits Panel

    '***** Private Member Variables *****

    '***** Public Methods *****
    Public Sub UngroupActiveGroup()
        Dim ctrl As Control
        Dim oValGroup As CscValidationGroup
        Dim lOffsetX As Integer
        Dim lOffsetY As Integer
        Dim nLoop As Integer
        Dim oLabel As ValLabel
        Dim oButton As ValButton
        Dim oField As ValField
        Dim oFieldLabel As ValFieldLabel
        Dim oViewer As ValViewer

        ' Ungrouping needs the group returned by OneGroupSelected. When it returns Nothing, the
        ' panel is left untouched; otherwise the field holds that group for the rest of the
        ' method.
        m_oSelectedGroup = OneGroupSelected()
        If (m_oSelectedGroup Is Nothing) Then
            Exit Sub
        End If

        oValGroup = m_oSelectedGroup.GetValidationGroup()
        ' Items inside a group are stored relative to the group with an 8 pixel margin, so adding
        ' Left-8 and Top-8 converts them back to panel coordinates. Example: a group at (100,50)
        ' gives offsets (92,42), so a child at (10,10) ends up at (102,52). This is the inverse of
        ' the translation in GroupSelection.
        lOffsetX = oValGroup.Left - 8
        lOffsetY = oValGroup.Top - 8

        ' Walked from the last control down because RemoveControl takes each child out of the
        ' group's panel, which would otherwise shift the indices still to be visited.
        For nLoop = m_oSelectedGroup.PanelFields.Controls.Count - 1 To 0 Step -1
            ctrl = m_oSelectedGroup.PanelFields.Controls(nLoop)
            If (IsLabel(ctrl)) Then
                oLabel = CType(ctrl, ValLabel)
                ' Every item kind follows the same order. The data object is dropped from the
                ' group's collection by its Index, its position is translated and it is added to
                ' this panel's collection. Its visual control is then created here, and the old
                ' control is removed from the group.
                oValGroup.ValidationLabels.Remove(oLabel.GetValidationLabel().Index)
                oLabel.GetValidationLabel().Left += lOffsetX
                oLabel.GetValidationLabel().Top += lOffsetY
                ValidationLabels.Add(oLabel.GetValidationLabel())
                AddLabel(oLabel.GetValidationLabel(), False)
                m_oSelectedGroup.PanelFields.RemoveControl(ctrl, True)
            ElseIf (IsButton(ctrl)) Then
                oButton = CType(ctrl, ValButton)
                oValGroup.ValidationButtons.Remove(oButton.GetValidationButton().Index)
                oButton.GetValidationButton().Left += lOffsetX
                oButton.GetValidationButton().Top += lOffsetY
                ValidationButtons.Add(oButton.GetValidationButton())
                AddButton(oButton.GetValidationButton(), False)
                m_oSelectedGroup.PanelFields.RemoveControl(ctrl, True)
            ElseIf (IsField(ctrl)) Then
                oField = CType(ctrl, ValField)
                oValGroup.ValidationFields.Remove(oField.GetValidationField().Index)
                oField.GetValidationField().Left += lOffsetX
                oField.GetValidationField().Top += lOffsetY
                ' Fields get TabIndex -1 whenever they move, both out of a group here and into one
                ' in GroupSelection.
                oField.GetValidationField().TabIndex = -1
                ValidationFields.Add(oField.GetValidationField())
                AddField(oField.GetValidationField(), False)
                m_oSelectedGroup.PanelFields.RemoveControl(ctrl, True)
            ElseIf (IsFieldLabel(ctrl)) Then
                oFieldLabel = CType(ctrl, ValFieldLabel)
                oValGroup.ValidationFieldLabels.Remove(oFieldLabel.GetValidationFieldLabel().Index)
                oFieldLabel.GetValidationFieldLabel().Left += lOffsetX
                oFieldLabel.GetValidationFieldLabel().Top += lOffsetY
                ValidationFieldLabels.Add(oFieldLabel.GetValidationFieldLabel())
                AddFieldLabel(oFieldLabel.GetValidationFieldLabel(), False)
                m_oSelectedGroup.PanelFields.RemoveControl(ctrl, True)
            ElseIf (IsViewer(ctrl)) Then
                oViewer = CType(ctrl, ValViewer)
                oValGroup.ValidationViewers.Remove(oViewer.GetValidationViewer().Index)
                oViewer.GetValidationViewer().Left += lOffsetX
                oViewer.GetValidationViewer().Top += lOffsetY
                ValidationViewers.Add(oViewer.GetValidationViewer())
                AddViewer(oViewer.GetValidationViewer(), False)
                m_oSelectedGroup.PanelFields.RemoveControl(ctrl, True)
            End If
            ctrl = Nothing
        Next

        ' Closes the 40 pixel gap opened by GroupSelection: every control whose top is at or below
        ' the group's bottom edge moves up. The group control is still on the panel at this point,
        ' so its Top and Height are valid for the comparison.
        For nLoop = 0 To Controls.Count - 1
            If (Controls(nLoop).Top >= m_oSelectedGroup.Top + m_oSelectedGroup.Height) Then
                MoveControl(Controls(nLoop), 0, -40)
            End If
        Next

        ' The group control is held in ctrl for the removal below. Its nested design items are
        ' cleared first, then its data object is dropped from ValidationGroups by Index, and
        ' finally the control itself is removed.
        ctrl = m_oSelectedGroup
        m_oSelectedGroup.PanelFields.RemoveDesignItems(False)
        ValidationGroups.Remove(oValGroup.Index)
        RemoveControl(ctrl, True)

        ' Afterwards every item on the panel is selected, not only the ones released from the
        ' group.
        For nLoop = 0 To Controls.Count - 1
            If (IsItem(Controls(nLoop))) Then
                CType(Controls(nLoop), ValItem).SetSelected(TriState.True, False)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds a new group from the selected top-level items in three passes. The first finds the
    ''' top-left corner and lowest tab index; the second moves each item's data into the group in
    ''' group coordinates; the third places and sizes the group and pushes lower controls down.
    ''' Anchoring is suspended for the whole operation and resumed before scrolling the group into
    ''' view and raising Modified.
    ''' </summary>
    Public Sub GroupSelection()
        SuspendAnchoring()

        Dim ctrl As Control
        Dim oTabOrder As frmTabOrder
        Dim lMinTabIndex As Integer
        Dim lMinLeft As Integer
        Dim lMinTop As Integer
        Dim oGroup As ValGroup
        ' The temporary group's data object and its control are created before the selection is
        ' scanned. The control is only added to Controls after the items have been moved into it.
        Dim oValGroup As CscValidationGroup = CreateTempGroup(False)

        oGroup = AddTempGroup(oValGroup)
        ' 100000 and Integer.MaxValue are starting values that the first selected item's
        ' coordinates and tab index replace.
        lMinLeft = 100000
        lMinTop = 100000
        lMinTabIndex = Integer.MaxValue

        Dim lOffsetX As Integer
        Dim lOffsetY As Integer
        Dim nLoop As Integer
        Dim oLabel As ValLabel
        Dim oButton As ValButton
        Dim oField As ValField
        Dim oFieldLabel As ValFieldLabel
        Dim oViewer As ValViewer

        'find the upper left position and the lowest tabindex of the selected items
        For nLoop = 0 To Controls.Count - 1
            ctrl = Controls(nLoop)
            If (IsItem(ctrl) AndAlso CType(ctrl, ValItem).GetSelected()) Then
                ' Only buttons and fields take part in the minimum tab index. Labels, field labels
                ' and viewers affect only the position.
                If (IsLabel(ctrl)) Then
                    oLabel = CType(ctrl, ValLabel)
                    If (oLabel.GetValidationLabel().Left < lMinLeft) Then
                        lMinLeft = oLabel.GetValidationLabel().Left
                    End If
                    If (oLabel.GetValidationLabel().Top < lMinTop) Then
                        lMinTop = oLabel.GetValidationLabel().Top
                    End If
                ElseIf (IsButton(ctrl)) Then
                    oButton = CType(ctrl, ValButton)
                    If (oButton.GetValidationButton().Left < lMinLeft) Then
                        lMinLeft = oButton.GetValidationButton().Left
                    End If
                    If (oButton.GetValidationButton().Top < lMinTop) Then
                        lMinTop = oButton.GetValidationButton().Top
                    End If
                    If (oButton.GetValidationButton().TabIndex < lMinTabIndex) Then
                        lMinTabIndex = oButton.GetValidationButton().TabIndex
                    End If
                ElseIf (IsField(ctrl)) Then
                    oField = CType(ctrl, ValField)
                    If (oField.GetValidationField().Left < lMinLeft) Then
                        lMinLeft = oField.GetValidationField().Left
                    End If
                    If (oField.GetValidationField().Top < lMinTop) Then
                        lMinTop = oField.GetValidationField().Top
                    End If
                    If (oField.GetValidationField().TabIndex < lMinTabIndex) Then
                        lMinTabIndex = oField.GetValidationField().TabIndex
                    End If
                ElseIf (IsFieldLabel(ctrl)) Then
                    oFieldLabel = CType(ctrl, ValFieldLabel)
                    If (oFieldLabel.GetValidationFieldLabel().Left < lMinLeft) Then
                        lMinLeft = oFieldLabel.GetValidationFieldLabel().Left
                    End If
                    If (oFieldLabel.GetValidationFieldLabel().Top < lMinTop) Then
                        lMinTop = oFieldLabel.GetValidationFieldLabel().Top
                    End If
                ElseIf (IsViewer(ctrl)) Then
                    oViewer = CType(ctrl, ValViewer)
                    If (oViewer.GetValidationViewer().Left < lMinLeft) Then
                        lMinLeft = oViewer.GetValidationViewer().Left
                    End If
                    If (oViewer.GetValidationViewer().Top < lMinTop) Then
                        lMinTop = oViewer.GetValidationViewer().Top
                    End If
                End If
            End If
        Next

        ' When no selected button or field was found, the group gets tab index 0.
        If (lMinTabIndex = Integer.MaxValue) Then
            lMinTabIndex = 0
        End If

        ' Example: a selected label at (40,120) and a field at (60,100) give the corner (40,100)
        ' and offsets (32,92). Inside the group the label then sits at (8,28) and the field at
        ' (28,8), keeping the 8 pixel margin that UngroupActiveGroup undoes.
        lOffsetX = lMinLeft - 8
        lOffsetY = lMinTop - 8

        'move the selected items into the new group
        For nLoop = Controls.Count - 1 To 0 Step -1
            ctrl = Controls(nLoop)
            If (IsItem(ctrl) AndAlso CType(ctrl, ValItem).GetSelected()) Then
                If (IsLabel(ctrl)) Then
                    oLabel = CType(ctrl, ValLabel)
                    ValidationLabels.Remove(oLabel.GetValidationLabel().Index)
                    oLabel.GetValidationLabel().Left -= lOffsetX
                    oLabel.GetValidationLabel().Top -= lOffsetY
                    oGroup.GetValidationGroup().ValidationLabels.Add(oLabel.GetValidationLabel())
                    oGroup.PanelFields.AddLabel(oLabel.GetValidationLabel(), False)
                    RemoveControl(ctrl, True)
                ElseIf (IsButton(ctrl)) Then
                    oButton = CType(ctrl, ValButton)
                    ValidationButtons.Remove(oButton.GetValidationButton().Index)
                    oButton.GetValidationButton().Left -= lOffsetX
                    oButton.GetValidationButton().Top -= lOffsetY
                    oGroup.GetValidationGroup().ValidationButtons.Add(oButton.GetValidationButton())
                    oGroup.PanelFields.AddButton(oButton.GetValidationButton(), False)
                    RemoveControl(ctrl, True)
                ElseIf (IsField(ctrl)) Then
                    oField = CType(ctrl, ValField)
                    ValidationFields.Remove(oField.GetValidationField().Index)
                    oField.GetValidationField().Left -= lOffsetX
                    oField.GetValidationField().Top -= lOffsetY
                    ' Fields entering the group have their tab index reset to -1. The group itself
                    ' takes the lowest tab index found above, and SortGroup is run on it at the
                    ' end.
                    oField.GetValidationField().TabIndex = -1
                    oGroup.GetValidationGroup().ValidationFields.Add(oField.GetValidationField())
                    oGroup.PanelFields.AddField(oField.GetValidationField(), False)
                    RemoveControl(ctrl, True)
                ElseIf (IsFieldLabel(ctrl)) Then
                    oFieldLabel = CType(ctrl, ValFieldLabel)
                    ValidationFieldLabels.Remove(oFieldLabel.GetValidationFieldLabel().Index)
                    oFieldLabel.GetValidationFieldLabel().Left -= lOffsetX
                    oFieldLabel.GetValidationFieldLabel().Top -= lOffsetY
                    oGroup.GetValidationGroup().ValidationFieldLabels.Add(oFieldLabel.GetValidationFieldLabel())
                    oGroup.PanelFields.AddFieldLabel(oFieldLabel.GetValidationFieldLabel(), False)
                    RemoveControl(ctrl, True)
                ElseIf (IsViewer(ctrl)) Then
                    oViewer = CType(ctrl, ValViewer)
                    ValidationViewers.Remove(oViewer.GetValidationViewer().Index)
                    oViewer.GetValidationViewer().Left -= lOffsetX
                    oViewer.GetValidationViewer().Top -= lOffsetY
                    oGroup.GetValidationGroup().ValidationViewers.Add(oViewer.GetValidationViewer())
                    oGroup.PanelFields.AddViewer(oViewer.GetValidationViewer(), False)
                    RemoveControl(ctrl, True)
                End If
            End If
        Next

        ' The control position includes AutoScrollPosition, which is zero or negative when the
        ' panel is scrolled, while the data object keeps the unscrolled corner. Example: corner
        ' (40,100) with the panel scrolled down 30 places the control at Top 70 but stores Top
        ' 100.
        oGroup.Left = lMinLeft + AutoScrollPosition.X
        oGroup.Top = lMinTop + AutoScrollPosition.Y
        oGroup.GetValidationGroup().Left = lMinLeft
        oGroup.GetValidationGroup().Top = lMinTop
        Controls.Add(oGroup)
        oGroup.BringToFront()
        ' AdjustSize runs after the group is added and brought to front, so its Height is set
        ' before the push-down loop below uses it.
        oGroup.AdjustSize()
        oGroup.GetValidationGroup().TabIndex = lMinTabIndex
        oGroup.SetSelected(TriState.True, True)

        For nLoop = 0 To Controls.Count - 1
            ' Controls whose top is at or below a point 48 pixels above the group's bottom edge
            ' move down 40 pixels.
            If (Controls(nLoop).Top >= oGroup.Top + oGroup.Height - 48) Then
                MoveControl(Controls(nLoop), 0, 40)
            End If
        Next

        ResumeAnchoring()
        ScrollControlIntoView(oGroup)

        ' A temporary tab order form is used only for its SortGroup routine on the new group's
        ' data, then disposed.
        oTabOrder = New frmTabOrder()
        oTabOrder.SortGroup(oGroup.GetValidationGroup())
        oTabOrder.Dispose()
        oTabOrder = Nothing

        RaiseEvent Modified()
    End Sub

    '***** Private Methods *****
    Private Sub MoveControl(ByVal ctrl As Control, ByVal x As Integer, ByVal y As Integer)
        Dim oLabel As ValLabel
        Dim oButton As ValButton
        Dim oGrid As ValGrid
        Dim oField As ValField
        Dim oFieldLabel As ValFieldLabel
        Dim oGroup As ValGroup
        Dim oViewer As ValViewer

        ' Shifts only the Top of a label, button, table, field, field label, group or viewer by y.
        ' Any other control is left where it is.
        If (IsLabel(ctrl)) Then
            oLabel = CType(ctrl, ValLabel)
            oLabel.Top += y
        End If
        If (IsButton(ctrl)) Then
            oButton = CType(ctrl, ValButton)
            oButton.Top += y
        End If
        If (IsTable(ctrl)) Then
            oGrid = CType(ctrl, ValGrid)
            oGrid.Top += y
        End If
        If (IsField(ctrl)) Then
            oField = CType(ctrl, ValField)
            oField.Top += y
        End If
        If (IsFieldLabel(ctrl)) Then
            oFieldLabel = CType(ctrl, ValFieldLabel)
            oFieldLabel.Top += y
        End If
        If (IsGroup(ctrl)) Then
            oGroup = CType(ctrl, ValGroup)
            oGroup.Top += y
        End If
        If (IsViewer(ctrl)) Then
            oViewer = CType(ctrl, ValViewer)
            oViewer.Top += y
        End If
    End Sub

    ''' <summary>
    ''' Searches for active Field/Group/Table/etc.
    ''' First the items of this panel are searched, then the items inside the groups.
    ''' </summary>
    ''' <returns>If a field/etc is found, it is returned. Otherwise NULL</returns>
    Private Function GetFirstSelectedItem() As ValItem
        Dim ctrl As Control

        ' Top-level items are checked in a full pass before any group is searched. A selected
        ' loose item therefore wins even if a group comes earlier in Controls.
        For Each ctrl In Controls
            'search label, button, table, field, fieldlabel, viewer
            If (IsItem(ctrl)) Then
                With CType((ctrl), ValItem)
                    If (.GetSelected()) Then
                        Return (CType(ctrl, ValItem))
                    End If
                End With
            End If
        Next

        ' Each group's nested panel is searched with this same function, giving the first selected
        ' item within the first group that has one.
        For Each ctrl In Controls
            'search fields etc in the groups
            If (IsGroup(ctrl)) Then
                Dim ctrlFound As Control

                With CType((ctrl), ValGroup)
                    ctrlFound = CType(.PanelFields.GetFirstSelectedItem(), Control)
                End With

                If (ctrlFound IsNot Nothing) Then
                    Return (CType(ctrlFound, ValItem))
                End If

            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Counts only tables placed directly on this panel; tables inside groups' nested panels are
    ''' not included.
    ''' </summary>
    Private Function GetTableCount() As Integer
        Dim lCount As Integer
        Dim nLoop As Integer

        lCount = 0

        For nLoop = 0 To Controls.Count - 1
            If (IsTable(Controls(nLoop))) Then lCount += 1
        Next

        Return lCount
    End Function

    ''' <summary>
    ''' Returns the resource base name followed by the smallest non-negative number not already
    ''' taken. Names are checked against the folder panel in folder mode and against the form
    ''' otherwise. Because it uses ButtonNameExists, database lookup buttons share their name space
    ''' with ordinary buttons.
    ''' </summary>
    Private Function GetNextUniqueDBLookupButtonName() As String
        Dim nIndex As Integer
        Dim strButtonName As String

        strButtonName = m_oResMgr.GetString("DBLookupButton")

        nIndex = 0
        If (m_ContainerMode = ContainerMode.cmFolder) Then
            Do While (m_oValPanel.ButtonNameExists(strButtonName + nIndex.ToString()))
                nIndex += 1
            Loop
        Else
            Do While (m_oValForm.ButtonNameExists(strButtonName + nIndex.ToString()))
                nIndex += 1
            Loop
        End If

        Return strButtonName + nIndex.ToString()
    End Function

    ''' <summary>
    ''' Uses the same lowest-free-number scheme as above. Example, with B as the base: if B0 and B2
    ''' already exist, the loop tries B0, then B1, and returns B1, so gaps are filled before higher
    ''' numbers are used.
    ''' </summary>
    Private Function GetNextUniqueButtonName() As String
        Dim nIndex As Integer
        Dim strButtonName As String

        strButtonName = m_oResMgr.GetString("Button")

        nIndex = 0
        If (m_ContainerMode = ContainerMode.cmFolder) Then
            Do While (m_oValPanel.ButtonNameExists(strButtonName + nIndex.ToString()))
                nIndex += 1
            Loop
        Else
            Do While (m_oValForm.ButtonNameExists(strButtonName + nIndex.ToString()))
                nIndex += 1
            Loop
        End If

        Return strButtonName + nIndex.ToString()
    End Function

    ''' <summary>
    ''' Groups are numbered the same way against GroupNameExists, independently of button and label
    ''' numbering.
    ''' </summary>
    Private Function GetNextUniqueGroupName() As String
        Dim nIndex As Integer
        Dim strGroupName As String

        strGroupName = m_oResMgr.GetString("Group")

        nIndex = 0
        If (m_ContainerMode = ContainerMode.cmFolder) Then
            Do While (m_oValPanel.GroupNameExists(strGroupName + nIndex.ToString()))
                nIndex += 1
            Loop
        Else
            Do While (m_oValForm.GroupNameExists(strGroupName + nIndex.ToString()))
                nIndex += 1
            Loop
        End If

        Return strGroupName + nIndex.ToString()
    End Function

    ''' <summary>
    ''' Labels follow the same lowest-free-number scheme using LabelNameExists.
    ''' </summary>
    Private Function GetNextUniqueLabelName() As String
        Dim nIndex As Integer
        Dim strLabelName As String

        strLabelName = m_oResMgr.GetString("Label")

        nIndex = 0

        If (m_ContainerMode = ContainerMode.cmFolder) Then
            Do While (m_oValPanel.LabelNameExists(strLabelName + nIndex.ToString()))
                nIndex += 1
            Loop
        Else
            Do While (m_oValForm.LabelNameExists(strLabelName + nIndex.ToString()))
                nIndex += 1
            Loop
        End If

        Return strLabelName + nIndex.ToString()
    End Function

    'Sets all fields back to the picked default font.
    'This might be useful as fields themselves don't have fonts - but our validation library does. If fonts were
    'set again another font then the form/folderdefault, it looks like they are set explicitly with this font.
    Public Sub SetAllFieldsToDefaultFont()
        Dim ctrl As Control
        Dim ofont As Font

        ' The default font comes from the folder panel in folder mode and from the form otherwise.
        ' The selection is cleared before any font changes. Top-level fields are updated first,
        ' then the fields inside each group placed directly on this panel.
        If (m_ContainerMode = ContainerMode.cmFolder) Then
            ofont = GetFont(m_oValPanel.DefaultFieldFontDesc)
        Else
            ofont = GetFont(m_oValForm.DefaultFieldFontDesc)
        End If

        ClearSelection(Nothing)

        SetAllFieldsToFont(ofont)
        Dim nLoop As Integer
        For nLoop = 0 To Controls.Count - 1
            ctrl = Controls(nLoop)
            If (IsGroup(ctrl)) Then
                With CType((ctrl), ValGroup)
                    .PanelFields.SetAllFieldsToFont(ofont)
                End With
            End If
        Next
    End Sub

    'Sets all labels back to the picked default font.
    'This might be useful as labels themselves don't have fonts - but our validation library does. If fonts were
    'set again another font then the form/folderdefault, it looks like they are set explicitly with this font.
    Public Sub SetAllLabelsToDefaultFont()
        Dim ctrl As Control
        Dim ofont As Font

        ' Follows the same order as the field version, using the default label font description.
        If (m_ContainerMode = ContainerMode.cmFolder) Then
            ofont = GetFont(m_oValPanel.DefaultLabelFontDesc)
        Else
            ofont = GetFont(m_oValForm.DefaultLabelFontDesc)
        End If

        ClearSelection(Nothing)

        SetAllLabelsToFont(ofont)
        Dim nLoop As Integer
        For nLoop = 0 To Controls.Count - 1
            ctrl = Controls(nLoop)
            If (IsGroup(ctrl)) Then
                With CType((ctrl), ValGroup)
                    .PanelFields.SetAllLabelsToFont(ofont)
                End With
            End If
        Next
    End Sub

    ''' <summary>
    ''' Updates both the displayed font and the stored FontDesc, so the saved description matches
    ''' what the designer shows. Only fields directly in this panel's Controls are touched; grouped
    ''' fields are reached by calling this on each group's nested panel.
    ''' </summary>
    Public Sub SetAllFieldsToFont(ByVal f As Font)
        Dim ctrl As Control
        Dim oField As ValField

        Dim nLoop As Integer
        For nLoop = 0 To Controls.Count - 1
            ctrl = Controls(nLoop)
            If (IsField(ctrl)) Then
                oField = CType(ctrl, ValField)
                oField.SetFont(f, True)
                oField.GetValidationField().FontDesc = GetFontDesc(f)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Label counterpart: calls SetFont with the font alone, then writes the matching FontDesc to
    ''' the label's data object.
    ''' </summary>
    Public Sub SetAllLabelsToFont(ByVal f As Font)
        Dim ctrl As Control
        Dim oLabel As ValLabel

        Dim nLoop As Integer
        For nLoop = 0 To Controls.Count - 1
            ctrl = Controls(nLoop)
            If (IsLabel(ctrl)) Then
                oLabel = CType(ctrl, ValLabel)
                oLabel.SetFont(f)
                oLabel.GetValidationLabel().FontDesc = GetFontDesc(f)
            End If
        Next
    End Sub
End Class
