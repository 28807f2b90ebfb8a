' Runs a fuzzy search over a database and times it. ExecuteWithTiming checks the query, calls
' Search, and stores the rounded elapsed seconds on the result. Nothing is returned for an empty
' query or a database without fields.
Imports Galtarix.Cascade.Project
Imports Galtarix.Mailroom.Common.DbLookup

Namespace DbLookup
Public Class QueryFuzzy
    Friend Shared Function ExecuteWithTiming(ByVal cscDatabase As CscDatabase, ByVal query As String, ByVal settingsFuzzy As SettingsFuzzy) As IQueryResults
        If String.IsNullOrEmpty(query) Then
            Return Nothing
        End If

        ' execute search
        Dim searchSw = Stopwatch.StartNew()
        Dim result As IQueryResults = Search(cscDatabase, query, settingsFuzzy)
        searchSw.Stop()

        If result Is Nothing Then
            Return Nothing
        End If
        ' Whole milliseconds are turned into seconds. Values above one second keep one decimal and
        ' the rest keep three: 1534 ms gives 1.5, and 250 ms gives 0.25.
        Dim searchTime As Double = searchSw.ElapsedMilliseconds / 1000
        searchTime = If((searchTime > 1), Math.Round(searchTime, 1), Math.Round(searchTime, 3))
        result.ProcessingTimeInSeconds = searchTime
        Return result
    End Function

    Private Shared Function Search(ByVal cscDatabase As CscDatabase, ByVal query As String, ByVal settingsFuzzy As SettingsFuzzy) As IQueryResults
        If cscDatabase.FieldCount = 0 Then
            Return Nothing
        End If

        ' fill query array (one for each database field)
        Dim queryArr = New String(cscDatabase.FieldCount - 1) {}
        queryArr(0) = query

        ' search
        Dim weightsArr = New Integer(cscDatabase.FieldCount - 1) {}
        Dim queryResults = New FuzzyQueryResults With {.ResultItems = cscDatabase.Search3(queryArr, weightsArr, settingsFuzzy.QueryEvalMode, CscQueryWeighEval.csc_qw_User, settingsFuzzy.MaxResults, settingsFuzzy.OptimizeForPrecision)}
        Return queryResults
    End Function
End Class
End Namespace
