' Shows a modal dialog for changing a write password, taking the old password once and the new one
' twice. Display prefills the old-password field with a fixed marker text when a password exists,
' waits for the dialog, then hands both fields back whatever the dialog result was. The Closing
' handler blocks closing while the two new-password entries differ, unless Cancel was clicked.
Option Strict Off
Option Explicit On 

Public Class frmChangeWritePW
    Private m_bCancelClicked As Boolean = False
    Private m_bOKClicked As Boolean = False

    Private Const HELP_CONTEXT_ID As Integer = 2012

    Public Function Display(ByVal bHasPassword As Boolean, ByRef NewPassword As String, ByRef OldPassword As String) As System.Windows.Forms.DialogResult

        If bHasPassword Then
            txtOld.Text = "blablabla"
        End If

        Display = Me.ShowDialog()

        ' Both values are returned even after Cancel, so the caller must check the result; an
        ' unedited old field returns the marker text itself.
        OldPassword = txtOld.Text
        NewPassword = txt1.Text

    End Function

    Private Sub frmChangeWritePW_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If Not m_bCancelClicked Then   ' without this, the closing event was triggered on pressing the cancel button
            If txt1.Text <> txt2.Text Then
                MsgBox(frmChangeWritePW_lng.Passwords_do_not_match_, MsgBoxStyle.Exclamation, MsgBoxTitle)
                e.Cancel = True
            End If
        End If
    End Sub


    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        m_bOKClicked = True
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_bCancelClicked = True
    End Sub

    Private Shared Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Shared Sub InternalShowHelp()
        ShowHelp(HELP_CONTEXT_ID)
    End Sub

    Private Shared Sub frmChangeWritePW_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub
End Class
