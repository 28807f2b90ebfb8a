' Wraps an SQL recordset as IQueryResults. Its table is built only by the overload that takes
' query items, because both interface GetResultTable overloads throw NotSupportedException. That
' overload builds the table from the recordset and copies the timing and the immediate-search
' verdict onto it.
Imports Galtarix.Cascade.Project

Namespace DbLookup
Public Class RelationalQueryResults
    Implements IQueryResults
#Region "public properties"
    Public Property ProcessingTimeInSeconds As Double Implements IQueryResults.ProcessingTimeInSeconds
    Public Property RecordSet As CscSQLRecordset
#End Region

#Region "additional public properties"
    Public ReadOnly Property Count() As Integer Implements IQueryResults.Count
        Get
            ' Count reads RecordCount without a null check, so RecordSet must be set first.
            Return RecordSet.RecordCount
        End Get
    End Property
#End Region

#Region "public interface methods"
    Public Function GetQueryResult(ByVal index As Integer) As IQueryResult Implements IQueryResults.GetQueryResult
        Dim result As New RelationalQueryResult With {.ResultRow = RecordSet.RowByIndex(index)}
        Return result
    End Function

    Public Function IsValidImmediateSearchHit() As Boolean Implements IQueryResults.IsValidImmediateSearchHit
        ' Unlike Count, this guards against a missing recordset and counts Rows. A hit means
        ' exactly one row.
        Return RecordSet IsNot Nothing AndAlso RecordSet.Rows.Count = 1
    End Function

    Public Function GetResultTable(ByVal cscDatabase As CscDatabase, ByVal settings As SettingsDbLookup, ByVal numberOfResults As Integer, ByVal offSet As Integer) As ResultTable Implements IQueryResults.GetResultTable
        Throw New NotSupportedException()
    End Function

    Public Function GetResultTable(ByVal settings As SettingsDbLookup) As ResultTable Implements IQueryResults.GetResultTable
        Throw New NotSupportedException()
    End Function

#End Region

#Region "public methods"

    Public Function GetResultTable(ByVal settings As SettingsDbLookup, ByVal queryItems As Dictionary(Of String, QueryItem)) As ResultTable
        ' The current query values come from the settings applied to the supplied query items.
        Dim currentQueryElements = settings.GetQueryValueList(queryItems)
        Dim concatenatedQuery = String.Empty
        If settings.SearchMode = CscValidationButtonSearchMode.csc_vbsm_ConcatenatedQuery AndAlso currentQueryElements.Any Then
            ' Only in concatenated-query mode are the values joined with single spaces, so "Main"
            ' and "Street" become "Main Street". Otherwise an empty string is passed on.
            concatenatedQuery = String.Join(" ", currentQueryElements)
        End If
        Dim resultTable As New ResultTable()
        resultTable.InitFromRecordSet(Me.RecordSet, settings, concatenatedQuery)
        resultTable.ProcessingTimeInSeconds = Me.ProcessingTimeInSeconds

        If settings.ImmediateSearch Then
            resultTable.IsValidImmediateSearchHit = Me.IsValidImmediateSearchHit()
        End If
        Return resultTable
    End Function
#End Region
End Class
End Namespace
