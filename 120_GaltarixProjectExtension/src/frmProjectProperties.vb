' Edits a project's description and its read and write passwords in a modal dialog. Display loads
' the current values with change tracking suspended, shows the form and returns whether anything
' changed. Text edits and successful password changes set the shared modified flag. Password
' changes go to the project at once through separate dialogs, while the description is copied back
' only when the form closes. F1 and the help button open the same help topic.
Option Strict On
Option Explicit On

Imports Galtarix.Cascade.Project

Public Class frmProjectProperties
    Private m_oProject As CscProject
    Private m_bModified As Boolean = False

    Private Const HELP_CONTEXT_ID As Integer = 2060

    ''' <summary>
    ''' True while Display fills the controls, so the change events raised by that filling do not
    ''' mark the project as modified.
    ''' </summary>
    Private m_bOnInit As Boolean = False

    Public Function Display(ByVal oProj As CscProject) As Boolean

        m_bOnInit = True
        m_oProject = oProj
        Me.txtDescription.Text = m_oProject.Description
        Me.DisplayReadPassword()
        Me.DisplayWritePassword()
        m_bOnInit = False

        ' Blocks until the form closes; the Closing handler has already copied the description
        ' back by the time the flag is read.
        Me.ShowDialog()
        Display = m_bModified

    End Function


    Private Sub btnOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOk.Click
        Me.Close()

    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Me.Close()

    End Sub


    Private Sub frmAutoOptSettings_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then
            InternalShowHelp()
        End If

    End Sub

    Private Sub txtDescription_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescription.TextChanged
        If m_bOnInit = False Then m_bModified = True

    End Sub

    Private Sub txtReadPWPW_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtReadPW.ValueChanged
        If m_bOnInit = False Then m_bModified = True

    End Sub

    Private Sub txtWritePW_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWritePW.ValueChanged
        If m_bOnInit = False Then m_bModified = True

    End Sub

    Private Sub btnChangeReadPW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeReadPW.Click
        Dim frm As New frmChangeReadPW
        Dim nRetVal As System.Windows.Forms.DialogResult
        Dim sNewPW As String = ""

        nRetVal = frm.Display(m_oProject.HasReadPassword, sNewPW)
        frm.Dispose()
        ' Any result other than Cancel applies sNewPW. If the project rejects it, the message is
        ' shown and the modified flag is left as it was. The box is refreshed either way so it
        ' matches the project's actual state.
        If nRetVal <> System.Windows.Forms.DialogResult.Cancel Then
            Try
                m_oProject.SetReadPassword(sNewPW)
                m_bModified = True
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, MsgBoxTitle)
            End Try
            Me.DisplayReadPassword()
        End If
    End Sub

    Private Sub btnChangeWritePW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeWritePW.Click
        Dim frm As New frmChangeWritePW
        Dim nRetVal As System.Windows.Forms.DialogResult
        Dim sNewPW As String = Nothing
        Dim sAdminPW As String = Nothing

        ' Changing the write password also needs the admin password from the dialog, and both are
        ' passed to SetWritePassword.
        nRetVal = frm.Display(m_oProject.HasWritePassword, sAdminPW, sNewPW)
        frm.Dispose()

        If nRetVal <> System.Windows.Forms.DialogResult.Cancel Then
            Try
                m_oProject.SetWritePassword(sNewPW, sAdminPW)
                m_bModified = True
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, MsgBoxTitle)
            End Try
            Me.DisplayWritePassword()
        End If

    End Sub

    Private Sub DisplayReadPassword()

        ' The box never shows the real password; it only signals whether one is set, with fixed
        ' text or left empty.
        If m_oProject.HasReadPassword Then
            txtReadPW.Text = "blablabla"
        Else
            txtReadPW.Text = ""
        End If

    End Sub

    Private Sub DisplayWritePassword()

        If m_oProject.HasWritePassword Then
            txtWritePW.Text = "blablabla"
        Else
            txtWritePW.Text = ""
        End If

    End Sub

    Private Sub frmProjectProperties_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Runs on every close, so the description is written back even when it is unchanged.
        m_oProject.Description = txtDescription.Text

    End Sub

    Private Shared Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()

    End Sub

    Private Shared Sub InternalShowHelp()
        ' Every help path in the form goes through here, so all of them open the same topic.
        ShowHelp(HELP_CONTEXT_ID)

    End Sub


    Private Shared Sub frmProjectProperties_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then
            InternalShowHelp()
        End If

    End Sub

End Class
