''' <summary>
''' Asks the user for a line of text: the prompt, a text box that holds the default text, OK and Cancel. Gives the text
''' on OK and an empty string on Cancel, as Visual Basic's InputBox does.
''' </summary>
Public Class InputDialog
    Inherits Form

    Private ReadOnly txtInput As New TextBox()

    Private Sub New(ByVal prompt As String, ByVal title As String, ByVal defaultResponse As String)
        Dim lblPrompt As New Label() With {.Text = prompt, .Location = New Point(12, 12), .Size = New Size(360, 40), .Name = "lblPrompt"}
        Dim btnOK As New Button() With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(216, 88), .Name = "btnOK"}
        Dim btnCancel As New Button() With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(297, 88), .Name = "btnCancel"}
        txtInput.Location = New Point(12, 58)
        txtInput.Size = New Size(360, 20)
        txtInput.Name = "txtInput"
        txtInput.Text = defaultResponse
        Text = title
        ClientSize = New Size(384, 122)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        AcceptButton = btnOK
        CancelButton = btnCancel
        Controls.AddRange(New Control() {lblPrompt, txtInput, btnOK, btnCancel})
    End Sub

    Public Shared Function InputBox(ByVal prompt As String, ByVal title As String, ByVal defaultResponse As String) As String
        Using dialog As New InputDialog(prompt, title, defaultResponse)
            If dialog.ShowDialog() = DialogResult.OK Then Return dialog.txtInput.Text
        End Using
        Return String.Empty
    End Function

End Class
