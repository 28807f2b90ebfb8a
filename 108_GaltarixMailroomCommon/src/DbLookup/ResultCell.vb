' Holds one table cell: its text, whether it matched the search, a parsed value, and where it sits
' on the page. The constructor sets every location field and the data type to -1, marking them as
' unknown until assigned.
Imports Galtarix.Cascade.Project

Namespace DbLookup
Public Class ResultCell
#Region "public properties"
    Public Text As String
    Public SearchHit As Boolean
    Public ParsedValue As Object
#End Region

#Region "public data locator properties"
    Public Left As Integer
    Public Top As Integer
    Public Width As Integer
    Public Height As Integer
    Public PageIndex As Integer
    Public DataType As CscSQLFieldType
    Private _ColumnName As String

#End Region

#Region "ctor"
    Public Sub New()
        SearchHit = False
        Left = -1
        Top = -1
        Width = -1
        Height = -1
        PageIndex = -1
        ' No named value of the enum is needed for this; -1 is cast directly.
        DataType = CType(-1, CscSQLFieldType)
    End Sub

#End Region

    Public Property ColumnName() As String
        Get
            Return _ColumnName
        End Get
        Set(value As String)
            _ColumnName = value
        End Set
    End Property
End Class
End Namespace
