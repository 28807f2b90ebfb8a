' Describes a set of lookup hits: how many there are, each hit by index, whether the set counts as
' an immediate search hit, and the processing time stored with it. GetResultTable turns the set
' into a ResultTable, either from settings alone or also given a database, a number of results and
' an offset.
Imports Galtarix.Cascade.Project

Namespace DbLookup
''' <summary>
''' IQueryResults
''' </summary>
''' <seealso cref="ResultTable"></seealso>
Public Interface IQueryResults
    ReadOnly Property Count As Integer
    Function GetQueryResult(ByVal index As Integer) As IQueryResult
    Function IsValidImmediateSearchHit() As Boolean
    Function GetResultTable(ByVal cscDatabase As CscDatabase, ByVal settings As SettingsDbLookup, ByVal numberOfResults As Integer, ByVal offSet As Integer) As ResultTable
    Function GetResultTable(ByVal settings As SettingsDbLookup) As ResultTable
    Property ProcessingTimeInSeconds As Double
End Interface
End Namespace
