Imports Galtarix.Verification

''' <summary>
''' The module's settings dialog: the verification settings (colours, mouse and script debugging, 134's
''' dlgVerificationSettings), whose script debugging can be switched on only where the batch allows scripting.
''' </summary>
Public Class dlgSettings
    Inherits dlgVerificationSettings

    ''' <summary>Raised for the help of a topic; the dialog's own help button shows the verification help.</summary>
    Public Event ShowHelp(ByVal topicId As Integer)

    ''' <summary>Shows the settings; OK saves the user settings.</summary>
    Public Overloads Function Start(ByVal oParent As IWin32Window, ByVal oBatchSettings As Galtarix.Validation.BatchSettings,
                                    ByVal oUserSettings As VerificationUserSettings, ByVal bAllowScripting As Boolean) As DialogResult
        CType(Controls.Find("CtlVerificationUserSettingsMisc1", True)(0), ctlVerificationUserSettingsMisc).EnableScriptDebugging(bAllowScripting)
        Return Start(oParent, oBatchSettings, oUserSettings)
    End Function

End Class
