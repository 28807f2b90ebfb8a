' Shows a modal dialog for editing a project's paragraph detection settings: whether detection is
' on, and three spacing sensitivities. Start takes the parameters object from the project, Init
' copies its values into the controls, and the dialog then runs. Each sensitivity has a track bar
' and a numeric box that mirror each other through a linear mapping. OK writes the control values
' back into the same parameters object and sets the flag that Start returns, while Cancel closes
' without writing anything.
Imports Galtarix.Cascade.Project
Imports Galtarix.Memphis.FR
Public Class dlgParagraphsDetectionParams
    Private m_oProject As CscProject
    Private m_bDuringLoad As Boolean = False
    Private m_bChanged As Boolean = False
    Private m_oParagraphDetectionParams As IMpsParagraphDetectionParams

    Private Const HELP_CONTEXT_ID As Integer = 2072

    ''' <summary>
    ''' Returns True only if OK was pressed. Init depends on m_oParagraphDetectionParams, so the
    ''' object must be assigned before the controls are filled.
    ''' </summary>
    Public Function Start(ByVal Owner As System.Windows.Forms.IWin32Window, ByVal oProj As CscProject) As Boolean

        m_oProject = oProj
        m_bDuringLoad = True
        m_oParagraphDetectionParams = m_oProject.ParagraphDetectionParams
        m_bDuringLoad = False
        Init()
        Me.ShowDialog(Owner)
        Start = m_bChanged

    End Function

    ''' <summary>
    ''' Setting each numeric box raises its ValueChanged handler, which moves the matching track
    ''' bar, so the track bars need no separate setup here.
    ''' </summary>
    Private Sub Init()
        chkEnableParagraphsDetection.Checked = m_oParagraphDetectionParams.IsParagraphDetectionEnabled
        gbAdvancedSettings.Enabled = m_oParagraphDetectionParams.IsParagraphDetectionEnabled

        nudVerticalSpacingSensitivity.Value = CDec(m_oProject.ParagraphDetectionParams.VerticalSpacingSensitivity)
        nudHorizontalSpacingSensitivity.Value = CDec(m_oProject.ParagraphDetectionParams.HorizontalSpacingSensitivity)
        nudIndentationSpacingSensitivity.Value = CDec(m_oProject.ParagraphDetectionParams.IndentationSpacingSensitivity)
    End Sub

    ''' <summary>
    ''' Scroll is raised only when the user moves the bar. When ValueChanged sets the bar's value in
    ''' code, this handler does not run again, so the two controls cannot update each other in a
    ''' loop.
    ''' </summary>
    Private Sub trckbVerticalSpacingSensitivity_Scroll(sender As Object, e As EventArgs) Handles trckbVerticalSpacingSensitivity.Scroll
        nudVerticalSpacingSensitivity.Value = GetNumericalUpDownValueByTrackBar(trckbVerticalSpacingSensitivity.Value)
    End Sub

    Private Sub nudVerticalSpacingSensitivity_ValueChanged(sender As Object, e As EventArgs) Handles nudVerticalSpacingSensitivity.ValueChanged
        trckbVerticalSpacingSensitivity.Value = GetTrackBarValueByNumericalUpDown(nudVerticalSpacingSensitivity.Value)
    End Sub

    Private Sub trckbHorizontalSpacingSensitivity_Scroll(sender As Object, e As EventArgs) Handles trckbHorizontalSpacingSensitivity.Scroll
        nudHorizontalSpacingSensitivity.Value = GetNumericalUpDownValueByTrackBar(trckbHorizontalSpacingSensitivity.Value)
    End Sub

    Private Sub nudHorizontalSpacingSensitivity_ValueChanged(sender As Object, e As EventArgs) Handles nudHorizontalSpacingSensitivity.ValueChanged
        trckbHorizontalSpacingSensitivity.Value = GetTrackBarValueByNumericalUpDown(nudHorizontalSpacingSensitivity.Value)
    End Sub

    Private Sub trckbIndentationSpacingSensitivity_Scroll(sender As Object, e As EventArgs) Handles trckbIndentationSpacingSensitivity.Scroll
        nudIndentationSpacingSensitivity.Value = GetNumericalUpDownValueByTrackBar(trckbIndentationSpacingSensitivity.Value)
    End Sub

    Private Sub nudIndentationSpacingSensitivity_ValueChanged(sender As Object, e As EventArgs) Handles nudIndentationSpacingSensitivity.ValueChanged
        trckbIndentationSpacingSensitivity.Value = GetTrackBarValueByNumericalUpDown(nudIndentationSpacingSensitivity.Value)
    End Sub

    ''' <summary>
    ''' Closes without touching the parameters, so m_bChanged stays False and Start returns False.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes all four settings to the parameters object, including the sensitivities of a disabled
    ''' group, before marking the dialog as changed.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        m_oParagraphDetectionParams.IsParagraphDetectionEnabled = chkEnableParagraphsDetection.Checked
        m_oParagraphDetectionParams.VerticalSpacingSensitivity = CDbl(nudVerticalSpacingSensitivity.Value)
        m_oParagraphDetectionParams.HorizontalSpacingSensitivity = CDbl(nudHorizontalSpacingSensitivity.Value)
        m_oParagraphDetectionParams.IndentationSpacingSensitivity = CDbl(nudIndentationSpacingSensitivity.Value)
        m_bChanged = True

        Me.Close()

    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Shared Sub InternalShowHelp()
        ShowHelp(HELP_CONTEXT_ID)
    End Sub

    ''' <summary>
    ''' Maps a track bar position t to t * 0.1 + 0.5. For example, position 0 gives 0.5 and position
    ''' 5 gives 1.0.
    ''' </summary>
    Private Function GetNumericalUpDownValueByTrackBar(trackBarValue As Integer) As Decimal
        GetNumericalUpDownValueByTrackBar = CDec(trackBarValue * 0.1) + 0.5D
    End Function

    ''' <summary>
    ''' Inverse of GetNumericalUpDownValueByTrackBar: 1.0 gives 10 - 5 = 5. For a value that falls
    ''' between steps, CInt rounds, so 1.23 gives 12.3, which rounds to 12, giving 7.
    ''' </summary>
    Private Function GetTrackBarValueByNumericalUpDown(numericalUpDownValue As Decimal) As Integer
        GetTrackBarValueByNumericalUpDown = CInt(numericalUpDownValue * 10) - 5
    End Function

    ''' <summary>
    ''' Keeps the advanced settings enabled only while detection is checked, matching how Init sets
    ''' them.
    ''' </summary>
    Private Sub chkEnableParagraphsDetection_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnableParagraphsDetection.CheckedChanged
        gbAdvancedSettings.Enabled = chkEnableParagraphsDetection.Checked
    End Sub
End Class
