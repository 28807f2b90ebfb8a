' Runs one relational lookup and turns the recordset into a ResultTable. ExecuteSingleQuery goes
' through GetQueryResults, which first checks that there is something to search. It then chooses
' between one value searched over all visible columns and separate values per column, prepares the
' SQL through QueryRelational and runs it with timing. A failed execution is not thrown to the
' caller: the QueryError event carries the message and the query text, and the result simply has
' no recordset.
Imports Galtarix.Cascade.Project

Namespace DbLookup
Public Class DbLookupRelational
   ''' <summary>
   ''' Raised when executing a prepared query throws, with the formatted error text and the dialog
   ''' caption from the settings.
   ''' </summary>
   Public Event QueryError(ByVal errorMessage As String, ByVal caption As String)

   Public Function ExecuteSingleQuery(
      ByVal cscDatabase As CscDatabase, ByVal settings As SettingsRelational,
      ByVal queryItems As Dictionary(Of String, QueryItem)) As ResultTable
      Return GetQueryResults(cscDatabase, settings, queryItems).GetResultTable(settings, queryItems)
   End Function

   Private Function GetQueryResults(ByVal cscDatabase As CscDatabase, ByVal settings As SettingsRelational, ByVal queryItems As Dictionary(Of String, QueryItem)) As RelationalQueryResults
      Dim sqlRecordSet As CscSQLRecordset = Nothing
      Dim seconds As Double

      ' If this check fails, no query runs, and the results carry a Nothing recordset and zero
      ' seconds.
      If CheckQueryValuesExisting(settings, queryItems) Then
         If settings.SearchMode = CscValidationButtonSearchMode.cscSearchOverAllColumns Then
            ' All-columns mode searches with the first item's value; CheckQueryValuesExisting has
            ' already required exactly one item here.
            sqlRecordSet = ExecuteQueryOneValueForAllColums(cscDatabase, settings, queryItems.Values.ElementAtOrDefault(0).SearchValue, seconds)
         Else
            sqlRecordSet = ExecuteQueryForValuesPerColumn(cscDatabase, settings, queryItems, seconds)
         End If
      End If

      Return New RelationalQueryResults With {
         .RecordSet = sqlRecordSet,
         .ProcessingTimeInSeconds = seconds
      }
   End Function

   ''' <summary>
   ''' All-columns mode requires exactly one item with a non-empty value, so two items return False
   ''' even if both have values. Other modes need at least one item whose value is not blank after
   ''' trimming, so a single item holding only spaces returns False.
   ''' </summary>
   Friend Shared Function CheckQueryValuesExisting(ByVal settings As SettingsRelational, ByVal queryItems As Dictionary(Of String, QueryItem)) As Boolean
      If settings.SearchMode = CscValidationButtonSearchMode.cscSearchOverAllColumns Then
         If queryItems.Count = 1 Then
            Return Not String.IsNullOrEmpty(queryItems.Values.ElementAtOrDefault(0).SearchValue)
         Else
            Return False
         End If
      End If

      If queryItems Is Nothing Then Return False
      If queryItems.Any() = False Then Return False

      For i As Integer = 0 To queryItems.Count - 1
         If queryItems.Values.ElementAt(i).SearchValue.Trim() <> String.Empty Then
            Return True
         End If
      Next

      Return False
   End Function

   Private Function ExecuteQueryForValuesPerColumn(ByVal cscDatabase As CscDatabase,
                                                   ByVal settings As SettingsRelational,
                                                   ByVal queryItems As Dictionary(Of String, QueryItem),
                                                   ByRef seconds As Double) As CscSQLRecordset
      Dim sqlQuery As CscSQLQuery = QueryRelational.PrepareForSearchPerColumn(cscDatabase, settings.MaxResults, queryItems, settings.Wildcard, settings.DbColumnInfo)
      ' Nothing from preparation means no query could be built, so execution is skipped and
      ' seconds is left unchanged.
      If sqlQuery Is Nothing Then Return Nothing

      ' The query text is captured before execution so it can go into the error message if
      ' execution throws.
      Dim queryText As String = sqlQuery.Query
      Dim sqlRecordSet As CscSQLRecordset
      Try
         sqlRecordSet = QueryRelational.ExecuteWithTiming(sqlQuery, seconds)
      Catch ex As Exception
         sqlRecordSet = Nothing
         RaiseEvent QueryError(String.Format(My.Resources.DbLookup_lng.InvalidQuery, ex.Message, queryText), settings.DialogCaption)
      End Try
      Return sqlRecordSet
   End Function

   Private Function ExecuteQueryOneValueForAllColums(ByVal cscDatabase As CscDatabase,
                                                     ByVal settings As SettingsRelational,
                                                     ByVal searchText As String,
                                                     ByRef milliSeconds As Double) As CscSQLRecordset
      Dim sqlQuery As CscSQLQuery = QueryRelational.PrepareForSearchOverAllColumns(cscDatabase,
                                                                                   settings.MaxResults,
                                                                                   searchText,
                                                                                   settings.Wildcard,
                                                                                   settings.VisibleColumns)
      If sqlQuery Is Nothing Then Return Nothing

      Dim queryText As String = sqlQuery.Query
      Dim sqlRecordSet As CscSQLRecordset
      Try
         sqlRecordSet = QueryRelational.ExecuteWithTiming(sqlQuery, milliSeconds)
      Catch ex As Exception
         sqlRecordSet = Nothing
         RaiseEvent QueryError(String.Format(My.Resources.DbLookup_lng.InvalidQuery, ex.Message, queryText), settings.DialogCaption)
      End Try
      Return sqlRecordSet
   End Function
End Class
End Namespace
