Option Explicit On
Option Strict On

Imports Galtarix.Cascade
Imports Galtarix.Cascade.Project

Namespace DbLookup
''' <summary>
''' Settings for relational database lookup
''' </summary>
Public Class SettingsRelational
    Inherits SettingsDbLookup

    Friend Const DEFAULT_COLUMN_NAME As String = "AllColumns"

    ''' <summary>
    ''' Name of the initial Column to be shown in DB Browse
    ''' </summary>
    Public Property InitialColumnName() As String
    ''' <summary>
    ''' Index of initial column in VisibleColumns 
    ''' </summary>
    Public Property InitialColumnIndex As Integer

    ''' <summary>
    ''' Wildcard type, only valid in immediate search
    ''' </summary>
    Public Property Wildcard() As CscValidationButtonWildcard


    ''' <summary>
    ''' Allow multiselect
    ''' </summary>
    Public Property AllowMultiselect() As Boolean

    Sub New()
        ' set default values for all columns
        InitialColumnName = String.Empty
        ' Stays -1 until Init computes the index from VisibleColumns.
        InitialColumnIndex = -1
        Wildcard = CscValidationButtonWildcard.kCscVBW_None
        AllowMultiselect = False
    End Sub

    ''' <summary>
    ''' Initialize settings for relational lookup
    ''' </summary>
    Public Overloads Sub Init(valButton As CscValidationButton, cscDatabase As CscDatabase)
        MyBase.Init(valButton)
        ' Relational lookup turns off search-as-you-type and sets no minimum query length,
        ' whatever the base Init set.
        MyBase.SearchAsYouType = False
        MyBase.MinQuerySizeToAllowSearch = 0

        InitialColumnName = valButton.InitialColumn
        Wildcard = valButton.WildcardType
        AllowMultiselect = valButton.AllowMultiselect
        SearchMode = valButton.SearchMode

        ' Order matters: DbColumnInfo sets Hidden from VisibleColumns, and InitialColumnIndex
        ' looks the name up in VisibleColumns, so both must follow this line.
        VisibleColumns = GetVisibleColumns(MyBase.InvisibleColumns, cscDatabase, valButton)
        DbColumnInfo = SetupColumnInfo(cscDatabase.SQLTable, VisibleColumns, valButton)
        InitialColumnIndex = GetInitialColumnIndex(InitialColumnName, VisibleColumns)
    End Sub

    ''' <summary>
    ''' Initialize settings for relational lookup
    ''' </summary>
    ''' <param name="langId">Can be null if Learning module is not active</param>
    Public Overloads Sub Init(valButton As CscValidationButton, cscDatabase As CscDatabase, langId As String)
        ' Assigned before delegating so it is already set while the two-argument Init runs.
        LanguageId = langId
        Init(valButton, cscDatabase)
    End Sub


    ''' <summary>
    ''' It instantiates QueryItem based on supplied searchText 
    ''' </summary>
    Public Function GetQueryItem(searchText As String) As Dictionary(Of String, QueryItem)
        Dim queryItem As New Dictionary(Of String, QueryItem)()
        ' In Visual Basic "=" treats Nothing and "" alike, so both end here and SearchValue is
        ' never Nothing.
        If searchText = Nothing Then
            searchText = String.Empty
        End If

        ' Single entry keyed by DEFAULT_COLUMN_NAME: one search text applied to every visible
        ' column.
        queryItem.Add(DEFAULT_COLUMN_NAME, New QueryItem() With {.ColumnName = DEFAULT_COLUMN_NAME, .SearchValue = searchText})

        Return queryItem
    End Function

    ''' <summary>
    ''' Return current values of mapped fields
    ''' </summary>
    ''' <param name="xDocFields">Access to the xDoc Field names / values. Can be either Keyfile or Document</param>
    ''' <returns>ColumnName -> SearchValue</returns>
    Public Function GetSearchValues(xDocFields As Xdoc.CscXDocFields) As Dictionary(Of String, QueryItem)
        Dim values = New Dictionary(Of String, QueryItem)

        ' Without immediate search no field value is prefilled, so an empty dictionary is
        ' returned.
        If Not ImmediateSearch Then
            Return values
        End If

        If SearchMode = CscValidationButtonSearchMode.kCscVBSM_Separate Then
            Return GetQueryVals(xDocFields) ' search value per visible column in the dictionary
        Else
            Dim valueAllColumns = GetSearchText(xDocFields)
            Return GetQueryItem(valueAllColumns) ' one search value for all visible columns
        End If
    End Function

    Public Function GetSearchText(xDocFields As Xdoc.CscXDocFields) As String
        ' With no mapping for the all-columns search the search text is empty.
        If Mappings.ContainsKey(ImmediateSearchForAllColumns) Then
            Dim dest = Mappings(ImmediateSearchForAllColumns).Destination
            Return GetQueryVal(dest, xDocFields).SearchValue
        End If
        Return String.Empty
    End Function

    Friend Shared Function GetInitialColumnIndex(initColumnName As String, visibleColumnDict As Dictionary(Of String, ColumnInfo)) As Integer
        ' Returns the first visible position whose field name equals the configured one; an
        ' unknown or empty name, or no visible columns at all, falls back to 0.
        For idx = 0 To visibleColumnDict.Count() - 1
            If visibleColumnDict.Values(idx).FieldName = initColumnName Then
                Return idx
            End If
        Next

        'default = show First column
        Return 0
    End Function

    ''' <summary>
    ''' Returns the column info from the database. including visible and invisible columns
    ''' </summary>
    ''' <param name="table">DB CscSQLDataTable</param>
    ''' <param name="visibleColumns">List of visible columns</param>
    ''' <returns>collection of all DB fields, where field is added also if is invisible (true == that column is hidden!)</returns>
    Public Shared Function SetupColumnInfo(table As CscSQLDataTable, visibleColumns As Dictionary(Of String, ColumnInfo), Optional cscValidationButton As CscValidationButton = Nothing) As DatabaseColumnInfo
        Dim dbColumnInfo As New DatabaseColumnInfo()

        For fieldIndex As Integer = 0 To table.FieldCount() - 1
            Dim columnInfo = New ColumnInfo()
            Dim dbField = table.FieldByIndex(fieldIndex)
            Dim fieldName = dbField.FieldName

            columnInfo.FieldName = fieldName
            columnInfo.DisplayName = GetDisplayName(cscValidationButton, columnInfo.FieldName)
            columnInfo.FieldType = dbField.FieldType
            columnInfo.IndexInDatabase = fieldIndex
            ' Unlike GetVisibleColumns, Index here equals the table position and invisible columns
            ' stay in the result with Hidden set, so C in fields A, B, C keeps Index 2.
            columnInfo.Index = fieldIndex
            columnInfo.Hidden = Not visibleColumns.ContainsKey(fieldName)

            dbColumnInfo.Add(columnInfo)
        Next

        Return dbColumnInfo
    End Function

    ''' <summary>
    ''' Returns the visible columns of the database, that is all columns not listed in invisibleColumns
    ''' </summary>
    ''' <param name="invisibleColumns">string with column names separated by |</param>
    ''' <param name="cscDatabase">Mailroom database</param>
    ''' <returns>visible DB fields by field name</returns>
    Public Shared Function GetVisibleColumns(invisibleColumns As String, cscDatabase As CscDatabase, Optional cscValidationButton As CscValidationButton = Nothing) As Dictionary(Of String, ColumnInfo)
        Dim visibleColumns As New Dictionary(Of String, ColumnInfo)
        Dim invisibleColumnList As List(Of String) = New List(Of String)

        If Not String.IsNullOrEmpty(invisibleColumns) Then
            ' Names are split on "|" only and matched below exactly and case-sensitively, so "
            ' Name" or "name" does not hide the field "Name".
            invisibleColumnList = invisibleColumns.Split("|"c).ToList()
        End If

        Dim table = cscDatabase.SQLTable
        Dim visibleColumndIndex = 0

        For fieldIndex As Integer = 0 To table.FieldCount() - 1
            Dim dbField = table.FieldByIndex(fieldIndex)
            Dim fieldName = dbField.FieldName

            'check if field is invisibleColumns list
            If invisibleColumnList.Contains(fieldName) = False Then
                Dim columnInfo = New ColumnInfo()

                columnInfo.FieldName = fieldName
                columnInfo.DisplayName = GetDisplayName(cscValidationButton, columnInfo.FieldName)
                columnInfo.FieldType = dbField.FieldType
                columnInfo.IndexInDatabase = fieldIndex
                ' Index counts visible columns only, while IndexInDatabase keeps the table
                ' position; with fields A, B, C and B invisible, C gets Index 1 and
                ' IndexInDatabase 2.
                columnInfo.Index = visibleColumndIndex
                visibleColumndIndex += 1

                ' A field name that appears twice in the table makes Add throw.
                visibleColumns.Add(fieldName, columnInfo)
            End If
        Next

        Return visibleColumns
    End Function

End Class

End Namespace
