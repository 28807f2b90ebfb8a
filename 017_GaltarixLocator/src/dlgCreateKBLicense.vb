' Shows a modal dialog that computes a license checksum for one knowledge base. The user enters a
' serial number and password, and the dialog displays the knowledge base name, the serial number
' and a checksum produced by the knowledge base info object. Callers use the shared
' DisplayLicenseDialog, which stores that object, shows the dialog modally and disposes it once it
' closes. The Help button and F1 both raise a shared help event with a fixed context id.
Imports Galtarix.Cascade.Project
Imports Galtarix.Shared

Partial Public Class dlgCreateKBLicense

  Private Const HELP_CONTEXT_ID As Integer = 2061
  ''' <summary>
  ''' This is assigned in OnDisplayLicenseDialog before the dialog is shown. The create handler
  ''' relies on it being set, so the dialog must be opened through that method.
  ''' </summary>
  Private m_oKnowledgeBaseInfo As CscKnowledgeBaseInfo

#Region "Static Public Members"

  Public Shared Sub DisplayLicenseDialog(ByVal oKnowledgeBaseInfo As CscKnowledgeBaseInfo, _
                                         ByVal oParent As System.Windows.Forms.IWin32Window)


    Dim oDlg As New dlgCreateKBLicense

    oDlg.OnDisplayLicenseDialog(oKnowledgeBaseInfo, oParent)

    ' ShowDialog returns only after the dialog closes, so disposing here cannot cut the user's
    ' session short.
    oDlg.Dispose()

  End Sub

#End Region

#Region "Public Methods"

  Public Sub OnDisplayLicenseDialog(ByVal oKnowledgeBaseInfo As CscKnowledgeBaseInfo, _
                                    ByVal oParent As System.Windows.Forms.IWin32Window)

    Me.lblKBName.Text = oKnowledgeBaseInfo.Name
    m_oKnowledgeBaseInfo = oKnowledgeBaseInfo

    Me.ShowDialog(oParent)

  End Sub

#End Region

#Region "Private Methods"
#Region "Control Events"

  Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

    Me.Close()

  End Sub

  Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click

    Help()

  End Sub

#End Region

  Private Sub Help()

    RaiseEvent ShowHelp(HELP_CONTEXT_ID)

  End Sub

  Private Sub btnCreateLicense_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateLicense.Click
    Try


      ' An empty serial number stops with a warning before any checksum is computed. The password
      ' is not checked and may be empty.
      If Len(Me.txtSerialNumber.Text) = 0 Then
        MsgBox(My.Resources.dlgCreateKBLicense_lng.NoSerialNumber, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, AppTitle)
        Exit Sub
      End If

      ' This is cleared first, so a failing checksum call leaves no stale result from an earlier
      ' run.
      Me.txtResult.Text = ""
      Dim checksum As Integer = m_oKnowledgeBaseInfo.CreateSerialNumberChecksum(Me.txtKBPassword.Text, Me.txtSerialNumber.Text)

      Dim sInfo As String = My.Resources.dlgCreateKBLicense_lng.KBName & ": " & m_oKnowledgeBaseInfo.Name & vbCrLf
      sInfo &= My.Resources.dlgCreateKBLicense_lng.SerialNumber & ": " & Me.txtSerialNumber.Text & vbCrLf
      sInfo &= My.Resources.dlgCreateKBLicense_lng.Checksum & ": " & checksum.ToString

      Me.txtResult.Text = sInfo
    Catch exp As Exception
      MsgBox(exp.Message, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, AppTitle)
    End Try
  End Sub

  ''' <summary>
  ''' The event is shared, so handlers attached once receive help requests from every instance of
  ''' this dialog.
  ''' </summary>
  Public Shared Event ShowHelp(ByVal topicId As Integer)

  Private Sub dlgCreateKBLicense_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

    Select Case e.KeyCode
      Case Keys.F1
        Me.Help()
    End Select

  End Sub

#End Region

End Class
