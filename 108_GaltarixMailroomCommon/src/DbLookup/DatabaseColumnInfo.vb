' Keeps column metadata keyed by field name and exposes it both by name and by position. Add fills
' the dictionary. The positional members use the dictionary's enumeration order through ElementAt,
' so each call walks the sequence from the start.
Namespace DbLookup
Public Class DatabaseColumnInfo
    Private ReadOnly _columnInfos As New Dictionary(Of String, ColumnInfo)()
    Public Sub Add(ByVal columnInfo As ColumnInfo)
        ' Adding a second entry with the same FieldName throws ArgumentException, so each field
        ' name can appear only once.
        _columnInfos.Add(columnInfo.FieldName, columnInfo)
    End Sub
    Public Function GetColumnNames() As List(Of String)
        Dim columnNames As New List(Of String)()
        For i As Integer = 0 To _columnInfos.Count - 1
            columnNames.Add(_columnInfos.Keys(i))
        Next i
        Return columnNames
    End Function
    Public ReadOnly Property Count() As Integer
        Get
            Return _columnInfos.Count
        End Get
    End Property

    ''' <summary>
    ''' The position follows the dictionary's enumeration order and has nothing to do with the
    ''' column's place in the database. For that, read IndexInDatabase.
    ''' </summary>
    Public Function GetColumnInfo(ByVal index As Integer) As ColumnInfo
        Return _columnInfos.Values.ElementAt(index)
    End Function
    Public Function GetColumnInfo(ByVal columnName As String) As ColumnInfo
        ' An unknown name throws KeyNotFoundException. Call ContainsColumn first when the name may
        ' be absent.
        Return _columnInfos(columnName)
    End Function


    Default Public ReadOnly Property Name(ByVal index As Integer) As String
        Get
            Return _columnInfos.Keys.ElementAt(index)
        End Get
    End Property


    Public ReadOnly Property DisplayName(ByVal index As Integer) As String
        Get
            Return _columnInfos.Values.ElementAt(index).DisplayName
        End Get
    End Property

    Public ReadOnly Property Hidden(ByVal index As Integer) As Boolean
        Get
            Return _columnInfos.Values.ElementAt(index).Hidden
        End Get
    End Property

    Public ReadOnly Property IndexInDatabase(ByVal index As Integer) As Integer
        Get
            Return _columnInfos.Values.ElementAt(index).IndexInDatabase
        End Get
    End Property

    Public Function ContainsColumn(ByVal fieldName As String) As Boolean
        Return _columnInfos.ContainsKey(fieldName)
    End Function
End Class
End Namespace
