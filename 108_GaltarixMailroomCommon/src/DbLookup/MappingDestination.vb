' Describes a mapping target as either a plain field name or a field and a table column joined by
' a colon. Init parses that text and GetValButtonString rebuilds it.
Namespace DbLookup
   Public Class MappingDestination
      Implements IEquatable(Of MappingDestination)

      Public Const SEPARATOR As Char = ":"c

      Public IsTable As Boolean = False
      Public FieldName As String = String.Empty
      Public ColumnName As String = String.Empty

      Public Sub New()
      End Sub

      Public Sub Init(ByVal valButtonDestination As String)
         ' Any colon marks a table target. For "Items:Amount", FieldName is "Items" and ColumnName
         ' is "Amount"; text after a second colon is dropped.
         Me.IsTable = valButtonDestination.Contains(SEPARATOR)
         If Me.IsTable Then
            Dim str As String() = valButtonDestination.Split(SEPARATOR)
            Me.FieldName = str(0)
            Me.ColumnName = str(1)
         Else
            Me.FieldName = valButtonDestination
         End If
      End Sub

      Public Function GetValButtonString() As String
         If Not Me.IsTable Then Return Me.FieldName
         Return Me.FieldName & SEPARATOR & Me.ColumnName
      End Function

      Overloads Function Equals(ByVal other As MappingDestination) As Boolean _
         Implements IEquatable(Of MappingDestination).Equals
         If other Is Nothing Then
            Return False
         End If

         Return other.FieldName = FieldName AndAlso
            other.ColumnName = ColumnName AndAlso
            other.IsTable = IsTable
      End Function
   End Class
End Namespace
