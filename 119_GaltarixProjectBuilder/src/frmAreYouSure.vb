' Dialog that takes the shared message-box title on load and, if chkHide is ticked when it closes,
' saves a user setting.
Imports System.ComponentModel
Imports Galtarix.Shared
Imports Galtarix.Locator
Public Class frmAreYouSure

    Private Sub frmAreYouSure_Load(ByVal sender As System.Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.Text = modMain.m_IOEM.MsgBoxTitle
    End Sub
    Private Sub frmAreYouSure_Closing(ByVal sender As System.Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
        If Me.chkHide.Checked Then
            ' The value is written as the string "-1".
            Registry.Instance.SaveUserSettings(modInfo.REG_ROOT, "Settings", "HideAreYouSureMessageLokator", (-1L).ToString)
        End If
    End Sub
End Class
