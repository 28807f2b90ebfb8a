''' <summary>
''' Modal form that shows a given message and title, returning the dialog result and setting the
''' ByRef flag from the checkbox.
''' </summary>
Public Class dlgNotAgain
	Inherits System.Windows.Forms.Form

  Public Function ShowNotAgain(ByVal owner As System.Windows.Forms.IWin32Window, ByVal sMsg As String, ByVal sTitle As String, ByRef bNotAgain As Boolean) As System.Windows.Forms.DialogResult
    Dim dlgRes As System.Windows.Forms.DialogResult

    Text = sTitle
    txtMsg.Text = sMsg
    dlgRes = ShowDialog(owner)

    If (dlgRes = Windows.Forms.DialogResult.OK) Then
      bNotAgain = chkNotAgain.Checked
    Else
      ' Any result other than OK clears the flag, so a cancelled dialog never keeps the checkbox
      ' choice.
      bNotAgain = False
    End If
    Return dlgRes
  End Function
End Class
