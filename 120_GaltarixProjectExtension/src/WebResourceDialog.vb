' A Windows Forms dialog that collects a web address and login details for a remote resource,
' checks them, and returns them through its Uri, Credentials and UseWindowsAuthentication
' properties. The Uri getter and the OK button apply the same test: the text must parse, be well
' formed, and use the http, https or ftp scheme. The Test button runs TestResource, which calls
' modFiles.RemoteFileExists with the current Credentials and shows the result through
' ErrorProvider1 and a green tick. FormClosing cancels an OK close while the Uri getter returns
' Nothing, or while a specific user is required but the name is blank.
Imports System.Net

Public Class WebResourceDialog
    ''' <summary>
    ''' Passed to modMain.ShowHelp by both the Help button and the F1 key handler.
    ''' </summary>
    Private Const HELP_CONTEXT_ID As Integer = 3400

    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Returns Nothing instead of throwing for unusable text. For example, "mailto:a@b" parses but
    ''' fails the scheme test. Relative text such as "files/a.txt" parses, but reading Scheme on a
    ''' relative Uri throws InvalidOperationException, which is caught below.
    ''' </summary>
    Public Property Uri() As Uri
        Get
            'assume that UriInputText contains an absolute or relative uri
            Dim result As Uri = Nothing

            'note that a relative uri may need to be resolved relative to the project path
            If Uri.TryCreate(UriInputText.Text, UriKind.RelativeOrAbsolute, result) Then
                'declined to throw new InvalidOperationException()
                Dim hasCorrectScheme As Boolean
                ' The Try exists because Scheme throws for relative URIs that TryCreate accepts.
                Try
                    ' This matches the check in btnOk_Click, which also requires a well-formed
                    ' original string, so text that passes there yields a Uri here.
                    hasCorrectScheme = (result.IsWellFormedOriginalString() _
                                        AndAlso (result.Scheme = Uri.UriSchemeHttp _
                                                 Or result.Scheme = Uri.UriSchemeHttps _
                                                 Or result.Scheme = Uri.UriSchemeFtp))
                Catch ex As Exception
                    hasCorrectScheme = False
                End Try
                If hasCorrectScheme Then
                    Return result
                End If
            End If

            'declined to throw new InvalidOperationException();
            Return Nothing
        End Get
        Set(value As Uri)
            If value Is Nothing Then
                UriInputText.Text = String.Empty
            Else
                ' OriginalString puts the text back exactly as it was given; Nothing clears the
                ' box.
                UriInputText.Text = value.OriginalString
            End If
        End Set
    End Property

    ''' <summary>
    ''' While Windows authentication is checked, the getter returns the process's default network
    ''' credentials. Otherwise it builds a new NetworkCredential from the two text boxes on every
    ''' call. The setter fills the boxes and does not change the checkbox.
    ''' </summary>
    Public Property Credentials() As System.Net.NetworkCredential
        Get
            If UseWindowsAuthentication Then
                Return CredentialCache.DefaultNetworkCredentials
            Else
                Return New NetworkCredential(TextBoxUser.Text, TextBoxPassword.Text)
            End If
        End Get
        Set(ByVal value As System.Net.NetworkCredential)
            If value Is Nothing Then
                TextBoxUser.Text = String.Empty
                TextBoxPassword.Text = String.Empty
            Else
                TextBoxUser.Text = value.UserName
                TextBoxPassword.Text = value.Password
            End If
        End Set
    End Property

    Public Property UseWindowsAuthentication As Boolean
        Get
            Return chkUseWindowsAuthentication.Checked
        End Get
        Set(value As Boolean)
            chkUseWindowsAuthentication.Checked = value
        End Set
    End Property

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ShowInternalHelp()
    End Sub

    ''' <summary>
    ''' New Uri(text) throws UriFormatException for relative or malformed text. The scheme test is
    ''' not applied here, so any absolute URI is passed to TestResource. The cursor is restored in
    ''' Finally, even after a failure.
    ''' </summary>
    Private Sub TestButton_Click(sender As Object, e As EventArgs) Handles TestButton.Click
        'Try to access the file
        Dim previousCursor As Cursor = Me.Cursor
        Me.Cursor = Cursors.WaitCursor
        Try
            TestResource(New Uri(UriInputText.Text))
        Catch exp As UriFormatException
            ShowResultIcon(greenTest:=False, message:=exp.Message)
        Catch exp As WebException
            ShowResultIcon(greenTest:=False, message:=exp.Message)
        Catch exp As Exception
            ShowResultIcon(greenTest:=False, message:=exp.Message)
        Finally
            Me.Cursor = previousCursor
        End Try
    End Sub

    ''' <summary>
    ''' An empty message clears the error shown next to UriInputText.
    ''' </summary>
    Private Sub ShowResultIcon(greenTest As Boolean, message As String)
        If greenTest Then
            ErrorProvider1.SetError(UriInputText, String.Empty)
            pictureGreenTick.Visible = True
        Else
            ErrorProvider1.SetError(UriInputText, message)
            pictureGreenTick.Visible = False
        End If
    End Sub

    Private Function UseSpecificUserCredentials() As Boolean
        Return Not (chkUseWindowsAuthentication.Checked)
    End Function

    Public Sub TestResource(uriToTest As Uri)
        ' If a specific user is chosen but the name is empty, the user is asked first. Answering
        ' No clears both indicators and skips the test. Answering Yes tests with an empty user
        ' name.
        If UseSpecificUserCredentials() _
        AndAlso TextBoxUser.TextLength = 0 _
        AndAlso MessageBox.Show(text:=WebResourceDialog_lng.QuestionNoUserSet, caption:=WebResourceDialog_lng.TitleNoUserSet, buttons:=MessageBoxButtons.YesNo, icon:=MessageBoxIcon.Question) = DialogResult.No Then
            ErrorProvider1.SetError(UriInputText, String.Empty)
            pictureGreenTick.Visible = False
            Return
        End If

        Try
            ' A False result has no exception text, so a generic message is shown instead.
            If modFiles.RemoteFileExists(uriToTest, Credentials) Then
                ShowResultIcon(greenTest:=True, message:=String.Empty)
            Else
                ShowResultIcon(greenTest:=False, message:="Unknown error")
            End If
        Catch ex As Exception
            ShowResultIcon(greenTest:=False, message:=ex.Message)
        End Try
    End Sub

    Private Sub WebResourceDialog_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            ShowInternalHelp()
        End If
    End Sub

    Private Shared Sub ShowInternalHelp()
        modMain.ShowHelp(HELP_CONTEXT_ID)
    End Sub

    Private Sub UriInputText_TextChanged(sender As Object, e As EventArgs) Handles UriInputText.TextChanged
        ' An empty box disables Test, so TestButton_Click never parses empty text.
        If String.IsNullOrEmpty(UriInputText.Text) Then
            TestButton.Enabled = False
        Else
            TestButton.Enabled = True
        End If
    End Sub

    Private Sub chkUseWindowsAuthentication_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseWindowsAuthentication.CheckedChanged
        ' The user and password panel is usable only when Windows authentication is off.
        PanelAuthentication.Enabled = Not (chkUseWindowsAuthentication.Checked)
    End Sub

    ''' <summary>
    ''' Only warns about and clears invalid input. If this button closes the form with OK,
    ''' FormClosing then finds Uri is Nothing and cancels the close.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim isValid As Boolean
        Try
            Dim result As Uri = Nothing

            isValid = Uri.TryCreate(UriInputText.Text, UriKind.RelativeOrAbsolute, result)

            isValid = (isValid _
                       AndAlso result.IsWellFormedOriginalString() _
                       AndAlso (result.Scheme = Uri.UriSchemeHttp _
                                Or result.Scheme = Uri.UriSchemeHttps _
                                Or result.Scheme = Uri.UriSchemeFtp))
        Catch
            isValid = False
        End Try
        If isValid = False Then
            ' Clearing the text also disables the Test button through UriInputText_TextChanged.
            Me.Uri = Nothing
            MessageBox.Show(WebResourceDialog_lng.ErrorInvalidUrl, WebResourceDialog_lng.InvalidUrlTitle, MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub WebResourceDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Me.DialogResult = DialogResult.OK Then
            ' Both checks run in turn. Only the missing user name shows a message here, because
            ' btnOk_Click has already reported an invalid address.
            If (chkUseWindowsAuthentication.Checked = False) AndAlso (String.IsNullOrWhiteSpace(Credentials.UserName)) Then
                MessageBox.Show(text:=WebResourceDialog_lng.CredentialsNeedUsername, caption:=WebResourceDialog_lng.CredentialsNeedUsernameTitle, buttons:=MessageBoxButtons.OK, icon:=MessageBoxIcon.Error)
                e.Cancel = True
            End If
            If Me.Uri Is Nothing Then
                e.Cancel = True
            End If
        End If
    End Sub
End Class
