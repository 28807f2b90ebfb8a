' Shows a language package's header and non-header lines in two rich text boxes for editing, and
' writes the edited lines back only when the dialog closes with OK. Start loads both boxes, clears
' the change flag, then shows the form modally. Both TextChanged handlers set that flag and
' re-check whether OK may be enabled. F1 and the help button open the same help topic.
Option Explicit On
Option Strict On

Imports Galtarix.Cascade.XDoc

Public Class frmLPAdvanced
    Sub New()
        InitializeComponent()
        RefreshUltraLabel(Me.Label1)
        RefreshUltraLabel(Me.Label2)
    End Sub

    Private m_bChanged As Boolean = False
    Private HELP_CONTEXT_ID As Integer = 2051

    Public Overloads Function Start(ByVal oLP As Cascade.Project.CscLanguagePackage) As Boolean
        Dim i As Integer
        Dim rtbTemp As RichTextBox
        ' Lines are joined with CRLF only between entries, so header lines "A" and "B" become the
        ' text "A", CRLF, "B", with no trailing break.
        For i = 0 To oLP.HeaderLineCount - 1
            If i > 0 Then
                rtbTemp = rtbHeaders
                rtbTemp.Text += vbCrLf
            End If
            rtbTemp = rtbHeaders
            rtbTemp.Text += oLP.GetHeaderLine(i)
        Next i
        For i = 0 To oLP.NonHeaderLineCount - 1
            If i > 0 Then
                rtbTemp = rtbNonHeaders
                rtbTemp.Text += vbCrLf
            End If
            rtbTemp = rtbNonHeaders
            rtbTemp.Text += oLP.GetNonHeaderLine(i)
        Next i
        ' Filling the boxes raises TextChanged, which sets the flag, so it is cleared here so that
        ' loading alone does not count as an edit.
        m_bChanged = False
        If Me.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim nLine As Integer
            ' On OK, the package's lines are replaced wholesale by the boxes' current lines, even
            ' if nothing was edited.
            oLP.ClearHeaderLines()
            For nLine = 0 To Me.rtbHeaders.Lines.GetUpperBound(0)
                oLP.AddHeader(Me.rtbHeaders.Lines(nLine))
            Next nLine
            oLP.ClearNonHeaderLines()
            For nLine = 0 To Me.rtbNonHeaders.Lines.GetUpperBound(0)
                oLP.AddNonHeader(Me.rtbNonHeaders.Lines(nLine))
            Next nLine
            ' Reports True if either box's text changed after loading, even if the final text
            ' matches the original.
            Return m_bChanged
        Else
            Return False
        End If
    End Function

    Private Sub rtbHeaders_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtbHeaders.TextChanged
        EnableOKButton()
        m_bChanged = True
    End Sub

    Private Sub rtbNonHeaders_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtbNonHeaders.TextChanged
        EnableOKButton()
        m_bChanged = True
    End Sub

    Private Sub EnableOKButton()
        ' OK stays disabled while either box is empty, so neither list can be saved blank.
        If Me.rtbHeaders.Text = "" Or Me.rtbNonHeaders.Text = "" Then
            Me.btnOK.Enabled = False
        Else
            Me.btnOK.Enabled = True
        End If
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub InternalShowHelp()
        ShowHelp(HELP_CONTEXT_ID)
    End Sub

    Private Sub frmGlobalColumnSettings_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1 : InternalShowHelp()
        End Select
    End Sub
End Class
