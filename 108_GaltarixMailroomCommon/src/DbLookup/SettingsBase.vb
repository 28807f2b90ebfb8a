' Holds the lookup settings read from a validation button: captions, data source, search mode, and
' the field mappings keyed by each destination's hidden name. Init copies these values and then
' loads the mappings, which ResultTable reads when it writes lookup results into the XDoc.
Imports Galtarix.Cascade.Project

Namespace DbLookup
    Public Class SettingsBase
        Private ReadOnly _mappings As New Dictionary(Of String, Mapping)()

        Public Property DialogCaption As String
        Public Property ListCaption As String
        Public Property DataSourceType As CscDBLookupConnectionType
        Public Property DataSourceName As String
        Public Property SearchMode As CscValidationButtonSearchMode

        Public ReadOnly Property Mappings As Dictionary(Of String, Mapping)
            Get
                Return _mappings
            End Get
        End Property

        Public Sub Init(valButton As CscValidationButton)
            ' Find the DataSourceName
            DialogCaption = valButton.DialogCaption
            ListCaption = valButton.ListCaption
            DataSourceType = valButton.ConnType
            DataSourceName = valButton.DataSource
            SearchMode = valButton.SearchMode

            Try
                ' Any exception while loading ends the loop and is swallowed, including a
                ' duplicate hidden name rejected by Dictionary.Add. Mappings already added stay,
                ' and later ones are not loaded.
                For i As Integer = 0 To valButton.MappingCount() - 1
                    Dim oMapping As Mapping = New Mapping()
                    Dim sHiddenName As String = String.Empty
                    valButton.GetMapping(i, oMapping.Source, sHiddenName, oMapping.EnabledForImmediateSearch)
                    oMapping.Destination.Init(sHiddenName)
                    _mappings.Add(sHiddenName, oMapping)
                Next
            Catch ex As Exception
                ' GLOG: 3482: silently ignore failure to load mappings
            End Try
        End Sub
    End Class
End Namespace
