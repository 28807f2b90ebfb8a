' Handles the correction form's toolbar-reset confirmation, optional background image, keyboard
' handling and open/close lifecycle. KeyDown counts keystrokes against the current document's info
' entry, KeyPress forwards typed characters in full image mode, and KeyUp turns Tab into field
' navigation through the toolbar click handler. Load enables OpenBatch only when a batch ID is set
' and starts TimerStart. FormClosing closes the batch or suspends it on Windows shutdown, stops a
' running script, disposes the batch manager and saves settings, guarded by m_bFormClosing against
' re-entry. FormClosed then releases the project and script objects.
Imports Galtarix.Capture.Mailroom.Common.Logging
Imports Galtarix.Cascade.Project
Imports Galtarix.Correction
Imports Galtarix.Mailroom.Common
Imports Galtarix.Mailroom.Logger

Partial Public Class frmCorrection
    Inherits System.Windows.Forms.Form

#Region "Members"

    'If this variable set to true, user changed customized settings and clicked on reset menu.
    'During form closing we must not save the settings.

#End Region

#Region "Methods"

    ''' <summary>
    ''' Asks for confirmation with No as the default button, then sets the form-level
    ''' _resetToolbarSettings flag and informs the user.
    ''' </summary>
    Private Sub ResetToolbarSettings()
        Dim _result As Windows.Forms.DialogResult = Windows.Forms.MessageBox.Show(My.Resources.frmCorrection_lng.INF_CustomizeConfirmMenuReset, My.Resources.frmCorrection_lng.INF_CustomizeConfirmWindowResetTitle, Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question, Windows.Forms.MessageBoxDefaultButton.Button2)
        If _result <> Windows.Forms.DialogResult.No Then
            _resetToolbarSettings = True
            Windows.Forms.MessageBox.Show(String.Format(My.Resources.frmCorrection_lng.Msg_Info_ToolbarReset, Main.m_sCaptureAppTitle), Main._oem.MsgBoxTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
        End If
    End Sub

    'RQMCORRMOD-762 Added for changing the background image
    Private Sub LoadBackgroundImage()
        ' Looks beside the executing assembly. Background.bmp wins over Background.jpg, and any
        ' load or assignment failure is swallowed, so the panel keeps its current background.
        Dim appDirectory As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        Dim _backgroundImageFilePath As String = System.IO.Path.Combine(appDirectory, "Background.bmp")
        Dim _backgroundImage As Drawing.Bitmap = Nothing

        If System.IO.File.Exists(_backgroundImageFilePath) Then
            Try
                _backgroundImage = New Drawing.Bitmap(_backgroundImageFilePath)
            Catch ex As Exception

            End Try
        Else
            ' Reached only when the bmp file is absent. A bmp that exists but fails to load does
            ' not fall back to the jpg.
            _backgroundImageFilePath = System.IO.Path.Combine(appDirectory, "Background.jpg")

            If System.IO.File.Exists(_backgroundImageFilePath) Then
                Try
                    _backgroundImage = New Drawing.Bitmap(_backgroundImageFilePath)
                Catch ex As Exception

                End Try
            End If
        End If

        If _backgroundImage IsNot Nothing Then
            Try
                Me.TableLayoutPanel1.BackgroundImage = _backgroundImage
            Catch ex As Exception

            End Try
        End If
    End Sub

#End Region

#Region "Event handler"

    Private Sub frmCorrection_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Current can be Nothing when no document is selected, so each link in the chain is
        ' checked before counting.
        Dim oDocPart As DocumentFieldPair = Me.CtlCorrection1.Current
        If oDocPart IsNot Nothing Then
            Dim oDoc As Cascade.XDoc.CscXDocument = oDocPart.Document
            If oDoc IsNot Nothing AndAlso oDoc.ParentFolder IsNot Nothing Then
                ' The document info is looked up by the document's position inside its parent
                ' folder.
                Dim oDocInfo As Cascade.XDoc.CscXDocInfo = Me.CtlCorrection1.Current.Document.ParentFolder.DocInfos.ItemByIndex(Me.CtlCorrection1.Current.Document.IndexInFolder)
                If oDocInfo IsNot Nothing Then
                    HelperFunctions.CountKeyStroke(oDocInfo, e)
                End If
            End If
        End If
    End Sub

    Private Sub frmCorrection_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If Me.CtlCorrection1.IsInFullImageMode Then
            Me.CtlCorrection1.SetFocusToFullImgField(e.KeyChar)
        End If
    End Sub

    Private Sub frmCorrection_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Tab is handled on KeyUp and marked handled so it does not also move focus the usual way.
        Select Case e.KeyCode
            Case Keys.Tab
                e.Handled = True
                e.SuppressKeyPress = True

                ' Shift is tested first, so Shift+Tab always goes back, even with Ctrl. Otherwise
                ' Tab goes forward unless Alt is held without Ctrl. For example, Alt+Tab does
                ' nothing, but Ctrl+Alt+Tab moves to the next field.
                If e.Shift Then
                    utmVal_ToolClick(sender, New Infragistics.Win.UltraWinToolbars.ToolClickEventArgs(utmCor.Tools("PreviousField"), Nothing))
                ElseIf e.Alt = False Or e.Control Then
                    utmVal_ToolClick(sender, New Infragistics.Win.UltraWinToolbars.ToolClickEventArgs(utmCor.Tools("NextField"), Nothing))
                End If
        End Select
    End Sub

    Private Sub frmCorrection_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ApplicationLogger.LogDebug("frmCorrection", "frmCorrection_Load", "Loading form correction", MethodStartEnd.None)
        ' A BatchID of -1 or less leaves OpenBatch disabled.
        utmCor.Tools("OpenBatch").SharedProps.Enabled = (Main.BatchID > -1)
        BatchLogging.Log(LogLevels.Info, "frmCorrection.frmCorrection_Load", CStr(Main.BatchID), 0, False)

        ' A 10 ms interval makes TimerStart's Tick fire shortly after Load returns and the message
        ' loop runs.
        TimerStart.Interval = 10
        TimerStart.Enabled = True
        SetStatusbarInfoMessage("")
    End Sub

    Private Sub frmCorrection_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Runs after closing has been accepted. Each object is cleared and released, then set to
        ' Nothing so it is not used again.
        If m_oProject IsNot Nothing Then
            m_oProject.Clear()
            m_oProject.DeinitScriptEngine()
            m_oProject = Nothing
        End If

        If m_Script IsNot Nothing Then
            m_Script.Close()
            m_Script = Nothing
        End If

        ApplicationLogger.LogDebug("frmCorrection", "frmCorrection_FormClosed", "Correction form closed", MethodStartEnd.None)
    End Sub

    Private Sub frmCorrection_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' On Windows shutdown the batch is only suspended, and the re-entrancy guard, batch close
        ' and settings save are all skipped.
        If e.CloseReason = Windows.Forms.CloseReason.WindowsShutDown Then
            SuspendBatch(True)
            Return
        End If

        ' A second close request while one is in progress is cancelled. The flag is reset only
        ' when CloseBatch reports Cancel, so the user can try closing again.
        If m_bFormClosing Then
            e.Cancel = True
            Exit Sub
        Else
            m_bFormClosing = True
        End If

        Select Case CloseBatch(False)
            Case BatchCloseMode.Cancel
                e.Cancel = True
                m_bFormClosing = False
                Exit Sub
        End Select

        Try
            If m_Script IsNot Nothing Then
                ' A running script is told to stop, and DoEvents lets it process that. Any
                ' exception is ignored so closing continues.
                If m_Script.ScriptControl.Run Then
                    m_Script.ScriptControl.Run = False
                    System.Windows.Forms.Application.DoEvents()
                End If
            End If
        Catch ex As System.Exception
        End Try

        ' Disposed only after CloseBatch has gone through, and settings are saved last.
        Main.BatchManager.Dispose()
        Main.BatchManager = Nothing
        SaveUserSettings()

        ApplicationLogger.LogDebug("frmCorrection", "frmCorrection_FormClosing", "Closing Correction form", MethodStartEnd.None)
    End Sub

#End Region

End Class
