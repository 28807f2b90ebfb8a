' Builds an editable set of column headers for one data source. The constructor reads the source's
' field names from the project and, for each field, takes the display name and localizations
' stored on a validation button. Edits are made on the ColumnHeader objects. Save writes them all
' back to the button in one pass, flags the lookup settings as modified and returns a fresh set
' read again from the button.
Imports Galtarix.Cascade.Project

Public Class ColumnHeader
    Public Property Name As String

    Public Property Localizations As CscLocalizations

    Private _displayName As String
    Public Property DisplayName As String
        Get
            Return _displayName
        End Get
        Set(value As String)
            _displayName = value

            CType(Localizations, ICscLocalizations).Default = value
        End Set
    End Property

    Public Sub New(nameValue As String, displayNameValue As String, localizationsValue As CscLocalizations)
        Me.Name = nameValue
        Me.Localizations = localizationsValue
        ' Localizations is assigned first because the DisplayName setter writes the value into it
        ' as the default localization.
        Me.DisplayName = displayNameValue
    End Sub
End Class

Public Class ColumnHeaders
    Private ReadOnly _lookupSettings As LookupSettings

    Public Property CscProject As CscProject

    Public Property SourceName As String

    Public Property ColumnHeaders() As Dictionary(Of String, ColumnHeader)

    Public Sub New(lookupSettings As LookupSettings, project As CscProject, databaseName As String, button As CscValidationButton)
        _lookupSettings = lookupSettings
        CscProject = project
        SourceName = databaseName
        _button = button
        ColumnHeaders = New Dictionary(Of String, ColumnHeader)()
        ' Init runs last because it needs the project, source name, button and dictionary set
        ' above.
        Init()
    End Sub

    Private ReadOnly _button As CscValidationButton

    Private Sub Init()
        ' With no source name, the dictionary stays empty.
        If String.IsNullOrEmpty(SourceName) Then Return

        Dim fields As String()

        Try
            fields = GetFields(CscProject.Databases.ItemByName(SourceName))
        Catch ex As Exception
            ' A failed database lookup or field read leaves no headers instead of failing
            ' construction.
            fields = New String() {}
        End Try

        For index As Integer = 0 To fields.Count - 1
            Dim columnName As String = fields(index)

            Dim displayName As String = _button.GetColHeaderDisplayName(columnName)

            Dim localizations As CscLocalizations = _button.GetColHeaderLocalizations(columnName)
            Dim localizationsClone As CscLocalizations
            If localizations Is Nothing Then
                ' A missing localization set is replaced so that the header's DisplayName setter
                ' has an object to write into.
                localizationsClone = New CscLocalizations()
            Else
                localizationsClone = localizations.GetClone()
            End If

            ' Headers are keyed by field name, and Dictionary.Add throws if two fields share a
            ' name.
            ColumnHeaders.Add(columnName, New ColumnHeader(columnName, displayName, localizationsClone))
        Next
    End Sub

    ''' <summary>
    ''' A copy read again from the button, for an editor: its edits stay off this object until Save.
    ''' </summary>
    Public Function GetClone() As ColumnHeaders
        Return New ColumnHeaders(_lookupSettings, CscProject, SourceName, _button)
    End Function

    Public Function Save() As ColumnHeaders
        ' Clearing first leaves the button holding exactly the dictionary's headers, added in its
        ' enumeration order.
        _button.ClearColumnHeaders()

        Dim header As ColumnHeader
        For Each item In ColumnHeaders
            header = item.Value

            _button.AddColumnHeader(header.Name, header.DisplayName, header.Localizations)
        Next
        _lookupSettings.Modified("ColumnHeaders")

        Return New ColumnHeaders(_lookupSettings, CscProject, SourceName, _button)
    End Function
End Class
