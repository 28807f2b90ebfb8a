' Stand-in for the maker's Galtarix.Validation.BatchSettings: a module's batch settings (closing, opening and polling
' for batches) in HKLM <root>\<section>, which the client logic's BatchSettingsBase (110) reads and saves.
Public Class BatchSettings
    Inherits Galtarix.Mailroom.ClientLogic.BatchSettingsBase

    Public Sub New(ByVal sRegRoot As String, ByVal sRegSection As String)
        MyBase.New(sRegRoot, sRegSection)
    End Sub

End Class
