' Seeds a result table from a locator field's alternatives, then raises an event so a handler can
' run the search and fill it.
Imports Galtarix.Cascade.XDoc


Namespace DbLookup

    Public Class LookupLocatorAlternatives

        ''' <summary>
        ''' ByRef lets a handler swap in a different table.
        ''' </summary>
        Public Event ShowSearchDialog(settings As SettingsLocatorAlternatives, ByRef resulttable As ResultTable)

        Public Function ExecuteSearch(locatorField As CscXDocField, settings As SettingsLocatorAlternatives) _
            As ResultTable

            ' initialize an empty result
            Dim result As ResultTable = New ResultTable()
            result.InitFromLocatorAlternatives(locatorField)

            ' execute the search
            RaiseEvent ShowSearchDialog(settings, result)

            ' With no handler attached, the seeded table returns unchanged.
            Return result

        End Function

    End Class

End Namespace
