' Holds a ValButton's lookup column settings while they are edited. Construction loads the table
' field names for the named source, along with the button's hidden columns and initial column.
' Save writes the last two back to the button and notifies the LookupSettings.
Imports Galtarix.Cascade.Project
Public Class VisibleFields
    Private ReadOnly _lookupSettings As LookupSettings
    Private ReadOnly _validationButton As ValButton
    Private ReadOnly _cscProject As CscProject
    Private ReadOnly _dbLookupSourceType As DbLookupSource
    Private ReadOnly _sourceName As String
    Public Property HiddenFields As String = String.Empty
    Public Property FirstQueryField As String = String.Empty
    Public Property TableFlds As String()

    ''' <summary>
    ''' A first query field applies only to ADO lookup connections.
    ''' </summary>
    Public Function CanShowFirstField() As Boolean
        Return (_validationButton.GetValidationButton.ConnType = CscDBLookupConnectionType.ADOLookup)
    End Function


    ''' <summary>
    ''' Loads the table fields, the hidden fields and the first query field
    ''' </summary>
    Public Sub FillSources()
        ' An empty or Nothing source name leaves TableFlds as Nothing.
        If _sourceName <> String.Empty Then
        'Retreive the list of table fields
        Try
            ' Alternatives have no table and get an empty list, any failure while reading fields
            ' also gives an empty list, and other source types leave TableFlds unset.
            Select Case _dbLookupSourceType
                Case DbLookupSource.Alternatives
                    TableFlds = New String() {}
                Case DbLookupSource.FuzzyDb, DbLookupSource.SqlDatabase
                    TableFlds = GetFields(_cscProject.Databases.ItemByName(_sourceName))
            End Select
        Catch
            TableFlds = New String() {}
        End Try
        End If


        HiddenFields = _validationButton.GetValidationButton.InvisibleColumns

        FirstQueryField = _validationButton.GetValidationButton.InitialColumn
    End Sub

    Public Sub Save()
        ' Only the hidden and first-query fields are written back; TableFlds is never saved.
        _validationButton.GetValidationButton().InvisibleColumns = HiddenFields
        _validationButton.GetValidationButton().InitialColumn = FirstQueryField
        _lookupSettings.Modified("Visible Fields")
    End Sub


    Public Sub New(pLookupSettings As LookupSettings, button As ValButton, source As DbLookupSource, sourcename As String, oProject As CscProject)
        _lookupSettings = pLookupSettings
        _validationButton = button
        _cscProject = oProject
        _sourceName = sourcename
        _dbLookupSourceType = source
        FillSources()
    End Sub


End Class
