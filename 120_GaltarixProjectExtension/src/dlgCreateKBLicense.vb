Imports System.Resources
Imports Galtarix.Mailroom.Common
Imports Galtarix.Shared.modHelp

''' <summary>
''' dialog for creating a knowledgebase serial number checksum
''' 
''' </summary>
''' <remarks></remarks>
''' 
Public Class dlgCreateKBLicense

    ''' <summary>
    ''' Help context id for this dialog. The help button and F1 both pass it to ShowWebHelp.
    ''' </summary>
    Private Const lCONTEXTID As Integer = 2061

    Private m_oKnowledgeBaseInfo As Galtarix.Cascade.Project.CscKnowledgeBaseInfo
    Private m_oResMgr As ResourceManager = New ResourceManager("Galtarix.ProjectExtension.dlgCreateKBLicense_lng", GetType(dlgCreateKBLicense).Module.Assembly)

#Region "dialog handling"

    ''' <summary>
    ''' static function for displaying the dialog
    ''' </summary>
    ''' <param name="oKnowledgeBaseInfo">knowledge base to configure</param>
    ''' <param name="oParent">parent of the dialog</param>
    ''' <remarks></remarks>
    Public Shared Sub DisplayLicenseDialog(ByVal oKnowledgeBaseInfo As Galtarix.Cascade.Project.CscKnowledgeBaseInfo, _
                                            ByVal oParent As System.Windows.Forms.IWin32Window)
        Dim dlg As New dlgCreateKBLicense

        ' ShowDialog blocks here until the dialog closes, so Dispose below runs only afterwards.
        dlg.OnDisplayLicenseDialog(oKnowledgeBaseInfo, oParent)

        ' Closing a form shown with ShowDialog does not dispose it, so it is disposed here.
        dlg.Dispose()
    End Sub

    ''' <summary>
    ''' display the dialog
    ''' </summary>
    ''' <param name="oKnowledgeBaseInfo">knowledge base to configure</param>
    ''' <param name="oParent">parent of the dialog</param>
    ''' <remarks></remarks>
    Public Sub OnDisplayLicenseDialog(ByVal oKnowledgeBaseInfo As Galtarix.Cascade.Project.CscKnowledgeBaseInfo, _
                                        ByVal oParent As System.Windows.Forms.IWin32Window)
        ' display dialog
        lblKBName.Text = oKnowledgeBaseInfo.Name
        ' Must be set before ShowDialog, because the create button uses it while the dialog is
        ' open.
        m_oKnowledgeBaseInfo = oKnowledgeBaseInfo
        Me.ShowDialog(oParent)
    End Sub

    ''' <summary>
    ''' close click handler
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnClose_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) _
    Handles btnClose.Click
        '* close
        Me.Close()
    End Sub

    ''' <summary>
    '''  help click handler
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnHelp_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) _
    Handles btnHelp.Click
        ' help button is part of the form
        InternalShowHelp()
    End Sub

    ''' <summary>
    ''' show the help for this form
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InternalShowHelp()
        Call ShowWebHelp(lCONTEXTID, _
                            oIApplication.WebHelp_Modulename, _
                            Galtarix.Mailroom.Common.modMain.GetWebHelpRegistryPath(oIApplication.WebHelp_RegRoot), _
                            oIApplication.WebHelp_ValueName, _
                            oIApplication.MsgBoxTitle)
    End Sub

#End Region

    ''' <summary>
    ''' handle create license button click
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCreateLicense_Click(sender As System.Object, e As System.EventArgs) Handles btnCreateLicense.Click
        Dim iChecksum As Integer
        Dim sMessage As String

        Try
            '* check serial number for empty value
            If Len(txtSerialNumber.Text) = 0 Then
                MsgBox(m_oResMgr.GetString("NoSerialNumber"), MsgBoxStyle.Exclamation, oIApplication.MsgBoxTitle)
                ' The earlier result is left untouched, because the clearing below is never
                ' reached.
                Exit Sub
            End If

            ' Cleared first so a failed checksum does not leave an older result on screen.
            txtResult.Text = ""

            iChecksum = m_oKnowledgeBaseInfo.CreateSerialNumberChecksum(txtKBPassword.Text, txtSerialNumber.Text)

            sMessage = m_oResMgr.GetString("KBName") & ": " & m_oKnowledgeBaseInfo.Name & vbNewLine
            sMessage = sMessage & m_oResMgr.GetString("SerialNumber") & ": " & txtSerialNumber.Text & vbNewLine
            ' Result layout, for example "<KBName>: Sales", "<SerialNumber>: 1234" and
            ' "<Checksum>: 5678", one per line.
            sMessage = sMessage & m_oResMgr.GetString("Checksum") & ": " & iChecksum.ToString()

            txtResult.Text = sMessage
        Catch ex As Exception
            ' Any failure is reported and the dialog stays open for another try.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, oIApplication.MsgBoxTitle)
        End Try
    End Sub

    ''' <summary>
    ''' handle the F1 key: Show the help
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dlgCreateKBLicense_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Only works because KeyPreview is set on the form, so F1 reaches the form before the
        ' focused control.
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

End Class
