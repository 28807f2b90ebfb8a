''' <summary>
''' Shows a modal dialog that displays an image filename and keeps the message box title, private
''' folder and help context id the caller passes in. ShowPageProperties must be called to fill these
''' values before the dialog opens. The F1 key and the Help button both raise the ShowHelp event
''' with the current context id, leaving it to subscribers to show help. OK just closes the dialog.
''' </summary>
Public Class dlgPageProperties
    Inherits System.Windows.Forms.Form

    Public Event ShowHelp(ByVal topicId As Integer)
    Private m_nCONTEXTID As Integer = 4006
    Private m_sMsgBoxTitle As String = ""
    Private m_sPrivateFolder As String = ""
    Private m_sModuleName As String = ""
    Private m_WebhelpRegKey As String
    Private m_WebHelpRegValueName As String

    Public Sub ShowPageProperties(ByVal sImageFilename As String, ByVal sMsgBoxTitle As String, ByVal sPrivateFolder As String, ByVal nHelpContextId As Integer)
        txtFilename.Text = sImageFilename
        MsgBoxTitle = sMsgBoxTitle
        PrivateFolder = sPrivateFolder
        ' Replaces the default context id 4006, so any ShowHelp raised while the dialog is open
        ' reports the caller's id.
        HelpContextID = nHelpContextId
        Me.ShowDialog()
    End Sub
    Public Property MsgBoxTitle() As String
        Get
            Return m_sMsgBoxTitle
        End Get
        Set(ByVal Value As String)
            m_sMsgBoxTitle = Value
        End Set
    End Property
    Private Property PrivateFolder() As String
        Get
            Return m_sPrivateFolder
        End Get
        Set(ByVal Value As String)
            m_sPrivateFolder = Value
        End Set
    End Property

    Private Property HelpContextID() As Integer
        Get
            Return m_nCONTEXTID
        End Get
        Set(ByVal Value As Integer)
            m_nCONTEXTID = Value
        End Set
    End Property

    Private Sub dlgPageProperties_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    Private Sub InternalShowHelp()
        ' With no handler attached to ShowHelp, pressing F1 or Help has no effect.
        RaiseEvent ShowHelp(m_nCONTEXTID)
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' Closing the modal form ends ShowDialog in ShowPageProperties; no values are read back
        ' from the dialog.
        Me.Close()

    End Sub
End Class
