' A modal dialog collects a serial number and an integer checksum for one knowledge base and
' registers them through the trainable extraction method's AddLicenseSerialNumber.
' DisplayInsertLicDlg creates the form and hands the method and knowledge base info to
' OnDisplayLicenseDialog, which stores them and shows the dialog. DisplayInsertLicDlg then
' disposes the form and returns whether the result was OK. The OK handler checks the input and, on
' any failure, sets a flag that the Closing handler reads to cancel that one close. Help requests
' go out through a shared event, raised by the Help button or F1.
Option Strict On
Option Explicit On 
Imports System.ComponentModel
Imports Galtarix.Cascade.Project
Imports Galtarix.Shared.modMain

Public Class dlgInsertKBLicense
    Private Const HELP_CONTEXT_ID As Integer = 2062

    Private m_oKnowledgeBaseInfo As CscKnowledgeBaseInfo
    Private m_trainableExtractionMethod As ICscTrainableExtractionMethod
    ''' <summary>
    ''' Set by btnOK_Click when a check or the registration fails, then read and reset by the
    ''' Closing handler, so only the close that follows that click is cancelled.
    ''' </summary>
    Private m_bCancelClosing As Boolean = False

    ' declare our ShowHelpEvent for help requests
    Public Shared Event ShowHelp(topicId As Integer)

    Public Shared Function DisplayInsertLicDlg(ByVal trainableLocatorMethod As ICscTrainableExtractionMethod, ByVal oKnowledgeBaseInfo As CscKnowledgeBaseInfo, ByVal oParent As IWin32Window) As Boolean
        Dim oDlg As New dlgInsertKBLicense
        Dim bRetVal As Boolean = oDlg.OnDisplayLicenseDialog(trainableLocatorMethod, oKnowledgeBaseInfo, oParent)
        oDlg.Dispose()
        Return bRetVal
    End Function

    Public Function OnDisplayLicenseDialog(ByVal trainableLocatorMethod As ICscTrainableExtractionMethod, ByVal oKnowledgeBaseInfo As CscKnowledgeBaseInfo, ByVal oParent As IWin32Window) As Boolean
        lblKBName.Text = oKnowledgeBaseInfo.Name
        m_oKnowledgeBaseInfo = oKnowledgeBaseInfo

        m_trainableExtractionMethod = trainableLocatorMethod

        lblKBName.Text = oKnowledgeBaseInfo.Name

        If ShowDialog(oParent) = Windows.Forms.DialogResult.OK Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If (Len(txtSerialNumber.Text) = 0) Then
            MsgBox(My.Resources.dlgInsertKBLicense_lng.SerialNumberEmpty, MsgBoxStyle.Exclamation, AppTitle)
            m_bCancelClosing = True
            Return
        End If

        If (Len(txtChecksum.Text) = 0) Then
            MsgBox(My.Resources.dlgInsertKBLicense_lng.ChecksumEmpty, MsgBoxStyle.Exclamation, AppTitle)
            m_bCancelClosing = True
            Return
        End If

        Dim liVal As Integer

        Try
            ' Parsing first rejects text that is not a number or is outside the Integer range,
            ' such as "12a" or "99999999999", before anything is registered.
            liVal = Integer.Parse(txtChecksum.Text)
        Catch ex As Exception
            MsgBox(My.Resources.dlgInsertKBLicense_lng.ChecksumEmpty, MsgBoxStyle.Exclamation, AppTitle)
            m_bCancelClosing = True
            Return
        End Try

        Try
            m_trainableExtractionMethod.AddLicenseSerialNumber(m_oKnowledgeBaseInfo.Name, txtSerialNumber.Text, CType(txtChecksum.Text, Integer))
        Catch ex As Exception
            ' The registration call's own exception message is shown unchanged.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AppTitle)
            m_bCancelClosing = True
            Return
        End Try

        m_bCancelClosing = False
    End Sub

    Private Sub dlgInsertKBLicense_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        e.Cancel = m_bCancelClosing
        ' Reset so that a later close, for example from the window's close box, is not blocked by
        ' an earlier failure.
        m_bCancelClosing = False
    End Sub

    Private Sub Help()
        ' The dialog does not show help itself; whoever subscribes to the shared ShowHelp event
        ' receives the fixed topic id.
        RaiseEvent ShowHelp(HELP_CONTEXT_ID)
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Help()
    End Sub

    Private Sub dlgInsertKBLicense_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Windows.Forms.Keys.F1 Then
            Help()
        End If
    End Sub
End Class
