' A modal dialog for choosing the label and field fonts, each previewed on a sample control and
' kept as a font description string. Start stores the caller's two descriptions, applies them to
' the samples while m_bDuringLoad is set, and shows the dialog. It then writes the current
' descriptions and the two apply checkboxes back through its ByRef parameters. Every font pick or
' reset updates the stored description and raises Modified. F1 or the Help button opens web help.
Imports System.Windows.Forms
Imports Galtarix.Shared.modFont
Imports Galtarix.Shared.modHelp
Imports Galtarix.OEM
Imports Galtarix.Mailroom.Common.modMain

Public Class frmFontSettings

    Private m_bDuringLoad As Boolean
    Private m_bChanged As Boolean = False

    ''' <summary>
    ''' Working copies of the caller's descriptions; Start returns them when the dialog closes.
    ''' </summary>
    Private m_DefaultLabelFontDesc As String
    Private m_DefaultFieldFontDesc As String
    Private nCONTEXTID As Integer = 3003

    Public Event Modified()

    Public Sub Start(ByVal Owner As IWin32Window, ByRef LabelFontDesc As String, ByRef FieldFontDesc As String, ByRef bApplyField As Boolean, ByRef bApplyLabel As Boolean)
        m_DefaultFieldFontDesc = FieldFontDesc
        m_DefaultLabelFontDesc = LabelFontDesc
        m_bDuringLoad = True
        InitControls()
        m_bDuringLoad = False
        ' The results below are read without checking the dialog result, so how the dialog was
        ' closed does not change what the caller receives.
        ShowDialog(Owner)
        bApplyField = chkApplyField.Checked
        bApplyLabel = chkApplyLabel.Checked
        FieldFontDesc = m_DefaultFieldFontDesc
        LabelFontDesc = m_DefaultLabelFontDesc
    End Sub

    Private Sub InitControls()
        lblSample.Font = GetFont(m_DefaultLabelFontDesc)

        txtSample.Font = GetFont(m_DefaultFieldFontDesc)
    End Sub

    Private Sub btnResetLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetLabel.Click
        ' Reset uses a fixed 8.25 pt Microsoft Sans Serif and stores its description so Start
        ' returns it.
        lblSample.Font = New Drawing.Font("Microsoft Sans Serif", 8.25!)
        m_DefaultLabelFontDesc = GetFontDesc(lblSample.Font)
        RaiseEvent Modified()
    End Sub

    Private Sub btnResetField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetField.Click
        txtSample.Font = New Drawing.Font("Microsoft Sans Serif", 8.25!)
        m_DefaultFieldFontDesc = GetFontDesc(txtSample.Font)
        RaiseEvent Modified()
    End Sub

    Private Sub btnLabelFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLabelFont.Click
        ' The picker opens on the current label font; the sample and the description are then both
        ' taken from the dialog's Font.
        FontDialog1.Font = GetFont(m_DefaultLabelFontDesc)
        FontDialog1.ShowDialog()
        lblSample.Font = FontDialog1.Font
        m_DefaultLabelFontDesc = GetFontDesc(FontDialog1.Font)
        RaiseEvent Modified()
    End Sub


    Private Sub btnfieldFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFieldFont.Click
        FontDialog1.Font = GetFont(m_DefaultFieldFontDesc)
        FontDialog1.ShowDialog()
        txtSample.Font = FontDialog1.Font

        m_DefaultFieldFontDesc = GetFontDesc(FontDialog1.Font)
        RaiseEvent Modified()
    End Sub
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub InternalShowHelp()
        ' Help is located through the OEM registry section and this form's context id.
        ShowWebHelp(nCONTEXTID, "ProjectBuilder", GetWebHelpRegistryPath(_oem.RegSection), "HelpRootPath", m_sMsgBoxTitle)
    End Sub

    Private Sub frmFontSettings_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

End Class
