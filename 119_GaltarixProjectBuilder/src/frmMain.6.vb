' Manages closing and keyboard shortcuts for the main window. Closing is refused while a script is
' paused, or when the user cancels the save prompt for a modified project. Otherwise any running
' script is stopped, the project is cleared and the script engine deinitialized. Escape sets
' CancelAction and F1 opens help.
Option Strict Off
Option Explicit On
Imports Galtarix.Shared
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinDataSource
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinListView
Imports Infragistics.Win.UltraWinTree
Imports Galtarix.Cascade.Project
Imports Galtarix.ProjectExtension
Imports Galtarix.Locator
Imports Galtarix.ProjectBuilder.FrmMainResources
Imports Galtarix.Recognizer
Imports Galtarix.ProjectBuilder.ValidationRules


Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form
	Implements Galtarix.Locator.IApplicationWindow, Galtarix.ProjectExtension.IApplication, IDisable

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' With no project loaded there is nothing to protect or tear down, so the close goes
        ' ahead.
        If m_Project Is Nothing Then Exit Sub
        If Me.m_Script IsNot Nothing AndAlso Me.m_Script.ScriptControl.Pause Then
            ' Script is running and pause
            MsgBox(FrmMainResources.frmMain_lng.MESSAGE_PleaseStopScriptFirst, MsgBoxStyle.OkOnly, Galtarix.Shared.AppTitle)
            e.Cancel = True
            Exit Sub
        Else
            ' No script is running or script is already finished
            If m_ProjModified AndAlso AskForSavingProject() = Windows.Forms.DialogResult.Cancel Then
                ' User wants to cancel closing app
                e.Cancel = True
                Exit Sub
            Else
                ' User wants to close the app
                ' check whether the script is still running
                Try
                    If Me.m_Script IsNot Nothing AndAlso Me.m_Script.ScriptControl.Run Then
                        ' Run is cleared and pending messages are processed before ClearProject,
                        ' so teardown follows the stop request.
                        Me.m_Script.ScriptControl.Run = False
                        Application.DoEvents()
                    End If

                    ' Clear objects and project before terminating
                    ClearProject()
                    ' The engine is deinitialized only after the project has been cleared.
                    m_Project.DeinitScriptEngine()
                Catch exc As Exception
                    ' A teardown error is shown, but e.Cancel stays unset, so the form still
                    ' closes.
                    Me.Cursor = Cursors.Default
                    dlgErrorMessage.ShowErrorEx(exc, "", "", False)
                End Try
            End If
        End If
    End Sub

    Private Sub frmMain_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = CShort(eventArgs.KeyCode)
        ' Integer division by &H10000 moves the modifier bits down: Shift gives 1, Control 2 and
        ' Alt 4.
        Dim Shift As Short = CShort(eventArgs.KeyData \ &H10000)

        ' Call cancel even if one of validation.
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Handled is left unset for Escape, unlike for F1.
            CancelAction = True
        End If

        If eventArgs.KeyCode = Keys.F1 Then
            ShowHelpContent()
            eventArgs.Handled = True
        End If
    End Sub
End Class
