' Runs the life cycle of the single batch that the verification form works on. That covers getting
' a batch from the batch manager (by user selection or by opening the next one automatically),
' loading its project and folder structure, raising the script events, and ending it as finished,
' suspended or rejected. OpenBatch and InternalOpenNextBatch pass the manager's active batch to
' InitBatch, which builds the module-wide MailroomBatch and either leaves it ready for
' verification or closes or rejects it at once. CloseBatch and SuspendBatch save pending edits,
' choose a close mode through dialogs and let the script veto through InteractiveClosingCanceled.
' They then hand off to InternalCloseBatch, InternalSuspendBatch or InternalRejectBatch, each of
' which wraps the script close event in a reporting bulk update and ends in
' InternalClearAfterClose. All of these share the current batch field, the polling countdown and
' the two message and retry flags below.
Imports Galtarix.Capture.Mailroom.BatchData
Imports Galtarix.Capture.Mailroom.Common
Imports Galtarix.Capture.Mailroom.Common.Logging
Imports Galtarix.Mailroom.Common
Imports Galtarix.Mailroom.Reporting
Imports Galtarix.Mailroom.Reporting.Session
Imports Galtarix.Mailroom.Logger
Imports Galtarix.Capture.BatchData
Imports Galtarix.Capture.SDK.CustomModule
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Cascade.Image
Imports System.IO
Imports Galtarix.Mailroom.ClientLogic

''' <summary>
''' Module to handle batches
''' </summary>
Friend Module modBatch

#Region " Module-wide variables "

    ''' <summary>
    ''' Countdown in seconds, seeded from BatchSettings.PollIntervall each time the polling timer is
    ''' armed here with a 1000 ms interval; this module only sets it.
    ''' </summary>
    Private m_nRemainingSeconds As Integer
    ''' <summary>
    ''' The open batch, or Nothing when no batch is loaded. It is declared WithEvents so its Log
    ''' event reaches BatchLogging. It is only replaced through the MailroomBatch property, so the
    ''' previous instance is disposed first.
    ''' </summary>
    Private WithEvents m_oMailroomBatch As MailroomBatch
    ''' <summary>
    ''' True allows the "no waiting batches" message to be shown once; showing it sets this to
    ''' False. SuspendBatch and CloseBatch set it back to True, so the message appears at most once
    ''' between two batch closings.
    ''' </summary>
    Private m_bMsgNoWaitingBatches As Boolean = True
    ''' <summary>
    ''' Re-entrancy guard for InternalOpenNextBatch. It is True only while the single retry call is
    ''' running, which keeps the retry from recursing further.
    ''' </summary>
    Private m_bOpenNextBatch As Boolean = False

#End Region

#Region " Events "

    ''' <summary>
    ''' Relays each log entry raised by the current batch into the batch log and keeps its
    ''' show-on-UI flag.
    ''' </summary>
    Private Sub m_oMailroomBatch_Log(ByVal logLevel As LogLevels, ByVal strFunction As String, ByVal strError As String, ByVal bShowOnUi As Boolean) Handles m_oMailroomBatch.Log
        BatchLogging.Log(logLevel, strFunction, strError, 0, bShowOnUi)
    End Sub

#End Region

#Region " Public module-wide properties "

    Public Property MsgNoWaitingBatches() As Boolean
        Get
            Return m_bMsgNoWaitingBatches
        End Get
        Set(ByVal bMsgNoWaitingBatches As Boolean)
            m_bMsgNoWaitingBatches = bMsgNoWaitingBatches
        End Set
    End Property

    ''' <summary>
    ''' The setter disposes the batch it holds before storing the new value. Assigning Nothing
    ''' therefore both releases and clears the current batch, and InternalClearAfterClose and
    ''' InternalCloseBatchNoBatchClose rely on this.
    ''' </summary>
    Public Property MailroomBatch() As MailroomBatch
        Get
            Return m_oMailroomBatch
        End Get
        Set(ByVal mailroomBatch As MailroomBatch)

            If Not m_oMailroomBatch Is Nothing Then
                m_oMailroomBatch.Dispose()
            End If

            m_oMailroomBatch = mailroomBatch
        End Set
    End Property

    Public Property RemainingSeconds() As Integer
        Get
            RemainingSeconds = m_nRemainingSeconds
        End Get
        Set(ByVal Value As Integer)
            m_nRemainingSeconds = Value
        End Set
    End Property

#End Region

#Region " Public module-wide methods "
    ''' <summary>
    ''' This method contains the functionality of suspend batch
    ''' </summary>
    ''' <param name="isWindowsShutdown">
    ''' This shows the caller of this Method
    ''' True value shows the request is made from Windows Shutdown
    ''' and False value shows the request is made from Suspend batch
    ''' Button/Menu option
    ''' </param>
    Friend Sub SuspendBatch(ByVal isWindowsShutdown As Boolean)

        BatchLogging.Log(LogLevels.Trace, "modBatch.SuspendBatch", "START Suspend batch")

        ' With no batch open there is nothing to suspend, so the method returns without prompting
        ' and without opening another batch.
        If m_oMailroomBatch Is Nothing Then
            BatchLogging.Log(LogLevels.Trace, "modBatch.SuspendBatch", "END   Suspend batch")
            Return
        End If

        ' At Windows shutdown no save prompt is shown and unsaved document edits are not saved, so
        ' the shutdown never waits for user input.
        If Main.m_ofrmVerification.CtlVerification1.Modified And Not isWindowsShutdown Then
            ' SaveCurrentDocument returns False only when the user picks Cancel in the save
            ' prompt. The suspend is then abandoned and the batch stays open.
            If SaveCurrentDocument(False) = False Then
                BatchLogging.Log(LogLevels.Trace, "modBatch.SuspendBatch", "END   Suspend batch")
                Return
            End If
        End If

        ' The root folder has its own Modified flag, separate from the document control's, so
        ' folder-level changes are written even when no document was edited.
        If MailroomBatch.XRootFolder.Modified And Not isWindowsShutdown Then
            MailroomBatch.SaveXRootFolder(MailroomBatch.XRootFolder)
        End If

        Dim suspendAnswer As DialogResult
        ' Shutdown counts as an implicit Yes; otherwise the user confirms the suspend.
        If isWindowsShutdown Then
            suspendAnswer = DialogResult.Yes
        Else
            suspendAnswer = MessageBox.Show(My.Resources.modBatch_lng.Msg_Question_AskSuspend, Main._oem.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        End If

        If suspendAnswer <> DialogResult.Yes Then
            BatchLogging.Log(LogLevels.Trace, "modBatch.SuspendBatch", "END   Suspend batch")
            Return
        End If

        Dim sErrMsg As String = String.Empty

        Try
            ' The script may veto the suspend. If the script event throws, the batch is not kept
            ' open: the exception text is kept in sErrMsg and the batch is rejected with that text
            ' further down.
            If InteractiveClosingCanceled(CscBatchCloseMode.Suspend) Then
                BatchLogging.Log(LogLevels.Trace, "modBatch.SuspendBatch", "END   Suspend batch")
                Return
            End If
        Catch ex As Exception
            BatchLogging.Log(LogLevels.Errors, "modBatch.SuspendBatch", String.Format("Error: {0}", ex.Message))
            MessageBox.Show(ex.Message, Main._oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            sErrMsg = ex.Message
        End Try

        ' An empty sErrMsg means the script neither vetoed nor failed, so the batch is suspended;
        ' otherwise it is rejected with the script's error text.
        If String.IsNullOrEmpty(sErrMsg) Then
            InternalSuspendBatch(isWindowsShutdown)
        Else
            InternalRejectBatch(sErrMsg)
        End If

        ' in case that application is shutting down no further
        ' Action is needed
        If Not isWindowsShutdown Then
            ' After an interactive suspend the next batch is loaded right away. During shutdown
            ' this step is skipped so the application can end.
            InternalOpenNextBatch()
        End If

        ' Allows the "no waiting batches" message to be shown again for the next search.
        MsgNoWaitingBatches = True

        BatchLogging.Log(LogLevels.Trace, "modBatch.SuspendBatch", "END   Suspend batch")

    End Sub

    Friend Sub OpenBatch()

        BatchLogging.Log(LogLevels.Trace, "modBatch.OpenBatch", "START Open batch")

        Try

            ' The current batch is closed first, which may show prompts. A False result means the
            ' user kept it open, so no new batch is selected. openNextBatch is False, so
            ' CloseBatch only resets the view instead of opening a batch by itself.
            If Not CloseBatch(False, False) Then
                BatchLogging.Log(LogLevels.Trace, "modBatch.OpenBatch", "END   Open batch")
                Return
            End If

            ' Polling is stopped so the timer cannot start an automatic open while the selection
            ' dialog is up.
            Main.m_ofrmVerification.TimerPolling.Enabled = False
            Main.m_ofrmVerification.SetStatusbarInfoMessage("")

            Try
                Main.BatchManager.BatchSelect(Main._oem.MsgBoxTitle)
            Catch ex As Exception
                BatchLogging.Log(LogLevels.Errors, "modBatch.OpenBatch", String.Format("Error: {0}", ex.Message))

                Dim sMessage As String = ""

                ' The legacy Err object is filled when the exception is caught, and this one error
                ' number gets the localized batch-deleted text instead of the raw exception
                ' message.
                If Err.Number = -2147220732 Then
                    'The current batch was deleted.
                    sMessage = My.Resources.modBatch_lng.Msg_Err_BatchDeleted
                Else
                    sMessage = ex.Message
                End If
                MessageBox.Show(sMessage, Main._oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        Catch ex As Exception
            ' Catches failures from CloseBatch or the timer and status-bar calls. Execution still
            ' continues to InitBatch below.
            MessageBox.Show(ex.Message, Main._oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        ' Runs even when selection failed or was dismissed. With no active batch, InitBatch resets
        ' the view to the empty state and returns False.
        Dim bInitSuccessful As Boolean = InitBatch(Main.BatchManager.ActiveBatch)

        If Main.m_ofrmVerification.BatchSettings.PollToOpenBatch Then
            If Main.m_ofrmVerification.BatchSettings.OpenNextBatchAutomatically Then

                ' Polling restarts only when both polling and automatic opening are on and nothing
                ' usable was loaded. For example, with PollIntervall 30 the timer ticks every
                ' second and RemainingSeconds starts at 30.
                If Main.BatchManager.ActiveBatch Is Nothing OrElse Not bInitSuccessful Then
                    RemainingSeconds = Main.m_ofrmVerification.BatchSettings.PollIntervall
                    Main.m_ofrmVerification.TimerPolling.Interval = 1000
                    Main.m_ofrmVerification.TimerPolling.Enabled = True
                End If

            End If
        End If

        BatchLogging.Log(LogLevels.Trace, "modBatch.OpenBatch", "END   Open batch")
    End Sub

    ''' <summary>
    ''' Returns False when the batch stays open (save canceled, user declined, script veto) and True
    ''' otherwise, including when no batch was open. isApplicationClosing skips the follow-up of
    ''' opening or resetting.
    ''' </summary>
    Friend Function CloseBatch(ByVal isApplicationClosing As Boolean, ByVal openNextBatch As Boolean) As Boolean

        BatchLogging.Log(LogLevels.Trace, "modBatch.CloseBatch", "START Close batch")

        If m_oMailroomBatch Is Nothing Then
            BatchLogging.Log(LogLevels.Trace, "modBatch.CloseBatch", "END   Close batch")
            Return True
        End If

        ' Unsaved document edits are saved first, with the usual confirmation. Canceling that
        ' prompt aborts the close.
        If Main.m_ofrmVerification.CtlVerification1.Modified Then
            If SaveCurrentDocument(False) = False Then
                BatchLogging.Log(LogLevels.Trace, "modBatch.CloseBatch", "END   Close batch")
                Return False
            End If
        End If

        ' After the root folder is saved, each folder object is given the Verified state of its
        ' folder data. The loop is 1-based and inclusive, so a batch with 3 folders visits indexes
        ' 1, 2 and 3. Deleted folders are skipped.
        If MailroomBatch.XRootFolder.Modified Then
            MailroomBatch.SaveXRootFolder(MailroomBatch.XRootFolder)

            ' Update the folder Verified state in the relational database
            For nFolderIndex As Integer = 1 To m_oMailroomBatch.TotalACFolderCount
                Dim oMailroomFolder As MailroomFolder = DirectCast(m_oMailroomBatch.GetIndexedACFolder(nFolderIndex), MailroomFolder)

                If Not oMailroomFolder.IsDeleted Then
                    oMailroomFolder.IsVerified = oMailroomFolder.XFolder.Verified
                End If
            Next
        End If

        Dim bCloseBatch As Boolean = False
        Dim bRejectBatchForQC As Boolean = False
        Dim bSuspendBatch As Boolean = False
        Dim bDoNotCloseBatch As Boolean = False

        ' Decision tree that sets exactly one of the four flags above. With partial batch release,
        ' any document not yet verified (the count is taken with True) means the batch can only be
        ' suspended; a fully verified batch may be finished.
        If MailroomBatch.PartialBatchReleaseResolved Then
            Dim bAllVerified As Boolean = (MailroomBatch.NotVerifiedDocumentCount(True) = 0)
            If Not bAllVerified Then
                If MessageBox.Show(My.Resources.modBatch_lng.Msg_Question_MustSuspend, Main._oem.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    bSuspendBatch = True
                Else
                    bDoNotCloseBatch = True
                End If
            Else
                ' Only the ConfirmBatchClosing setting decides whether finishing needs a Yes;
                ' without it the batch finishes silently.
                If Main.m_ofrmVerification.BatchSettings.ConfirmBatchClosing Then
                    If MessageBox.Show(My.Resources.modBatch_lng.Msg_Question_CloseBatch, Main._oem.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        bCloseBatch = True
                    Else
                        bDoNotCloseBatch = True
                    End If
                Else
                    bCloseBatch = True
                End If
            End If

        Else 'not Partial Batch Release
            ' Rejected documents are checked before rejected pages, so a batch with both shows
            ' only the document message. OK sends the batch to QC as a reject, and Cancel keeps it
            ' open.
            If MailroomBatch.RejectedDocumentCount > 0 Then
                If MessageBox.Show(My.Resources.modBatch_lng.InfoBatchSendToQC_RejectedDocs, Main._oem.MsgBoxTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                    bRejectBatchForQC = True
                Else
                    bDoNotCloseBatch = True
                End If

            ElseIf MailroomBatch.RejectedPageCount > 0 Then
                If MessageBox.Show(My.Resources.modBatch_lng.InfoBatchSendToQC_RejectedPages, Main._oem.MsgBoxTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                    bRejectBatchForQC = True
                Else
                    bDoNotCloseBatch = True
                End If

            Else
                ' With no rejects, an unverified root folder leaves only the choice between
                ' suspending the batch and keeping it open.
                If Not MailroomBatch.XRootFolder.Verified Then
                    If MessageBox.Show(My.Resources.modBatch_lng.Msg_Question_MustSuspend, Main._oem.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        bSuspendBatch = True
                    Else
                        bDoNotCloseBatch = True
                    End If
                Else
                    ' The confirmation is asked only when the setting is on and the batch has at
                    ' least one document. For example, with ConfirmBatchClosing True and
                    ' ACDocumentCount 0 the batch finishes with no dialog.
                    If Main.m_ofrmVerification.BatchSettings.ConfirmBatchClosing And (MailroomBatch.ACDocumentCount > 0) Then
                        If MessageBox.Show(My.Resources.modBatch_lng.Msg_Question_CloseBatch, Main._oem.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            bCloseBatch = True
                        Else
                            bDoNotCloseBatch = True
                        End If

                    Else
                        bCloseBatch = True
                    End If
                End If
            End If
        End If

        ' Keeping the batch open returns False at once. Nothing has been closed at this point,
        ' although saves made above remain.
        If bDoNotCloseBatch Then

            BatchLogging.Log(LogLevels.Trace, "modBatch.CloseBatch", "END   Close batch")
            Return False

        Else
            ' Because the tree set exactly one flag, exactly one mode is assigned here: Finish,
            ' Suspend or Reject.
            Dim batchClosingMode As CscBatchCloseMode
            If bCloseBatch Then
                batchClosingMode = CscBatchCloseMode.Finish

            ElseIf bSuspendBatch Then
                batchClosingMode = CscBatchCloseMode.Suspend

            ElseIf bRejectBatchForQC Then
                batchClosingMode = CscBatchCloseMode.Reject

            End If

            'Ask to cancel closing
            Dim sErrMsg As String = String.Empty

            Try
                ' A script veto returns False with the batch still open. If the script event
                ' throws, the chosen mode is overridden so the batch is rejected with the
                ' exception text.
                If InteractiveClosingCanceled(batchClosingMode) Then
                    BatchLogging.Log(LogLevels.Trace, "modBatch.CloseBatch", "END   Close batch")
                    Return False
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, Main._oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                sErrMsg = ex.Message
                bRejectBatchForQC = True
                bCloseBatch = False
                bSuspendBatch = False
            End Try

            ' Each handler ends by clearing the GUI and disposing the batch. If
            ' TerminateOnCloseBatch is set, it also closes the form.
            If bCloseBatch Then
                InternalCloseBatch()

            ElseIf bSuspendBatch Then
                InternalSuspendBatch(False)
            ElseIf bRejectBatchForQC Then
                InternalRejectBatch(sErrMsg)
            End If

        End If

        ' When the application is closing, no further batch is opened and the view is not reset.
        If isApplicationClosing Then
            BatchLogging.Log(LogLevels.Trace, "modBatch.CloseBatch", "END   Close batch")
            Return True
        End If

        ' Either the next batch is loaded, or the view is reset to the empty "no batch" state.
        If openNextBatch Then
            InternalOpenNextBatch()
        Else
            InitBatch(Nothing)
        End If

        ' Allows the "no waiting batches" message to be shown again for the next search.
        MsgNoWaitingBatches = True

        BatchLogging.Log(LogLevels.Trace, "modBatch.CloseBatch", "END   Close batch")
        Return True

    End Function
    ''' <summary>
    ''' Clears the Batch and GUI after Close Functionality
    ''' </summary>
    Friend Sub InternalClearAfterClose()

        BatchLogging.Log(LogLevels.Trace, "modBatch.InternalClearAfterClose", "Internal clear after close")

        'The next lines must be executed before the batch is closed!
        Main.m_ofrmVerification.SetStatusbarInfoMessage("")
        ' The batch-related status bar entries and the tree view are cleared while the batch
        ' object still exists.
        Main.m_ofrmVerification.StatusbarClearBatchInfo()
        Main.m_ofrmVerification.BatchView1.ClearBatch()

        ' The property setter disposes the batch and leaves the field as Nothing.
        MailroomBatch = Nothing

        ' Drops the document from the verification control so it no longer refers to the released
        ' batch.
        Main.m_ofrmVerification.CtlVerification1.RemoveCurrentDocument()
        ' An open script window is closed too. Script is treated both as a Control, to read
        ' Visible, and as a Form, to close it.
        If ((Main.m_ofrmVerification.Script IsNot Nothing) AndAlso (DirectCast(Main.m_ofrmVerification.Script, Control).Visible)) Then
            DirectCast(Main.m_ofrmVerification.Script, Form).Close()
        End If
        ' Forces a full collection and waits for pending finalizers, so objects released above are
        ' finalized before batch logging ends.
        System.GC.Collect()
        System.GC.WaitForPendingFinalizers()

        ' Batch logging ends last, so the clearing steps above are still written to the batch's
        ' log.
        BatchLogging.EndBatchLogging(Main._oem.OemVerification)
    End Sub
    ''' <summary>
    ''' Method to handle the reject of a batch in an error case
    ''' </summary>
    ''' <param name="sErrMsg">Contains the error information</param>
    Friend Sub InternalRejectBatchErrorCase(Optional ByVal sErrMsg As String = "")

        BatchLogging.Log(LogLevels.Trace, "modBatch.InternalRejectBatchErrorCase", "START Internal Reject batch error case")
        BatchLogging.Log(LogLevels.Info, "modBatch.InternalRejectBatchErrorCase", String.Format(My.Resources.modBatch_lng.Info_RejectBatch, sErrMsg))

        ' Rejects through the batch object without raising the script close events or running a
        ' reporting bulk update. InitBatch uses this for batches that failed before they were
        ' fully opened.
        MailroomBatch.RejectBatchErrorCase(Main.BatchManager, m_oMailroomBatch.PartialBatchReleaseResolved, sErrMsg)

        ' because we do not need to fire the closing events we simply do an Internal_ClearAfterClose
        InternalClearAfterClose()

        BatchLogging.Log(LogLevels.Trace, "modBatch.InternalRejectBatchErrorCase", "END   Internal Reject batch error case")
    End Sub

    ''' <summary>
    ''' Rejects an opened batch with the full close sequence. It starts a reporting bulk update,
    ''' raises the script close event in Reject mode, ends the bulk update, rejects the batch and
    ''' closes its reporting session in the error state.
    ''' </summary>
    Friend Sub InternalRejectBatch(Optional ByVal sErrMsg As String = "")

        BatchLogging.Log(LogLevels.Trace, "modBatch.InternalRejectBatch", "START Internal Reject batch")
        BatchLogging.Log(LogLevels.Info, "modBatch.InternalRejectBatch", String.Format(My.Resources.modBatch_lng.Info_RejectBatch, sErrMsg))

        ' The same variable is passed to the close event, then to EndBulkUpdate and RejectBatch,
        ' so all three see the same change record.
        Dim oModifiedInfo As ModifiedInfo = Nothing
        Try
            Main.ReportingSession.StartBulkUpdate(ItemSource.Buffer, False)

            ' first we must make sure to close all not verified folders
            ' this is an EXTREMELY UGLY call since it will cause that the actual folder properties will be
            ' permanent replicated in SQL table MailroomFolder
            modMain.RaiseEventBatchClose(Main.m_ofrmVerification.Project, m_oMailroomBatch.XRootFolder, oModifiedInfo, True, True, CscBatchCloseMode.Reject)

            ' The bulk update has to end before the batch is rejected, so the reporting side has
            ' the changes from the close event first.
            Main.ReportingSession.EndBulkUpdate(ItemSource.Buffer, m_oMailroomBatch.XRootFolder, oModifiedInfo)

            m_oMailroomBatch.RejectBatch(Main.BatchManager, oModifiedInfo, sErrMsg)

            Main.ReportingSession.CloseBatch(m_oMailroomBatch.XRootFolder, Reporting.Integration.BatchState.E_DB_STATE_ERROR)

        Catch ex As Exception
            ' On any failure the bulk update and the reporting session are still ended. The batch
            ' is then closed in the manager in the error state with the exception text.
            MessageBox.Show(ex.Message, Main._oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            BatchLogging.Log(LogLevels.Errors, "modBatch.InternalRejectBatch", ex.Message)
            Main.ReportingSession.EndBulkUpdate(ItemSource.Buffer, m_oMailroomBatch.XRootFolder, oModifiedInfo)
            Main.ReportingSession.CloseBatch(m_oMailroomBatch.XRootFolder, Reporting.Integration.BatchState.E_DB_STATE_ERROR)
            'Reject it
            Main.BatchManager.BatchClose(m_oMailroomBatch.PartialBatchReleaseResolved, DorvolinDbState.DORVOLIN_DB_ERROR, 0, ex.Message)
        Finally
            ' Runs on both success and failure: user settings are stored, the GUI and batch are
            ' cleared, and with TerminateOnCloseBatch the form closes after the view is reset.
            Main.m_ofrmVerification.UpdateUserSettingsObject()
            InternalClearAfterClose()
            If Main.m_ofrmVerification.TerminateOnCloseBatch Then
                InitBatch(Nothing)
                Main.m_ofrmVerification.Close()
            End If
        End Try

        BatchLogging.Log(LogLevels.Trace, "modBatch.InternalRejectBatch", "END   Internal Reject batch")
    End Sub

    Friend Sub InternalSuspendBatch(ByVal isWindowsShutdown As Boolean)

        BatchLogging.Log(LogLevels.Trace, "modBatch.InternalSuspendBatch", "START Internal Suspend batch")

        Main.m_ofrmVerification.SetStatusbarInfoMessage(My.Resources.modBatch_lng.STB_CloseBatch)
        BatchLogging.Log(LogLevels.Info, "InternalSuspendBatch", My.Resources.modBatch_lng.Info_SuspendBatch)

        Dim oModifiedInfo As ModifiedInfo = Nothing
        ' At Windows shutdown both check flags of the close event are passed as False; otherwise
        ' both are True.
        Dim checkResolved As Boolean = True
        If isWindowsShutdown Then
            checkResolved = False
        End If
        Try
            Main.ReportingSession.StartBulkUpdate(ItemSource.Buffer, False)

            ' first we must make sure to close all not verified folders
            ' this is an EXTREMELY UGLY call since it will cause that the actual folder properties will be
            ' permanent replicated in SQL table MailroomFolder
            modMain.RaiseEventBatchClose(Main.m_ofrmVerification.Project, m_oMailroomBatch.XRootFolder, oModifiedInfo, checkResolved, checkResolved, CscBatchCloseMode.Suspend)

            Main.ReportingSession.EndBulkUpdate(ItemSource.Buffer, m_oMailroomBatch.XRootFolder, oModifiedInfo)

            ' Suspends through the batch object with the change record from the close event, then
            ' marks the reporting session as suspended.
            m_oMailroomBatch.SuspendBatch(Main.BatchManager, oModifiedInfo)
            ' set the reporting session BatchState
            Main.ReportingSession.CloseBatch(m_oMailroomBatch.XRootFolder, Reporting.Integration.BatchState.E_DB_STATE_SUSPENDED)

        Catch ex As Exception
            ' A failed suspend is not retried as a suspend. The batch is closed in the manager in
            ' the error state with the exception text.
            MessageBox.Show(ex.Message, Main._oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            BatchLogging.Log(LogLevels.Errors, "modBatch.InternalSuspendBatch", ex.Message)
            Main.ReportingSession.EndBulkUpdate(ItemSource.Buffer, m_oMailroomBatch.XRootFolder, oModifiedInfo)
            Main.ReportingSession.CloseBatch(m_oMailroomBatch.XRootFolder, Reporting.Integration.BatchState.E_DB_STATE_ERROR)
            'Reject it
            Main.BatchManager.BatchClose(m_oMailroomBatch.PartialBatchReleaseResolved, DorvolinDbState.DORVOLIN_DB_ERROR, 0, ex.Message)
        Finally
            Main.m_ofrmVerification.UpdateUserSettingsObject()
            InternalClearAfterClose()
            If Main.m_ofrmVerification.TerminateOnCloseBatch Then
                InitBatch(Nothing)
                Main.m_ofrmVerification.Close()
            End If
        End Try

        BatchLogging.Log(LogLevels.Trace, "modBatch.InternalSuspendBatch", "END   Internal Suspend batch")

    End Sub

    ''' <summary>
    ''' Closes the batch in the manager in the verified state without script events or reporting,
    ''' then disposes it. Callers have to clear the GUI themselves, as InitBatch does for a batch
    ''' with no documents.
    ''' </summary>
    Friend Sub InternalCloseBatchNoBatchClose(ByVal sMessage As String)

        BatchLogging.Log(LogLevels.Trace, "modBatch.InternalCloseBatchNoBatchClose", "Internal close batch without firing closing events")

        Main.m_ofrmVerification.SetStatusbarInfoMessage(My.Resources.modBatch_lng.STB_CloseBatch)

        ' Close batch without firing batch closing events!
        Main.BatchManager.BatchClose(m_oMailroomBatch.PartialBatchReleaseResolved, DorvolinDbState.DORVOLIN_DB_VERIFIED, 0, sMessage)

        MailroomBatch = Nothing
    End Sub

    Friend Sub InternalCloseBatch()

        BatchLogging.Log(LogLevels.Trace, "modBatch.InternalCloseBatch", "START Internal close batch")

        Main.m_ofrmVerification.SetStatusbarInfoMessage(My.Resources.modBatch_lng.STB_CloseBatch)
        BatchLogging.Log(LogLevels.Info, "modBatch.InternalCloseBatch", My.Resources.modBatch_lng.Info_CloseBatch)

        Dim oModifiedInfo As ModifiedInfo
        oModifiedInfo = Nothing

        Try
            ' Same bracket as reject and suspend: bulk update start, close event in Finish mode,
            ' bulk update end. Only after that is the batch closed through its own object.
            Main.ReportingSession.StartBulkUpdate(ItemSource.Buffer, False)
            modMain.RaiseEventBatchClose(Main.m_ofrmVerification.Project, m_oMailroomBatch.XRootFolder, oModifiedInfo, True, True, CscBatchCloseMode.Finish)
            Main.ReportingSession.EndBulkUpdate(ItemSource.Buffer, m_oMailroomBatch.XRootFolder, oModifiedInfo)

            Dim bWasStartedTwice As Boolean
            ' bWasStartedTwice comes back from the batch's CloseBatch call. True records the
            ' reporting state as deleted instead of closed.
            m_oMailroomBatch.CloseBatch(Main.BatchManager, oModifiedInfo, bWasStartedTwice)
            If bWasStartedTwice = False Then
                Main.ReportingSession.CloseBatch(m_oMailroomBatch.XRootFolder, Reporting.Integration.BatchState.E_DB_STATE_CLOSED)
            Else
                Main.ReportingSession.CloseBatch(m_oMailroomBatch.XRootFolder, Reporting.Integration.BatchState.E_DB_STATE_DELETED)
            End If
        Catch ex As Exception
            ' A failed finish is turned into an error-state close in the manager, after the
            ' reporting bulk update and session are ended.
            MessageBox.Show(ex.Message, Main._oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            BatchLogging.Log(LogLevels.Errors, "modBatch.InternalCloseBatch", ex.Message)
            Main.ReportingSession.EndBulkUpdate(ItemSource.Buffer, m_oMailroomBatch.XRootFolder, oModifiedInfo)
            Main.ReportingSession.CloseBatch(m_oMailroomBatch.XRootFolder, Reporting.Integration.BatchState.E_DB_STATE_ERROR)

            'Reject it
            Main.BatchManager.BatchClose(m_oMailroomBatch.PartialBatchReleaseResolved, DorvolinDbState.DORVOLIN_DB_ERROR, 0, ex.Message)

        Finally
            ' Always stores user settings and clears the batch. With TerminateOnCloseBatch the
            ' view is reset and the form closes.
            Main.m_ofrmVerification.UpdateUserSettingsObject()
            InternalClearAfterClose()
            If Main.m_ofrmVerification.TerminateOnCloseBatch Then
                InitBatch(Nothing)
                Main.m_ofrmVerification.Close()
            End If
        End Try

        BatchLogging.Log(LogLevels.Trace, "modBatch.InternalCloseBatch", "END   Internal close batch")
    End Sub

    ''' <summary>
    ''' Returns True only when InitBatch reports a usable batch. Otherwise, depending on the
    ''' settings, it arms polling or shows the "no waiting batches" message at most once.
    ''' </summary>
    Friend Function InternalOpenNextBatch() As Boolean

        BatchLogging.Log(LogLevels.Trace, "modBatch.InternalOpenNextBatch", "START Internal open next batch")

        Dim bHasBeenApplicationTerminated As Boolean = False

        Try
            ' In terminate-on-close mode no new batch is fetched: the view is reset and the form
            ' closes.
            If Main.m_ofrmVerification.TerminateOnCloseBatch Then
                InitBatch(Nothing)
                Main.m_ofrmVerification.Close()
                BatchLogging.Log(LogLevels.Trace, "modBatch.InternalOpenNextBatch", "END   Internal open next batch")
                Return False
            End If

            ' Init batch view using no batch to empty the view
            ' Inform the user about current state of processing
            InitBatch(Nothing, My.Resources.modBatch_lng.TreeInfo_Loading)

            If Main.m_ofrmVerification.BatchSettings.OpenNextBatchAutomatically Then
                ' Automatic mode asks the manager for the next batch. Errors are shown, and the
                ' flag set in the catch block is used below.
                Main.m_ofrmVerification.SetStatusbarInfoMessage(My.Resources.modBatch_lng.STB_OpenBatch)

                Try
                    ' when this call is valid, the current thread will be delayed until the active document
                    ' is changed, in this case we need to start processing the partially loaded batch and display it
                    ' to the end user

                    Main.BatchManager.BatchOpenNext()
                Catch ex As Exception

                    BatchLogging.Log(LogLevels.Errors, "modBatch.InternalOpenNextBatch", String.Format("Error: {0}", ex.Message))
                    MessageBox.Show(ex.Message, Main._oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    bHasBeenApplicationTerminated = True

                End Try
                ' Whatever BatchOpenNext did, InitBatch decides the outcome from the manager's
                ' ActiveBatch. Nothing there resets the view and gives False.
                Main.m_ofrmVerification.SetStatusbarInfoMessage("")

                Dim bHasBatchToOpen As Boolean
                ' The third argument receives InitBatch's license-error flag. It is True only when
                ' the project's license check failed.
                If InitBatch(Main.BatchManager.ActiveBatch, "", bHasBatchToOpen) Then
                    BatchLogging.Log(LogLevels.Trace, "modBatch.InternalOpenNextBatch", "END   Internal open next batch")
                    Return True

                Else ' check flags for open next batch
                    If Main.m_ofrmVerification.BatchSettings.OpenNextBatchAutomatically Then
                        ' Retries once. The first failure sets the guard and calls this method
                        ' again, and the nested call cannot retry because the guard is set. For
                        ' example, if both attempts find no batch, the outer call then arms
                        ' polling or shows the message.
                        If Not m_bOpenNextBatch Then
                            m_bOpenNextBatch = True
                            Dim bRetryOpened As Boolean = InternalOpenNextBatch()
                            m_bOpenNextBatch = False
                            If bRetryOpened = False Then

                                ' Polling, when enabled, takes priority over the message. The
                                ' message is shown only while m_bMsgNoWaitingBatches is True and
                                ' then switches itself off.
                                If Main.m_ofrmVerification.BatchSettings.PollToOpenBatch Then
                                    RemainingSeconds = Main.m_ofrmVerification.BatchSettings.PollIntervall
                                    Main.m_ofrmVerification.TimerPolling.Interval = 1000
                                    Main.m_ofrmVerification.TimerPolling.Enabled = True
                                ElseIf m_bMsgNoWaitingBatches Then
                                    MsgBox(My.Resources.modBatch_lng.Msg_Info_NoWaitingBatches, vbInformation, Main._oem.MsgBoxTitle)
                                    m_bMsgNoWaitingBatches = False
                                End If
                            End If
                        End If

                    ElseIf (Not bHasBatchToOpen) And (Not bHasBeenApplicationTerminated) Then
                        If m_bMsgNoWaitingBatches Then
                            MsgBox(My.Resources.modBatch_lng.Msg_Info_NoWaitingBatches, vbInformation, Main._oem.MsgBoxTitle)
                            m_bMsgNoWaitingBatches = False
                        End If
                    End If
                    BatchLogging.Log(LogLevels.Trace, "modBatch.InternalOpenNextBatch", "END   Internal open next batch")
                    Return False

                End If
            Else ' not Main.m_ofrmVerification.BATCHSETTINGS.OPENNEXTBATCHAUTOMATICALLY
                ' Manual mode shows the batch selection. A selection error is reported, and
                ' InitBatch below then decides from whatever batch is active.
                Try
                    ' this is the default processing, the current thread is delayed until a next batch is available
                    Main.BatchManager.BatchSelect(Main._oem.MsgBoxTitle)
                Catch ex As Exception
                    BatchLogging.Log(LogLevels.Errors, "modBatch.InternalOpenNextBatch", String.Format("Error: {0}", ex.Message))
                    Dim sMessage As String = ""

                    ' The legacy Err object is filled when the exception is caught, and this one
                    ' error number gets the localized batch-deleted text.
                    If Err.Number = -2147220732 Then
                        'The current batch was deleted.
                        sMessage = My.Resources.modBatch_lng.Msg_Err_BatchDeleted
                    Else
                        sMessage = ex.Message
                    End If
                    MessageBox.Show(sMessage, Main._oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
                BatchLogging.Log(LogLevels.Trace, "modBatch.InternalOpenNextBatch", "END   Internal open next batch")

                ' The result is InitBatch's: True only for a batch that was fully prepared.
                Return InitBatch(Main.BatchManager.ActiveBatch)
            End If

        Catch ex As Exception
            ' Any unexpected failure in this routine is shown and logged and reported as False,
            ' with no polling armed.
            BatchLogging.Log(LogLevels.Errors, "modBatch.InternalOpenNextBatch", String.Format("Error: {0}", ex.Message))
            MessageBox.Show(ex.Message, Main._oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            BatchLogging.Log(LogLevels.Trace, "modBatch.InternalOpenNextBatch", "END   Internal open next batch")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Default value for the parameter sInfo is an empty string.
    ''' Default value for the bLicError flag is FALSE.
    ''' </summary>
    Friend Function InitBatch(ByVal oActiveBatch As IBatch, Optional ByVal sInfo As String = "", Optional ByRef bLicError As Boolean = False) As Boolean

        BatchLogging.Log(LogLevels.Trace, "modBatch.InitBatch", "START Initialize batch")

        ' Nothing means "show the empty state". Batch logging ends, the plain title is restored,
        ' the GUI is disabled with sInfo (or the default no-waiting-batches text when sInfo is
        ' empty), and the result is False. The rest of this module relies on this for resetting
        ' the view.
        If oActiveBatch Is Nothing Then
            BatchLogging.EndBatchLogging(Main._oem.OemVerification)
            Main.m_ofrmVerification.Text = Main._oem.MsgBoxTitle
            If Len(sInfo) = 0 Then
                sInfo = My.Resources.modBatch_lng.TreeInfo_NoWaitingBatches
            End If
            Main.m_ofrmVerification.InitGUI(False, sInfo)
            BatchLogging.Log(LogLevels.Trace, "modBatch.InitBatch", "END   Initialize batch")
            Return False
        End If

        ' Assigning through the property disposes any previous batch before the new wrapper takes
        ' its place.
        MailroomBatch = New MailroomBatch(Main.LicenseProvider, _
                                          oActiveBatch, _
                                          MailroomBatch.eModuleType.Verification, _
                                          False, _
                                          Main.ReportingSession)
        'Check if eDocuments are supported
        Dim sSupportedEDocuments As String = ""
        ' If the batch holds document types that are not supported, it is rejected right away with
        ' the returned detail. The user is then asked whether to try the next batch, with No as
        ' the default button, unless the form terminates on close.
        If MailroomBatch.CheckForSupportedEDocuments(sSupportedEDocuments) = False Then
            sSupportedEDocuments = My.Resources.modBatch_lng.Msg_Error_Loading & Environment.NewLine & sSupportedEDocuments
            MessageBox.Show(sSupportedEDocuments, Main._oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)

            ' Reject this batch.
            InternalRejectBatchErrorCase(sSupportedEDocuments)

            ' to reset the batsview state to ZERO Batches
            InitBatch(Nothing)
            If Main.m_ofrmVerification.TerminateOnCloseBatch Then
                BatchLogging.Log(LogLevels.Info, "InitBatch", My.Resources.modBatch_lng.Info_ApplicationTerminated)
                Main.m_ofrmVerification.Close()
                BatchLogging.Log(LogLevels.Trace, "modBatch.InitBatch", "END   Initialize batch")
                Return False
            End If

            If MessageBox.Show(My.Resources.modBatch_lng.Msg_Question_TryOpenNextBatch2, Main._oem.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                Return InternalOpenNextBatch()
            Else
                BatchLogging.Log(LogLevels.Trace, "modBatch.InitBatch", "END   Initialize batch")
                Return False
            End If
        End If

        ' Batch logging starts only after that check passes. The log goes into a Log folder under
        ' the batch image path and is keyed by the batch's hex external ID.
        BatchLogging.StartBatchLogging(System.IO.Path.Combine(m_oMailroomBatch.BatchImagePath, "Log"), MailroomBatch.Hex_ExternalBatchID, 0, Main._oem.OemVerification)

        BatchLogging.Log(LogLevels.Trace, "modBatch.InitBatch", "New MailroomBatch")

        ' Set parameters for High Availability to enable for reliable File System.
        ' (Since after "new mailroom batch" the backend is known and the  Verification.eDocs can be checked)
        BatchLogging.Log(LogLevels.Info, "modBatch.InitBatch", "START Initialize HA Parameters")

        ' The retry settings come from the backend configuration, which is only known once the
        ' batch exists. They are applied globally here and copied to the batch view further down.
        Dim config = Backend.CaptureBackend.Default.Configuration
        Galtarix.Cascade.Extensions.HighAvailability.Initialize(config.ReliableFileSystem, config.MaxRetrySeconds, config.MillisecondsBetweenTries)

        BatchLogging.Log(LogLevels.Info, "modBatch.InitBatch", "END   Initialize HA Parameters")

        If config.ReliableFileSystem Then
            BatchLogging.Log(LogLevels.Info, "modBatch.InitBatch", "MaxRetrySeconds = " + config.MaxRetrySeconds.ToString)
            BatchLogging.Log(LogLevels.Info, "modBatch.InitBatch", "MilliSecondsBetweenTries = " + config.MillisecondsBetweenTries.ToString)
        End If

        ' The title is set here and set again after the project loads.
        Main.m_ofrmVerification.Text = m_oMailroomBatch.Name + " - " + Main._oem.MsgBoxTitle

        ' Reporting is switched off when the batch mapping suppresses it or the batch does not use
        ' reporting. This happens before any reporting call for the batch.
        If m_oMailroomBatch.BatchMapping.CSS_SuppressReporting OrElse Not MailroomBatch.UseReportingForBatch Then
            Main.ReportingSession.Disable()
        Else
            Main.ReportingSession.Enable()
        End If

        'Start logging
        BatchLogging.Log(LogLevels.Info, "modBatch.InitBatch", String.Format(My.Resources.modBatch_lng.Info_BatchOpened, m_oMailroomBatch.Name, Main._oem.ProductName))
        BatchLogging.Log(LogLevels.Info, "modBatch.InitBatch", String.Format(My.Resources.modBatch_lng.Info_PartialBatchRelease, m_oMailroomBatch.PartialBatchReleaseResolved.ToString))
        BatchLogging.Log(LogLevels.Trace, "modBatch.InitBatch", String.Format(My.Resources.modBatch_lng.Info_SuppressReporting, m_oMailroomBatch.BatchMapping.CSS_SuppressReporting.ToString))
        BatchLogging.Log(LogLevels.Trace, "modBatch.InitBatch", String.Format(My.Resources.modBatch_lng.Info_UseReportingForBatch, m_oMailroomBatch.UseReportingForBatch.ToString))

        Main.m_ofrmVerification.Cursor = Cursors.WaitCursor

        Main.m_ofrmVerification.SetStatusbarInfoMessage(My.Resources.modBatch_lng.STB_LoadProject)
        Dim sErrMsg As String = "" ' error description if any
        ' LoadProject puts its error text into sErrMsg. A failed load ends in the Else branch at
        ' the bottom, which closes the batch in the error state.
        If Main.m_ofrmVerification.LoadProject(m_oMailroomBatch, sErrMsg) Then
            BatchLogging.Log(LogLevels.Info, "modBatch.InitBatch", My.Resources.modBatch_lng.Info_ProjectLoaded)
            Main.m_ofrmVerification.Text = m_oMailroomBatch.Name + " - " + Main._oem.MsgBoxTitle

            ' Partial batch release together with foldering only logs a warning; loading
            ' continues.
            If MailroomBatch.PartialBatchReleaseResolved And m_oMailroomBatch.CascadeProject.FolderingEnabled Then
                BatchLogging.Log(LogLevels.Warning, "modBatch.InitBatch", My.Resources.modBatch_lng.Warning_PartialBatchRelease)
            End If

            ' A failed license check sets bLicError for the caller and rejects the batch without
            ' close events. It then either terminates or asks whether to open the next batch, with
            ' No as the default.
            If modLicensing.CheckLicense(Main.m_ofrmVerification.Project) = False Then
                BatchLogging.Log(LogLevels.Errors, "modBatch.InitBatch", My.Resources.modBatch_lng.STB_LoadingProjectFailedLicError)
                Main.m_ofrmVerification.SetStatusbarInfoMessage(My.Resources.modBatch_lng.STB_LoadingProjectFailedLicError)

                'Set the flag for license error
                bLicError = True

                '*******************************************************************************************
                'Reject this batch
                '*******************************************************************************************
                InternalRejectBatchErrorCase(My.Resources.modBatch_lng.Error_LoadingProjectFailedLicError)

                ' to reset the batsview state to ZERO Batches
                InitBatch(Nothing)

                Main.m_ofrmVerification.Cursor = Cursors.Default

                If Main.m_ofrmVerification.TerminateOnCloseBatch Then
                    BatchLogging.Log(LogLevels.Info, "modBatch.InitBatch", My.Resources.modBatch_lng.Info_ApplicationTerminated)
                    Main.m_ofrmVerification.Close()
                    BatchLogging.Log(LogLevels.Trace, "modBatch.InitBatch", "END   Initialize batch")
                    Return False
                Else
                    If MessageBox.Show(My.Resources.modBatch_lng.Msg_Question_TryOpenNextBatch, Main._oem.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                        Return InternalOpenNextBatch()
                    Else
                        BatchLogging.Log(LogLevels.Trace, "modBatch.InitBatch", "END   Initialize batch")
                        Return False
                    End If
                End If

            Else
                Main.m_ofrmVerification.CtlVerification1.AnnotationViewState(m_oMailroomBatch.VerAllowAnnotations)
                BatchLogging.Log(LogLevels.Info, "modBatch.InitBatch", String.Format(My.Resources.modBatch_lng.Info_AllowAnnotations, m_oMailroomBatch.VerAllowAnnotations.ToString))

                Main.m_ofrmVerification.TurnDisplayColorImageOn()
                Main.m_ofrmVerification.SetStatusbarInfoMessage("")

                Dim sErrorMsg As String = ""
                ' The root folder is set up first. The eDocument check and the TIF/PDF replace
                ' check run only while every earlier step has succeeded, so sErrorMsg holds the
                ' text of the first step that failed.
                Dim bInitializeRootFolder As Boolean = MailroomBatch.InitializeRootFolder(sErrorMsg)

                ' A well-formed batch with no documents at all is closed as verified without
                ' events. The form then closes, or the view is reset and the batch cleared, and
                ' the result is False.
                If bInitializeRootFolder AndAlso m_oMailroomBatch.TotalACDocumentCount = 0 Then

                    Dim sMessage As String = My.Resources.modBatch_lng.Msg_Info_NoDocumentsToProcess
                    BatchLogging.Log(LogLevels.Info, "modBatch.InitBatch", sMessage)

                    MessageBox.Show(sMessage, Main._oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                    InternalCloseBatchNoBatchClose(sMessage)

                    If Main.m_ofrmVerification.TerminateOnCloseBatch Then
                        Main.m_ofrmVerification.TimerPolling.Enabled = False
                        Main.m_ofrmVerification.Close()
                    Else
                        ' to reset the batsview state to ZERO Batches
                        InitBatch(Nothing)
                        ' as rection to close a batch we need to clear memory and start EndBatchLogging
                        ' which causes release of references to MailroomBatch class
                        InternalClearAfterClose()
                    End If

                    BatchLogging.Log(LogLevels.Trace, "modBatch.InitBatch", "END   Initialize batch")
                    Return False
                End If


                If bInitializeRootFolder Then
                    bInitializeRootFolder = MailroomBatch.Check_eDocuments(sErrorMsg)
                End If

                If bInitializeRootFolder Then
                    bInitializeRootFolder = m_oMailroomBatch.Check_TIF_PDF_Replaces(Main._oem.ProductName, sErrorMsg)
                End If

                ' Logs whether the folder data was rebuilt or mapped onto the existing capture
                ' structure. The rebuilt case also decides whether the validation below runs.
                If MailroomBatch.XFolderReInitialized Then
                    BatchLogging.Log(LogLevels.Info, "modBatch.InitBatch", My.Resources.modBatch_lng.Info_XFolderObjectReinitialized)
                Else
                    BatchLogging.Log(LogLevels.Info, "modBatch.InitBatch", String.Format(My.Resources.modBatch_lng.Info_XFolderMappedWithAC, Main.m_sCaptureAppTitle))
                End If

                ' A structure problem is shown to the user and the batch is rejected without close
                ' events. Then either the form closes or the view is reset.
                If Not bInitializeRootFolder Then
                    'Rejected Batch with sErrorMsg
                    Dim sMessage As String = String.Format(My.Resources.modBatch_lng.Msg_Info_InvalidBatchStructure, sErrorMsg)
                    BatchLogging.Log(LogLevels.Warning, "modBatch.InitBatch", sMessage)
                    MessageBox.Show(sMessage, Main._oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                    InternalRejectBatchErrorCase(sErrorMsg)
                    If Main.m_ofrmVerification.TerminateOnCloseBatch Then
                        Main.m_ofrmVerification.TimerPolling.Enabled = False
                        Main.m_ofrmVerification.Close()
                    Else
                        ' to reset the batsview state to ZERO Batches
                        InitBatch(Nothing)
                    End If
                    BatchLogging.Log(LogLevels.Trace, "modBatch.InitBatch", "END   Initialize batch")
                    Return False
                End If

                Try
                    ' Project validation runs only for rebuilt folder data, inside
                    ' ExecuteWithFolderAccessDenied. If it throws, the batch is closed in the
                    ' error state and cleared.
                    If MailroomBatch.XFolderReInitialized Then
                        MailroomBatch.XRootFolder.ExecuteWithFolderAccessDenied(
                            Sub()
                                Main.m_ofrmVerification.Project.ValidateBatch(MailroomBatch.XRootFolder)
                            End Sub)
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Main._oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    BatchLogging.Log(LogLevels.Errors, "modBatch.InitBatch", ex.Message)
                    Main.BatchManager.BatchClose(m_oMailroomBatch.PartialBatchReleaseResolved, DorvolinDbState.DORVOLIN_DB_ERROR, 0, ex.Message)
                    InternalClearAfterClose()

                    If Main.m_ofrmVerification.TerminateOnCloseBatch Then
                        InitBatch(Nothing)
                        Main.m_ofrmVerification.Close()
                    End If

                    BatchLogging.Log(LogLevels.Trace, "modBatch.InitBatch", "END   Initialize batch")
                    Return False

                End Try

                ' A root folder that is still invalid leads to an error-state close without a
                ' reject and without script events.
                If Not MailroomBatch.XRootFolder.Valid Then
                    MessageBox.Show(My.Resources.modBatch_lng.Msg_Info_BatchNotValid, Main._oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    BatchLogging.Log(LogLevels.Info, "modBatch.InitBatch", My.Resources.modBatch_lng.Msg_Info_BatchNotValid)
                    Main.m_ofrmVerification.InitGUI(False, My.Resources.modBatch_lng.TreeInfo_LoadingProjectFailed)
                    Main.m_ofrmVerification.SetStatusbarInfoMessage("")
                    Main.BatchManager.BatchClose(m_oMailroomBatch.PartialBatchReleaseResolved, DorvolinDbState.DORVOLIN_DB_ERROR, 0, My.Resources.modBatch_lng.Msg_Info_BatchNotValid)

                    InternalClearAfterClose()
                    Main.m_ofrmVerification.Text = Main._oem.MsgBoxTitle
                    Main.m_ofrmVerification.Cursor = Cursors.Default
                    BatchLogging.Log(LogLevels.Trace, "modBatch.InitBatch", "END   Initialize batch")
                    Return False
                End If

                ' Interactive mode is enabled and the page session statistics are reset before the
                ' InitializeBatch script event is raised.
                MailroomBatch.XRootFolder.InteractiveMode = CscInteractiveMode.Enabled

                m_oMailroomBatch.XRootFolder.ResetDocumentSessionStatistics(CscXDocModuleStatistic.Page)

                Try
                    ' A failure in the script's InitializeBatch handler closes the batch in the
                    ' error state and clears it.
                    modMain.RaiseEventApplicationInitializeBatch(Main.m_ofrmVerification.Project, MailroomBatch.XRootFolder)
                    BatchLogging.Log(LogLevels.Trace, "modBatch.InitBatch", "After Application_InitializeBatch event")
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Main._oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    BatchLogging.Log(LogLevels.Errors, "modBatch.InitBatch", ex.Message)
                    Main.BatchManager.BatchClose(m_oMailroomBatch.PartialBatchReleaseResolved, DorvolinDbState.DORVOLIN_DB_ERROR, 0, ex.Message)
                    InternalClearAfterClose()
                    If Main.m_ofrmVerification.TerminateOnCloseBatch Then
                        InitBatch(Nothing)
                        Main.m_ofrmVerification.Close()
                    End If
                    BatchLogging.Log(LogLevels.Trace, "modBatch.InitBatch", "END   Initialize batch")
                    Return False
                End Try

                ' Starts a Report Batch Processing
                Dim oBatchInfo As Reporting.Integration.IBatchInfo = m_oMailroomBatch.CreateBatchInfo()
                ' The reporting session for the batch has to be open before the Index bulk update
                ' that wraps the Batch_Open event.
                Main.ReportingSession.OpenBatch(Main.m_ofrmVerification.Project, _
                                           MailroomBatch.XRootFolder, _
                                           oBatchInfo)

                Dim oModifiedInfo As ModifiedInfo = Nothing
                Try
                    ' Batch_Open and the restructuring that follows share one change record, which
                    ' EndBulkUpdate then passes to reporting. On failure the update and session
                    ' are ended and the batch is closed as an error. When automatic opening is
                    ' off, the selection is shown again.
                    Main.ReportingSession.StartBulkUpdate(ItemSource.Index, False)
                    ' Raise events: new Batch_Open(), Folder_Open(), certain Page_Open() of DocumentFolders
                    modMain.RaiseEventBatchOpen(Main.m_ofrmVerification.Project, m_oMailroomBatch.XRootFolder, oModifiedInfo, True, True)
                    m_oMailroomBatch.AfterBatchRestructuring(oModifiedInfo)

                    Main.ReportingSession.EndBulkUpdate(ItemSource.Index, MailroomBatch.XRootFolder, oModifiedInfo)
                    BatchLogging.Log(LogLevels.Trace, "modBatch.InitBatch", "After Batch_Open event")
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Main._oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    BatchLogging.Log(LogLevels.Errors, "modBatch.InitBatch", ex.Message)
                    Main.ReportingSession.EndBulkUpdate(ItemSource.Index, MailroomBatch.XRootFolder, oModifiedInfo)
                    Main.ReportingSession.CloseBatch(MailroomBatch.XRootFolder, Reporting.Integration.BatchState.E_DB_STATE_ERROR)

                    'Reject it
                    Main.BatchManager.BatchClose(m_oMailroomBatch.PartialBatchReleaseResolved, DorvolinDbState.DORVOLIN_DB_ERROR, 0, ex.Message)

                    InternalClearAfterClose()
                    If Main.m_ofrmVerification.TerminateOnCloseBatch Then
                        InitBatch(Nothing)
                        Main.m_ofrmVerification.Close()
                    ElseIf Not Main.m_ofrmVerification.BatchSettings.OpenNextBatchAutomatically Then
                        'Open next batch since current is Rejected
                        InternalOpenNextBatch()
                    End If
                    BatchLogging.Log(LogLevels.Trace, "modBatch.InitBatch", "END   Initialize batch")
                    Return False
                End Try

                ' Are Indexing Restructuring actions still valid?
                If Not MailroomBatch.XRootFolder.Valid Then
                    ' Script restructuring can leave the root folder invalid. Unlike the earlier
                    ' validity check, this one rejects through InternalRejectBatch, so the close
                    ' events fire in Reject mode.
                    MessageBox.Show(My.Resources.modBatch_lng.Msg_Info_BatchNotValid, Main._oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    BatchLogging.Log(LogLevels.Info, "modBatch.InitBatch", My.Resources.modBatch_lng.Msg_Info_BatchNotValidAfterBatchRestructuring)
                    InternalRejectBatch(My.Resources.modBatch_lng.Msg_Info_BatchNotValidAfterBatchRestructuring)

                    If Main.m_ofrmVerification.TerminateOnCloseBatch Then
                        InitBatch(Nothing)
                        Main.m_ofrmVerification.Close()
                    ElseIf Not Main.m_ofrmVerification.BatchSettings.OpenNextBatchAutomatically Then
                        'Open next batch since current is Rejected
                        InternalOpenNextBatch()
                    End If

                    BatchLogging.Log(LogLevels.Trace, "modBatch.InitBatch", "END   Initialize batch")
                    Return False
                End If

                ' Initialize the batch to show folders and documents
                Main.m_ofrmVerification.BatchView1.InitBatch(MailroomBatch.XRootFolder, MailroomBatch.CascadeProject)
                ' The batch view gets the same retry settings that were applied globally above.
                Main.m_ofrmVerification.BatchView1.SupportHighAvailability = config.ReliableFileSystem
                If config.ReliableFileSystem Then
                    Main.m_ofrmVerification.BatchView1.MaxRetrySeconds = config.MaxRetrySeconds
                    Main.m_ofrmVerification.BatchView1.MilliSecondsBetweenTries = config.MillisecondsBetweenTries
                End If

                Main.m_ofrmVerification.SetStatusbarInfoMessage(My.Resources.modBatch_lng.STB_OpenBatch)

                ' The not-verified count in the status bar uses the batch's partial-release
                ' setting, as CloseBatch does.
                Main.m_ofrmVerification.SetStatusbarNotVerifiedDocCount(MailroomBatch.NotVerifiedDocumentCount(modBatch.MailroomBatch.PartialBatchReleaseResolved))
                BatchLogging.Log(LogLevels.Info, "modBatch.InitBatchForVerification", String.Format("XRootFolder.Verified = {0}.", m_oMailroomBatch.XRootFolder.Verified.ToString))
                BatchLogging.Log(LogLevels.Info, "modBatch.InitBatchForVerification", String.Format(My.Resources.modBatch_lng.Info_CountNotVerifiedDocuments, m_oMailroomBatch.XRootFolder.GetNotVerifiedDocumentCount.ToString))
                BatchLogging.Log(LogLevels.Info, "modBatch.InitBatchForVerification", String.Format(My.Resources.modBatch_lng.Info_CountNotVerifiedFolders, m_oMailroomBatch.XRootFolder.GetNotVerifiedFolderCount.ToString))

                Main.m_ofrmVerification.SetStatusbarInfoMessage("")

                Dim bCloseBatch As Boolean
                ' Shows the first document that is not yet verified and reports whether one
                ' exists. bCloseBatch ends up True only when such a document exists and the root
                ' folder is not verified. In that case, if no document is selected, the first
                ' document is selected.
                Dim bFirstNotVerifiedDocumentExists As Boolean = Main.m_ofrmVerification.InternalShowNextNotVerifiedDocument()

                If bFirstNotVerifiedDocumentExists Then
                    bCloseBatch = Not Main.m_ofrmVerification.BatchView1.XRootFolder.Verified

                    If bCloseBatch Then
                        If Main.m_ofrmVerification.BatchView1.XDocInfo Is Nothing Then
                            Main.m_ofrmVerification.BatchView1.GotoDocument(Galtarix.Validation.BatchView.GotoOptions.FirstDocument)
                        End If
                    End If
                Else
                    bCloseBatch = False
                End If

                If bFirstNotVerifiedDocumentExists Then
                    ' The GUI is enabled only when a document is actually selected in the batch
                    ' view.
                    Main.m_ofrmVerification.InitGUI(Not (Main.m_ofrmVerification.BatchView1.XDocInfo Is Nothing), sInfo)
                End If

                If Not bCloseBatch Then
                    If Not m_oMailroomBatch Is Nothing Then
                        ' A batch whose non-deleted documents and folders both count 0 stays
                        ' loaded but shows the "no documents" text, and InitBatch returns False.
                        ' For example, a batch where every document was deleted takes this path.
                        If (m_oMailroomBatch.TotalACDocumentCountNotDeleted = 0) And (m_oMailroomBatch.TotalACFolderCountNotDeleted = 0) Then
                            Main.m_ofrmVerification.InitGUI(False, My.Resources.modBatch_lng.TreeInfo_NoDocuments)
                            Main.m_ofrmVerification.Cursor = Cursors.Default
                            BatchLogging.Log(LogLevels.Trace, "modBatch.InitBatch", "END   Initialize batch")
                            Return False
                        End If
                    End If
                End If

                Main.m_ofrmVerification.Cursor = Cursors.Default

                BatchLogging.Log(LogLevels.Trace, "modBatch.InitBatch", "END   Initialize batch")
                ' Success: the batch is loaded and shown, including a batch that is already fully
                ' verified.
                Return True

            End If
        Else
            ' Project load failure: the GUI shows the failure text and the batch is closed in the
            ' error state with LoadProject's message, then cleared. Afterwards the form either
            ' terminates or, in manual mode, the selection is shown again.
            BatchLogging.Log(LogLevels.Errors, "modBatch.InitBatch", My.Resources.modBatch_lng.TreeInfo_LoadingProjectFailed)
            Main.m_ofrmVerification.InitGUI(False, My.Resources.modBatch_lng.TreeInfo_LoadingProjectFailed)
            Main.m_ofrmVerification.SetStatusbarInfoMessage("")
            Main.BatchManager.BatchClose(m_oMailroomBatch.PartialBatchReleaseResolved, DorvolinDbState.DORVOLIN_DB_ERROR, 0, sErrMsg)
            InternalClearAfterClose()

            If Main.m_ofrmVerification.TerminateOnCloseBatch Then
                InitBatch(Nothing)
                Main.m_ofrmVerification.Close()
            ElseIf Not Main.m_ofrmVerification.BatchSettings.OpenNextBatchAutomatically Then
                'Open next batch since current is Rejected
                InternalOpenNextBatch()
            End If

            Main.m_ofrmVerification.Text = Main._oem.MsgBoxTitle
            Main.m_ofrmVerification.Cursor = Cursors.Default

            BatchLogging.Log(LogLevels.Trace, "modBatch.InitBatch", "END   Initialize batch")
            Return False
        End If
    End Function 'InitBatch

    ''' <summary>
    ''' Return TRUE if user cancels closing
    ''' </summary>
    Friend Function InteractiveClosingCanceled(ByVal closeMode As CscBatchCloseMode) As Boolean

        BatchLogging.Log(LogLevels.Trace, "modBatch.InteractiveClosingCanceled", "START Interactive closing canceled")

        ' The script sets the cancel flag and message during the event. An exception from the
        ' event is not caught here; the callers turn it into a reject.
        Dim bCanceled As Boolean = False
        Dim sMessage As String = Nothing

        modMain.RaiseEventBatchInteractiveClosing(Main.m_ofrmVerification.Project, MailroomBatch.XRootFolder, closeMode, bCanceled, sMessage)

        If bCanceled Then
            ' The script's message is shown only when it canceled the closing.
            MessageBox.Show(sMessage, Main._oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        BatchLogging.Log(LogLevels.Trace, "modBatch.InteractiveClosingCanceled", "END   Interactive closing canceled")

        Return bCanceled
    End Function

    Friend Function SaveCurrentDocument(ByVal bSilent As Boolean) As Boolean

        BatchLogging.Log(LogLevels.Trace, "modBatch.SaveCurrentDocument", "START Save current document")

        ' Save XDocument
        Dim DoSaveDocument As MsgBoxResult = MsgBoxResult.No
        ' The default answer is No. The prompt appears only for a modified document when
        ' ConfirmDocSaving is on and the call is not silent; otherwise a modified document is
        ' saved without asking.
        If Main.m_ofrmVerification.BatchView1.XDocInfo.Modified Then

            If Main.m_ofrmVerification.BatchSettings.ConfirmDocSaving AndAlso Not bSilent Then
                DoSaveDocument = MsgBox(My.Resources.modBatch_lng.Msg_Question_SavingDoc, MsgBoxStyle.YesNoCancel, Main._oem.MsgBoxTitle)

            Else 'Silently save the XDoc
                DoSaveDocument = MsgBoxResult.Yes
            End If

            ' Cancel is the only answer that returns False. Callers treat that as "keep the batch
            ' open".
            If DoSaveDocument = MsgBoxResult.Cancel Then
                BatchLogging.Log(LogLevels.Info, "modBatch.SaveCurrentDocument", String.Format(My.Resources.modBatch_lng.Info_SaveChangesToXDocument_ActionCanceled, Main.m_ofrmVerification.BatchView1.XDocInfo.FileName))
                BatchLogging.Log(LogLevels.Trace, "modBatch.SaveCurrentDocument", "END   Save current document")
                Return False
            End If
        End If

        ' The batch document is found through the __DOCGUID value of the current document's data.
        ' This lookup runs for every answer.
        Dim oMailroomDocument As MailroomDocument = m_oMailroomBatch.GetMailroomDocByGUID(Main.m_ofrmVerification.BatchView1.XDocInfo.XValues.Item("__DOCGUID"))
        ' Saving writes the document, clears the control's Modified flag, records the verification
        ' with reporting and refreshes the not-verified count.
        If DoSaveDocument = MsgBoxResult.Yes Then

            Main.m_ofrmVerification.SetStatusbarInfoMessage(My.Resources.modBatch_lng.STB_SaveDoc)
            oMailroomDocument.SaveXDocument()
            Main.m_ofrmVerification.CtlVerification1.Modified = False
            ' Reporting
            Main.ReportingSession.Verify(oMailroomDocument.XDocInfo.XDocument)
            ' Reporting
            BatchLogging.Log(LogLevels.Info, "modBatch.SaveCurrentDocument", String.Format(My.Resources.modBatch_lng.Info_SaveChangesToXDocument, Main.m_ofrmVerification.BatchView1.XDocInfo.FileName))
            Main.m_ofrmVerification.SetStatusbarInfoMessage("")

            ' Update count of not verified documents
            Main.m_ofrmVerification.UpdateNotVerifiedDocumentCount()
        ElseIf Main.m_ofrmVerification.BatchView1.XDocInfo.Modified Then

            ' Declining the save discards the edits. A changed Verified state is restored to its
            ' initial value, the Modified flag is cleared, and the tree text is refreshed if the
            ' document reset its display text.
            If Main.m_ofrmVerification.BatchView1.XDocInfo.InitialVerified <> Main.m_ofrmVerification.BatchView1.XDocInfo.Verified Then
                Main.m_ofrmVerification.BatchView1.XDocInfo.RestoreInitialVerifiedState()
            End If
            Main.m_ofrmVerification.BatchView1.XDocInfo.SetModified(False)
            If oMailroomDocument.ResetDisplayText() = True Then
                Main.m_ofrmVerification.BatchView1.UpdateDisplayTextXDocInfo(oMailroomDocument.XDocInfo, 0)
            End If
        End If

        ' Save XFolders
        If Main.m_ofrmVerification.BatchView1.XRootFolder.Modified Then

            ' Folder data is saved whatever the document answer was, and its field data is then
            ' synchronized to the batch.
            Main.m_ofrmVerification.BatchView1.XRootFolder.Save()
            m_oMailroomBatch.SynchronizeXFolderFieldDataToKC(False)
            BatchLogging.Log(LogLevels.Info, "modBatch.SaveCurrentDocument", String.Format(My.Resources.modBatch_lng.Info_SaveChangesToXDocument_SaveXRootFolder, Main.m_ofrmVerification.BatchView1.XRootFolder.FileName))
        End If

        ' Clears the control's Modified flag on every path that did not cancel, including when no
        ' document needed saving.
        Main.m_ofrmVerification.CtlVerification1.Modified = False

        BatchLogging.Log(LogLevels.Trace, "modBatch.SaveCurrentDocument", "END   Save current document")
        Return True

    End Function
#End Region

End Module 'modBatch
