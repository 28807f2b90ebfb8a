''' <summary>
''' Edits four verification colors through color picker controls and writes them back to a settings
''' object; the colors cover verified and not verified states, each for text and for the viewer.
''' Start must be called first: it keeps a reference to the settings and copies each color into its
''' picker. While it does so, a load flag suppresses the Modified event that the pickers'
''' ColorChanged handlers would otherwise raise. After Start, any picker change raises Modified, but
''' the settings object stays unchanged until Save copies the four picker colors back into it.
''' </summary>
Public Class ctlVerificationUserSettings

    Public Event Modified()

#Region "Local Variables"

    Private m_oUserSettings As VerificationUserSettings
    Private m_bDuringLoad As Boolean

#End Region

#Region "Public Methods"

    Public Sub Start(ByVal oUserSettings As VerificationUserSettings)
        m_oUserSettings = oUserSettings
        m_bDuringLoad = True

        ucpVerifiedText.Color = oUserSettings.VerifiedTextColor
        ucpVerifiedViewer.Color = oUserSettings.VerifiedViewerColor
        ucpNotVerifiedText.Color = oUserSettings.NotVerifiedTextColor
        ucpNotVerifiedViewer.Color = oUserSettings.NotVerifiedViewerColor

        m_bDuringLoad = False
    End Sub

    Public Sub Save()
        m_oUserSettings.VerifiedTextColor = ucpVerifiedText.Color
        m_oUserSettings.VerifiedViewerColor = ucpVerifiedViewer.Color
        m_oUserSettings.NotVerifiedTextColor = ucpNotVerifiedText.Color
        m_oUserSettings.NotVerifiedViewerColor = ucpNotVerifiedViewer.Color
    End Sub

#End Region

#Region "Private Methods"
    Private Sub ucpValidText_ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucpVerifiedText.ColorChanged
        If Not m_bDuringLoad Then RaiseEvent Modified()
    End Sub

    Private Sub ucpValidViewer_ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucpVerifiedViewer.ColorChanged
        If Not m_bDuringLoad Then RaiseEvent Modified()
    End Sub

    Private Sub ucpInvalidText_ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucpNotVerifiedText.ColorChanged
        If Not m_bDuringLoad Then RaiseEvent Modified()
    End Sub

    Private Sub ucpInvalidViewer_ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucpNotVerifiedViewer.ColorChanged
        If Not m_bDuringLoad Then RaiseEvent Modified()
    End Sub


#End Region

End Class
