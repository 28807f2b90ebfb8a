' Holds the options of a database lookup button and of its fuzzy variant, and turns the document's
' field values into lookup queries. Init copies the options from a CscValidationButton;
' SettingsFuzzy.Init also builds VisibleColumns and DbColumnInfo from the CscDatabase fields.
' GetSearchText runs GetQueryVals, which reads each mapping enabled for immediate search through
' GetQueryVal, and then GetQueryValueList, which orders the non-empty values by DbColumnInfo. Both
' query methods read DbColumnInfo, which only the SettingsFuzzy Init fills. LanguageId is shared,
' so setting it affects the display names of every instance built afterwards.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc

Namespace DbLookup
    Public Class SettingsDbLookup
        Inherits SettingsBase

        Public Sub New()
        End Sub


        ''' Get or set comma separated list of column names to exclude from the results
        Public Property InvisibleColumns As String = ""

        ''' <summary>
        ''' whether immediate search is enabled or not
        ''' </summary>
        Public Property ImmediateSearch As Boolean = False

        ''' <summary>
        ''' gets or sets the max results in the results grid
        ''' </summary>
        ''' <remarks>
        ''' Used for all lookups and fuzzy lookup types
        ''' </remarks>
        Public Property MaxResults As Integer = -1

        ''' <summary>
        ''' Visible columns of the table
        ''' </summary>
        Public Property VisibleColumns As Dictionary(Of String, ColumnInfo) = New Dictionary(Of String, ColumnInfo)

        ''' <summary>
        ''' All columns in the database table (indexed with database index)
        ''' </summary>
        Public Property DbColumnInfo As DatabaseColumnInfo = New DatabaseColumnInfo()

        ''' <summary>
        ''' Holds the button's InitialColumnForSearchAllColumns value and stays Nothing until Init
        ''' runs.
        ''' </summary>
        Public Property ImmediateSearchForAllColumns As String


        ''' <remarks>
        ''' Indicates whether the results window is show only after "Execute"
        ''' or also when changing only one character only in the search criteria 
        ''' </remarks>
        Public Property SearchAsYouType As Boolean
            Get
                Return _SearchAsYouType
            End Get
            Set(value As Boolean)
                _SearchAsYouType = value
            End Set
        End Property

        ''' <summary>
        ''' minimum number of characters to allow search
        ''' </summary>
        ''' <remarks>
        ''' Only for "SearchAsYouType" lookup
        ''' </remarks>
        Public Property MinQuerySizeToAllowSearch() As Integer
            Get
                Return _MinQuerySizeToAllowSearch
            End Get
            Set(value As Integer)
                _MinQuerySizeToAllowSearch = value
            End Set
        End Property

        'language ID needed for localization
        Public Shared Property LanguageId As String

        Private _SearchAsYouType As Boolean = False
        ''' <summary>
        ''' Stays 0 until Init copies the button's value.
        ''' </summary>
        Private _MinQuerySizeToAllowSearch As Integer

        ''' <summary>
        ''' Calls the base Init first, then copies the lookup options; VisibleColumns and
        ''' DbColumnInfo keep their empty defaults here.
        ''' </summary>
        Public Overloads Sub Init(ByVal valButton As CscValidationButton)
            MyBase.Init(valButton)
            MaxResults = valButton.MaxResults
            InvisibleColumns = valButton.InvisibleColumns
            SearchAsYouType = valButton.SearchAsYouType
            MinQuerySizeToAllowSearch = valButton.MinQuerySizeToAllowSearch
            ImmediateSearch = valButton.ImmediateSearch
            ImmediateSearchForAllColumns = valButton.InitialColumnForSearchAllColumns
        End Sub

        ''' <summary>
        ''' Walks the columns in DbColumnInfo order rather than dictionary order and keeps only
        ''' columns that have a non-empty search value. For example, columns Name, City, Zip with
        ''' items {Zip:"1234", Name:"Smith", City:""} give ["Smith", "1234"]. Items whose key is not
        ''' a DbColumnInfo column are dropped.
        ''' </summary>
        Friend Function GetQueryValueList(ByVal queryItems As Dictionary(Of String, QueryItem)) As List(Of String)
            Return DbColumnInfo.GetColumnNames().Where(Function(fieldName) (queryItems.ContainsKey(fieldName) AndAlso Not String.IsNullOrEmpty(queryItems(fieldName).SearchValue))).[Select](Function(fieldName) queryItems(fieldName).SearchValue).ToList()
        End Function


        ''' <summary>
        ''' ColumnName always comes from the destination. A table destination reads the first row's
        ''' cell named ColumnName, and a simple destination reads the field's trimmed text. Both
        ''' fall back to an empty search value rather than Nothing.
        ''' </summary>
        Friend Function GetQueryVal(ByVal destination As MappingDestination, ByVal xDocFields As CscXDocFields) As QueryItem

            If destination.IsTable Then
                ' Only Item2 of the tuple is used; Item1 just repeats the destination's
                ' ColumnName.
                Dim sTuple As Tuple(Of String, String) = GetTableFieldQueryVal(destination, xDocFields)
                If sTuple IsNot Nothing Then
                    Return New QueryItem() With {.ColumnName = destination.ColumnName, .SearchValue = sTuple.Item2}
                End If
                Return New QueryItem() With {.ColumnName = destination.ColumnName, .SearchValue = String.Empty}
            End If

            Dim fVal As String = GetSimpleFieldQueryVal(destination.FieldName, xDocFields)
            Return New QueryItem() With {.ColumnName = destination.ColumnName, .SearchValue = fVal}
        End Function


        ' Gets fields enabled for immediate search
        Friend Function GetQueryVals(ByVal xDocFields As CscXDocFields) As Dictionary(Of String, QueryItem)
            Dim queryVals = New Dictionary(Of String, QueryItem)()
            ' Mappings.Values is read by position. The result is keyed by m.Source, so two enabled
            ' mappings with the same Source make Dictionary.Add throw.
            For i = 0 To Mappings.Count - 1
                Dim m As Mapping = Mappings.Values.ElementAtOrDefault(i)
                If (m.EnabledForImmediateSearch = False) Then
                    Continue For
                End If

                Dim fVal As String = GetQueryVal(m.Destination, xDocFields).SearchValue

                'if the column is of Boolean type and we do immediate search, then the query value shall be true, false, empty string
                If QueryRelational.GetColumnType(DbColumnInfo.GetColumnInfo(m.Source).FieldType) = ColumnType.ColumnTypeBool Then
                    ' For a boolean column, "0" becomes "False" and "1" becomes "True" through
                    ' Boolean.ToString, and Nothing becomes an empty string. Any other text, such
                    ' as "yes", passes through unchanged.
                    Select Case fVal
                        Case "0"
                            fVal = False.ToString()
                        Case "1"
                            fVal = True.ToString()
                        Case String.Empty, Nothing
                            fVal = String.Empty
                    End Select
                End If

                queryVals.Add(m.Source, New QueryItem() With {.ColumnName = m.Source, .SearchValue = fVal})
            Next
            Return queryVals
        End Function

        ''' <summary>
        ''' Returns Nothing when the destination has no field name, when the field is not found, or
        ''' when its table has no rows. Otherwise it returns the trimmed text of the cell named
        ''' ColumnName in row 0 only.
        ''' </summary>
        Private Shared Function GetTableFieldQueryVal(ByVal destination As MappingDestination, ByVal xDocFields As CscXDocFields) As Tuple(Of String, String)
            If String.IsNullOrEmpty(destination.FieldName) Then Return Nothing

            Dim f As CscXDocField = xDocFields.ItemByName(destination.FieldName)
            If f IsNot Nothing Then
                If f.Table.Rows.Count > 0 Then
                    Dim fVal As String = f.Table.Rows.ItemByIndex(0).Cells.ItemByName(destination.ColumnName).Text.Trim()
                    Return Tuple.Create(Of String, String)(destination.ColumnName, fVal)
                End If
            End If

            Return Nothing
        End Function

        ''' <summary>
        ''' An empty name or an unknown field both give an empty string, so callers never receive
        ''' Nothing from this path.
        ''' </summary>
        Private Shared Function GetSimpleFieldQueryVal(ByVal fieldName As String, ByVal xDocFields As CscXDocFields) As String
            If String.IsNullOrEmpty(fieldName) Then Return String.Empty
            Dim f As CscXDocField = xDocFields.ItemByName(fieldName)
            If f Is Nothing Then Return String.Empty
            Return f.Text.Trim()
        End Function

        ' Gets display column name
        Protected Shared Function GetDisplayName(ByVal button As CscValidationButton, ByVal fieldName As String) As String
            ' Display name fallback order: with no button or no localizations, the raw field name
            ' is used. With no LanguageId, the button's header display name is used. Otherwise the
            ' localization for the shared LanguageId is used.
            If button Is Nothing Then Return fieldName
            If button.GetColHeaderLocalizations(fieldName) Is Nothing Then
                Return fieldName
            ElseIf String.IsNullOrEmpty(LanguageId) Then
                Return button.GetColHeaderDisplayName(fieldName)
            Else
                Return button.GetColHeaderLocalizations(fieldName).GetLocalization(LanguageId, True)
            End If
        End Function
    End Class


    ''' <summary>
    ''' Extends the lookup settings with fuzzy query options and builds the column tables from a
    ''' CscDatabase.
    ''' </summary>
    Public Class SettingsFuzzy
        Inherits SettingsDbLookup

        Public Sub New()
        End Sub
        ''' <summary>
        ''' The base Init already sets SearchAsYouType and MinQuerySizeToAllowSearch; setting them
        ''' again here stores the same button values. The column tables are built last, so display
        ''' names use whatever LanguageId is set at that moment.
        ''' </summary>
        Public Overloads Sub Init(ByVal valButton As CscValidationButton, ByVal cscDatabase As CscDatabase)
            Init(valButton)
            Me.QueryEvalMode = valButton.FuzzyEvalMode
            Me.SearchAsYouType = valButton.SearchAsYouType
            Me.MaxDisplayResults = valButton.MaxDisplayResults
            Me.MinQuerySizeToAllowSearch = valButton.MinQuerySizeToAllowSearch
            Me.ShowResultsByStep = valButton.ShowResultsByStep
            VisibleColumns = GetVisibleColumns(cscDatabase, valButton)
            DbColumnInfo = SetupColumnInfo(cscDatabase, valButton)
        End Sub

        ''' <summary>
        ''' LanguageId is set before Init so that GetDisplayName sees it. Because the property is
        ''' shared, it also stays in effect for later instances.
        ''' </summary>
        Public Overloads Sub Init(ByVal valButton As CscValidationButton, ByVal cscDatabase As CscDatabase, ByVal langId As String)
            SettingsDbLookup.LanguageId = langId
            Init(valButton, cscDatabase)
        End Sub

        Public Property QueryEvalMode As CscQueryEvalMode = CscQueryEvalMode.EvalModeMedium
        Public Property OptimizeForPrecision As Boolean = False
        Public Property ShowResultsByStep As Boolean = False
        Public Property MaxDisplayResults As Integer
        ''' <summary>
        ''' Joins the ordered values with single spaces, so "Smith" and "1234" give "Smith 1234".
        ''' The Any check matters because Aggregate without a seed throws on an empty list; an empty
        ''' list gives an empty string instead.
        ''' </summary>
        Public Function GetSearchText(ByVal xDocFields As CscXDocFields) As String
            Dim queryVals As Dictionary(Of String, QueryItem) = GetQueryVals(xDocFields)
            Dim queryValueList As List(Of String) = GetQueryValueList(queryVals)
            Return If(queryValueList.Any(), queryValueList.Aggregate(Function(s, s1) s & " " & s1).Trim(), String.Empty)
        End Function

        ''' <summary>
        ''' Skips fields of internal type. Index counts only the kept columns, while IndexInDatabase
        ''' keeps the database position. For fields A (internal), B and C, B gets Index 0 and
        ''' IndexInDatabase 1, and C gets Index 1 and IndexInDatabase 2. Duplicate field names would
        ''' make Add throw.
        ''' </summary>
        Public Shared Function GetVisibleColumns(ByVal cscDatabase As CscDatabase, ByVal cscValidationButton As CscValidationButton) As Dictionary(Of String, ColumnInfo)
            Dim visibleColumns = New Dictionary(Of String, ColumnInfo)()
            Dim index As Integer = 0
            For iCol As Integer = 0 To cscDatabase.FieldCount - 1
                If cscDatabase.FieldType(iCol) <> CscDatabaseFieldType.DatabaseFieldTypeInternal Then
                    Dim columnInfo = New ColumnInfo()
                    columnInfo.FieldName = cscDatabase.FieldName(iCol)
                    columnInfo.DisplayName = GetDisplayName(cscValidationButton, columnInfo.FieldName)
                    columnInfo.FieldType = CType((-1), CscSQLFieldType)
                    columnInfo.IndexInDatabase = iCol
                    columnInfo.Index = index
                    index += 1
                    visibleColumns.Add(columnInfo.FieldName, columnInfo)
                End If
            Next

            Return visibleColumns
        End Function

        ''' <summary>
        ''' Keeps every field, including internal ones, which are marked Hidden instead of dropped.
        ''' Index equals the database position, so the order of GetColumnNames used by
        ''' GetQueryValueList follows the database field order.
        ''' </summary>
        Public Shared Function SetupColumnInfo(ByVal cscDatabase As CscDatabase, ByVal cscValidationButton As CscValidationButton) As DatabaseColumnInfo
            Dim dbColInfo = New DatabaseColumnInfo()

            For iDBcol As Integer = 0 To cscDatabase.FieldCount - 1
                Dim column = New ColumnInfo()
                column.FieldName = cscDatabase.FieldName(iDBcol)
                column.DisplayName = GetDisplayName(cscValidationButton, column.FieldName)
                column.FieldType = CType(-1, CscSQLFieldType)
                column.IndexInDatabase = iDBcol
                column.Index = iDBcol
                column.Hidden = (cscDatabase.FieldType(iDBcol) = CscDatabaseFieldType.DatabaseFieldTypeInternal)
                dbColInfo.Add(column)
            Next

            Return dbColInfo
        End Function
    End Class
End Namespace
