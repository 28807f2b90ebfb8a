' Shows a CscValidationButton on a design panel and keeps the button's geometry in step with the
' control. SetValidationButton binds the model object and copies its text and image choice onto
' Button1. After that, the location and size event handlers write the control's position and size
' back into the model. Position is stored as an unscrolled coordinate of the parent Panel.
' SaveDimensions also records gaps against a given panel size and raises FireModified.
Imports Galtarix.Cascade.Project

Partial Public Class ValButton
    Inherits ValItem
    Private _cscValidationButton As CscValidationButton

    Public Overrides Sub SaveDimensions(ByVal scrollX As Integer, ByVal scrollY As Integer, ByVal panelwidth As Integer, ByVal panelHeight As Integer)
        ' A button must already be bound here, since the model is used without a Nothing check;
        ' unlike SetDimensions, the scroll offsets come from the caller.
        _cscValidationButton.Left = Me.Left - scrollX
        _cscValidationButton.Top = Me.Top - scrollY
        _cscValidationButton.Width = Me.Width
        _cscValidationButton.Height = Me.Height
        ' Each gap is the panel size minus the control size, e.g. panel 400 wide and button 80
        ' wide gives RightGap 320.
        _cscValidationButton.RightGap = panelwidth - Me.Width
        _cscValidationButton.BottomGap = panelHeight - Me.Height

        FireModified()
    End Sub

    Public Overrides Sub SetDimensions()
        If _cscValidationButton Is Nothing Or Me.Parent Is Nothing Then Exit Sub

        ' AutoScrollPosition is negative once scrolled, so Left 50 with X = -100 stores 150, the
        ' position in the unscrolled panel.
        _cscValidationButton.Left = Me.Left - CType(Me.Parent, Panel).AutoScrollPosition.X
        _cscValidationButton.Top = Me.Top - CType(Me.Parent, Panel).AutoScrollPosition.Y
    End Sub

    Public ReadOnly Property CscButton As CscValidationButton
        Get
            Return _cscValidationButton
        End Get
    End Property

    Public Sub SetText(s As String)
        Button1.Text = s
    End Sub

    Public Sub New(ByVal gridSize As Integer, Optional ByVal bSelected As TriState = TriState.UseDefault)
        MyBase.New()

        Me.GridSize = gridSize

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        CreateGrabHandles()
        ' UseDefault leaves the selection state as it was constructed; only an explicit True or
        ' False is applied.
        If (bSelected <> TriState.UseDefault) Then
            Me.SetSelected(bSelected, True)
        End If
    End Sub

    Public Sub SetValidationButton(ByVal oValButton As CscValidationButton)
        _cscValidationButton = oValButton
        Me.InitFromButton()
    End Sub

    Public Function GetValidationButton() As CscValidationButton
        Return _cscValidationButton
    End Function

    Private Sub InitFromButton()
        Me.Button1.Text = _cscValidationButton.Text
        ' The image is cleared in the other branch so that rebinding to a text button drops an
        ' image left by an earlier binding.
        If (_cscValidationButton.Type = CscValidationButtonType.ValidationButtonTypeImage) Then
            Me.Button1.Appearance.Image = My.Resources.DBButonSign
        Else
            Me.Button1.Appearance.Image = Nothing
        End If
    End Sub

    Private Sub ValButton_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If _cscValidationButton Is Nothing Or Me.Parent Is Nothing Then Exit Sub

        _cscValidationButton.Left = Me.Left - CType(Me.Parent, Panel).AutoScrollPosition.X
        _cscValidationButton.Top = Me.Top - CType(Me.Parent, Panel).AutoScrollPosition.Y

    End Sub

    Private Sub ValButton_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        ' Size has no scroll offset, so unlike the location handler this needs only a bound
        ' button, not a parent.
        If _cscValidationButton Is Nothing Then Exit Sub

        _cscValidationButton.Width = Me.Width
        _cscValidationButton.Height = Me.Height
    End Sub
End Class
