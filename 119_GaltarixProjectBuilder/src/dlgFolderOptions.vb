' Edits one project folder's settings in a modal dialog built around an embedded options control.
' ShowFolderOptionsDialog loads the control, shows the dialog and saves only if the user confirms
' after a real edit. Change events set a shared modified flag, and help opens from the button or
' F1.
Imports Galtarix.Mailroom.Common
Imports Galtarix.Cascade.Project
Imports Galtarix.OEM

Public Class dlgFolderOptions
    Private Const nCONTEXTID As Int32 = 12

    Private m_bLoading As Boolean
    Private m_bModified As Boolean

    Public Sub ShowFolderOptionsDialog(ByVal Folder As CscFolderDef, ByVal Project As CscProject, ByVal owner As IWin32Window)
        If Folder Is Nothing Or Project Is Nothing Then
            Throw New Exception("Invalid argument")
        End If

        ' Raising the loading flag suppresses SettingsChanged events fired while the control is
        ' populated, so initial values do not count as edits.
        m_bLoading = True
        CtlFolderOptions1.InitializeControlItems(Project, Folder)
        m_bLoading = False
        m_bModified = False
        ' Cancel, or OK with no edit after loading, leaves the folder and project untouched.
        If Me.ShowDialog(owner) = Windows.Forms.DialogResult.OK And m_bModified Then
            CtlFolderOptions1.SaveChanges()
            pfrmMain.ProjectModified()
        End If
    End Sub

    Private Sub CtlFolderOptions1_SettingsChanged() Handles CtlFolderOptions1.SettingsChanged
        If m_bLoading Then
            Exit Sub
        End If
        ' The asterisk is appended only on the first change, so repeated edits add one marker.
        If Not m_bModified Then
            m_bModified = True
            Me.Text = Me.Text + "*"
        End If
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub InternalShowHelp()
        Galtarix.Shared.modHelp.ShowWebHelp(nCONTEXTID, "ProjectBuilder", Galtarix.Mailroom.Common.modMain.GetWebHelpRegistryPath(m_IOEM.RegSection), "HelpRootPath", m_IOEM.MsgBoxTitle)
    End Sub

    Private Sub dlgFolderOptions_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

End Class
