' Describes one database column by field name, display name, index among visible columns and in
' the SQL table, field type and hidden flag, and gives it value equality over all six fields.
Option Explicit On
Option Strict On

Imports Galtarix.Cascade.Project

Namespace DbLookup

Public Class ColumnInfo
    Implements IEquatable(Of ColumnInfo)

    Public FieldName As String
    Public DisplayName As String
    '' <summary>Index in DatabaseColumnInfo / DataTable</summary>
    Public Index As Integer
    '' <summary>Index in SQL database</summary>
    Public IndexInDatabase As Integer
    ''' <summary>
    ''' GetColumnType maps this -1 value to ColumnTypeString.
    ''' </summary>
    Public FieldType As CscSQLFieldType = CType(-1, CscSQLFieldType) ' default if not initialized is string
    Public Hidden As Boolean

    Public Overloads Function Equals(other As ColumnInfo) As Boolean Implements IEquatable(Of ColumnInfo).Equals
        If other Is Nothing Then
            Return False
        End If

        ' VB string "=" treats Nothing and "" as equal and compares case-sensitively, so a null
        ' FieldName matches an empty one.
        Return other.FieldName = Me.FieldName AndAlso
            other.DisplayName = Me.DisplayName AndAlso
            other.Index = Me.Index AndAlso
            other.IndexInDatabase = Me.IndexInDatabase AndAlso
            other.FieldType = Me.FieldType AndAlso
            other.Hidden = Me.Hidden
    End Function
End Class
End Namespace
