''' <summary>
''' Contains the mapping of database columns to field names.
''' </summary>
Imports Galtarix.Cascade.Project
Imports Galtarix.Mailroom.Common

''' <summary>
''' Design-time view of a validation button's database lookup mappings. FillSources loads them from
''' the button and Save writes them back.
''' </summary>
Public Class Mapping
    ''' <summary>
    ''' Gets or sets the mappings.
    ''' </summary>
    ''' <value>The mappings.</value>
    Public Property Mappings() As SortedList(Of String, DbLookup.Mapping)
        Get
            Return m_Mappings
        End Get
        Set(ByVal Value As SortedList(Of String, DbLookup.Mapping))
            m_Mappings = Value
        End Set
    End Property

    ''' <summary>
    ''' Keyed by destination field name, so the list stays sorted by destination and no two mappings
    ''' can share a destination.
    ''' </summary>
    Private m_Mappings As New SortedList(Of String, DbLookup.Mapping)


    ''' <summary>
    ''' Gets or sets the sources.
    ''' </summary>
    ''' <value>The sources.</value>
    Public Property Sources As String()
        Get
            Return m_Sources
        End Get
        Set(value As String())
            m_Sources = value
        End Set
    End Property

    Private m_Sources As String()


    ''' <summary>
    ''' Gets or sets the destinations.
    ''' </summary>
    ''' <value>The destinations.</value>
    Public Property Destinations As Dictionary(Of String, Boolean)
        Get
            Return m_Destinations
        End Get
        Set(value As Dictionary(Of String, Boolean))
            m_Destinations = value
        End Set
    End Property

    Private m_Destinations As Dictionary(Of String, Boolean)


    ''' <summary>
    ''' Gets or sets a value indicating whether [execute immediate search].
    ''' </summary>
    ''' <value><c>true</c> if [execute immediate search]; otherwise, <c>false</c>.</value>
    Public Property ExecuteImmediateSearch As Boolean
        Get
            Return m_ExecuteImmediateSearch
        End Get
        Set(value As Boolean)
            m_ExecuteImmediateSearch = value
        End Set
    End Property

    Private m_ExecuteImmediateSearch As Boolean


    ''' <summary>
    ''' Gets or sets the initial column for search all columns.
    ''' </summary>
    ''' <value>The initial column for search all columns.</value>
    Public Property InitialColumnForSearchAllColumns As String
        Get
            Return m_InitialColumnForSearchAllColumns
        End Get
        Set(value As String)
            m_InitialColumnForSearchAllColumns = value
        End Set
    End Property

    Private m_InitialColumnForSearchAllColumns As String


    ''' <summary>
    ''' Gets or sets the type of the database lookup connection.
    ''' </summary>
    ''' <value>The type of the database lookup connection.</value>
    Public Property DbLookupConnectionType As CscDBLookupConnectionType
        Get
            Return m_DbLookupConnectionType
        End Get
        Set(value As CscDBLookupConnectionType)
            m_DbLookupConnectionType = value
        End Set
    End Property

    Private m_DbLookupConnectionType As CscDBLookupConnectionType


    Private m_DialogSearchMode As CscValidationButtonSearchMode

    ''' <summary>
    ''' Gets or sets the dialog search mode.
    ''' </summary>
    ''' <value>The dialog search mode.</value>
    Public Property DialogSearchMode As CscValidationButtonSearchMode
        Get
            Return m_DialogSearchMode
        End Get
        Set(value As CscValidationButtonSearchMode)
            m_DialogSearchMode = value
        End Set
    End Property

    Private ReadOnly _lookupSettings As LookupSettings
    Private ReadOnly _button As ValButton
    Private ReadOnly _cscProject As CscProject
    Private ReadOnly _cscClass As CscClass
    Private ReadOnly _srcType As DbLookupSource
    Private ReadOnly _sourceName As String


    ''' <summary>
    ''' Initializes a new instance of the <see cref="Mapping"/> class.
    ''' </summary>
    ''' <param name="pLookupSettings">The p lookup settings.</param>
    ''' <param name="button">The button.</param>
    ''' <param name="source">The source.</param>
    ''' <param name="sourcename">The sourcename.</param>
    ''' <param name="oProject">The o project.</param>
    ''' <param name="oClass">The o class.</param>
    ''' <param name="destinationFields">The destination fields.</param>
    Public Sub New(pLookupSettings As LookupSettings, button As ValButton, source As DbLookupSource, sourcename As String, oProject As CscProject, oClass As CscClass, destinationFields As Dictionary(Of String, Boolean))
        _lookupSettings = pLookupSettings
        _button = button
        _cscProject = oProject
        _sourceName = sourcename
        _cscClass = oClass
        _srcType = source

        Destinations = destinationFields

        ' The button must not be Nothing here, because its CscButton is read directly.
        DbLookupConnectionType = button.CscButton.ConnType

        DialogSearchMode = button.CscButton.SearchMode

        ' This runs last so that the source name, source type, project and class are set before
        ' FillSources reads them.
        FillSources()
    End Sub

    ''' <summary>
    ''' Gets a value indicating whether [show immediate search].
    ''' </summary>
    ''' <value><c>true</c> if [show immediate search]; otherwise, <c>false</c>.</value>
    Public ReadOnly Property ShowImmediateSearch As Boolean
        Get
            If _button Is Nothing Then
                Return False
            End If
            ' Immediate search is offered only for Sybase, IBM DB2 and ODBC connections. Every
            ' other connection type gives False.
            Select Case _button.GetValidationButton().ConnType
                Case CscDBLookupConnectionType.cscDBL_Sybase,
                    CscDBLookupConnectionType.cscDBL_IBMDB2,
                    CscDBLookupConnectionType.cscDBL_Odbc
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Fills the sources.
    ''' </summary>
    Public Sub FillSources()
        ' With no source name, the mappings are emptied and the method returns. Sources,
        ' ExecuteImmediateSearch and InitialColumnForSearchAllColumns then keep their earlier
        ' values.
        If _sourceName = String.Empty Then
            Mappings.Clear()
            Return
        End If
        Try
            ' For any other source type, Sources is left unchanged.
            Select Case _srcType
                Case DbLookupSource.Alternatives
                    Sources = GetFields(_cscClass.Locators.ItemByName(_sourceName))
                Case DbLookupSource.SqlDatabase, DbLookupSource.FuzzyDb, DbLookupSource.AssociateSearch
                    Sources = GetFields(_cscProject.Databases.ItemByName(_sourceName))
            End Select
        Catch
            ' If the lookup of the locator or database or the column read fails, Sources becomes
            ' an empty array, not Nothing.
            Sources = New String() {}
        End Try
        ' Mappings are rebuilt from the button on every call, so any edits not yet saved are
        ' replaced.
        Mappings.Clear()
        For i = 0 To _button.GetValidationButton().MappingCount() - 1
            Try
                Dim oMapping = New DbLookup.Mapping
                Dim sDest As String = String.Empty
                _button.GetValidationButton().GetMapping(i, oMapping.Source, sDest, oMapping.EnabledForImmediateSearch)
                oMapping.Destination.Init(sDest)
                ' Add throws on a duplicate destination. Only that mapping is left out; the loop
                ' goes on with the next one.
                Mappings.Add(sDest, oMapping)
            Catch ex As Exception

            End Try
        Next
        ExecuteImmediateSearch = _button.GetValidationButton().ImmediateSearch
        InitialColumnForSearchAllColumns = _button.GetValidationButton().InitialColumnForSearchAllColumns

    End Sub

    ''' <summary>
    ''' Saves this instance.
    ''' </summary>
    Public Sub Save()
        ' The button's mappings are cleared first, so a mapping removed here is removed from the
        ' button too. Mappings are re-added in destination key order.
        _button.GetValidationButton().ClearMappings()
        For Each oMapping In Mappings
            _button.GetValidationButton().AddMapping(oMapping.Value.Source, oMapping.Key, oMapping.Value.EnabledForImmediateSearch)
        Next
        _button.GetValidationButton().ImmediateSearch = ExecuteImmediateSearch
        _button.GetValidationButton().InitialColumnForSearchAllColumns = InitialColumnForSearchAllColumns
        _button.GetValidationButton().SearchMode = DialogSearchMode
        ' Runs only after every value has been written to the button.
        _lookupSettings.Modified("Mappings")
    End Sub
End Class
