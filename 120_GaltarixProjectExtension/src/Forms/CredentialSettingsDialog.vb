Namespace Forms
Public Class CredentialSettingsDialog

    ''' <summary>
    ''' The caller sets these fields before showing the dialog and reads them afterwards; the
    ''' control handlers keep them in step with user edits.
    ''' </summary>
    Public Username As String
    Public Password As String
    ''' <summary>
    ''' Defaults to True, so the dialog opens with the current-user option checked unless the caller
    ''' changes it.
    ''' </summary>
    Public UseCurrentUser As Boolean = True

    Private Const HELP_CONTEXT_ID As Integer = 3206

    Private Sub UsernameTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UsernameTextBox.TextChanged
        Username = UsernameTextBox.Text
    End Sub

    Private Sub PasswordTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasswordTextBox.TextChanged
        Password = PasswordTextBox.Text
    End Sub

    Private Sub CredentialSettingsDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Assigning the controls raises their change handlers, which copy the control values back
        ' into the fields.
        UsernameTextBox.Text = Me.Username
        PasswordTextBox.Text = Me.Password
        UseCurrentUserCheckBox.Checked = Me.UseCurrentUser
    End Sub

    Private Sub UseCurrentUserCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseCurrentUserCheckBox.CheckedChanged
        UseCurrentUser = UseCurrentUserCheckBox.Checked
        ' Custom credentials are editable only when the current-user option is cleared.
        CredentialsGroupBox.Enabled = Not UseCurrentUser
        If Not UseCurrentUser Then
            UsernameTextBox.Focus()
        End If
    End Sub

    Private Sub PlainPasswordTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlainPasswordTextBox.TextChanged
        ' Both password boxes write the same field, so the one edited last supplies Password.
        Password = PlainPasswordTextBox.Text
    End Sub

    Private Sub CredentialSettingsDialog_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                InternalShowHelp()
        End Select
    End Sub

    ''' <summary>
    ''' The F1 key and the Help button both call this, so they open the same help context.
    ''' </summary>
    Private Shared Sub InternalShowHelp()
        ShowHelp(HELP_CONTEXT_ID)
    End Sub

    Private Sub ButtonHelp_Click(sender As Object, e As EventArgs) Handles ButtonHelp.Click
        InternalShowHelp()
    End Sub
End Class
End Namespace
