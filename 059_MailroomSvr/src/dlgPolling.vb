' Modal dialog for viewing and changing a polling interval. Start loads the interval into the spin
' control, optionally disables it with its label, keeps the folder and message-box title, then
' blocks in ShowDialog. OK returns the control's value; any other close returns the interval
' passed in. Escape clicks the cancel button, and both F1 and the Help button open web help.
Imports Galtarix.Shared
Imports Galtarix.Mailroom.Common

Friend Class dlgPolling
    Inherits System.Windows.Forms.Form

    Private m_OEMPrivateFolder As String
    Private m_OEMMsgBoxTitle As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Interval is never written back here, so callers must use the return value.
    ''' </summary>
    Public Function Start(ByRef Interval As Integer, ByVal OEM As Galtarix.OEM.IOEM_Base, ByVal Folder As String, ByVal bEnable As Boolean) As Integer
        Me.nudIntervall.Value = Interval
        Me.nudIntervall.Enabled = bEnable
        Me.fixedLabelPollingInterval.Enabled = bEnable
        Me.m_OEMPrivateFolder = Folder
        Me.m_OEMMsgBoxTitle = OEM.MsgBoxTitle

        If Me.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Start = CInt(Me.nudIntervall.Value)
        Else
            Start = Interval
        End If
    End Function

    ''' <summary>
    ''' Help context number passed to ShowWebHelp for this dialog.
    ''' </summary>
    Private Const nCONTEXTID As Integer = 2

    Private Sub InternalShowHelp()
        ShowWebHelp(nCONTEXTID, "Server", GetWebHelpRegistryPath(m_IOEM.RegSection), _
        "HelpRootPath", m_IOEM.MsgBoxTitle)
    End Sub

    Private Sub dlgPolling_KeyDown(ByVal eventSender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            'Cancel the dialog using the Escape key
            CancelButton.PerformClick()
        ElseIf e.KeyCode = System.Windows.Forms.Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub
End Class
