Imports Galtarix.Cascade.XDoc
Imports Galtarix.Mailroom.Common.DbLookup

''' <summary>
''' Shows the alternatives of a locator field with the captions of the settings and returns the one the user picks,
''' through the validation module's locator-alternatives dialog.
''' </summary>
Friend Class LookupLocatorAlternativesDialog

    Public Shared Function Show(ByVal locatorField As CscXDocField, ByVal settings As SettingsLocatorAlternatives) As Integer
        Return Galtarix.Validation.LocatorAlternatives.ShowDialog(locatorField, settings.DialogCaption, settings.ListCaption)
    End Function

End Class
