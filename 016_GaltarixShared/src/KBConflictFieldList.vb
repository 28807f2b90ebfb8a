''' <summary>
''' A typed list of conflict fields whose lookup returns the first field with a matching Name, or
''' Nothing.
''' </summary>
Public Class KBConflictFieldList
    Inherits List(Of KBConflictField)

    Public Function GetField(ByVal Name As String) As KBConflictField
        Dim F As KBConflictField
        For Each F In Me
            If F.Name = Name Then
                Return F
            End If
        Next
        Return Nothing
    End Function
End Class
