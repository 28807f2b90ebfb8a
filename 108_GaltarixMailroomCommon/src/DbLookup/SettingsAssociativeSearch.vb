' Builds lookup settings for an associative search database, reading the column layout from the
' database and display names from the validation button. Init first runs the single-argument Init
' for the base settings. It then builds VisibleColumns, keyed by name and holding only the
' search-field columns, and DbColumnInfo, which holds every column and marks the non-search ones
' hidden. GetSearchText turns the query values taken from XDoc fields into one space-separated
' search string.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc

Namespace DbLookup
    Public Class SettingsAssociativeSearch
        Inherits SettingsDbLookup

        Public Overloads Sub Init(valButton As CscValidationButton, cscDatabase As CscDatabase)
            Init(valButton)
            VisibleColumns = GetVisibleColumns(cscDatabase, valButton)
            DbColumnInfo = SetupColumnInfo(cscDatabase, valButton)
        End Sub

        Public Overloads Sub Init(valButton As CscValidationButton, cscDatabase As CscDatabase, langId As String)
            LanguageId = langId
            Init(valButton, cscDatabase)
            VisibleColumns = GetVisibleColumns(cscDatabase, valButton)
            DbColumnInfo = SetupColumnInfo(cscDatabase, valButton)
        End Sub

        ''' <summary>
        ''' Joins the query values with single spaces and trims both ends; with no values it returns
        ''' an empty string.
        ''' </summary>
        Public Function GetSearchText(xDocFields As CscXDocFields) As String
            Dim queryValues As Dictionary(Of String, QueryItem) = GetQueryVals(xDocFields)
            Dim queryValueList As List(Of String) = GetQueryValueList(queryValues)
            If queryValueList.Any() Then
                Return queryValueList.Aggregate(Function(s, s1) s & " " & s1).Trim()
            End If

            Return String.Empty

        End Function

        ''' <summary>
        ''' Shadows hides the inherited member of the same name. Index and IndexInDatabase both hold
        ''' the database position, so result cells built from this info line up with the database
        ''' columns. FieldType is set to -1 cast to the enum.
        ''' </summary>
        Friend Shared Shadows Function SetupColumnInfo(cscDatabase As CscDatabase, cscValidationButton As CscValidationButton) As DatabaseColumnInfo
            Dim associativeSearchDb As ICscAssociativeSearchDatabase = cscDatabase.AssociativeSearch
            Dim dbColumnInfo = New DatabaseColumnInfo()
            For i As Integer = 0 To associativeSearchDb.ColumnCount - 1
                Dim columnInfo = New ColumnInfo()
                columnInfo.FieldName = associativeSearchDb.ColumnName(i)
                columnInfo.DisplayName = GetDisplayName(cscValidationButton, columnInfo.FieldName)
                columnInfo.FieldType = CType(-1, CscSQLFieldType)
                columnInfo.IndexInDatabase = i
                columnInfo.Index = i
                columnInfo.Hidden = Not associativeSearchDb.ColumnIsSearchField(i)

                dbColumnInfo.Add(columnInfo)
            Next

            Return dbColumnInfo
        End Function

        ''' <summary>
        ''' Only search-field columns are included. Index is renumbered from zero while
        ''' IndexInDatabase keeps the database position, so search fields at positions 1 and 3 get
        ''' Index 0 and 1. A repeated column name makes Dictionary.Add throw.
        ''' </summary>
        Friend Shared Shadows Function GetVisibleColumns(cscDatabase As CscDatabase, cscValidationButton As CscValidationButton) As Dictionary(Of String, ColumnInfo)
            Dim visibleColumns = New Dictionary(Of String, ColumnInfo)()
            Dim associativeSearchDb As ICscAssociativeSearchDatabase = cscDatabase.AssociativeSearch
            Dim index As Integer = 0
            For i As Integer = 0 To associativeSearchDb.ColumnCount - 1
                If Not associativeSearchDb.ColumnIsSearchField(i) Then
                    Continue For
                End If

                Dim columnInfo = New ColumnInfo()
                columnInfo.FieldName = associativeSearchDb.ColumnName(i)
                columnInfo.DisplayName = GetDisplayName(cscValidationButton, columnInfo.FieldName)
                columnInfo.FieldType = CType(-1, CscSQLFieldType)
                columnInfo.IndexInDatabase = i
                columnInfo.Index = index
                index = index + 1

                visibleColumns.Add(columnInfo.FieldName, columnInfo)
            Next

            Return visibleColumns
        End Function
    End Class
End Namespace
