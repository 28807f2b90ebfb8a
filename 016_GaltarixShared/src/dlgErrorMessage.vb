Option Explicit On
Option Strict On

''' <summary>
''' Shows an error: the caller's text followed by the exception's message, and on request the
''' exception's details (type, message, stack trace and inner exceptions), which can be copied.
''' With bShowAbort the user may also end the application; ShowErrorEx then returns Abort, and the
''' caller decides what to do with it.
''' </summary>
Public Class dlgErrorMessage

    Public Sub New(ByVal ex As Exception, ByVal title As String, ByVal message As String, ByVal bShowAbort As Boolean)
        InitializeComponent()
        ' An empty title falls back to the application title given to InitAppInfo, an empty text to
        ' the exception's message alone.
        Me.Text = If(String.IsNullOrEmpty(title), AppTitle, title)
        lblMessage.Text = If(String.IsNullOrEmpty(message), ex.Message, message & Environment.NewLine & ex.Message)
        txtDetails.Text = ex.ToString()
        btnAbort.Visible = bShowAbort
    End Sub

    Public Shared Function ShowErrorEx(ByVal ex As Exception, Optional ByVal title As String = "", Optional ByVal message As String = "", Optional ByVal bShowAbort As Boolean = True) As DialogResult
        Return ShowErrorEx(ex, Nothing, title, message, bShowAbort)
    End Function

    Public Shared Function ShowErrorEx(ByVal ex As Exception, ByVal owner As IWin32Window, Optional ByVal title As String = "", Optional ByVal message As String = "", Optional ByVal bShowAbort As Boolean = True) As DialogResult
        Using dlg As New dlgErrorMessage(ex, title, message, bShowAbort)
            Return dlg.ShowDialog(owner)
        End Using
    End Function

    Private Sub btnDetails_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDetails.Click
        ' The form grows by the height of the details box while they are shown.
        txtDetails.Visible = Not txtDetails.Visible
        Me.ClientSize = New Size(Me.ClientSize.Width, If(txtDetails.Visible, txtDetails.Bottom + 12, txtDetails.Top))
    End Sub

    Private Sub btnCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCopy.Click
        Clipboard.SetText(Me.Text & Environment.NewLine & lblMessage.Text & Environment.NewLine & Environment.NewLine & txtDetails.Text)
    End Sub

End Class
