' Wraps the item collection from a fuzzy database search as IQueryResults. Entries are exposed as
' FuzzyQueryResult wrappers. The collection can also be turned into a ResultTable, which also
' receives the search time and, when immediate search is enabled, the single-hit verdict.
Imports Galtarix.Cascade.Project

Namespace DbLookup
Public Class FuzzyQueryResults
    Implements IQueryResults
#Region "public properties"
    Public Property ProcessingTimeInSeconds As Double Implements IQueryResults.ProcessingTimeInSeconds
    Public Property ResultItems As CscDatabaseResItems

#End Region

#Region "public interface methods"
    Public Function GetQueryResult(ByVal index As Integer) As IQueryResult Implements IQueryResults.GetQueryResult
        ' A new wrapper is built on every call, so two calls with the same index return different
        ' objects.
        Dim result As New FuzzyQueryResult With {.ResultItem = ResultItems.get_Item(index)}
        Return result
    End Function

    Public Function IsValidImmediateSearchHit() As Boolean Implements IQueryResults.IsValidImmediateSearchHit
        ' A hit counts only when there is exactly one item and its score is within 0.0001 of 1.
        ' For example, a score of 0.99995 passes and 0.9998 fails.
        Return (ResultItems.Count = 1) AndAlso (Math.Abs(ResultItems.get_Item(0).Score - 1) < 0.0001)
    End Function

    Public Function GetResultTable(ByVal cscDatabase As CscDatabase, ByVal settings As SettingsDbLookup, ByVal numberOfResults As Integer, ByVal offSet As Integer) As ResultTable Implements IQueryResults.GetResultTable
        Dim resultTable = New ResultTable()
        ' numberOfResults and offSet are handed on to the table, which uses them to page through
        ' the items.
        resultTable.InitFromQueryResults(Me, settings, numberOfResults, offSet)
        SetTableResultProperties(resultTable, settings)
        Return resultTable
    End Function

    Public Function GetResultTable(ByVal settings As SettingsDbLookup) As ResultTable Implements IQueryResults.GetResultTable
        Dim resultTable = New ResultTable()
        resultTable.InitFromQueryResults(Me, settings)
        SetTableResultProperties(resultTable, settings)
        Return resultTable
    End Function

    Private Sub SetTableResultProperties(ByVal resultTable As ResultTable, ByVal settings As SettingsDbLookup)
        resultTable.ProcessingTimeInSeconds = ProcessingTimeInSeconds
        ' When immediate search is off, the table's IsValidImmediateSearchHit is left at whatever
        ' ResultTable sets by default.
        If settings.ImmediateSearch Then
            resultTable.IsValidImmediateSearchHit = IsValidImmediateSearchHit()
        End If
    End Sub
#End Region

#Region "additional public properties"
    Public ReadOnly Property Count() As Integer Implements IQueryResults.Count
        Get
            Return ResultItems.Count
        End Get
    End Property
#End Region
End Class
End Namespace
