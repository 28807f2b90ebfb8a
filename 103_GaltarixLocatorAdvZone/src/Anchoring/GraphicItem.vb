Imports Galtarix.Cascade.Forms

''' <summary>
''' One anchor candidate that a finder found (a line pattern, a black box, a template or text match, a locator
''' alternative), with the offset of the image it was found in, as the anchor drawer shows it and the structure
''' anchor panel lists it.
''' </summary>
Public Class GraphicItem
    Public Sub New(id As Long, item As Object, offsetX As Integer, offsetY As Integer)
        Me.Id = id
        Me.Item = item
        Me.OffsetX = offsetX
        Me.OffsetY = offsetY
    End Sub

    Public ReadOnly Property Id As Long
    Public ReadOnly Property Item As Object
    Public ReadOnly Property OffsetX As Integer
    Public ReadOnly Property OffsetY As Integer
    Public Property Text As String = String.Empty

    ''' <summary>The candidate's place on the page, in pixels.</summary>
    Public ReadOnly Property Bounds As Rectangle
        Get
            Dim o As Object = Item
            ' Read through their interfaces: a box that the structure anchor panel creates is a COM object, on
            ' which Mono does not bind late.
            If TypeOf o Is CscLinePatternInfo Then
                Dim line As CscLinePatternInfo = CType(o, CscLinePatternInfo)
                Return New Rectangle(line.StartX + OffsetX, line.StartY + OffsetY, line.Width, line.Height)
            End If
            If TypeOf o Is CscSolidBlackBoxInfo Then
                Dim box As CscSolidBlackBoxInfo = CType(o, CscSolidBlackBoxInfo)
                Return New Rectangle(box.StartX + OffsetX, box.StartY + OffsetY, box.Width, box.Height)
            End If
            Return New Rectangle(o.Left + OffsetX, o.Top + OffsetY, o.Width, o.Height)
        End Get
    End Property

    ''' <summary>The same kind of candidate at the same place (the offsets are not compared).</summary>
    Public Function EqualsItem(other As GraphicItem) As Boolean
        If other Is Nothing Then Return False
        If TypeOf Item Is CscLinePatternInfo Then
            If Not TypeOf other.Item Is CscLinePatternInfo Then Return False
            If CType(Item, CscLinePatternInfo).LinePatternType <> CType(other.Item, CscLinePatternInfo).LinePatternType Then Return False
        ElseIf Item.GetType() IsNot other.Item.GetType() AndAlso Not (TypeOf Item Is CscSolidBlackBoxInfo AndAlso TypeOf other.Item Is CscSolidBlackBoxInfo) Then
            Return False
        End If
        Return New Rectangle(Bounds.Location - New Size(OffsetX, OffsetY), Bounds.Size) = New Rectangle(other.Bounds.Location - New Size(other.OffsetX, other.OffsetY), other.Bounds.Size)
    End Function

    Public Overrides Function ToString() As String
        If Text.Length > 0 Then Return Text
        Dim r As Rectangle = Bounds
        Return String.Format("{0} ({1}, {2}, {3} x {4})", If(TypeOf Item Is CscLinePatternInfo, CType(Item, CscLinePatternInfo).LinePatternType.ToString(), "Box"), r.Left, r.Top, r.Width, r.Height)
    End Function
End Class
