' Shows a CscValidationField on a design panel as a label plus one of three editor controls.
' SetValidationField binds the model and copies its field name and font onto the control.
' Afterwards, the location and size handlers write position, offset by the parent Panel's scroll,
' and size back into the model. SaveDimensions writes the full geometry and gaps, then raises
' FireModified. ApplyStyle picks the editor from the field style. SetFont can arm a one-time
' resize that fits the control to the text editor's new size.
Imports Galtarix.Cascade.Project
Imports Galtarix.Shared

Partial Public Class ValField
    Inherits ValItem


    ''' <summary>
    ''' One-shot flag: set by SetFont and cleared by the first text editor size change after that.
    ''' </summary>
    Private _adaptHeight As Boolean = False
    Private _cscValidationField As CscValidationField

    Public Sub New(ByVal gridSize As Integer, Optional ByVal bSelected As TriState = TriState.UseDefault)
        MyBase.New()
        Me.GridSize = gridSize
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.VerticallySizable = False
        Me.CreateGrabHandles()
        If (bSelected <> TriState.UseDefault) Then
            Me.SetSelected(bSelected, True)
        End If
    End Sub

    Public Overrides Sub SetDimensions()
        ' Both checks are needed because the offset is read from the parent Panel; without a bound
        ' field or a parent nothing is written.
        If (_cscValidationField Is Nothing) Or (Me.Parent Is Nothing) Then Exit Sub

        _cscValidationField.Left = Me.Left - CType(Me.Parent, Panel).AutoScrollPosition.X
        _cscValidationField.Top = Me.Top - CType(Me.Parent, Panel).AutoScrollPosition.Y
    End Sub

    Private Sub ValField_LocationChanged(sender As Object, e As System.EventArgs) Handles Me.LocationChanged
        If (_cscValidationField Is Nothing) Or (Me.Parent Is Nothing) Then Exit Sub

        _cscValidationField.Left = Me.Left - CType(Me.Parent, Panel).AutoScrollPosition.X
        _cscValidationField.Top = Me.Top - CType(Me.Parent, Panel).AutoScrollPosition.Y
    End Sub

    Private Sub ValField_SizeChanged(sender As Object, e As System.EventArgs) Handles Me.SizeChanged
        If (_cscValidationField Is Nothing) Then Exit Sub

        _cscValidationField.Width = Me.Width
        _cscValidationField.Height = Me.Height
    End Sub

    Public Overrides Sub SaveDimensions(ByVal scrollX As Integer, ByVal scrollY As Integer, ByVal panelwidth As Integer, ByVal panelHeight As Integer)
        ' A field must be bound before this is called; for example, Left 50 with scrollX -100
        ' stores 150.
        _cscValidationField.Left = Me.Left - scrollX
        _cscValidationField.Top = Me.Top - scrollY
        _cscValidationField.Width = Me.Width
        _cscValidationField.Height = Me.Height
        _cscValidationField.RightGap = panelwidth - Me.Width
        _cscValidationField.BottomGap = panelHeight - Me.Height

        FireModified()
    End Sub

    Public Sub SetValidationField(ByVal oValField As CscValidationField)
        _cscValidationField = oValField
        Me.InitFromField()
    End Sub

    Public Function GetValidationField() As CscValidationField
        Return _cscValidationField
    End Function

    Private Sub InitFromField()
        Me.lblFieldname.Text = _cscValidationField.FieldName
        ' Only the text editor gets the model font here; SetFont also sets the combo editor.
        Me.UltraTextEditor1.Font = modFont.GetFont(_cscValidationField.FontDesc)
    End Sub

    Public Sub SetFont(ByVal f As System.Drawing.Font, Optional ByVal adaptHeight As Boolean = False)
        _adaptHeight = adaptHeight
        Me.UltraTextEditor1.Font = f
        Me.UltraComboEditor1.Font = f
    End Sub

    Public Sub ApplyStyle()
        ' Exactly one editor is shown for each of the three styles; any other style value leaves
        ' visibility as it was.
        Select Case _cscValidationField.FieldStyle
            Case CscValidationFieldStyle.ValidationFieldStyleCheckBox
                Me.UltraTextEditor1.Visible = False
                Me.UltraComboEditor1.Visible = False
                Me.UltraCheckEditor1.Visible = True
            Case CscValidationFieldStyle.ValidationFieldStyleComboBox
                Me.UltraCheckEditor1.Visible = False
                Me.UltraTextEditor1.Visible = False
                Me.UltraComboEditor1.Visible = True
            Case CscValidationFieldStyle.ValidationFieldStyleTextBox
                Me.UltraComboEditor1.Visible = False
                Me.UltraCheckEditor1.Visible = False
                Me.UltraTextEditor1.Visible = True
        End Select
    End Sub

    Private Sub UltraTextEditor1_SizeChanged(sender As System.Object, e As System.EventArgs) Handles UltraTextEditor1.SizeChanged
        If (_adaptHeight) Then
            ' The flag is cleared before the resize, so a size change that this causes cannot
            ' trigger another one; e.g. an editor 21 high and 150 wide gives a control 24 high and
            ' 175 wide.
            _adaptHeight = False
            Me.Height = UltraTextEditor1.Height + 3

            Me.Width = UltraTextEditor1.Width + 25
        End If
    End Sub
End Class
