' Hosts a panel of validation items on a design surface and mirrors its position and size into a
' CscValidationGroup from the project model. SetValidationGroup must be called before
' SaveDimensions, which writes to the model object without a Nothing check. The location and size
' handlers keep Left, Top, Width and Height in step as the control moves, and events from
' PanelFields are re-raised to the group's owner, several with the group itself attached.
Option Explicit On

Imports Galtarix.Cascade.Project
Public Class ValGroup
    Inherits Galtarix.Validation.Design.ValItem

    ''' <summary>
    ''' Model object this control mirrors; it stays Nothing until SetValidationGroup, which is why
    ''' the event handlers exit early while it is unset.
    ''' </summary>
    Dim _cscValidationGroup As CscValidationGroup

    ''' <summary>
    ''' Stores position relative to the scroll offset plus the gaps to the panel's far edges, e.g.
    ''' Left 120 with scrollX -30 gives 150, and panelwidth 500 with Width 200 gives RightGap 300;
    ''' RightGap and BottomGap use only the size, not the position.
    ''' </summary>
    Public Overrides Sub SaveDimensions(ByVal scrollX As Integer, ByVal scrollY As Integer, ByVal panelwidth As Integer, ByVal panelHeight As Integer)

        _cscValidationGroup.Left = Me.Left - scrollX
        _cscValidationGroup.Top = Me.Top - scrollY
        _cscValidationGroup.Width = Me.Width
        _cscValidationGroup.Height = Me.Height
        _cscValidationGroup.RightGap = panelwidth - Me.Width
        _cscValidationGroup.BottomGap = panelHeight - Me.Height
        FireModified()
    End Sub

    Public Sub SetText(ByVal s As String)
        UltraLabel1.Text = s
    End Sub

    Public Sub ClearSelection()
        PanelFields.ClearSelection(Nothing)
    End Sub

    ''' <summary>
    ''' Only children for which IsItem is true are cast to ValItem and get the new grid size; other
    ''' controls on the panel are left alone.
    ''' </summary>
    Public Sub SetGridSize(ByVal newGridSize As Integer)
        For Each c As Control In PanelFields.Controls
            If IsItem(c) Then
                CType(c, Galtarix.Validation.Design.ValItem).GridSize = newGridSize
            End If
        Next
    End Sub

    Public Sub SetValidationGroup(ByVal oValGroup As CscValidationGroup)
        _cscValidationGroup = oValGroup
        InitFromGroup()
    End Sub ' SetValidationGroup

    Private Sub InitFromGroup()
        UltraLabel1.Text = _cscValidationGroup.Text
    End Sub ' InitFromGroup


    Public Function GetValidationGroup() As CscValidationGroup
        Return _cscValidationGroup
    End Function
    ''' <summary>
    ''' Resizes the group to the farthest right and bottom edges among PanelFields' children plus a
    ''' fixed margin, so a child at Left 10 with Width 120 that reaches farthest gives Width 166,
    ''' and an empty panel gives 36 by 32.
    ''' </summary>
    Public Sub AdjustSize()
        Dim c As System.Windows.Forms.Control
        Dim right As Integer = 0
        Dim bottom As Integer = 0

        Dim i As Integer
        For i = 0 To PanelFields.Controls.Count - 1
            c = PanelFields.Controls.Item(i)
            If c.Left + c.Width > right Then
                right = c.Left + c.Width
            End If
            If c.Top + c.Height > bottom Then
                bottom = c.Top + c.Height
            End If
        Next i

        Me.Width = right + 36
        Me.Height = bottom + 32
    End Sub


    ''' <summary>
    ''' GridSize is assigned before InitializeComponent, so it is already set when the
    ''' designer-generated setup runs and the grab handles are created.
    ''' </summary>
    Public Sub New(ByVal gridSize As Integer, Optional ByVal bSelected As TriState = TriState.UseDefault)
        Me.GridSize = gridSize
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        CreateGrabHandles()
        ' Goes through SetSelected rather than MyBase.SetSelected.
        If bSelected <> TriState.UseDefault Then
            SetSelected(bSelected, True)
        End If
    End Sub


    Public Overrides Sub SetDimensions()
        ' AutoScrollPosition is negative when the panel is scrolled, so subtracting it turns the
        ' on-screen Left and Top into coordinates in the unscrolled content; the parent must be a
        ' Panel or the cast throws.
        If _cscValidationGroup Is Nothing Or Me.Parent Is Nothing Then Exit Sub
        _cscValidationGroup.Left = Me.Left - CType(Me.Parent, Panel).AutoScrollPosition.X
        _cscValidationGroup.Top = Me.Top - CType(Me.Parent, Panel).AutoScrollPosition.Y
    End Sub

    Private Sub ValGroup_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Pressing Enter while the group has focus removes the items currently selected in
        ' PanelFields.
        If e.KeyChar = Chr(System.Windows.Forms.Keys.Enter) Then
            PanelFields.DeleteSelectedItems()
        End If
    End Sub

    Private Sub ValGroup_LocationChanged(ByVal sender As Object, _
                ByVal e As System.EventArgs) Handles MyBase.LocationChanged
        If _cscValidationGroup Is Nothing Or Me.Parent Is Nothing Then Exit Sub
        _cscValidationGroup.Left = Me.Left - CType(Me.Parent, Panel).AutoScrollPosition.X
        _cscValidationGroup.Top = Me.Top - CType(Me.Parent, Panel).AutoScrollPosition.Y
    End Sub

    Private Sub ValGroup_SizeChanged(ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        If _cscValidationGroup Is Nothing Then Exit Sub 'Happens while creating.
        _cscValidationGroup.Width = Me.Width
        _cscValidationGroup.Height = Me.Height
    End Sub

    ''' <summary>
    ''' Raised when the group's caption label is clicked, passing this group to the listener.
    ''' </summary>
    Public Event GroupClicked(ByVal c As Galtarix.Validation.Design.ValGroup)

    Private Sub UltraLabel1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UltraLabel1.Click
        RaiseEvent GroupClicked(Me)
    End Sub

    Public Event FieldDeleted(ByVal buttonName As String)
    Public Event FieldLabelDeleted(ByVal buttonName As String)
    Public Event ViewerDeleted(ByVal buttonName As String)
    Public Event ItemSelected(ByVal c As Galtarix.Validation.Design.ValGroup)

    Public Event FieldAdded(ByVal buttonName As String)
    Public Event FieldLabelAdded(ByVal buttonName As String)
    Public Event ViewerAdded(ByVal buttonName As String)
    Public Event ItemInGroupSelected(ByVal oValGroup As ValGroup)
    Public Event MoveStuffFromGroupTo(ByVal oSourceDesignerPabel As DesignerPanel, ByVal destIndex As Integer)

    Public Event ItemInGroupSelectedPropertyChanged(ByVal oValGroup As ValGroup, ByVal oValItem As ValItem)

    ''' <summary>
    ''' These handlers forward PanelFields events unchanged, so the group's owner can subscribe here
    ''' instead of reaching into the panel; the selection handlers further down replace the panel's
    ''' arguments with this group.
    ''' </summary>
    Private Sub PanelFields_FieldDeleted(ByVal buttonName As String) Handles PanelFields.FieldDeleted
        RaiseEvent FieldDeleted(buttonName)
    End Sub

    Private Sub PanelFields_FieldAdded(ByVal buttonName As String) Handles PanelFields.FieldAdded
        RaiseEvent FieldAdded(buttonName)
    End Sub

    Private Sub PanelFields_FieldLabelDeleted(ByVal buttonName As String) Handles PanelFields.FieldLabelDeleted
        RaiseEvent FieldLabelDeleted(buttonName)
    End Sub


    Private Sub PanelFields_FieldLabelAdded(ByVal buttonName As String) Handles PanelFields.FieldLabelAdded
        RaiseEvent FieldLabelAdded(buttonName)
    End Sub

    Private Sub PanelFields_ViewerDeleted(ByVal buttonName As String) Handles PanelFields.ViewerDeleted
        RaiseEvent ViewerDeleted(buttonName)
    End Sub


    Private Sub PanelFields_ViewerAdded(ByVal buttonName As String) Handles PanelFields.ViewerAdded
        RaiseEvent ViewerAdded(buttonName)
    End Sub

    Private Sub PanelFields_ItemInGroupSelected() Handles PanelFields.ItemInGroupSelected

        RaiseEvent ItemInGroupSelected(Me)

    End Sub


    ''' <summary>
    ''' The selected ValItem is not passed on; ItemSelected carries only this group.
    ''' </summary>
    Private Sub PanelFields_ValItemSelected(ByVal oValItem As ValItem) Handles PanelFields.ValItemSelected

        RaiseEvent ItemSelected(Me)

    End Sub
    Private Sub PanelFields_MoveStuffFromGroupTo(ByVal oSourceDesignerPabel As DesignerPanel, ByVal destIndex As Integer) Handles PanelFields.MoveStuffFromGroupTo
        RaiseEvent MoveStuffFromGroupTo(oSourceDesignerPabel, destIndex)
    End Sub

    Private Sub PanelFields_Modified() Handles PanelFields.Modified
        FireModified()
    End Sub

    Private Sub PanelFields_ValItemSelectedPropertyChanged(ByVal oValItem As ValItem) Handles PanelFields.ValItemSelectedPropertyChanged
        RaiseEvent ItemInGroupSelectedPropertyChanged(Me, oValItem)
    End Sub
End Class
