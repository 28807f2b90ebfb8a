' Maps a source to a destination field or table column, with a flag for immediate search. Two
' mappings are equal only when all three parts match, and the destination is compared by value.
Namespace DbLookup
   Public Class Mapping
      Implements IEquatable(Of Mapping)

      Public Source As String
      Public Destination As MappingDestination
      Public EnabledForImmediateSearch As Boolean

      Public Sub New()
         Me.Destination = New MappingDestination
      End Sub

      Overloads Function Equals(ByVal other As Mapping) As Boolean _
         Implements IEquatable(Of Mapping).Equals
         If other Is Nothing Then
            Return False
         End If

         Return other.EnabledForImmediateSearch = EnabledForImmediateSearch AndAlso
            other.Source = Source AndAlso
            other.Destination.Equals(Destination)
      End Function

   End Class
End Namespace
