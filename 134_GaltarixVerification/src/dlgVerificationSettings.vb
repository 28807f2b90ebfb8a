''' <summary>
''' Shows a modal two-tab dialog for editing verification user settings. StartDialog creates the
''' form, runs Start and disposes the form after the dialog closes. Start loads both settings
''' controls from one settings object, sets the tab captions and shows the dialog. Only when the
''' user confirms with OK do the controls write their values into the object, and only after that is
''' the object's own Save called. The Help button and F1 both open web help chosen by the selected
''' tab.
''' </summary>
Public Class dlgVerificationSettings

#Region "--Local constants (context IDs for Help)--"
    ''' <summary>
    ''' Help context IDs passed to the web help call, each matched to one tab key in
    ''' InternalShowHelp.
    ''' </summary>
    Const nCONTEXTID_VerifyColors As Integer = 5002
    Const nCONTEXTID_VerifyMisc As Integer = 5003


#End Region
    Public Shared Function StartDialog(ByVal oParent As IWin32Window, ByVal oBatchSettings As Galtarix.Validation.BatchSettings, ByVal oUserSettings As Galtarix.Verification.VerificationUserSettings) As DialogResult

        Dim oForm As dlgVerificationSettings

        oForm = New dlgVerificationSettings
        StartDialog = oForm.Start(oParent, oBatchSettings, oUserSettings)
        oForm.Dispose()
        oForm = Nothing
    End Function
    Public Function Start(ByVal oParent As IWin32Window, ByVal oBatchSettings As Galtarix.Validation.BatchSettings, ByVal oUserSettings As Galtarix.Verification.VerificationUserSettings) As DialogResult
        Dim nUserResponse As DialogResult

        CtlVerificationUserSettings1.Start(oUserSettings)
        CtlVerificationUserSettingsMisc1.Start(oUserSettings)

        Call LocalizeTabControl()

        nUserResponse = Me.ShowDialog(oParent)

        ' Any other result, such as Cancel, skips all three saves, so control edits never reach
        ' the settings object.
        If nUserResponse = Windows.Forms.DialogResult.OK Then
            CtlVerificationUserSettings1.Save()
            CtlVerificationUserSettingsMisc1.Save()
            oUserSettings.Save()
        End If

        Return nUserResponse
    End Function

    Private Sub LocalizeTabControl()
        UltraTabControl1.Tabs.Item(0).Text = My.Resources.dlgVerificationSettings_lng.TAB_COLOR
        UltraTabControl1.Tabs.Item(1).Text = My.Resources.dlgVerificationSettings_lng.TAB_MISC
    End Sub
#Region "--Event handlers--"

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click

        Call InternalShowHelp()

    End Sub

    Private Sub InternalShowHelp()

        Dim nContextID As Integer
        Dim sToken As String

        sToken = UltraTabControl1.SelectedTab.Key
        ' A tab key other than Colors or Misc leaves nContextID at its default of 0, which is
        ' still passed to the help call.
        If sToken = "Colors" Then
            nContextID = nCONTEXTID_VerifyColors
        ElseIf sToken = "Misc" Then
            nContextID = nCONTEXTID_VerifyMisc
        End If

        Galtarix.Shared.modHelp.ShowWebHelp(nContextID, "ProjectBuilder", Galtarix.Mailroom.Common.modMain.GetWebHelpRegistryPath(Main.m_IOEM.RegSection), "HelpRootPath", Main.m_sMsgBoxTitle)

    End Sub
#End Region


    ''' <summary>
    ''' F1 takes the same help path as the Help button.
    ''' </summary>
    Private Sub dlgSelectLanguage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            Call InternalShowHelp()
        End If
    End Sub

End Class
