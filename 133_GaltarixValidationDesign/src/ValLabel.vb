' Shows one text label on the validation design surface and keeps a CscValidationLabel in step
' with its text, font, position and size. SetValidationLabel swaps in the model object and copies
' its text and font into UltraLabel1. From then on, the location and size handlers and
' SaveDimensions write geometry back to it, using the parent panel's AutoScrollPosition to store
' unscrolled coordinates. Selection state is shown through the label's outer border before the
' base class records it.
Imports Galtarix.Cascade.Project
Imports Galtarix.Shared
Public Class ValLabel
    Inherits Galtarix.Validation.Design.ValItem

    ''' <summary>
    ''' Starts as a fresh object, so the geometry handlers have a target before SetValidationLabel;
    ''' values written to it then are not carried over when SetValidationLabel replaces the
    ''' reference.
    ''' </summary>
    Dim _cscValidationLabel As CscValidationLabel = New CscValidationLabel()

#Region "Selected, GridSize, and Parent CscValidationLabel"

    Private Sub ValLabel_LocationChanged(ByVal sender As Object, _
                ByVal e As System.EventArgs) Handles MyBase.LocationChanged
        If _cscValidationLabel Is Nothing Or Me.Parent Is Nothing Then Exit Sub
        _cscValidationLabel.Left = Me.Left - CType(Me.Parent, Panel).AutoScrollPosition.X
        _cscValidationLabel.Top = Me.Top - CType(Me.Parent, Panel).AutoScrollPosition.Y
    End Sub ' ValLabel_LocationChanged

    Private Sub ValLabel_SizeChanged(ByVal sender As Object, _
                ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        If _cscValidationLabel Is Nothing Then Exit Sub
        _cscValidationLabel.Width = Me.Width
        _cscValidationLabel.Height = Me.Height
    End Sub ' ValLabel_SizeChanged

    Private Sub InitFromLabel()
        UltraLabel1.Text = _cscValidationLabel.Text
        ' The font is rebuilt from the stored FontDesc through GetFont rather than held as a Font
        ' object.
        UltraLabel1.Font = GetFont(_cscValidationLabel.FontDesc)
    End Sub ' InitFromLabel

#End Region


    Public Sub SetFont(ByVal f As Font)
        UltraLabel1.Font = f
    End Sub ' SetFont

    ''' <summary>
    ''' Selected labels get a solid outer border with a transparent border colour, unselected ones a
    ''' dotted border with the colour reset to its default; the border is changed before
    ''' MyBase.SetSelected runs.
    ''' </summary>
    Public Overrides Sub SetSelected(ByVal value As TriState, ByVal bAlreadyCleared As Boolean)
        If value = TriState.True Then
            UltraLabel1.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
            UltraLabel1.Appearance.BorderColor = System.Drawing.Color.Transparent
        Else
            UltraLabel1.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Dotted
            UltraLabel1.Appearance.ResetBorderColor()
        End If
        MyBase.SetSelected(value, bAlreadyCleared)
    End Sub ' SetSelected


    Public Sub New(ByVal gridSize As Integer, Optional ByVal bSelected As TriState = TriState.UseDefault)
        Me.GridSize = gridSize

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        CreateGrabHandles()
        ' Calls this class's SetSelected, so a label created selected shows its selected border
        ' at once.
        If bSelected <> TriState.UseDefault Then
            Me.SetSelected(bSelected, True)
        End If
    End Sub

    ''' <summary>
    ''' Same arithmetic as in the group: Left 80 with scrollX -20 stores 100, and a 400-wide panel
    ''' with Width 150 stores RightGap 250.
    ''' </summary>
    Public Overrides Sub SaveDimensions(ByVal scrollX As Integer, ByVal scrollY As Integer, ByVal panelwidth As Integer, ByVal panelHeight As Integer)
        _cscValidationLabel.Left = Me.Left - scrollX
        _cscValidationLabel.Top = Me.Top - scrollY
        _cscValidationLabel.Width = Me.Width
        _cscValidationLabel.Height = Me.Height
        _cscValidationLabel.RightGap = panelwidth - Me.Width
        _cscValidationLabel.BottomGap = panelHeight - Me.Height
        FireModified()
    End Sub

    Public Overrides Sub SetDimensions()
        If _cscValidationLabel Is Nothing Or Me.Parent Is Nothing Then Exit Sub
        _cscValidationLabel.Left = Me.Left - CType(Me.Parent, Panel).AutoScrollPosition.X
        _cscValidationLabel.Top = Me.Top - CType(Me.Parent, Panel).AutoScrollPosition.Y
    End Sub

    Public Sub SetText(ByVal s As String)
        UltraLabel1.Text = s
    End Sub

    Public Sub SetValidationLabel(ByVal oValLabel As CscValidationLabel)
        _cscValidationLabel = oValLabel
        InitFromLabel()
    End Sub

    Public Function GetValidationLabel() As CscValidationLabel
        Return _cscValidationLabel
    End Function
End Class
