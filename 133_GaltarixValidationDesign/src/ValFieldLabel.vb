' Shows a validation field label on a design panel and keeps a CscValidationFieldLabel object's
' position, size, text and font in step with the control. The constructor creates an empty label
' object, and SetValidationFieldLabel later swaps in the real one and copies its text, font and
' field name onto the child labels. Move and resize events write back into the object as they
' happen, while SaveDimensions also records the gaps to the panel and raises FireModified.
Imports Galtarix.Shared

Public Class ValFieldLabel
    Inherits ValItem

    Private _cscValidationFieldLabel As Galtarix.Cascade.Project.CscValidationFieldLabel

    Public Overrides Sub SaveDimensions(ByVal scrollX As Integer, ByVal scrollY As Integer, ByVal panelwidth As Integer, ByVal panelHeight As Integer)
        ' Store location and size info in the field label
        _cscValidationFieldLabel.Left = Me.Left - scrollX
        _cscValidationFieldLabel.Top = Me.Top - scrollY
        _cscValidationFieldLabel.Width = Me.Width
        _cscValidationFieldLabel.Height = Me.Height
        ' The gaps use only the panel and control sizes, not Left or Top: a 500-wide panel and
        ' 120-wide control give RightGap 380.
        _cscValidationFieldLabel.RightGap = panelwidth - Me.Width
        _cscValidationFieldLabel.BottomGap = panelHeight - Me.Height
        FireModified()
    End Sub

    Public Overrides Sub SetDimensions()
        ' Sets the x and y coords of the control
        If _cscValidationFieldLabel Is Nothing Or Me.Parent Is Nothing Then
            Exit Sub
        End If

        ' AutoScrollPosition is zero or negative, so subtracting it stores content coordinates:
        ' Left 50 with scroll X -200 stores 250.
        _cscValidationFieldLabel.Left = Me.Left - CType(Me.Parent, Panel).AutoScrollPosition.X
        _cscValidationFieldLabel.Top = Me.Top - CType(Me.Parent, Panel).AutoScrollPosition.Y

    End Sub

    Public Sub SetValidationFieldLabel(ByVal oValFieldLabel As Cascade.Project.CscValidationFieldLabel)
        _cscValidationFieldLabel = oValFieldLabel
        InitFromFieldLabel()
    End Sub
    Public Function GetValidationFieldLabel() As Galtarix.Cascade.Project.CscValidationFieldLabel
        GetValidationFieldLabel = _cscValidationFieldLabel
    End Function

    ''' <summary>
    ''' Runs on every move, including drags, so the object always holds the unscrolled position.
    ''' </summary>
    Private Sub ValFieldLabel_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged

        If _cscValidationFieldLabel Is Nothing Or Me.Parent Is Nothing Then
            Exit Sub
        End If

        _cscValidationFieldLabel.Left = Me.Left - CType(Me.Parent, Panel).AutoScrollPosition.X
        _cscValidationFieldLabel.Top = Me.Top - CType(Me.Parent, Panel).AutoScrollPosition.Y

    End Sub

    Private Sub ValFieldLabel_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        If _cscValidationFieldLabel Is Nothing Then
            Exit Sub
        End If

        ' Keep the field label in sync with the control
        _cscValidationFieldLabel.Width = Me.Width
        _cscValidationFieldLabel.Height = Me.Height
    End Sub

    Private Sub InitFromFieldLabel()
        ' Initializes the control to use the settings in the fieldlabel object
        Me.UltraLabel1.Text = _cscValidationFieldLabel.Text
        Me.UltraLabel1.Font = GetFont(_cscValidationFieldLabel.FontDesc)
        Me.lblFieldname.Text = _cscValidationFieldLabel.FieldName
    End Sub

    Public Sub UpdateFromValidationFieldLabel()
        ' must come here when user changes font prop via dialog
        InitFromFieldLabel()
    End Sub
    Public Sub SetFont(ByVal f As Font)
        Me.UltraLabel1.Font = f
    End Sub
    ''' <summary>
    ''' Selected shows a solid outer border with transparent colour; anything else restores a dotted
    ''' border with the default colour before the base class applies its own state.
    ''' </summary>
    Public Overrides Sub SetSelected(ByVal value As Microsoft.VisualBasic.TriState, ByVal bAlreadyCleared As Boolean)
        If value = TriState.True Then
            ' use Appearance object to set border color
            Me.UltraLabel1.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Solid
            Me.UltraLabel1.Appearance.BorderColor = Color.Transparent
        Else
            Me.UltraLabel1.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.Dotted
            Me.UltraLabel1.Appearance.ResetBorderColor()
        End If

        MyBase.SetSelected(value, bAlreadyCleared)

    End Sub

    Public Sub New(ByVal gridSize As Integer, Optional ByVal bSelected As Microsoft.VisualBasic.TriState = TriState.UseDefault)

        MyBase.New()

        ' Created before InitializeComponent so size and location events raised during setup
        ' already have an object to write to.
        _cscValidationFieldLabel = New Galtarix.Cascade.Project.CscValidationFieldLabel

        'Set the grid size 
        Me.GridSize = gridSize

        ' This call is required by the designer.
        InitializeComponent()
        Me.CreateGrabHandles()

        ' With UseDefault the control is left as the base class initialises it.
        If bSelected <> Microsoft.VisualBasic.TriState.UseDefault Then
            Me.SetSelected(bSelected, True)
        End If
    End Sub

End Class
