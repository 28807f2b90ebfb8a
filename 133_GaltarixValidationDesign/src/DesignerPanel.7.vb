' Shows, refreshes, highlights and hides the tab-order labels that sit over the groups, fields,
' tables and buttons of a design canvas, and handles rubber-band selection with the left mouse
' button. Each label is tagged with its item's Index and named by item type plus that index, so
' the tab-order dialog's handlers find a label by Tag and by a name substring. Group items hold
' their own DesignerPanel (PanelFields), and every label routine recurses into it. For group
' members the dialog encodes both numbers in one value, for example 30007 for item 7 of group 3.
' The mouse handlers share the start point and the frame rectangle between MouseDown, MouseMove
' and MouseUp.
Imports Galtarix.Cascade.Project
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports System.Windows.Forms

Partial Public Class DesignerPanel
    Inherits System.Windows.Forms.Panel

#Region " Members "

    ''' <summary>
    ''' Decides whether ShowTabLabels opens the tab-order dialog and which object it passes to it;
    ''' in group mode the panel only adds labels.
    ''' </summary>
    Private m_ContainerMode As ContainerMode = ContainerMode.cmTab

    Private m_bMouseDown As Boolean = False
    Private m_GridSize As Integer = 8
    Private xxx As New System.Windows.Forms.Label()
#End Region

#Region " Constructor "
    ''' <summary>
    ''' The grid size is stored as given, with no range check.
    ''' </summary>
    Public Sub New(ByVal GridSize As Integer)
        MyBase.New()
        m_GridSize = GridSize
    End Sub
#End Region

#Region " Structs and Enums "

    Private Enum ContainerMode
        cmGroup = 1
        cmFolder = 2
        cmTab = 3
    End Enum

    ''' <summary>
    ''' The inner panel of a group surrounds the group's items; its items snap to the designer's
    ''' default grid until the group passes on the designer's own grid size.
    ''' </summary>
    Public Enum enumGroupType
        SURROUNDS = 8
    End Enum

#End Region

#Region " Events "
    ''' <summary>
    ''' Event signatures; handlers below raise Modified and ValItemSelected with them.
    ''' </summary>
    Public Delegate Sub ActiveLanguageChangedEventHandler(ByVal sNewActiveLanguageID As String)
    Public Delegate Sub AllowZoneEventHandler(ByVal bAllow As Boolean)
    Public Delegate Sub FieldAddedEventHandler(ByVal ButtonName As String)
    Public Delegate Sub FieldDeletedEventHandler(ByVal ButtonName As String)
    Public Delegate Sub FieldLabelAddedEventHandler(ByVal ButtonName As String)
    Public Delegate Sub FieldLabelDeletedEventHandler(ByVal ButtonName As String)
    Public Delegate Sub ItemInGroupSelectedEventHandler()
    Public Delegate Sub ModifiedEventHandler()
    Public Delegate Sub MoveStuffFromGroupToEventHandler(ByVal oSourceDesignerPabel As DesignerPanel, ByVal DestIndex As Integer)
    Public Delegate Sub ValItemSelectedEventHandler(ByVal oValItem As ValItem)
    Public Delegate Sub ValItemSelectedPropertyChangedEventHandler(ByVal oValItem As ValItem)
    Public Delegate Sub ViewerAddedEventHandler(ByVal ButtonName As String)
    Public Delegate Sub ViewerDeletedEventHandler(ByVal ButtonName As String)

#End Region

#Region " Tab Labels, Tab Order, ... "
    ''' <summary>
    ''' Clears the selection first, so selection marks and the tab labels do not show together.
    ''' </summary>
    Public Sub ShowTabLabels()
        Call ClearSelection(Nothing)

        ' The items are taken before the loop: each label added below comes to the front, which
        ' shifts the indices of the panel's controls, and the labels are not visited.
        Dim items As Control() = Me.Controls.Cast(Of Control)().ToArray()
        For i As Integer = 0 To items.Length - 1
            Dim ctl As System.Windows.Forms.Control = items(i)

            ' Or does not short-circuit, so all four type checks run for every control.
            If IsGroup(ctl) Or IsField(ctl) Or IsTable(ctl) Or IsButton(ctl) Then
                Dim lbl As New UltraLabel()
                lbl.Height = 16
                lbl.AutoSize = True

                ' The label sits on the item's top-right corner: an item at Left 100, Width 50,
                ' Top 40 gets its label at (146, 28).
                lbl.Left = ctl.Left + ctl.Width - 4
                lbl.Top = ctl.Top - 12

                lbl.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid

                lbl.BackColor = LABEL_NORMAL

                If IsField(ctl) Then
                    Dim oField As ValField = CType(ctl, ValField)
                    ' Tag holds the item's Index, which the dialog handlers compare against; the
                    ' name prefix tells item kinds apart, because a field and a group can have the
                    ' same Index.
                    lbl.Tag = oField.GetValidationField.Index
                    lbl.Name = "FIELD" & oField.GetValidationField.Index.ToString()
                    lbl.Text = CStr(oField.GetValidationField.TabIndex)
                End If

                If IsButton(ctl) Then
                    Dim oButton As ValButton = CType(ctl, ValButton)
                    lbl.Tag = oButton.GetValidationButton.Index
                    lbl.Name = "BUTTON" & oButton.GetValidationButton.Index.ToString()
                    lbl.Text = CStr(oButton.GetValidationButton.TabIndex)
                End If

                If IsTable(ctl) Then
                    Dim oGrid As ValGrid = CType(ctl, ValGrid)
                    lbl.Tag = oGrid.GetValidationTable.Index
                    lbl.Name = "TABLE" & oGrid.GetValidationTable.Index.ToString()
                    lbl.Text = CStr(oGrid.GetValidationTable.TabIndex)
                End If

                If IsGroup(ctl) Then
                    Dim oGroup As ValGroup = CType(ctl, ValGroup)
                    lbl.Tag = oGroup.GetValidationGroup().Index
                    lbl.Name = "GROUP" & oGroup.GetValidationGroup().Index.ToString()
                    lbl.Text = CStr(oGroup.GetValidationGroup().TabIndex)
                    ' Labels for the group's own items go into the group's inner panel; if that
                    ' panel is in group mode it opens no dialog.
                    oGroup.PanelFields.ShowTabLabels()
                End If


                Me.Controls.Add(lbl)
                lbl.BringToFront()
            End If
        Next i


        ' Only a panel in tab or panel mode opens the dialog, passing either the tab or the panel
        ' object.
        If m_ContainerMode <> ContainerMode.cmGroup Then

            ' Assigning a new form to this WithEvents field connects the handlers below to it and
            ' drops the previous instance's events.
            m_oFrmTabOrder = New frmTabOrder

            If m_ContainerMode = ContainerMode.cmTab Then
                m_oFrmTabOrder.Start(Me, m_oValTab)
            Else
                m_oFrmTabOrder.Start(Me, m_oValPanel)
            End If

            ' Every toolbar tool is enabled again once Start returns.
            For i As Integer = 0 To Me.m_oToolbarManager.Tools.Count - 1
                Me.m_oToolbarManager.Tools(i).SharedProps.Enabled = True
            Next

            ' After Start returns, the labels are removed again, including those inside groups.
            Me.HideTabLabels()
        End If

    End Sub

    Private Sub HideTabLabels()
        Dim ctl As System.Windows.Forms.Control

        ' Runs backwards because removing a control shifts the indices of those after it.
        For i As Integer = Me.Controls.Count - 1 To 0 Step -1
            ctl = Me.Controls(i)
            ' Any UltraLabel whose name contains one of the four type words is treated as a tab
            ' label and disposed.
            If ctl.GetType().Name = "UltraLabel" Then
                If InStr(ctl.Name, "FIELD") > 0 Or InStr(ctl.Name, "GROUP") > 0 Or InStr(ctl.Name, "TABLE") > 0 Or InStr(ctl.Name, "BUTTON") > 0 Then
                    Me.Controls.Remove(ctl)
                    ctl.Dispose()
                End If
            ElseIf IsGroup(ctl) Then
                Dim oGroup As ValGroup = CType(ctl, ValGroup)
                oGroup.PanelFields.HideTabLabels()
            End If
        Next i
    End Sub

#End Region

#Region " Form Tab Order Dialog "


    ''' <summary>
    ''' Refreshes the text of the labels for the two items whose tab indices changed, reading the
    ''' new values from the validation collections, then raises Modified.
    ''' </summary>
    Private Sub m_oFrmTabOrder_TabIndecesChanged(ByVal Index1 As Integer, ByVal Type1 As String, ByVal Index2 As Integer, ByVal Type2 As String) Handles m_oFrmTabOrder.TabIndecesChanged
        For i As Integer = 0 To Me.Controls.Count - 1

            Dim ctl As System.Windows.Forms.Control = Me.Controls(i)

            ' This check runs on the first control and leaves the method at once. For members of a
            ' group, all tags in that group are refreshed and Modified is raised. If the panel
            ' has no controls, nothing happens.
            If Type1 = "GROUPFIELD" Or Type1 = "GROUPBUTTON" Then
                ' The group number is taken from the encoded value, for example 20003 gives group
                ' 2.
                Dim iGroupIndex As Integer = CInt(Index1 / 10000)
                UpdateTabIndeces(iGroupIndex)
                RaiseEvent Modified()
                Exit Sub
            End If

            If ctl.GetType().Name = "UltraLabel" Then
                Dim lbl As UltraLabel = CType(ctl, UltraLabel)

                If CInt(lbl.Tag) = Index1 Then
                    If Type1 = "FIELD" Then
                        If InStr(lbl.Name, "FIELD") > 0 Then
                            lbl.Text = CStr(ValidationFields.ItemByIndex(Index1).TabIndex)
                        End If
                    ElseIf Type1 = "TABLE" Then
                        If InStr(lbl.Name, "TABLE") > 0 Then
                            lbl.Text = CStr(ValidationTables.ItemByIndex(Index1).TabIndex)
                        End If
                    ElseIf Type1 = "BUTTON" Then
                        If InStr(lbl.Name, "BUTTON") > 0 Then
                            lbl.Text = CStr(ValidationButtons.ItemByIndex(Index1).TabIndex)
                        End If
                    Else
                        If InStr(lbl.Name, "GROUP") > 0 Then
                            lbl.Text = CStr(ValidationGroups.ItemByIndex(Index1).TabIndex)
                        End If

                    End If

                End If
                ' A separate If, not ElseIf, so one label can match both indices when they are
                ' equal.
                If CInt(lbl.Tag) = Index2 Then
                    If Type2 = "FIELD" Then
                        If InStr(lbl.Name, "FIELD") > 0 Then
                            lbl.Text = CStr(ValidationFields.ItemByIndex(Index2).TabIndex)
                        End If
                    ElseIf Type2 = "TABLE" Then
                        If InStr(lbl.Name, "TABLE") > 0 Then
                            lbl.Text = CStr(ValidationTables.ItemByIndex(Index2).TabIndex)
                        End If
                    ElseIf Type2 = "BUTTON" Then
                        If InStr(lbl.Name, "BUTTON") > 0 Then
                            lbl.Text = CStr(ValidationButtons.ItemByIndex(Index2).TabIndex)
                        End If
                    Else
                        If InStr(lbl.Name, "GROUP") > 0 Then
                            lbl.Text = CStr(ValidationGroups.ItemByIndex(Index2).TabIndex)
                        End If

                    End If
                End If
            End If

        Next i

        RaiseEvent Modified()
    End Sub


    ''' <summary>
    ''' Highlights the label of the item chosen in the dialog and resets every other label to the
    ''' normal colour.
    ''' </summary>
    Private Sub m_oFrmTabOrder_SelectionChanged(ByVal Index1 As Integer, ByVal Type1 As String) Handles m_oFrmTabOrder.SelectionChanged

        If Type1 = "GROUPFIELD" Then
            Dim iGroupIndex As Integer = CInt(Index1 / 10000)
            ' For example 20003 gives group 2 and item 3.
            Dim iFieldIndex As Integer = Index1 Mod 10000
            SelectGroupFieldTabLabel(iGroupIndex, iFieldIndex, "FIELD")
            Exit Sub
        ElseIf Type1 = "GROUPBUTTON" Then
            Dim iGroupIndex As Integer = CInt(Index1 / 10000)
            Dim iFieldIndex As Integer = Index1 Mod 10000
            SelectGroupFieldTabLabel(iGroupIndex, iFieldIndex, "BUTTON")
            Exit Sub
        Else
            ' A top-level item was chosen, so any highlight left inside group panels is cleared
            ' first.
            SelectGroupFieldTabLabel(-1, -1, "")
        End If

        For i As Integer = 0 To Me.Controls.Count - 1

            Dim ctl As System.Windows.Forms.Control = Me.Controls(i)

            If ctl.GetType().Name = "UltraLabel" Then
                Dim lbl As UltraLabel = CType(ctl, UltraLabel)

                If CInt(lbl.Tag) = Index1 Then
                    If Type1 = "FIELD" Then
                        If InStr(lbl.Name, "FIELD") > 0 Then
                            lbl.BackColor = LABEL_HIGHLIGHTCOLOR
                        Else
                            lbl.BackColor = LABEL_NORMAL
                        End If
                    ElseIf Type1 = "BUTTON" Then
                        If InStr(lbl.Name, "BUTTON") > 0 Then
                            lbl.BackColor = LABEL_HIGHLIGHTCOLOR
                        Else
                            lbl.BackColor = LABEL_NORMAL
                        End If
                    ElseIf Type1 = "TABLE" Then
                        If InStr(lbl.Name, "TABLE") > 0 Then
                            lbl.BackColor = LABEL_HIGHLIGHTCOLOR
                        Else
                            lbl.BackColor = LABEL_NORMAL
                        End If
                    ElseIf Type1 = "GROUP" Then
                        If InStr(lbl.Name, "GROUP") > 0 Then
                            lbl.BackColor = LABEL_HIGHLIGHTCOLOR
                        Else
                            lbl.BackColor = LABEL_NORMAL
                        End If
                    End If
                Else
                    lbl.BackColor = LABEL_NORMAL
                End If
            End If

        Next i
    End Sub

    Private Sub m_oFrmTabOrder_AllTabIndecesChanged() Handles m_oFrmTabOrder.AllTabIndecesChanged
        UpdateTabIndeces()

        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' With no argument every group's inner panel is refreshed; with a group index only that
    ''' group's panel is. The labels of this panel are rewritten in both cases.
    ''' </summary>
    Private Sub UpdateTabIndeces(Optional ByVal GroupIndex As Integer = -1)
        For i As Integer = 0 To Me.Controls.Count - 1

            Dim ctl As System.Windows.Forms.Control = Me.Controls(i)
            If ctl.GetType().Name = "UltraLabel" Then
                Dim lbl As UltraLabel = CType(ctl, UltraLabel)

                If InStr(lbl.Name, "FIELD") > 0 Then
                    lbl.Text = ValidationFields.ItemByIndex(CInt(lbl.Tag)).TabIndex.ToString
                ElseIf InStr(lbl.Name, "BUTTON") > 0 Then
                    lbl.Text = ValidationButtons.ItemByIndex(CInt(lbl.Tag)).TabIndex.ToString
                ElseIf InStr(lbl.Name, "TABLE") > 0 Then
                    lbl.Text = ValidationTables.ItemByIndex(CInt(lbl.Tag)).TabIndex.ToString
                ElseIf InStr(lbl.Name, "GROUP") > 0 Then
                    lbl.Text = ValidationGroups.ItemByIndex(CInt(lbl.Tag)).TabIndex.ToString
                End If
            End If

            If IsGroup(ctl) Then
                Dim oGroup As ValGroup = CType(ctl, ValGroup)
                If GroupIndex = -1 Or oGroup.GetValidationGroup().Index = GroupIndex Then
                    ' The inner panel is called without an index, so all of its labels are
                    ' refreshed.
                    oGroup.PanelFields.UpdateTabIndeces()
                End If
            End If
        Next i

    End Sub

    ''' <summary>
    ''' With GroupIndex -1 every label in the group panels is reset. Otherwise this panel and all
    ''' other groups are reset, and then the label in the named group whose Tag equals FieldIndex
    ''' and whose name contains ControlType is highlighted.
    ''' </summary>
    Private Sub SelectGroupFieldTabLabel(ByVal GroupIndex As Integer, ByVal FieldIndex As Integer, ByVal ControlType As String)
        If GroupIndex = -1 Then
            ' Group indices are probed upward from 0, and the scan stops at the first index with
            ' no group, so a gap in the indices ends it.
            For i As Integer = 0 To 999999
                Dim oGroupPnl As DesignerPanel = GetGroupDesignerPanel(i)
                If oGroupPnl Is Nothing Then Exit For
                For Each ctl As System.Windows.Forms.Control In oGroupPnl.Controls
                    If ctl.GetType().Name = "UltraLabel" Then
                        Dim lbl As UltraLabel = CType(ctl, UltraLabel)
                        lbl.BackColor = LABEL_NORMAL
                    End If
                Next
            Next
        Else

            For Each ctl As System.Windows.Forms.Control In Me.Controls
                If ctl.GetType().Name = "UltraLabel" Then
                    Dim lbl As UltraLabel = CType(ctl, UltraLabel)
                    lbl.BackColor = LABEL_NORMAL
                End If
            Next

            For i As Integer = 0 To 999999
                ' The target group is skipped here, so its index cannot stop the scan early; it is
                ' handled below.
                If i <> GroupIndex Then
                    Dim oGroupPnl As DesignerPanel = GetGroupDesignerPanel(i)
                    If oGroupPnl Is Nothing Then Exit For
                    For Each ctl As System.Windows.Forms.Control In oGroupPnl.Controls
                        If ctl.GetType().Name = "UltraLabel" Then
                            Dim lbl As UltraLabel = CType(ctl, UltraLabel)
                            lbl.BackColor = LABEL_NORMAL
                        End If
                    Next
                End If
            Next
        End If


        ' In the reset case this looks up index -1, and nothing is highlighted unless a group has
        ' that index.
        Dim oPnl As DesignerPanel = GetGroupDesignerPanel(GroupIndex)
        If Not oPnl Is Nothing Then

            For i As Integer = 0 To oPnl.Controls.Count - 1
                Dim ctl As System.Windows.Forms.Control = oPnl.Controls(i)
                If ctl.GetType().Name = "UltraLabel" Then
                    Dim lbl As UltraLabel = CType(ctl, UltraLabel)

                    If CInt(lbl.Tag) = FieldIndex Then
                        If InStr(lbl.Name, ControlType) > 0 Then
                            lbl.BackColor = LABEL_HIGHLIGHTCOLOR
                        Else
                            lbl.BackColor = LABEL_NORMAL
                        End If
                    Else
                        lbl.BackColor = LABEL_NORMAL
                    End If
                End If
            Next i
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Returns the single selected field of this panel if there is one, else searches the groups
    ''' depth-first and returns the first field found, or Nothing.
    ''' </summary>
    Public Function GetTheOneSelectedValField() As ValField
        Dim ctl As System.Windows.Forms.Control

        Dim Ret As ValField = Me.OneFieldSelected()
        If Not Ret Is Nothing Then Return Ret

        For i As Integer = 0 To Me.Controls.Count - 1
            ctl = Me.Controls(i)

            If IsGroup(ctl) Then
                Dim oGroup As ValGroup = CType(ctl, ValGroup)
                Ret = oGroup.PanelFields.GetTheOneSelectedValField()
                If Not Ret Is Nothing Then Return Ret
            End If
        Next

        Return Nothing
    End Function

    Public Sub PrepareDisplayViewerSettings()
        m_oSelectedGroup = Nothing
        Me.ClearSelectionForInactiveGroups()
        Me.ClearSelection(Nothing)
    End Sub

    Public Sub DeselectAllGroups()
        ' Only groups that are direct children of this panel are visited.
        For i As Integer = 0 To Me.Controls.Count - 1
            Dim ctl As System.Windows.Forms.Control = Me.Controls(i)
            'deselect controls:
            If IsGroup(ctl) Then
                Dim v As ValGroup = CType(ctl, ValGroup)
                v.SetSelected(TriState.False, True)
            End If
        Next
    End Sub


    Private Sub DesignerPanel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click

        ' A click on the empty canvas with nothing selected tells listeners that no item is
        ' selected.
        If Me.GetFirstSelectedItem Is Nothing Then
            RaiseEvent ValItemSelected(Nothing)
        End If

    End Sub

    Private Sub DesignerPanel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            ' Confines the cursor to the panel until MouseUp releases it. The start point is kept
            ' in screen coordinates because the reversible frame is drawn in screen coordinates.
            System.Windows.Forms.Cursor.Clip = Me.RectangleToScreen(Me.ClientRectangle)
            m_bMouseDown = True
            m_StartPoint = Me.PointToScreen(New Point(e.X, e.Y))
        End If

    End Sub

    ''' <summary>
    ''' While the left button is held on the empty canvas, a frame follows the mouse from the start
    ''' point (both in screen coordinates). It is drawn reversibly, so drawing the last frame again
    ''' erases it.
    ''' </summary>
    Private Sub DesignerPanel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If Not m_bMouseDown Then Exit Sub
        If Not m_Rect.IsEmpty Then ControlPaint.DrawReversibleFrame(m_Rect, Color.Black, FrameStyle.Dashed)
        Dim p As Point = Me.PointToScreen(New Point(e.X, e.Y))
        ' Dragging left or up gives a negative size, for example start (300,200) and mouse
        ' (250,260) give Rectangle(300,200,-50,60) before SwapCoords.
        m_Rect = SwapCoords(New Rectangle(m_StartPoint.X, m_StartPoint.Y, p.X - m_StartPoint.X, p.Y - m_StartPoint.Y))
        ControlPaint.DrawReversibleFrame(m_Rect, Color.Black, FrameStyle.Dashed)
    End Sub

    ''' <summary>
    ''' Releases the cursor and selects the items that the frame touches; with Ctrl held they are
    ''' added to the selection, else they replace it.
    ''' </summary>
    Private Sub DesignerPanel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        If Not m_bMouseDown Then Exit Sub
        m_bMouseDown = False
        System.Windows.Forms.Cursor.Clip = Rectangle.Empty
        ' A click with no drag leaves the frame empty, so the method returns before anything is
        ' erased or the selection changes.
        If m_Rect.IsEmpty Then Exit Sub
        ControlPaint.DrawReversibleFrame(m_Rect, Color.Black, FrameStyle.Dashed)
        ' Child Bounds are in the panel's client coordinates, so the frame is converted before it
        ' is compared.
        Dim area As Rectangle = Me.RectangleToClient(m_Rect)
        m_Rect = Rectangle.Empty
        If Not Galtarix.Shared.Keyboard.CtrlKeyPressed() Then ClearSelection()
        For Each c As System.Windows.Forms.Control In Me.Controls
            ' An item is selected if the frame merely overlaps it; it need not be fully inside.
            If IsItem(c) AndAlso c.Bounds.IntersectsWith(area) Then CType(c, ValItem).SetSelected(TriState.True, True)
        Next
    End Sub

    ''' <summary>
    ''' Searches only the direct children of this panel, not groups inside groups, and returns
    ''' Nothing when no group has that index.
    ''' </summary>
    Public Function GetGroupDesignerPanel(ByVal GroupIndex As Integer) As DesignerPanel
        For i As Integer = 0 To Me.Controls.Count - 1
            Dim ctl As System.Windows.Forms.Control = Me.Controls(i)
            If IsGroup(ctl) Then
                Dim oGroup As ValGroup = CType(ctl, ValGroup)
                If oGroup.GetValidationGroup().Index() = GroupIndex Then
                    Return oGroup.PanelFields()
                End If
            End If
        Next

        Return Nothing

    End Function

End Class
