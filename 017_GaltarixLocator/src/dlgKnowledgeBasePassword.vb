' Asks for a new knowledge base password twice in a modal dialog. It returns the typed password
' when both entries match and the dialog closes with OK; otherwise it returns an empty string, so
' an empty password and a cancel look the same to the caller.
Imports Infragistics.Win

Imports Galtarix.Shared.modMain


Public Class dlgKnowledgeBasePassword
	Public Shared Function GetNewKnowledgeBasePassword(ByVal oParent As System.Windows.Forms.IWin32Window) As String
		Dim dlg As dlgKnowledgeBasePassword = New dlgKnowledgeBasePassword
		
		Dim sPassword As String = dlg.DisplayNewKnowledgeBasePasswordDlg(oParent)
		
		dlg.Dispose()
		Return sPassword
	End Function

	Public Function DisplayNewKnowledgeBasePasswordDlg(ByVal oParent As System.Windows.Forms.IWin32Window) As String
        If ShowDialog(oParent) = System.Windows.Forms.DialogResult.OK Then
            Return Me.txtPassword1.Text
        Else
            Return ""
        End If
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If txtPassword1.Text = txtPassword2.Text Then
            DialogResult = System.Windows.Forms.DialogResult.OK
            m_bCancelClosing = False
        Else
            MsgBox(My.Resources.dlgKnowledgeBasePassword_lng.PasswordNotEqual, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, AppTitle)
            ' If the OK button's DialogResult has already started a close, this flag makes the
            ' Closing handler cancel it so the user can retype.
            m_bCancelClosing = (DialogResult <> System.Windows.Forms.DialogResult.None)
        End If
    End Sub

    Private m_bCancelClosing As Boolean = False

    Private Sub dlgKnowledgeBasePassword_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        e.Cancel = m_bCancelClosing
        ' Reset after each use, so a later close, such as Cancel, is not blocked.
        m_bCancelClosing = False
    End Sub

End Class
