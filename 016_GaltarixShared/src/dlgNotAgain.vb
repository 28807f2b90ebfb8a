' Shows a modal message with a "not again" check box; bNotAgain reflects the box only when the
' user confirms with OK and is otherwise set to False.
Option Explicit On
Option Strict On

Public Class dlgNotAgain

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Function ShowNotAgain(ByVal owner As IWin32Window, ByVal sTitle As String, ByVal sMsg As String, ByRef bNotAgain As Boolean) As DialogResult

        Me.Text = sTitle

        txtMsg.Text = sMsg

        Dim iResult As DialogResult = ShowDialog(owner)

        If iResult = DialogResult.OK Then
            bNotAgain = chkNotAgain.Checked
            Return iResult
        Else
            bNotAgain = False
            Return iResult
        End If
    End Function

End Class
