' Runs one associative search against the given database and returns Nothing for empty search
' text. It first points FuzzyQueryResult's shared database accessor at that database.
Imports Galtarix.Cascade.Project

Namespace DbLookup
Public Class DbLookupAssociativeSearch
   Public Function ExecuteSingleQuery(
      ByVal cscDatabase As CscDatabase,
      ByVal settings As SettingsAssociativeSearch,
      ByVal searchText As String) As IQueryResults

      FuzzyQueryResult.GetDbFunc = Function() cscDatabase

      If String.IsNullOrEmpty(searchText) Then Return Nothing

      Return QueryAssociativeSearch.ExecuteWithTiming(cscDatabase, searchText, settings)
   End Function

End Class
End Namespace
