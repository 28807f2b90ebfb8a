' Modal dialog that takes a serial number and checksum for a knowledge base license and passes
' them to the extraction method the caller supplied. The shared DisplayInsertLicDlg builds a new
' dialog and hands off to OnDisplayLicenseDialog, which stores the knowledge base and the matching
' extraction method before showing the dialog. The OK handler validates the input and records
' whether closing must be blocked in m_bCancelClosing, which the Closing handler then applies and
' resets. F1 and the Help button open the same web help page.
Imports Infragistics.Win.Misc
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.Project.Exceptions
Imports Galtarix.Mailroom.Common.UI
Imports Galtarix.Cascade.Project.UI
Imports Galtarix.Shared


Public Class dlgInsertKBLicense

    ''' <summary>
    ''' Help context id passed to ShowWebHelp by InternalShowHelp.
    ''' </summary>
    Private Const nCONTEXTID As Integer = 2062

    Private m_oKnowledgeBaseInfo As CscKnowledgeBaseInfo
    ''' <summary>
    ''' Resources are looked up in the assembly that holds dlgCreateKBLicense's module.
    ''' </summary>
    Private m_oResMgr As System.Resources.ResourceManager = New Resources.ResourceManager("Galtarix.ProjectExtension.dlgInsertKBLicense_lng", GetType(dlgCreateKBLicense).Module.Assembly)
    ''' <summary>
    ''' Exactly one of these three fields is filled in a call whose method has the matching runtime
    ''' type, and all of them stay Nothing when none matches.
    ''' </summary>
    Private m_oAmountLoc As Galtarix.Cascade.InvoiceLoc.CscGerAmountExtraction
    Private m_oInvoiceLoc As Galtarix.Cascade.InvoiceLoc.CscGerDatesExtraction
    Private m_oOrderLoc As Galtarix.Cascade.InvoiceLoc.CscGerOrderExtraction
    ''' <summary>
    ''' Set when OK validation fails so that the Closing handler keeps the dialog open.
    ''' </summary>
    Private m_bCancelClosing As Boolean = False

    ''' <summary>
    ''' Each call uses a new dialog and disposes it once the modal loop ends; the result is True
    ''' only for an OK result.
    ''' </summary>
    Public Shared Function DisplayInsertLicDlg(ByVal oLocatorMethod As ICscExtractionMethod, ByVal oKnowledgeBaseInfo As CscKnowledgeBaseInfo, ByVal oParent As System.Windows.Forms.IWin32Window) As Boolean
        Dim oDlg As New dlgInsertKBLicense
        DisplayInsertLicDlg = oDlg.OnDisplayLicenseDialog(oLocatorMethod, oKnowledgeBaseInfo, oParent)

        oDlg.Dispose()
    End Function

    Public Function OnDisplayLicenseDialog(ByVal oLocatorMethod As ICscExtractionMethod, ByVal oKnowledgeBaseInfo As CscKnowledgeBaseInfo, ByVal oParent As System.Windows.Forms.IWin32Window) As Boolean

        Me.lblKBName.Text = oKnowledgeBaseInfo.Name
        m_oKnowledgeBaseInfo = oKnowledgeBaseInfo


        ' The type checks are independent; when none match, OK still closes the dialog without
        ' adding a license.
        If TypeOf oLocatorMethod Is Galtarix.Cascade.InvoiceLoc.CscGerAmountExtraction Then
            m_oAmountLoc = oLocatorMethod
        End If

        If TypeOf oLocatorMethod Is Galtarix.Cascade.InvoiceLoc.CscGerDatesExtraction Then
            m_oInvoiceLoc = oLocatorMethod
        End If

        If TypeOf oLocatorMethod Is Galtarix.Cascade.InvoiceLoc.CscGerOrderExtraction Then
            m_oOrderLoc = oLocatorMethod
        End If


        Me.lblKBName.Text = oKnowledgeBaseInfo.Name

        ' ShowDialog blocks until the form closes, and the Closing handler may cancel that close.
        If Me.ShowDialog(oParent) = System.Windows.Forms.DialogResult.OK Then
            Return True
        Else
            Return False
        End If


    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        If Len(txtSerialNumber.Text) = 0 Then
            Microsoft.VisualBasic.MsgBox(m_oResMgr.GetString("SerialNumberEmpty"), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, oIApplication.MsgBoxTitle)
            m_bCancelClosing = True
            Exit Sub
        End If

        If Len(txtChecksum.Text) = 0 Then
            Microsoft.VisualBasic.MsgBox(m_oResMgr.GetString("ChecksumEmpty"), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, oIApplication.MsgBoxTitle)
            m_bCancelClosing = True
            Exit Sub
        End If

        ' The checksum must parse as an Integer, so "12a" or "3000000000" shows the ChecksumEmpty
        ' message and keeps the dialog open.
        Try
            Dim nChecksum As Integer
            nChecksum = Integer.Parse(Me.txtChecksum.Text)
        Catch ex As Exception
            Microsoft.VisualBasic.MsgBox(m_oResMgr.GetString("ChecksumEmpty"), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, oIApplication.MsgBoxTitle)
            m_bCancelClosing = True
            Exit Sub
        End Try

        ' Any exception from adding the license is shown by its message and blocks the close.
        Try

            If Not m_oAmountLoc Is Nothing Then
                m_oAmountLoc.AddLicenseSerialNumber(m_oKnowledgeBaseInfo.Name, txtSerialNumber.Text, CInt(txtChecksum.Text))
            End If

            If Not m_oInvoiceLoc Is Nothing Then
                m_oInvoiceLoc.AddLicenseSerialNumber(m_oKnowledgeBaseInfo.Name, txtSerialNumber.Text, CInt(txtChecksum.Text))
            End If

            If Not m_oOrderLoc Is Nothing Then
                m_oOrderLoc.AddLicenseSerialNumber(m_oKnowledgeBaseInfo.Name, txtSerialNumber.Text, CInt(txtChecksum.Text))
            End If


        Catch ex As Exception
            Microsoft.VisualBasic.MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, oIApplication.MsgBoxTitle)
            m_bCancelClosing = True
            Exit Sub
        End Try

        ' Clearing the flag on success lets the close go ahead.
        m_bCancelClosing = False

    End Sub

    Private Sub dlgInsertKBLicense_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' The flag is reset after it is applied, so a later close, such as a cancel, is not
        ' blocked by an earlier failure.
        e.Cancel = m_bCancelClosing
        m_bCancelClosing = False
    End Sub

    Private Sub InternalShowHelp()
        ShowWebHelp(nCONTEXTID, oIApplication.WebHelp_Modulename, Galtarix.Mailroom.Common.GetWebHelpRegistryPath(oIApplication.WebHelp_RegRoot), oIApplication.WebHelp_ValueName, oIApplication.MsgBoxTitle)
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub dlgInsertKBLicense_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

End Class
