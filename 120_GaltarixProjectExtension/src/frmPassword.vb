' Prompts modally for a password and returns the typed text through NewPassword; each call sets
' the caption and the wrong-password notice, and the help topic depends on whether the prompt is
' for writing or reading.
Option Strict Off
Option Explicit On

#Region "Imports statements"

#End Region

Public Class frmPassword

#Region "Member variables"
    ''' <summary>
    ''' Display sets this before ShowDialog, so help requested while the dialog is open uses the
    ''' current call's type.
    ''' </summary>
    Private m_Type As String
    Private Const HELP_CONTEXT_ID_WRITE As Int32 = 2012
    Private Const HELP_CONTEXT_ID_READ As Int32 = 2011
#End Region

    Public Shadows Function Display(ByVal strCaption As String, ByRef NewPassword As String, ByVal Type As String, ByVal bWrongPasswordEntered As Boolean) As System.Windows.Forms.DialogResult

        m_Type = Type

        Me.Text = strCaption

        lblWrongPassword.Visible = bWrongPasswordEntered

        Display = Me.ShowDialog()

        ' On Cancel the password is blanked so callers get no leftover text; any other result
        ' returns txt1's text.
        If Display = System.Windows.Forms.DialogResult.Cancel Then
            NewPassword = ""
            Exit Function
        Else
            NewPassword = txt1.Text
        End If

    End Function

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub InternalShowHelp()
        ' The match is case-sensitive, so any other value, Nothing included, shows the read topic.
        If m_Type = "WRITE" Then
            ShowHelp(HELP_CONTEXT_ID_WRITE)
        Else
            ShowHelp(HELP_CONTEXT_ID_READ)
        End If
    End Sub

    Private Sub frmPassword_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If (e.KeyCode = Keys.F1) Then InternalShowHelp()
    End Sub
End Class

#Region "End of File"
#End Region
