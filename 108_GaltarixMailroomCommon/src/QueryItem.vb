Option Explicit On
Option Strict On


''' <summary>
''' One search criterion: a column name, or DEFAULT_COLUMN_NAME for all visible columns, with its
''' search text.
''' </summary>
Public Class QueryItem
    Implements IEquatable(Of QueryItem)

    ''' <summary>
    ''' Column name or DEFAULT_COLUMN_NAME (any column)
    ''' </summary>
    Public ColumnName As String

    ''' <summary>
    ''' Search value, that is the vale from the field or NULL
    ''' </summary>
    Public SearchValue As String

    Public Overloads Function Equals(other As QueryItem) As Boolean Implements IEquatable(Of QueryItem).Equals
        If other Is Nothing Then
            Return False
        End If

        ' Visual Basic "=" on strings treats Nothing and "" as equal, so such items compare equal.
        Return other.ColumnName = Me.ColumnName AndAlso
            other.SearchValue = Me.SearchValue
    End Function
End Class
