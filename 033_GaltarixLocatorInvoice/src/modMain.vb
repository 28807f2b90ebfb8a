''' <summary>
''' Holds the assembly name and a key filter that accepts only Backspace or characters IsNumeric
''' accepts.
''' </summary>
Friend Module modMain
  Friend Const ASSEMBLY_NAME As String = "Galtarix.Locator.Invoice"

  Public Function IsConfidenceKey(ByVal c As Char) As Boolean
    ' Backspace is matched by character code, so deleting input stays allowed.
    If (Asc(c) = Keys.Back) Then
      Return True
    ElseIf (IsNumeric(c)) Then
      Return True
    Else
      Return False
    End If
  End Function

End Module
