' Shows a modal dialog for setting a read password, prefilling both entry fields with a fixed
' marker text when a password exists so that an untouched field can be told apart from a new
' entry. Display opens the form and then reads the first field. The Closing handler keeps the form
' open while the two fields differ, unless the Cancel button set its flag first.
Option Strict Off
Option Explicit On 

Public Class frmChangeReadPW
    Private m_bCancelPressed As Boolean = False

    Private Const HELP_CONTEXT_ID As Integer = 2011

    Public Function Display(ByVal bHasPassword As Boolean, ByRef NewPassword As String) As System.Windows.Forms.DialogResult

        If bHasPassword Then
            txt1.Text = "blablabla"
            txt2.Text = "blablabla"
        End If

        Display = Me.ShowDialog()

        ' An unedited field means no new password: for example, with a password present and OK
        ' clicked without typing, the user is warned and Cancel is returned with an empty
        ' password.
        If txt1.Text = "blablabla" Then
            If Display <> System.Windows.Forms.DialogResult.Cancel Then
                MsgBox(frmChangeReadPW_lng.Password_not_changed, MsgBoxStyle.Exclamation, MsgBoxTitle)
            End If
            NewPassword = ""
            Display = System.Windows.Forms.DialogResult.Cancel
        Else
            NewPassword = txt1.Text
        End If

    End Function

    Private Sub frmChangeReadPW_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If Not m_bCancelPressed Then   ' without this, the closing event was triggered on pressing the cancel button
            If txt1.Text <> txt2.Text Then
                MsgBox(frmChangeReadPW_lng.Passwords_do_not_match_, MsgBoxStyle.Exclamation, MsgBoxTitle)
                e.Cancel = True
            End If
        End If
    End Sub


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_bCancelPressed = True
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Shared Sub InternalShowHelp()
        ShowHelp(HELP_CONTEXT_ID)
    End Sub

    Private Sub frmChangeReadPW_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub
End Class
