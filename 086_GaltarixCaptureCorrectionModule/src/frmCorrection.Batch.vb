Imports Galtarix.Capture.Mailroom.BatchData
Imports Galtarix.Capture.Mailroom.Common.Logging
Imports Galtarix.Cascade.Project
Imports Galtarix.Correction
Imports Galtarix.Correction.Controls
Imports Galtarix.Mailroom.Logger
Imports Galtarix.Shared
Imports Infragistics.Win.UltraWinToolbars
Imports lng = Galtarix.Capture.Correction.Module.My.Resources.frmCorrection_lng

''' <summary>
''' What modBatch and the toolbar call on the form: the state of the commands and the status bar, the project of the
''' batch, the settings and language dialogs, and the timers that open the batches (at the start, when polling, and
''' the next one).
''' </summary>
Partial Public Class frmCorrection

#Region "GUI"

    ''' <summary>Enables the commands for a batch shown in the control (bActivate) or none; sInfo goes to the status bar.</summary>
    Friend Sub InitGUI(ByVal bActivate As Boolean, ByVal sInfo As String, ByVal bKeepControl As Boolean)
        If Not bActivate AndAlso Not bKeepControl Then
            CtlCorrection1.ClearControl()
        End If
        CtlCorrection1.Visible = bActivate
        internalUpdateBatchCommands(True)
        InternalUpdateFieldCommands(bActivate)
        SetStatusbarInfoMessage(sInfo)
    End Sub

    Private Sub InternalUpdateFieldCommands(ByVal bEnabled As Boolean)
        For Each sKey As String In {"First", "Last", "PreviousField", "NextField", "NextInvalidField", "Insert last value",
                                    "Insert OCR Value", "ClearCurrentField", "Force Current Field", "Switch toFullKey"}
            utmCor.Tools(sKey).SharedProps.Enabled = bEnabled
        Next
    End Sub

    ''' <summary>Cut, copy, paste and delete act on the current field in full-key or full-image mode.</summary>
    Private Sub internalUpdateEditCommands(Optional ByVal bEnable As Boolean = True)
        Dim bEnabled As Boolean = CtlCorrection1.Current IsNot Nothing AndAlso (CtlCorrection1.IsInFullImageMode OrElse (CtlCorrection1.IsInFullKeyMode And bEnable))
        For Each sKey As String In {"Cut", "Copy", "Paste", "Delete"}
            utmCor.Tools(sKey).SharedProps.Enabled = bEnabled
        Next
    End Sub

    ''' <summary>Open is enabled only when no batch is loaded; Close and Suspend only when one is.</summary>
    Private Sub internalUpdateBatchCommands(Optional ByVal bToOpen As Boolean = True)
        utmCor.Tools("CloseBatch").SharedProps.Enabled = MailroomBatch IsNot Nothing
        utmCor.Tools("SuspendBatch").SharedProps.Enabled = MailroomBatch IsNot Nothing
        utmCor.Tools("OpenBatch").SharedProps.Enabled = MailroomBatch Is Nothing
        internalUpdateViewCommands()
    End Sub

#End Region

#Region "Status bar"

    Friend Sub SetStatusbarInfoMessage(ByVal sInfo As String)
        ' An empty message falls back to the ready text, which is how the status is cleared.
        If Len(sInfo) = 0 Then
            sInfo = lng.STB_Ready
        End If
        stbCorrection.Panels("Info").Text = sInfo
        stbCorrection.Refresh()
    End Sub

    Friend Sub SetStatusbarFieldIndex(ByVal nFieldIndex As Integer, ByVal nFieldCount As Integer)
        stbCorrection.Panels("Field").Text = If(nFieldCount > 0, String.Format(lng.STB_FieldIndex, nFieldIndex, nFieldCount), "")
    End Sub

    Friend Sub SetStatusbarInvalidFieldCount(ByVal nCount As Integer)
        m_iInvalidFieldCount = nCount
        stbCorrection.Panels("Invalid").Text = String.Format(lng.STB_InvalidFields, nCount)
    End Sub

    ''' <summary>The status bar's field position and invalid field count, after a document was saved.</summary>
    Friend Sub UpdateInvalidFieldCount()
        SetStatusbarFieldIndex(CtlCorrection1.CurrentFieldPosition, CtlCorrection1.FieldCount)
        SetStatusbarInvalidFieldCount(CtlCorrection1.UnconfidentFieldCount)
    End Sub

    Friend Sub StatusbarClearBatchInfo()
        stbCorrection.Panels("Folder").Text = ""
        stbCorrection.Panels("Field").Text = ""
        stbCorrection.Panels("Invalid").Text = ""
    End Sub

#End Region

#Region "Project"

    ''' <summary>Loads the project of the batch and hands it to the batch and to the correction control.</summary>
    Friend Function LoadProject(ByVal oMailroomBatch As MailroomBatch) As Boolean
        Try
            If m_oProject Is Nothing Then
                m_oProject = New CscProject
            Else
                m_oProject.Clear()
            End If
            m_oProject.Load(oMailroomBatch.ProjectPath(oMailroomBatch.CustomPublishedDataFolder()))
            oMailroomBatch.InitProject(m_oProject)
            CtlCorrection1.CorrectionProject = m_oProject
            Return True
        Catch ex As Exception
            ApplicationLogger.LogError("frmCorrection", "LoadProject", String.Format("Error while loading project: {0}", ex.Message))
            MessageBox.Show(ex.Message, Main._oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try
    End Function

#End Region

#Region "Dialogs"

    ''' <summary>The batch and user settings (093's settings pages); OK saves them and applies the user's.</summary>
    Private Sub OnShowSettings()
        TimerPolling.Enabled = False
        SetStatusbarInfoMessage("")

        Dim batchPage As New ctlCorrectionSettings With {.Dock = DockStyle.Top}
        Dim userPage As New ctlCorrectionUserSettings With {.Dock = DockStyle.Top}
        Dim okButton As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Bottom}
        Using dlgSettings As New Form With {.Text = lng.MenuSettings, .AcceptButton = okButton, .AutoSize = True, .StartPosition = FormStartPosition.CenterParent}
            dlgSettings.Controls.AddRange(New Control() {okButton, userPage, batchPage})
            batchPage.Start(_batchSettings)
            userPage.Start(_userSettings)
            If dlgSettings.ShowDialog(Me) = DialogResult.OK Then
                batchPage.Save()
                userPage.Save()
                ApplyUserSettings()
            End If
        End Using

        ' Polling starts again when it is on, batches open by themselves and no batch is open.
        If _batchSettings.PollToOpenBatch AndAlso _batchSettings.OpenNextBatchAutomatically AndAlso Main.BatchManager.ActiveBatch Is Nothing Then
            RemainingSeconds = _batchSettings.PollIntervall
            TimerPolling.Interval = 1000
            TimerPolling.Enabled = True
        End If
    End Sub

    Private Sub ShowLanguageDialog()
        Using dlgLanguage As New dlgSelectLanguage
            AddHandler dlgLanguage.ShowHelp, AddressOf Main._oem.ShowHelp
            dlgLanguage.DisplayLanguageDialog(Me, "SOFTWARE\Galtarix\Transformation\4.0\Languages", "SOFTWARE\Galtarix\Transformation\4.0", Main._oem.MsgBoxTitle)
        End Using
    End Sub

#End Region

#Region "Timers"

    ''' <summary>One-shot start after the form loaded: the batch the module was started for, else the next one.</summary>
    Private Sub TimerStart_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerStart.Tick
        TimerStart.Enabled = False
        Application.DoEvents()
        If Main.BatchID > -1 Then
            TerminateOnCloseBatch = True
            Try
                Main.BatchManager.BatchOpenById(Main.BatchID)
                Main.BatchID = -1
                InitBatch(Main.BatchManager.ActiveBatch, "")
            Catch ex As Exception
                ApplicationLogger.LogError("frmCorrection", "TimerStart_Tick", String.Format("Exception: {0}", ex.Message))
                MessageBox.Show(ex.Message, Main._oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Close()
            End Try
        Else
            TerminateOnCloseBatch = False
            InternalOpenNextBatch()
            MsgNoWaitingBatches = True
        End If
        internalUpdateBatchCommands(True)
    End Sub

    ''' <summary>Counts the poll interval down, one tick a second, and opens the next batch at 0.</summary>
    Private Sub TimerPolling_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerPolling.Tick
        RemainingSeconds = RemainingSeconds - 1
        SetStatusbarInfoMessage(String.Format(lng.PollingTimer, RemainingSeconds))
        If RemainingSeconds <= 0 Then
            TimerPolling.Enabled = False
            SetStatusbarInfoMessage("")
            InternalOpenNextBatch()
            MsgNoWaitingBatches = True
            internalUpdateBatchCommands(True)
        End If
    End Sub

    Private Sub TimerToOpenNextBatch_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerToOpenNextBatch.Tick
        TimerToOpenNextBatch.Enabled = False
        InternalOpenNextBatch()
        internalUpdateBatchCommands(True)
    End Sub

#End Region

End Class
