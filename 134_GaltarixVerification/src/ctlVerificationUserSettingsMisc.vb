''' <summary>
''' Binds a settings object to a checkbox for allowing script debugging and a two-choice selector
''' for the default left mouse action. Start copies the object's values into the controls and keeps
''' the reference, and Save later writes the controls back into that same object, so Start must run
''' first. During Start a flag stops the change handlers from raising Modified, so the event reports
''' only changes made after loading.
''' </summary>
Public Class ctlVerificationUserSettingsMisc
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Shared by Start and Save; it stays unset until Start is called.
    ''' </summary>
    Dim m_oUserSettings As VerificationUserSettings
    Dim m_bDuringLoad As Boolean

    Public Event Modified()

    Public Sub Start(ByVal oUserSettings As VerificationUserSettings)

        Me.m_oUserSettings = oUserSettings

        ' Set state to loading, load the actual UI settings control items and finally reset the callback guard flag
        m_bDuringLoad = True

        ' Set the scriptDebugging flag
        Me.chkAllowScriptDebugging.Checked = Me.m_oUserSettings.AllowScriptDebugging

        ' Any action other than zoom selects index 1, so a later Save stores it as pan.
        If Me.m_oUserSettings.DefaultLeftMouseAction = VerificationUserSettings.eLeftMouseAction.LeftMouseActionZoom Then
            Me.optLeftMouse.CheckedIndex = 0
        Else
            Me.optLeftMouse.CheckedIndex = 1
        End If

        m_bDuringLoad = False


    End Sub


    Public Sub Save()

        Me.m_oUserSettings.AllowScriptDebugging = Me.chkAllowScriptDebugging.Checked

        ' Index 0 maps back to zoom and any other index to pan, mirroring Start.
        If Me.optLeftMouse.CheckedIndex = 0 Then
            Me.m_oUserSettings.DefaultLeftMouseAction = VerificationUserSettings.eLeftMouseAction.LeftMouseActionZoom
        Else
            Me.m_oUserSettings.DefaultLeftMouseAction = VerificationUserSettings.eLeftMouseAction.LeftMouseActionPan
        End If

    End Sub

    Public Sub EnableScriptDebugging(ByVal bFlag As Boolean)
        chkAllowScriptDebugging.Enabled = bFlag
    End Sub


    Private Sub optLeftMouse_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optLeftMouse.ValueChanged
        If Not m_bDuringLoad Then
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub chkAllowScriptDebugging_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAllowScriptDebugging.CheckedChanged

        If Not m_bDuringLoad Then
            RaiseEvent Modified()
        End If

    End Sub

    Private Sub ctlUserSettings2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Item 0 must stay zoom and item 1 pan to match the index mapping in Start and Save.
        Me.optLeftMouse.Items.Item(0).DisplayText = My.Resources.OPT_LeftMouseActionZoom
        Me.optLeftMouse.Items.Item(1).DisplayText = My.Resources.OPT_LeftMouseActionPan


    End Sub
End Class
