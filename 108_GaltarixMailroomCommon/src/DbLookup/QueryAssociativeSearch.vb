' Runs an associative text search on the database and stamps the rounded elapsed time on the
' results.
Imports Galtarix.Cascade.Project

Namespace DbLookup
   Public Class QueryAssociativeSearch

      Friend Shared Function ExecuteWithTiming(
         ByVal cscDatabase As CscDatabase,
         ByVal query As String,
         ByVal settingsAssociativeSearch As SettingsAssociativeSearch) As IQueryResults

         Dim stp As Stopwatch = Stopwatch.StartNew()
         Dim results As IQueryResults = QueryAssociativeSearch.Search(cscDatabase, query, settingsAssociativeSearch)
         stp.Stop()
         ' When the search returns Nothing, no time is recorded and Nothing is passed on.
         If results Is Nothing Then Return Nothing

         Dim time As Double = stp.ElapsedMilliseconds / 1000
         ' Times over one second keep one decimal and shorter ones keep three: 2345 ms becomes 2.3
         ' and 345 ms becomes 0.345.
         time = If(time > 1, Math.Round(time, 1), Math.Round(time, 3))
         results.ProcessingTimeInSeconds = time
         Return results
      End Function

      Private Shared Function Search(ByVal cscDatabase As CscDatabase,
                                     ByVal query As String,
                                     ByVal settingsAssociativeSearch As SettingsAssociativeSearch) As IQueryResults
         Try
            ' Returns Nothing when the associative search has no columns or when reading the
            ' column count throws, so no search runs.
            If cscDatabase.AssociativeSearch.ColumnCount = 0 Then Return Nothing
         Catch ex As Exception
            Return Nothing
         End Try
         ' A MaxResults of zero or less also yields Nothing instead of a search.
         If settingsAssociativeSearch.MaxResults <= 0 Then Return Nothing
         Return New AssociativeSearchQueryResults() With {
            .ResultItems = cscDatabase.AssociativeSearch.SearchText(query, settingsAssociativeSearch.MaxResults).Alternatives
            }
      End Function

   End Class
End Namespace
