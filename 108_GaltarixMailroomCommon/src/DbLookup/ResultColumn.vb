' One table column with its internal name, display name and type, which starts out as string.
Namespace DbLookup
Public Class ResultColumn
#Region "public properties"
    Public Name As String
    Public DisplayName As String
    Public Type As ColumnType

#End Region

#Region "ctor"
    Public Sub New()
        Type = ColumnType.ColumnTypeString
    End Sub
#End Region
End Class
End Namespace
