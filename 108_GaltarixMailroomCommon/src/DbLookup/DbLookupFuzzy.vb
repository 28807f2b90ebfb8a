' Runs one timed fuzzy query after pointing FuzzyQueryResult's shared database accessor at the
' given database.
Imports Galtarix.Cascade.Project

Namespace DbLookup
Public Class DbLookupFuzzy
   Public Function ExecuteSingleQuery(
      ByVal cscDatabase As CscDatabase,
      ByVal settings As SettingsFuzzy,
      ByVal searchText As String) As IQueryResults

      FuzzyQueryResult.GetDbFunc = Function() cscDatabase
      Return QueryFuzzy.ExecuteWithTiming(cscDatabase, searchText, settings)
   End Function
End Class
End Namespace
