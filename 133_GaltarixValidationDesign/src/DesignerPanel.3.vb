' Builds the designer controls for validation items and places each new item either on this panel
' or inside a selected group. Each Create method fills in a model object with a default size, a
' left edge adjusted for scrolling and a top just below the lowest existing item. It then adds the
' object to the panel's or group's collection and passes it to a matching Add function. That
' function wraps it in a designer control, positions it by the scroll offset, adds it to Controls
' and wires it to the shared ValItem_ handlers. Creation runs between SuspendAnchoring and
' ResumeAnchoring and raises Modified.
Imports Galtarix.Cascade.Project
Imports System.Design
Imports System.ComponentModel.Design
Imports Infragistics.Win.UltraWinGrid
Imports Galtarix.Shared
Imports Galtarix.Shared.CommonFunctions
Imports Galtarix.Cascade.Image


Partial Public Class DesignerPanel
    Inherits System.Windows.Forms.Panel

#Region " Private Member Variables "

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' bIsExistingItem decides the control's second constructor argument: TriState.False for an
    ''' item being reloaded, TriState.UseDefault for a new one. Model coordinates are logical, and
    ''' adding AutoScrollPosition (zero or negative once scrolled) gives the client position. For
    ''' example, Left 58 with the panel scrolled 50 pixels right gives an X of 8.
    ''' </summary>
    Private Function AddViewer(ByVal oVV As CscValidationViewer, Optional ByVal bIsExistingItem As Boolean = False) As ValViewer
        If (bIsExistingItem) Then
            AddViewer = New ValViewer(m_GridSize, TriState.False)
        Else
            AddViewer = New ValViewer(m_GridSize, TriState.UseDefault)
        End If

        With AddViewer
            .Bounds = New Rectangle(oVV.Left + Me.AutoScrollPosition.X, oVV.Top + Me.AutoScrollPosition.Y, oVV.Width, oVV.Height)
            .SetValidationViewer(oVV)

            'P8 966027
            RaiseEvent ViewerAdded("ViewerTool_" + oVV.FieldName)
        End With

        ' The control joins Controls only after its bounds and model are set, and BringToFront
        ' follows so the new item sits above existing ones in the z-order.
        Me.Controls.Add(AddViewer)

        With AddViewer
            .BringToFront()
            ' Every item type is hooked to the same ValItem_ handlers, so selection, dragging,
            ' resizing and edits reach one place whatever the item is.
            AddHandler .Modified, AddressOf ValItem_Modified
            AddHandler .DimensionsChanged, AddressOf ValItem_DimensionsChanged
            AddHandler .StartDimensionChange, AddressOf ValItem_StartDimensionChange
            AddHandler .EndDimensionChange, AddressOf ValItem_EndDimensionChange
            AddHandler .MouseDown, AddressOf ValItem_MouseDown
            AddHandler .SelectionChanging, AddressOf ValItem_SelectionChanging
            AddHandler .SelectionChanged, AddressOf ValItem_SelectionChanged
            AddHandler .SelectedPropertyChanged, AddressOf ValItem_SelectedPropertyChanged
        End With
    End Function

#End Region

#Region " Item Creation "

    ''' <summary>
    ''' Follows the same steps as CreateButton, but the button gets its own resource text, its own
    ''' name sequence and the cvbDBReset type.
    ''' </summary>
    Public Sub CreateDBLookupButton()
        Dim oGroup As ValGroup
        Dim oNewValButton As ValButton
        Dim oVB As New CscValidationButton


        Me.SuspendAnchoring()

        oVB.Text = m_oResMgr.GetString("DBLookupButton")


        oVB.Name = GetNextUniqueDBLookupButtonName()
        ' Subtracting AutoScrollPosition.X stores a logical left that shows 8 pixels from the
        ' visible edge; with a scroll X of -50 the stored Left is 58.
        oVB.Left = 8 - Me.AutoScrollPosition.X
        oVB.Width = 120
        oVB.Height = 24
        oVB.Type = CscValidationButtonType.cvbDBReset
        oGroup = OneGroupSelected()
        ' With no group from OneGroupSelected, the button goes on this panel 8 pixels below
        ' GetMaxBottom, and only the new button is selected.
        If (oGroup Is Nothing) Then
            oVB.Top = 8 + GetMaxBottom()
            Me.ValidationButtons.Add(oVB)
            oNewValButton = AddButton(oVB)
            oNewValButton.SetSelected(TriState.True, False)
        Else
            ' Adding the scroll offset back restores Left to 8, so inside a group the button is
            ' placed without this panel's horizontal scroll.
            oVB.Left = oVB.Left + Me.AutoScrollPosition.X
            oVB.Top = 8 + oGroup.PanelFields.GetMaxBottom()
            ' The model is added to the group's collection before PanelFields builds the control.
            ' AdjustSize then resizes the group around the new button, and the group rather than
            ' the button ends up selected.
            oGroup.GetValidationGroup().ValidationButtons.Add(oVB)
            oNewValButton = oGroup.PanelFields.AddButton(oVB, False)
            oGroup.AdjustSize()
            oGroup.SetSelected(TriState.True, True)
        End If
        ' Scrolling targets the new control in both branches, so a button placed far down the
        ' panel becomes visible.
        Me.ScrollControlIntoView(oNewValButton)

        RaiseEvent Modified()
        Me.ResumeAnchoring()

    End Sub

    ''' <summary>
    ''' Creates a plain button with default text, a unique name and a 120 by 24 size, on the panel
    ''' or in the selected group.
    ''' </summary>
    Public Sub CreateButton()
        Dim oGroup As ValGroup
        Dim oNewValButton As ValButton
        Dim oVB As New CscValidationButton


        Me.SuspendAnchoring()

        oVB.Text = m_oResMgr.GetString("Button")


        oVB.Name = GetNextUniqueButtonName()
        oVB.Left = 8 - Me.AutoScrollPosition.X
        oVB.Width = 120
        oVB.Height = 24

        oGroup = OneGroupSelected()
        If (oGroup Is Nothing) Then
            oVB.Top = 8 + GetMaxBottom()
            Me.ValidationButtons.Add(oVB)
            oNewValButton = AddButton(oVB)
            oNewValButton.SetSelected(TriState.True, False)
        Else
            oVB.Left = oVB.Left + Me.AutoScrollPosition.X
            oVB.Top = 8 + oGroup.PanelFields.GetMaxBottom()
            oGroup.GetValidationGroup().ValidationButtons.Add(oVB)
            oNewValButton = oGroup.PanelFields.AddButton(oVB, False)
            oGroup.AdjustSize()
            oGroup.SetSelected(TriState.True, True)
        End If
        Me.ScrollControlIntoView(oNewValButton)

        RaiseEvent Modified()
        Me.ResumeAnchoring()

    End Sub

    ''' <summary>
    ''' Works like AddViewer but also wires Click and raises no added event. bIsExistingItem again
    ''' chooses TriState.False over TriState.UseDefault.
    ''' </summary>
    Private Function AddButton(ByVal oVB As CscValidationButton, Optional ByVal bIsExistingItem As Boolean = False) As ValButton
        If (bIsExistingItem) Then
            AddButton = New ValButton(m_GridSize, TriState.False)
        Else
            AddButton = New ValButton(m_GridSize, TriState.UseDefault)
        End If

        With AddButton
            .Bounds = New Rectangle(oVB.Left + Me.AutoScrollPosition.X, oVB.Top + Me.AutoScrollPosition.Y, oVB.Width, oVB.Height)
            .SetValidationButton(oVB)
        End With

        Me.Controls.Add(AddButton)

        With AddButton
            .BringToFront()
            AddHandler .Modified, AddressOf ValItem_Modified
            AddHandler .DimensionsChanged, AddressOf ValItem_DimensionsChanged
            AddHandler .StartDimensionChange, AddressOf ValItem_StartDimensionChange
            AddHandler .EndDimensionChange, AddressOf ValItem_EndDimensionChange
            AddHandler .MouseDown, AddressOf ValItem_MouseDown
            AddHandler .SelectionChanging, AddressOf ValItem_SelectionChanging
            AddHandler .SelectionChanged, AddressOf ValItem_SelectionChanged
            AddHandler .Click, AddressOf ValItem_Clicked
            AddHandler .SelectedPropertyChanged, AddressOf ValItem_SelectedPropertyChanged
        End With
    End Function

    ''' <summary>
    ''' Builds up to three items for one field on a shared row: a field label, a viewer and a field.
    ''' Each Exist flag that is True skips the item that is already present. With all flags False
    ''' the row is the label at 8, the viewer at 133 (width 160, ending at 293) and the field at
    ''' 325.
    ''' </summary>
    Public Sub CreateFieldGroup(ByVal FieldName As String, ByVal FieldExist As Boolean, ByVal FieldLabelExist As Boolean, ByVal FieldViewerExist As Boolean)
        Dim oGroup As ValGroup
        Dim oNewFieldLabel As ValFieldLabel
        Dim oNewViewer As ValViewer
        Dim oNewValField As ValField
        Dim oVL As New CscValidationFieldLabel
        Dim oVV As CscValidationViewer
        Dim oVF As CscValidationField
        Dim iTop As Integer


        Me.SuspendAnchoring()

        oGroup = OneGroupSelected()

        ' Do Field Label

        oVL.FieldName = FieldName
        oVL.Left = 8 - Me.AutoScrollPosition.X
        oVL.Width = 120
        oVL.Height = 24


        ' Do viewer
        oVV = New CscValidationViewerClass
        ' The viewer's left is 133 when the field already exists or nothing exists yet. It is 8
        ' when only the label or viewer exists, though an existing viewer means none is created.
        oVV.FieldName = FieldName

        If (FieldExist) Then
            oVV.Left = 133 - Me.AutoScrollPosition.X
        ElseIf FieldExist = False And FieldLabelExist = False And FieldViewerExist = False Then

            oVV.Left = 133 - Me.AutoScrollPosition.X
        Else
            oVV.Left = 8 - Me.AutoScrollPosition.X
        End If


        oVV.Width = 160

        oVV.Height = 32


        ' Do field


        oVF = New CscValidationFieldClass
        oVF.FieldName = FieldName
        ' The field's left is checked in order: 175 if a label exists, 133 if only a viewer
        ' exists, 325 if nothing exists, and 8 otherwise.
        If FieldLabelExist Then

            oVF.Left = 175 - Me.AutoScrollPosition.X
        ElseIf FieldViewerExist Then

            oVF.Left = 133 - Me.AutoScrollPosition.X

        ElseIf FieldExist = False And FieldLabelExist = False And FieldViewerExist = False Then

            oVF.Left = 325 - Me.AutoScrollPosition.X
        Else

            oVF.Left = 8 - Me.AutoScrollPosition.X
        End If

        oVF.Width = 112
        ' In folder mode the default font comes from m_oValPanel; in every other mode it comes
        ' from m_oValForm.
        If (m_ContainerMode = ContainerMode.cmFolder) Then
            oVF.FontDesc = m_oValPanel.DefaultFieldFontDesc
        Else
            oVF.FontDesc = m_oValForm.DefaultFieldFontDesc
        End If

        If (oGroup Is Nothing) Then

            ' One iTop is computed before any item is added, so all created items share a row even
            ' though each addition raises the maximum bottom.
            iTop = GetMaxBottom() + 8

            ''''''''''''''''' Label

            If FieldLabelExist = False Then


                oVL.Top = iTop
                Me.ValidationFieldLabels.Add(oVL)
                oNewFieldLabel = AddFieldLabel(oVL)
                oNewFieldLabel.SetSelected(TriState.True, False)
                Me.ScrollControlIntoView(oNewFieldLabel)
            End If

            ''''''''''''''''' Viewer

            If FieldViewerExist = False Then

                oVV.Top = iTop
                Me.ValidationViewers.Add(oVV)
                oNewViewer = AddViewer(oVV)
                oNewViewer.SetSelected(TriState.True, False)
                Me.ScrollControlIntoView(oNewViewer)
            End If

            ''''''''''''''''' Field
            If FieldExist = False Then

                oVF.Top = iTop
                Me.ValidationFields.Add(oVF)
                oNewValField = AddField(oVF, False)
                oNewValField.SetSelected(TriState.True, False)
                Me.ScrollControlIntoView(oNewValField)
            End If




        Else

            ' In a group the row sits 8 below the group's own lowest item. Each left edge gets the
            ' scroll offset added back, and the new items are not selected one by one.
            iTop = oGroup.PanelFields.GetMaxBottom() + 8


            If FieldLabelExist = False Then
                oVL.Left = oVL.Left + Me.AutoScrollPosition.X
                oVL.Top = iTop
                oGroup.GetValidationGroup().ValidationFieldLabels.Add(oVL)
                oNewFieldLabel = oGroup.PanelFields.AddFieldLabel(oVL, False)
                Me.ScrollControlIntoView(oNewFieldLabel)
            End If

            If FieldViewerExist = False Then

                oVV.Left = oVV.Left + Me.AutoScrollPosition.X
                oVV.Top = iTop

                oGroup.GetValidationGroup().ValidationViewers.Add(oVV)

                oNewViewer = oGroup.PanelFields.AddViewer(oVV, False)
                Me.ScrollControlIntoView(oNewViewer)


            End If

            If FieldExist = False Then

                oVF.Left = oVF.Left + Me.AutoScrollPosition.X
                oVF.Top = iTop
                oGroup.GetValidationGroup().ValidationFields.Add(oVF)
                oNewValField = oGroup.PanelFields.AddField(oVF, False)
                Me.ScrollControlIntoView(oNewValField)

            End If

            ' AdjustSize runs once after all three possible additions, so the group is resized a
            ' single time around the whole row before it is selected.
            oGroup.AdjustSize()
            oGroup.SetSelected(TriState.True, True)
        End If

        ' Here Modified is raised after anchoring resumes; the other Create methods raise it
        ' before.
        Me.ResumeAnchoring()
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Creates a free text label with default text and a unique name, using the container's default
    ''' label font.
    ''' </summary>
    Public Sub CreateLabel()
        Dim oGroup As ValGroup
        Dim oNewValLabel As ValLabel
        Dim oVL As New CscValidationLabel


        Me.SuspendAnchoring()

        oVL.Text = m_oResMgr.GetString("Label")


        oVL.Name = GetNextUniqueLabelName()
        oVL.Left = 8 - Me.AutoScrollPosition.X
        oVL.Width = 120
        oVL.Height = 24

        If (m_ContainerMode = ContainerMode.cmFolder) Then
            oVL.FontDesc = m_oValPanel.DefaultLabelFontDesc
        Else
            oVL.FontDesc = m_oValForm.DefaultLabelFontDesc
        End If

        oGroup = OneGroupSelected()
        If (oGroup Is Nothing) Then
            oVL.Top = 8 + GetMaxBottom()
            Me.ValidationLabels.Add(oVL)
            ' Outside a group the label itself becomes selected; inside one, the group is selected
            ' after it is resized.
            oNewValLabel = AddLabel(oVL)
            oNewValLabel.SetSelected(TriState.True, False)
        Else
            oVL.Left = oVL.Left + Me.AutoScrollPosition.X
            oVL.Top = 8 + oGroup.PanelFields.GetMaxBottom()
            oGroup.GetValidationGroup().ValidationLabels.Add(oVL)
            oNewValLabel = oGroup.PanelFields.AddLabel(oVL, False)
            oGroup.AdjustSize()
            oGroup.SetSelected(TriState.True, True)
        End If
        Me.ScrollControlIntoView(oNewValLabel)

        RaiseEvent Modified()
        Me.ResumeAnchoring()
    End Sub
    ''' <summary>
    ''' Same construction as the other Add functions, with no added event raised for plain labels.
    ''' </summary>
    Private Function AddLabel(ByVal oVl As CscValidationLabel, Optional ByVal bIsExistingItem As Boolean = False) As ValLabel
        If (bIsExistingItem) Then
            AddLabel = New ValLabel(m_GridSize, TriState.False)
        Else
            AddLabel = New ValLabel(m_GridSize, TriState.UseDefault)
        End If

        With AddLabel
            .Bounds = New Rectangle(oVl.Left + Me.AutoScrollPosition.X, oVl.Top + Me.AutoScrollPosition.Y, oVl.Width, oVl.Height)
            .SetValidationLabel(oVl)
        End With

        Me.Controls.Add(AddLabel)

        With AddLabel
            .BringToFront()

            AddHandler .Modified, AddressOf ValItem_Modified
            AddHandler .DimensionsChanged, AddressOf ValItem_DimensionsChanged
            AddHandler .StartDimensionChange, AddressOf ValItem_StartDimensionChange
            AddHandler .EndDimensionChange, AddressOf ValItem_EndDimensionChange
            AddHandler .MouseDown, AddressOf ValItem_MouseDown
            AddHandler .SelectionChanging, AddressOf ValItem_SelectionChanging
            AddHandler .SelectionChanged, AddressOf ValItem_SelectionChanged
            AddHandler .SelectedPropertyChanged, AddressOf ValItem_SelectedPropertyChanged
        End With
    End Function

    ''' <summary>
    ''' Adds a label bound to FieldName with the default label font. Placement and selection follow
    ''' the same rules as CreateLabel.
    ''' </summary>
    Public Sub CreateFieldLabel(ByVal FieldName As String)
        Dim oGroup As ValGroup
        Dim oNewFieldLabel As ValFieldLabel
        Dim oVFL As New CscValidationFieldLabel


        Me.SuspendAnchoring()

        oVFL.FieldName = FieldName
        oVFL.Left = 8 - Me.AutoScrollPosition.X
        oVFL.Width = 120
        oVFL.Height = 24

        If (m_ContainerMode = ContainerMode.cmFolder) Then
            oVFL.FontDesc = m_oValPanel.DefaultLabelFontDesc
        Else
            oVFL.FontDesc = m_oValForm.DefaultLabelFontDesc
        End If

        oGroup = OneGroupSelected()
        If (oGroup Is Nothing) Then
            oVFL.Top = 8 + GetMaxBottom()
            Me.ValidationFieldLabels.Add(oVFL)
            oNewFieldLabel = AddFieldLabel(oVFL)
            oNewFieldLabel.SetSelected(TriState.True, False)
        Else
            oVFL.Left = oVFL.Left + Me.AutoScrollPosition.X
            oVFL.Top = 8 + oGroup.PanelFields.GetMaxBottom()
            oGroup.GetValidationGroup().ValidationFieldLabels.Add(oVFL)
            oNewFieldLabel = oGroup.PanelFields.AddFieldLabel(oVFL, False)
            oGroup.AdjustSize()
            oGroup.SetSelected(TriState.True, True)
        End If
        Me.ScrollControlIntoView(oNewFieldLabel)

        RaiseEvent Modified()
        Me.ResumeAnchoring()
    End Sub
    ''' <summary>
    ''' Wraps a field label model in a ValFieldLabel and raises FieldLabelAdded with
    ''' "FieldLabelTool_" plus the field name before the control joins Controls.
    ''' </summary>
    Private Function AddFieldLabel(ByVal oVFL As CscValidationFieldLabel, Optional ByVal bIsExistingItem As Boolean = False) As ValFieldLabel
        If (bIsExistingItem) Then
            AddFieldLabel = New ValFieldLabel(m_GridSize, TriState.False)
        Else
            AddFieldLabel = New ValFieldLabel(m_GridSize, TriState.UseDefault)
        End If

        With AddFieldLabel
            .Bounds = New Rectangle(oVFL.Left + Me.AutoScrollPosition.X, oVFL.Top + Me.AutoScrollPosition.Y, oVFL.Width, oVFL.Height)
            .SetValidationFieldLabel(oVFL)
            'P8 966027
            RaiseEvent FieldLabelAdded("FieldLabelTool_" + oVFL.FieldName)
        End With

        Me.Controls.Add(AddFieldLabel)

        With AddFieldLabel
            .BringToFront()

            AddHandler .Modified, AddressOf ValItem_Modified
            AddHandler .DimensionsChanged, AddressOf ValItem_DimensionsChanged
            AddHandler .StartDimensionChange, AddressOf ValItem_StartDimensionChange
            AddHandler .EndDimensionChange, AddressOf ValItem_EndDimensionChange
            AddHandler .MouseDown, AddressOf ValItem_MouseDown
            AddHandler .SelectionChanging, AddressOf ValItem_SelectionChanging
            AddHandler .SelectionChanged, AddressOf ValItem_SelectionChanged
            AddHandler .SelectedPropertyChanged, AddressOf ValItem_SelectedPropertyChanged
        End With
    End Function

    ''' <summary>
    ''' Wraps a table model in a ValGrid tied to g_oProject. On the first layout the table is
    ''' stretched to the parent's size, and afterwards its gap to the panel's right edge is
    ''' recorded.
    ''' </summary>
    Private Function AddTable(ByVal oVT As CscValidationTable) As ValGrid
        AddTable = New ValGrid(m_GridSize)
        AddTable.SetProject(g_oProject)

        ' Only tables with TableSizeInitialized False are stretched. The width grows to reach 4
        ' pixels short of the parent's right edge but never shrinks: with a parent width of 800,
        ' Left 8 and Width 300, the width becomes max(788, 300) = 788.
        If Not oVT.TableSizeInitialized Then

            If oVT.Top > m_ParentSize.Height - 100 Then
                oVT.Width = Math.Max(m_ParentSize.Width - oVT.Left - 4, oVT.Width)
            Else
                oVT.Width = Math.Max(m_ParentSize.Width - oVT.Left - 4, oVT.Width)
            End If
            ' Only the last table in m_oValTab.ValidationTables also grows in height, down to 4
            ' pixels above the parent's bottom.
            If oVT.Index = m_oValTab.ValidationTables.Count - 1 Then
                oVT.Height = Math.Max(m_ParentSize.Height - oVT.Top - 4, oVT.Height)
            End If
        End If

        With AddTable
            .Bounds = New Rectangle(oVT.Left + Me.AutoScrollPosition.X, oVT.Top + Me.AutoScrollPosition.Y, oVT.Width, oVT.Height)
            .SetValidationTable(oVT)
            ' Unlike the other Add functions, the grid joins Controls inside the With block,
            ' before FieldAdded is raised with "FieldTool_" plus the table's field name.
            Me.Controls.Add(AddTable)
            .BringToFront()

            'P8 966027
            RaiseEvent FieldAdded("FieldTool_" + oVT.FieldName)

            AddHandler .Modified, AddressOf ValItem_Modified
            AddHandler .DimensionsChanged, AddressOf ValItem_DimensionsChanged
            AddHandler .StartDimensionChange, AddressOf ValItem_StartDimensionChange
            AddHandler .EndDimensionChange, AddressOf ValItem_EndDimensionChange
            AddHandler .MouseDown, AddressOf ValItem_MouseDown
            AddHandler .SelectionChanging, AddressOf ValItem_SelectionChanging
            AddHandler .SelectionChanged, AddressOf ValItem_SelectionChanged
            ' Only grids also report size and location changes, through ValItem_SizeChanged and
            ' ValItem_LocationChanged.
            AddHandler .SizeChanged, AddressOf Me.ValItem_SizeChanged
            AddHandler .LocationChanged, AddressOf Me.ValItem_LocationChanged
            AddHandler .SelectedPropertyChanged, AddressOf ValItem_SelectedPropertyChanged
            AddTableAnchor(AddTable)
            ' RightGap stores the panel width minus the table width; a panel 800 wide holding a
            ' table 788 wide gives 12.
            oVT.RightGap = Width - oVT.Width
        End With
    End Function

    Private Sub AddTableAnchor(ByVal oValTable As ValGrid)

    End Sub

#End Region

End Class
