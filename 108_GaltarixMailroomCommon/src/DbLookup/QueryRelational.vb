Option Explicit On
Option Strict On

Imports System.Diagnostics
Imports Galtarix.Cascade.Project

Namespace DbLookup
''' <summary>
''' Sql execution helper functions. Used from Desktop and Web
''' </summary>
Public Class QueryRelational

    ''' <summary>
    ''' Sql operators
    ''' </summary>
    Public Shared SqlOperators As New Dictionary(Of String, CscOperatorType) From {
            {"<>", CscOperatorType.kCscOpNotEqual},
            {"<=", CscOperatorType.kCscOpLessOrEqual},
            {">=", CscOperatorType.kCscOpGreaterOrEqual},
            {"<", CscOperatorType.kCscOpLess},
            {">", CscOperatorType.kCscOpGreater},
            {"=", CscOperatorType.kCscOpEqual}
        }

    ''' <summary>
    ''' Search the field value for the search text
    ''' </summary>
    ''' <param name="fieldType">Can be any field type</param>
    ''' <param name="wildCard">The wildcard at the beginning or end of the string</param>
    ''' <param name="value">The value of the field</param>
    ''' <param name="searchValues">The search values. Can be delimited by |</param>
    ''' <returns>True if search text is found in the table field</returns>
    Friend Shared Function IsSearchHit(
        fieldType As CscSQLFieldType, wildCard As CscValidationButtonWildcard,
        value As String, searchValues As String
        ) As Boolean

        ' An empty stored value or an empty search never counts as a hit, whatever the field type.
        If String.IsNullOrEmpty(value) OrElse String.IsNullOrEmpty(searchValues) Then
            Return False
        End If

        Dim isHit As Boolean

        If fieldType = CscSQLFieldType.kCscSFT_String Then
            isHit = StringValueContainsSearchText(wildCard, value, searchValues)
        ElseIf fieldType = CscSQLFieldType.kCscSFT_Double Then
            isHit = NumericValueIsHit(value, searchValues)
        ElseIf fieldType = CscSQLFieldType.kCscSFT_DateTime Then
            isHit = DateValueIsHit(value, searchValues)
        ElseIf fieldType = CscSQLFieldType.kCscSFT_BooleanAsInt Then
            ' Boolean columns compare text case-insensitively without parsing, so "True" hits
            ' "true" but not "1".
            isHit = String.Equals(value, searchValues, StringComparison.CurrentCultureIgnoreCase)
        Else
            ' Other types need an exact, case-sensitive match.
            isHit = value = searchValues
        End If

        Return isHit
    End Function

    ''' <summary>
    ''' Does wildcard search in string
    ''' </summary>
    ''' <param name="wildCard">the wildcard search can be None/Start/End/Both</param>
    ''' <param name="text">the db text</param>
    ''' <param name="searchText">the search text in the GUI</param>
    ''' <returns>True if search text is found at the beginning, at the end or at both ends of the sting</returns>
    Private Shared Function StringValueContainsSearchText(wildCard As CscValidationButtonWildcard, text As String, searchText As String) As Boolean
        Select Case wildCard
            Case CscValidationButtonWildcard.kCscVBW_Both
                ' Substring match; unlike the other cases, neither side is trimmed.
                Return text.ToLower().Contains(searchText.ToLower())
            Case CscValidationButtonWildcard.kCscVBW_Start
                ' Start means the wildcard precedes the text, so the value must end with it: "son"
                ' hits "Johnson". End is the reverse.
                Return text.Trim().EndsWith(searchText.Trim(), StringComparison.CurrentCultureIgnoreCase)
            Case CscValidationButtonWildcard.kCscVBW_End
                Return text.Trim().StartsWith(searchText.Trim(), StringComparison.CurrentCultureIgnoreCase)
            Case Else
                Return text.Trim().Equals(searchText.Trim(), StringComparison.CurrentCultureIgnoreCase)
        End Select
    End Function

    ''' <summary>
    ''' Check if value is hit as in SQL expression: value {operator} searchText
    ''' </summary>
    ''' <param name="value">value in database, e.g. "3"</param>
    ''' <param name="searchText">search text in from GUI, e.g. "&lt;3"</param>
    ''' <returns>True if expression "3" &lt; "3" is TRUE, false else</returns>
    Friend Shared Function NumericValueIsHit(value As String, searchText As String) As Boolean
        Dim operatorName = GetOperatorType(searchText, CscSQLFieldType.kCscSFT_Double, CscValidationButtonWildcard.kCscVBW_None)
        Dim searchValue = RemoveOperatorFromSearchValue(searchText, CscSQLFieldType.kCscSFT_Double, CscValidationButtonWildcard.kCscVBW_None)

        'if parseable to date, e.g. "10"
        Dim dt As Date
        ' A search value that DateTime.TryParse accepts counts as a date, not a number, and never
        ' hits; TryParseSearchValueToColumnDataType uses the same rule.
        If Date.TryParse(searchValue, dt) Then
            Return False
        End If

        Dim val2 As Double
        If Double.TryParse(searchValue, val2) = False Then
            Return False
        End If

        Dim val1 As Double
        If Double.TryParse(value, val1) = False Then
            Return False
        End If

        Dim isOk = False

        Select Case operatorName

            Case CscOperatorType.kCscOpEqual
                isOk = val1 = val2
            Case CscOperatorType.kCscOpGreaterOrEqual
                isOk = val1 >= val2
            Case CscOperatorType.kCscOpGreater
                isOk = searchValue <> value AndAlso val1 > val2
            Case CscOperatorType.kCscOpLessOrEqual
                isOk = val1 <= val2
            Case CscOperatorType.kCscOpNotEqual
                isOk = val1 <> val2
            Case CscOperatorType.kCscOpLess
                isOk = searchValue <> value AndAlso val1 < val2
        End Select

        Return isOk
    End Function

    ''' <summary>
    ''' Check if date value in Database is hit as in SQL expression: value {operator} searchText
    ''' </summary>
    ''' <param name="value">value in database, e.g. "2016/06/04"</param>
    ''' <param name="searchText">search text in from GUI, e.g. "&lt;2016/07/01"</param>
    ''' <returns>True if expression "2016/06/04" &lt; "2016/07/01" is TRUE, false else</returns>
    Friend Shared Function DateValueIsHit(value As String, searchText As String) As Boolean
        ' Both sides are parsed with the current culture; dateA is the search value and dateB the
        ' stored one, so each case reads stored {operator} searched.
        Dim operatorName = GetOperatorType(searchText, CscSQLFieldType.kCscSFT_DateTime, CscValidationButtonWildcard.kCscVBW_None)
        Dim dateA, dateB As Date

        If DateTime.TryParse(RemoveOperatorFromSearchValue(searchText, CscSQLFieldType.kCscSFT_DateTime, CscValidationButtonWildcard.kCscVBW_None), dateA) = False Then
            Return False
        End If
        If DateTime.TryParse(value, dateB) = False Then
            Return False
        End If

        Dim isOk As Boolean
        Select Case operatorName

            Case CscOperatorType.kCscOpEqual
                isOk = dateB = dateA
            Case CscOperatorType.kCscOpGreaterOrEqual
                isOk = dateB >= dateA
            Case CscOperatorType.kCscOpGreater
                isOk = dateB > dateA
            Case CscOperatorType.kCscOpLessOrEqual
                isOk = dateB <= dateA
            Case CscOperatorType.kCscOpNotEqual
                isOk = dateB <> dateA
            Case CscOperatorType.kCscOpLess
                isOk = dateB < dateA
        End Select

        Return isOk
    End Function

    Friend Shared Function ExecuteWithTiming(cscSqlQuery As CscSQLQuery, ByRef timeElapsed As Double) As CscSQLRecordset

        Dim watch = Stopwatch.StartNew()
        Dim result As CscSQLRecordset = cscSqlQuery.ExecuteQuery()

        watch.Stop()
        ' ElapsedMilliseconds is whole milliseconds, so this gives seconds: 1234 ms becomes 1.234,
        ' rounded below to 1.2; 456 ms stays 0.456.
        timeElapsed = watch.ElapsedMilliseconds / 1000.0

        ' round to 3 digits
        timeElapsed = If(timeElapsed > 1, Math.Round(timeElapsed, 1), Math.Round(timeElapsed, 3))
        Return result
    End Function

#Region "QuerySingle (All Columns)"
    ''' <summary>
    ''' Prepare SQL Query
    ''' </summary>
    ''' <param name="searchText">Search text, can </param>
    Friend Shared Function PrepareForSearchOverAllColumns(cscDatabase As CscDatabase, maxResults As Integer, searchText As String, wildCard As CscValidationButtonWildcard, visibleColumns As Dictionary(Of String, ColumnInfo)) As CscSQLQuery


        ' Only columns whose type accepts the text are searched; string columns always accept it,
        ' so Nothing means no string column is visible and the text fits no other column type.
        Dim searchedColumns = GetSearchedColumns(searchText, visibleColumns, wildCard)
        If searchedColumns.Count = 0 Then
            Return Nothing
        End If

        Dim cscSqlQuery = cscDatabase.SQLTable.CreateQuery()
        ' Zero or a negative maxResults means no TOP limit.
        If maxResults > 0 Then
            cscSqlQuery.AddSelectTop(maxResults)
        End If

        Dim sqlTable = cscDatabase.SQLTable
        For i = 0 To searchedColumns.Count - 1 Step 1
            Dim columnName = searchedColumns(i)
            Dim columnInfo = visibleColumns(columnName)
            ' Operator and value are derived per column type: "<5" is kCscOpLess with "5" on a
            ' numeric column, but equality with the literal "<5" on a string column without
            ' wildcard.
            Dim operatorType = GetOperatorType(searchText, columnInfo.FieldType, wildCard)
            Dim searchValue = RemoveOperatorFromSearchValue(searchText, columnInfo.FieldType, wildCard)
            searchValue = FormatSearchValue(searchValue, columnInfo.FieldType, wildCard)
            ' Each column adds an OR criterion, so a row matches when any searched column matches.
            cscSqlQuery.AddWhereFieldWithOr(sqlTable.FieldByIndex(columnInfo.IndexInDatabase), operatorType, searchValue)
        Next

        Return cscSqlQuery
    End Function

    ''' <summary>
    ''' Return Columns that can be searched from the entire Search Text
    ''' </summary>
    Friend Shared Function GetSearchedColumns(searchText As String, visibleColumns As Dictionary(Of String, ColumnInfo), wildCard As CscValidationButtonWildcard) As List(Of String)
        Dim searchedColumns As New List(Of String)
        For i = 0 To visibleColumns.Count() - 1
            Dim columnInfo = visibleColumns.Values.ElementAt(i)
            searchText = RemoveOperatorFromSearchValue(searchText, columnInfo.FieldType, wildCard)
            If TryParseSearchValueToColumnDataType(searchText, columnInfo.FieldType) Then
                searchedColumns.Add(columnInfo.FieldName)
            End If
        Next

        Return searchedColumns
    End Function

#End Region

#Region "QueryAll (Separate Column)"

    ''' <summary>
    ''' Prepare Query to search over a set of columns (searchText per column)
    ''' </summary>
    Friend Shared Function PrepareForSearchPerColumn(cscDatabase As CscDatabase, maxResults As Integer, queryValues As Dictionary(Of String, QueryItem), wildCard As CscValidationButtonWildcard, dbColumnInfo As DatabaseColumnInfo) As CscSQLQuery
        Dim cscSqlQuery = cscDatabase.SQLTable.CreateQuery()
        If maxResults > 0 Then
            cscSqlQuery.AddSelectTop(maxResults)
        End If

        Dim containsValidCriteria As Boolean = False
        Dim sqlTable = cscDatabase.SQLTable

        For i = 0 To queryValues.Count() - 1
            Dim searchText = queryValues.Values(i).SearchValue.Trim()
            ' Trim makes a blank field count as empty; such entries add no criterion.
            If String.IsNullOrEmpty(searchText) Then
                ' field is empty, could be a secondary field in an OR or AND expression
                Continue For
            Else
                ' search text is something, so here we have a final query
                If dbColumnInfo.ContainsColumn(queryValues.Keys(i)) = False Then
                    ' Keys that are not columns of dbColumnInfo are ignored.
                    Continue For
                End If
                Dim columnInfo = dbColumnInfo.GetColumnInfo(queryValues.Keys(i))
                Dim sqlSearchText = RemoveOperatorFromSearchValue(searchText, columnInfo.FieldType, wildCard)
                ' A value that does not parse to the column type is dropped rather than failing
                ' the whole query.
                If TryParseSearchValueToColumnDataType(sqlSearchText, columnInfo.FieldType) = False Then
                    Continue For
                End If

                containsValidCriteria = True
                Dim operatorType = GetOperatorType(searchText, columnInfo.FieldType, wildCard)
                sqlSearchText = RemoveOperatorFromSearchValue(searchText, columnInfo.FieldType, wildCard)
                sqlSearchText = FormatSearchValue(sqlSearchText, columnInfo.FieldType, wildCard)
                ' Criteria from separate fields are added with AddWhereField, not
                ' AddWhereFieldWithOr as in the all-columns search.
                cscSqlQuery.AddWhereField(sqlTable.FieldByIndex(columnInfo.IndexInDatabase), operatorType, sqlSearchText)
            End If
        Next

        ' Nothing is returned instead of a query without any criterion.
        If containsValidCriteria = False Then
            Return Nothing
        End If

        Return cscSqlQuery
    End Function

    ''' <summary>
    ''' Map the database field type to the column type
    ''' </summary>
    Friend Shared Function GetColumnType(cscFieldType As CscSQLFieldType) As ColumnType
        Dim result As ColumnType
        Select Case cscFieldType
            Case CscSQLFieldType.kCscSFT_BooleanAsInt
                result = ColumnType.ColumnTypeBool
            Case CscSQLFieldType.kCscSFT_DateTime
                result = ColumnType.ColumnTypeDate
            Case CscSQLFieldType.kCscSFT_Double
                result = ColumnType.ColumnTypeNumber
            ' -1 is the ColumnInfo default for an unset type and is treated as string; other
            ' unlisted types keep the default ColumnType value.
            Case CType(-1, CscSQLFieldType), CscSQLFieldType.kCscSFT_String
                result = ColumnType.ColumnTypeString
        End Select
        Return result
    End Function

    ''' <summary>
    ''' Try to parse searchValue in the search field to the 
    ''' </summary>
    ''' <param name="searchText">text without operator</param>
    ''' <param name="fieldType">field type</param>
    ''' <returns>True if searchText is valid</returns>
    Friend Shared Function TryParseSearchValueToColumnDataType(searchText As String, fieldType As CscSQLFieldType) As Boolean
        Select Case fieldType
            Case CscSQLFieldType.kCscSFT_BooleanAsInt
                Dim result As Boolean
                ' Boolean.TryParse accepts only "True" or "False", in any case and with
                ' surrounding spaces; "1", "0" or "yes" leave the column unsearched for that text.
                Return Boolean.TryParse(searchText, result)

            Case CscSQLFieldType.kCscSFT_DateTime
                Dim result As Date
                Return DateTime.TryParse(searchText, result)

            Case CscSQLFieldType.kCscSFT_Double
                Dim result As Date
                ' Same rule as NumericValueIsHit: text that parses as a date is rejected for
                ' numeric columns before the number parse.
                If DateTime.TryParse(searchText, result) Then
                    ' not a double, is a date
                    Return False
                End If

                Dim value As Double
                Return Double.TryParse(searchText, value)

            Case CscSQLFieldType.kCscSFT_String
                Return True

            Case Else
                ' Unknown field types assert in debug builds and are never searched.
                Debug.Assert(False)
                Return False
        End Select
    End Function

#End Region

#Region "Common Functionalities"

    ''' <summary>
    ''' Checks in SQLOperators if any Sql Operator is contained at the beginning of the string
    ''' If string is not prefixed in the SqlOperators Collection then return CscOperatorType.kCscOpEqual (default operator will be = for string) 
    ''' </summary>
    ''' <param name="searchText">Text with operator in prefix if any. Eg =Doe</param>
    ''' <param name="sqlFieldType">SqlFieldType </param>
    ''' <returns>CscOperatorType as per the operators in searchText</returns>
    Friend Shared Function GetOperatorType(searchText As String, sqlFieldType As CscSQLFieldType, wildCard As CscValidationButtonWildcard) As CscOperatorType
        Select Case sqlFieldType
            Case CscSQLFieldType.kCscSFT_DateTime, CscSQLFieldType.kCscSFT_Double
                ' Takes the first key that prefixes the text, so two-character operators must come
                ' before "<", ">" and "=" in SqlOperators: "<=5" must give kCscOpLessOrEqual, not
                ' kCscOpLess.
                For Each opr In SqlOperators
                    If searchText.StartsWith(opr.Key) Then
                        Return opr.Value
                    End If
                Next
                Return CscOperatorType.kCscOpEqual
            Case CscSQLFieldType.kCscSFT_BooleanAsInt
                ' Boolean fields always compare with equality, even when a wildcard is configured.
                Return CscOperatorType.kCscOpEqual
                'return equal even for like search 
            Case CscSQLFieldType.kCscSFT_String
                ' Without a configured wildcard, a "%" typed at either end turns equality into
                ' LIKE; with any wildcard, string search is always LIKE.
                If (wildCard = CscValidationButtonWildcard.kCscVBW_None) Then
                    Return If(searchText.StartsWith("%") Or searchText.EndsWith("%"), CscOperatorType.kCscOpLike, CscOperatorType.kCscOpEqual)
                Else
                    Return CscOperatorType.kCscOpLike
                End If

            Case Else
                ' lower detail access. In GUI boolean is only a value. but in lower level i may represent True False false. Where both has value only as operator =
                ' so boolean value always represent in the form a = True Or  a = False OR a= 1 Or a = 0. Any value after equal is same as other.
                ' but for true false it represent a alternate choice. and hence counted as or condition and not and condition
                Return CscOperatorType.kCscOpEqual
        End Select
    End Function

    Friend Shared Function RemoveOperatorFromSearchValue(searchText As String, sqlFieldType As CscSQLFieldType, wildCard As CscValidationButtonWildcard) As String
        Dim result = searchText
        Select Case sqlFieldType
            Case CscSQLFieldType.kCscSFT_DateTime, CscSQLFieldType.kCscSFT_Double
                ' Strips the same prefix GetOperatorType matched, e.g. "<=2016/07/01" becomes
                ' "2016/07/01"; string and boolean text keeps a leading "<" or "=" as literal
                ' text.
                For Each opr In SqlOperators
                    If searchText.StartsWith(opr.Key) Then
                        result = searchText.Substring(opr.Key.Length)
                        Exit For
                    End If
                Next

            Case Else
                result = searchText
        End Select

        Return result
    End Function

    Friend Shared Function FormatSearchValue(searchText As String, sqlFieldType As CscSQLFieldType, wildCard As CscValidationButtonWildcard) As String
        Dim result = searchText
        Select Case sqlFieldType
            Case CscSQLFieldType.kCscSFT_String
                ' apply wildcards to string search field
                result = ApplyWildcards(wildCard, searchText)

            Case CscSQLFieldType.kCscSFT_BooleanAsInt
                ' try to parse boolean variations like true, false, yes, no  to their integer value
                ' found boolean value, so parse it, can be "true", "false", "1", "0", ...
                Try
                    ' On success the text is replaced by CInt of the parsed Boolean; text that
                    ' does not parse is passed on unchanged.
                    Dim boolValue = Boolean.Parse(searchText)
                    result = CInt(boolValue).ToString()
                Catch ' ignore parse errors: if we can't parse we handle it in TryParseSearchValueToColumnDataType
                End Try

            Case Else
                ' most cases no need to format date value
                result = searchText
        End Select

        Return result
    End Function

    ''' <summary>
    ''' Prepend or append wildcard to the search text.
    ''' </summary>
    ''' <returns>search string with wildcards at the ends</returns>
    Friend Shared Function ApplyWildcards(wildCard As CscValidationButtonWildcard, searchText As String) As String

        ' A "%" typed at either end overrides the configured wildcard entirely.
        If (searchText.StartsWith("%") OrElse searchText.EndsWith("%")) Then
            Return searchText
        End If

        ' Both turns "Doe" into "%Doe%", Start gives "%Doe", End gives "Doe%".
        If (wildCard = CscValidationButtonWildcard.kCscVBW_Start OrElse wildCard = CscValidationButtonWildcard.kCscVBW_Both) Then
            searchText = "%" & searchText
        End If

        If (wildCard = CscValidationButtonWildcard.kCscVBW_End OrElse wildCard = CscValidationButtonWildcard.kCscVBW_Both) Then
            searchText = searchText & "%"
        End If

        Return searchText
    End Function

#End Region
End Class

End Namespace
