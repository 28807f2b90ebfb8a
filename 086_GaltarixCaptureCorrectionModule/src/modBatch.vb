' Manages the correction module's active batch from open to close. It gets a batch from the batch
' manager, wraps it in a MailroomBatch held in a module field, loads its project, runs the
' structure and license checks and starts the correction control. Every open path ends in
' InitBatch, and passing Nothing to InitBatch puts the form into its empty state. Closing runs
' AskForCloseBatch, which turns batch and field state plus the operator's answers into a
' BatchCloseMode. InternalExecuteBatchClose then runs the close, suspend or reject routine and
' either clears the form or opens the next batch. The shared state is the batch field, the polling
' countdown, a one-shot message flag, a recursion guard and a deferred close mode that InitBatch
' applies after the correction control starts.
Imports Galtarix.Mailroom.ClientLogic
Imports Galtarix.Capture.SDK.CustomModule
Imports Galtarix.Capture.Mailroom.BatchData
Imports Galtarix.Capture.Mailroom.Common
Imports Galtarix.Capture.Mailroom.Common.Logging
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Reporting.Integration
Imports Galtarix.Mailroom.Reporting
Imports System.Threading
Imports Galtarix.Mailroom.Licensing
Imports Galtarix.Capture.Backend.Interfaces
Imports Galtarix.Capture.Backend
Imports Galtarix.Capture.Correction.[Module]._modBatch

''' <summary>
''' Every member works on the one batch field and the single form reached through Main, so the
''' module holds at most one open batch at a time.
''' </summary>
Module modBatch

#Region "Enums"

    ''' <summary>
    ''' None means there is nothing to close and Cancel means the operator backed out;
    ''' InternalExecuteBatchClose does nothing for either. Close, Suspend and Reject each map to
    ''' their own Internal routine.
    ''' </summary>
    Public Enum BatchCloseMode
        None
        Cancel
        Suspend
        Close
        Reject
    End Enum

#End Region

#Region "Module Variables"

    ''' <summary>
    ''' Declared WithEvents so the batch's Log event reaches the handler below. Most code replaces
    ''' it through the MailroomBatch property, which disposes the old instance first.
    ''' </summary>
    Private WithEvents m_oMailroomBatch As MailroomBatch
    ''' <summary>
    ''' Set to the configured poll interval each time the polling timer is armed with a 1000 ms
    ''' interval.
    ''' </summary>
    Private m_nRemainingSeconds As Integer

    ''' <summary>
    ''' One-shot guard for the "no waiting batches" message box. Showing the message clears it, and
    ''' each suspend, close or manual open sets it back to True, so the message appears at most once
    ''' per attempt.
    ''' </summary>
    Private m_bMsgNoWaitingBatches As Boolean = True
    ''' <summary>
    ''' Recursion guard that limits InternalOpenNextBatch to one nested retry when automatic opening
    ''' finds no batch.
    ''' </summary>
    Private m_bOpenNextBatch As Boolean = False
    ''' <summary>
    ''' Close mode requested through SetBatchCloseMode. InitBatch applies it as soon as the
    ''' correction control has started, and InternalExecuteBatchClose resets it to None only after a
    ''' real close, suspend or reject.
    ''' </summary>
    Private m_batchCloseMode As BatchCloseMode = BatchCloseMode.None
    ''' <summary>
    ''' True only while CtlCorrection1.Start runs inside InitBatch, including the
    ''' BatchEmptyException path; it is exposed read-only through OnStartCorrectionControl.
    ''' </summary>
    Private m_onStartCorrectionControl As Boolean = False
#End Region

#Region "Properties"

    Public ReadOnly Property OnStartCorrectionControl As Boolean
        Get
            Return m_onStartCorrectionControl
        End Get
    End Property

    Public Property MsgNoWaitingBatches() As Boolean
        Get
            Return m_bMsgNoWaitingBatches
        End Get
        Set(ByVal value As Boolean)
            m_bMsgNoWaitingBatches = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning any value, Nothing included, first disposes the held batch. Callers must not use
    ''' the old instance after assigning, and setting Nothing both releases and clears the batch.
    ''' </summary>
    Public Property MailroomBatch() As MailroomBatch
        Get
            Return m_oMailroomBatch
        End Get
        Set(ByVal value As MailroomBatch)
            If m_oMailroomBatch IsNot Nothing Then
                m_oMailroomBatch.Dispose()
            End If
            m_oMailroomBatch = value
        End Set
    End Property

    Public Property RemainingSeconds() As Integer
        Get
            RemainingSeconds = m_nRemainingSeconds
        End Get
        Set(ByVal value As Integer)
            m_nRemainingSeconds = value
        End Set
    End Property

#End Region

#Region "MailroomBatch Events"

    ''' <summary>
    ''' Forwards the batch's own log messages into the batch log unchanged, always passing 0 as the
    ''' fourth argument and keeping the caller's show-on-UI choice.
    ''' </summary>
    Private Sub m_oMailroomBatch_Log(
        ByVal logLevel As Galtarix.Mailroom.Logger.LogLevels,
        ByVal strFunction As String,
        ByVal strError As String,
        ByVal bShowOnUi As Boolean) Handles m_oMailroomBatch.Log

        BatchLogging.Log(logLevel, strFunction, strError, 0, bShowOnUi)
    End Sub

#End Region

#Region "Batch Handling Functions"

    ''' <summary>
    ''' Suspends the open batch after the operator confirms. A Windows shutdown skips the question,
    ''' the save of the current document and root folder, and the opening of a next batch. With no
    ''' batch open the method only writes its START log entry.
    ''' </summary>
    Friend Sub SuspendBatch(isWindowsShutdown As Boolean)

        BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Info, "modBatch.SuspendBatch",
            String.Format("START SuspendBatch; isWindowsShutdown: {0}", isWindowsShutdown), 0, False)

        Dim DialogResult As DialogResult

        If m_oMailroomBatch IsNot Nothing Then

            ' A shutdown counts as an automatic Yes, so no dialog can block the session from
            ' ending.
            If isWindowsShutdown Then
                DialogResult = Windows.Forms.DialogResult.Yes
            Else
                DialogResult = MessageBox.Show(Resources.modBatch_lng.Msg_Question_AskSuspend,
                    _oem.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If

            ' Any answer other than Yes leaves the batch open and the flags unchanged.
            If DialogResult <> Windows.Forms.DialogResult.Yes Then
                BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Info, "modBatch.SuspendBatch",
                    String.Format("END   {0}", String.Format("SuspendBatch; Batch suspend cancelled")), 0, False)
                Return
            End If

            ' InternalSuspendBatch leaves the batch field assigned. On a normal suspend the
            ' InitBatch call reached through InternalOpenNextBatch replaces it, disposing the
            ' suspended instance.
            InternalSuspendBatch(isWindowsShutdown)

            ' During shutdown no next batch is requested, so no selection dialog or project load
            ' starts while the session is ending.
            If Not isWindowsShutdown Then
                InternalOpenNextBatch()
            End If

            BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Info, "modBatch.SuspendBatch",
                String.Format("END   {0}", String.Format("SuspendBatch; Batch suspended")), 0, False)

            ' Set after InternalOpenNextBatch, so a message that call showed and cleared is
            ' re-armed for the next cycle.
            MsgNoWaitingBatches = True
        End If

    End Sub


    ''' <summary>
    ''' Manual open. It first runs the close dialog for the current batch, and Cancel there stops
    ''' the whole open. It then pauses polling, lets the operator pick a batch and initializes
    ''' whatever the batch manager reports as active. If polling and automatic opening are both
    ''' configured and still no batch is active, the timer is restarted.
    ''' </summary>
    Friend Sub OpenBatch()
        Dim sMsg As String
        Dim bLicError As Boolean = False

        BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Info, "modBatch.OpenBatch", "START OpenBatch", 0, False)

        ' Close the current batch - check if the process should be cancelled
        Try
            ' Passing False makes a completed close reset the form instead of opening the next
            ' batch itself. With no batch open the result is None and no question is asked.
            Dim bcMode As BatchCloseMode = CloseBatch(False)

            If bcMode = BatchCloseMode.Cancel Then
                Return
            End If

            ' Polling is switched off before the selection dialog. It is re-armed at the end only
            ' when no batch became active.
            Main.m_ofrmCorrection.TimerPolling.Enabled = False

            Main.m_ofrmCorrection.SetStatusbarInfoMessage("")

            MsgNoWaitingBatches = True

            Try
                ' Errors from the selection are caught here, so InitBatch below still runs against
                ' whatever batch ends up active.
                Main.BatchManager.BatchSelect(Main._oem.MsgBoxTitle)
            Catch ex As System.Exception
                ' One specific error number replaces the exception text with a localized resource
                ' message; any other error shows the exception's own message.
                If Err.Number = -2147220732 Then
                    sMsg = Resources.modBatch_lng.Msg_Err_BatchDeleted
                Else
                    sMsg = ex.Message
                End If

                BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Error, "modBatch.OpenBatch",
                                 String.Format("Error: {0}", sMsg), 0, False)

                MessageBox.Show(sMsg, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Finally
            End Try

        Catch ex As Exception

            ' Errors from the close step land here as well; they are reported and the method
            ' carries on to InitBatch.
            BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Error, "modBatch.OpenBatch",
                             String.Format("Error: {0}", ex.Message), 0, False)

            MessageBox.Show(ex.Message, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        ' Runs after success and after either catch, so the form always matches ActiveBatch.
        ' Nothing shows the "no waiting batches" empty view.
        InitBatch(Main.BatchManager.ActiveBatch, "", bLicError)

        ' Init timer for polling
        If Main.m_ofrmCorrection.BatchSettings.PollToOpenBatch Then

            If Main.m_ofrmCorrection.BatchSettings.OpenNextBatchAutomatically Then

                If Main.BatchManager.ActiveBatch Is Nothing Then

                    ' Example: with PollIntervall 30, RemainingSeconds becomes 30 and the timer
                    ' ticks every 1000 ms.
                    RemainingSeconds = Main.m_ofrmCorrection.BatchSettings.PollIntervall
                    Main.m_ofrmCorrection.TimerPolling.Interval = 1000
                    Main.m_ofrmCorrection.TimerPolling.Enabled = True
                End If
            End If
        End If

        BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Info, "modBatch.OpenBatch", "END   OpenBatch", 0, False)
    End Sub

    ''' <summary>
    ''' Turns the batch state and the operator's answers into a close mode. It expects MailroomBatch
    ''' to be set, which CloseBatch checks first. Any declined dialog gives Cancel. Rejected
    ''' documents or pages give Reject. Otherwise the current field is revalidated and the result is
    ''' Suspend when fields remain unconfident or unvalidated, and Close when all are valid.
    ''' </summary>
    Friend Function AskForCloseBatch() As BatchCloseMode

        BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Trace, "modBatch.AskForCloseBatch", "START Get the required close mode for the batch", 0, False)

        Dim bcMode As BatchCloseMode = BatchCloseMode.None
        Dim bMustSuspend, bForceAndSuspend As Boolean
        Dim bCloseBatch As Boolean

        ' In partial-release mode only the count of invalid documents is considered; rejected
        ' items and the field state are not checked.
        If MailroomBatch.PartialBatchReleaseResolved Then
            'Partial Batch Release

            If MailroomBatch.InvalidDocumentCount(True) = 0 Then
                ' Zero invalid documents sets bMustSuspend True, which leads to the close path
                ' below. Example: InvalidDocumentCount(True) = 2 gives False, and the operator is
                ' asked whether to suspend; Yes gives Suspend and No gives Cancel.
                bMustSuspend = True
            Else
                bMustSuspend = False
            End If


            If Not bMustSuspend Then
                If System.Windows.Forms.MessageBox.Show(Resources.modBatch_lng.Msg_Question_MustSuspend, _oem.MsgBoxTitle,
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

                    bcMode = BatchCloseMode.Suspend
                Else
                    bcMode = BatchCloseMode.Cancel
                End If
            Else
                'The invalid documents should be held back and the remaining batch released

                If Main.m_ofrmCorrection.BatchSettings.ConfirmBatchClosing Then

                    If System.Windows.Forms.MessageBox.Show(Resources.modBatch_lng.Msg_Question_CloseBatch, _oem.MsgBoxTitle,
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        bcMode = BatchCloseMode.Close
                    Else
                        bcMode = BatchCloseMode.Cancel
                    End If
                Else
                    ' When ConfirmBatchClosing is off the batch closes without a question.
                    bcMode = BatchCloseMode.Close
                End If

            End If

        Else
            'No partial batch release

            If MailroomBatch.RejectedDocumentCount > 0 Then
                'There are rejected documents
                If System.Windows.Forms.MessageBox.Show(Resources.modBatch_lng.InfoBatchSendToQC_RejectedDocs, _oem.MsgBoxTitle,
                    MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then

                    ' Rejected documents are checked before rejected pages, so when both exist
                    ' only the documents message is shown.
                    bcMode = BatchCloseMode.Reject
                Else
                    bcMode = BatchCloseMode.Cancel
                End If

            ElseIf MailroomBatch.RejectedPageCount > 0 Then
                'There are rejected pages
                If System.Windows.Forms.MessageBox.Show(Resources.modBatch_lng.InfoBatchSendToQC_RejectedPages, _oem.MsgBoxTitle,
                   MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then

                    bcMode = BatchCloseMode.Reject
                Else
                    bcMode = BatchCloseMode.Cancel
                End If

            Else
                'No rejected documents or pages

                If Main.m_ofrmCorrection.CtlCorrection1.Current IsNot Nothing Then

                    'Validate the last field 
                    If (Main.m_ofrmCorrection.CtlCorrection1.Current.isDirty AndAlso Not Main.m_ofrmCorrection.CtlCorrection1.Current.isForced AndAlso
                        Not (Main.m_ofrmCorrection.CtlCorrection1.Current.FailedValidation)) Or (
                        Not Main.m_ofrmCorrection.CtlCorrection1.Current.isDirty AndAlso Main.m_ofrmCorrection.CtlCorrection1.Current.hasUnconfident) Then
                        ' Revalidates the current field when it was edited but is neither forced
                        ' nor already failed, or when it is untouched but still unconfident. This
                        ' makes FailedValidation below reflect the latest input.
                        Main.m_ofrmCorrection.CtlCorrection1.Current.validateField()
                    End If

                    ' "And" evaluates both operands. With more than one unconfident field and a
                    ' failing current field, OK forces only the current field, and the other
                    ' fields still require a suspend.
                    If (Main.m_ofrmCorrection.CtlCorrection1.UnconfidentFieldCount > 1) And Main.m_ofrmCorrection.CtlCorrection1.Current.FailedValidation Then

                        'There are invalid fields on the last processed document whose fields are not all passed validation (may be via force fix by operator)
                        If System.Windows.Forms.MessageBox.Show(Resources.modBatch_lng.Msg_Question_ForceAndSuspend, _oem.MsgBoxTitle,
                            MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then

                            Main.m_ofrmCorrection.CtlCorrection1.Current.isForced = True
                        Else
                            bcMode = BatchCloseMode.Cancel
                        End If

                        ' Set whatever the answer. After Cancel the check below skips everything;
                        ' after OK it makes the later suspend happen without a second question.
                        bForceAndSuspend = True
                    ElseIf (Main.m_ofrmCorrection.CtlCorrection1.UnconfidentFieldCount = 1) And Main.m_ofrmCorrection.CtlCorrection1.Current.FailedValidation Then

                        If System.Windows.Forms.MessageBox.Show(Resources.modBatch_lng.Msg_Question_ForceAndClose, _oem.MsgBoxTitle,
                             MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then

                            Main.m_ofrmCorrection.CtlCorrection1.Current.isForced = True
                        Else
                            bcMode = BatchCloseMode.Cancel
                        End If

                        bCloseBatch = True
                    End If

                Else
                    ' With no current document in the control the tentative result is Close, but
                    ' the field checks below can still turn it into Suspend.
                    bcMode = BatchCloseMode.Close
                    bCloseBatch = True
                End If

                ' Cancel from the force questions ends the decision here and keeps the batch open.
                If (bcMode <> BatchCloseMode.Cancel) Then

                    ' Any unconfident field or any unvalidated field forces a suspend. Example:
                    ' three unconfident fields and OK on the force question set bForceAndSuspend,
                    ' so the result is Suspend with no extra dialog.
                    If Main.m_ofrmCorrection.CtlCorrection1.UnconfidentFieldExist Or Not Main.m_ofrmCorrection.CtlCorrection1.AllFieldsValidated Then

                        If bForceAndSuspend OrElse System.Windows.Forms.MessageBox.Show(Resources.modBatch_lng.Msg_Question_MustSuspend, _oem.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            bcMode = BatchCloseMode.Suspend
                        Else
                            bcMode = BatchCloseMode.Cancel
                        End If
                    Else
                        ' All fields are valid here, so the batch can close; the confirmation is
                        ' asked only when ConfirmBatchClosing is on and no earlier answer already
                        ' decided to close.
                        If Main.m_ofrmCorrection.BatchSettings.ConfirmBatchClosing Then

                            If bCloseBatch OrElse (System.Windows.Forms.MessageBox.Show(Resources.modBatch_lng.Msg_Question_CloseBatch, _oem.MsgBoxTitle,
                                MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes) Then

                                bcMode = BatchCloseMode.Close
                            Else
                                bcMode = BatchCloseMode.Cancel
                            End If
                        Else
                            bcMode = BatchCloseMode.Close
                        End If
                    End If
                End If
            End If
        End If

        BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Trace, "modBatch.AskForCloseBatch", "END   Get the required close mode for the batch", 0, False)
        Return bcMode
    End Function

    ''' <summary>
    ''' Returns None without prompting when no batch is open. Otherwise it asks for the mode,
    ''' carries it out and returns it; on Cancel the batch stays open and the caller sees Cancel.
    ''' </summary>
    Friend Function CloseBatch(ByVal bAutoOpenNext As Boolean) As BatchCloseMode

        BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Trace, "modBatch.CloseBatch",
                String.Format("START CloseBatch; bAutoOpenNext: {0}", bAutoOpenNext), 0, False)

        If m_oMailroomBatch Is Nothing Then
            Return BatchCloseMode.None
        End If

        Dim closeMode As BatchCloseMode = AskForCloseBatch()
        InternalExecuteBatchClose(closeMode, bAutoOpenNext)
        ' Re-armed even after Cancel, so the next time no batch is found the message can show
        ' again.
        MsgNoWaitingBatches = True

        BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Trace, "modBatch.CloseBatch",
                String.Format("END   CloseBatch; closeMode: {0}", closeMode.ToString()), 0, False)

        Return closeMode
    End Function

    ''' <summary>
    ''' Records a close mode without acting on it. InitBatch applies any mode other than None or
    ''' Cancel immediately after the correction control starts, then moves on to the next batch.
    ''' </summary>
    Friend Sub SetBatchCloseMode(closeMode As BatchCloseMode)
        m_batchCloseMode = closeMode
    End Sub

    ''' <summary>
    ''' Runs the routine for a chosen mode. Cancel and None leave at once: the batch stays open, the
    ''' deferred mode is kept and the form is not reset.
    ''' </summary>
    Private Sub InternalExecuteBatchClose(ByVal batchCloseMode As BatchCloseMode, ByVal autoOpenNextBatch As Boolean)

        BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Trace, "modBatch.InternalExecuteBatchClose",
            String.Format("START Internal execute batch close; batchCloseMode: {0}, autoOpenNextBatch: {1}",
                batchCloseMode.ToString(), autoOpenNextBatch), 0, False)
        Select Case batchCloseMode
            Case BatchCloseMode.Close
                InternalCloseBatch()

            Case BatchCloseMode.Suspend
                InternalSuspendBatch(False)

            Case BatchCloseMode.Reject
                InternalRejectBatch()

            Case BatchCloseMode.Cancel
                Exit Sub

            Case Else
                Exit Sub
        End Select

        ' Cleared only after a real close, so a deferred mode is not applied again to the batch
        ' opened next.
        m_batchCloseMode = BatchCloseMode.None

        BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Trace, "modBatch.InternalExecuteBatchClose",
            String.Format("END   Internal execute batch close"), 0, False)

        ' InitBatch(Nothing) releases the batch field, ends batch logging and shows the empty
        ' view.
        If Not autoOpenNextBatch Then
            InitBatch(Nothing)
        Else
            ' The closed batch's log ends before the next batch starts its own.
            BatchLogging.EndBatchLogging(_oem.OemCorrection)
            ' The automatic path ends batch logging here itself, before InternalOpenNextBatch
            ' starts logging for the new batch.
            InternalOpenNextBatch()
        End If

    End Sub

    ''' <summary>
    ''' Documents are 1-based, from 1 to ACDocumentCount, so an empty batch needs no work. Each
    ''' document gets RefreshAttibutes before SetDisplayText(Nothing).
    ''' </summary>
    Private Sub UpdateDocumentsDisplayTextInBatch(ByVal oMailroomBatch As MailroomBatch)
        Dim lngDocumentCount As Integer
        Dim lngCount As Integer
        Dim objMailroomDoc As MailroomDocument

        BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Trace, "modBatch.UpdateDocumentsDisplayTextInBatch", "Update documents display text in batch", 0, False)

        lngDocumentCount = oMailroomBatch.ACDocumentCount

        For lngCount = 1 To lngDocumentCount

            objMailroomDoc = DirectCast(oMailroomBatch.GetACDocument(lngCount), MailroomDocument)
            objMailroomDoc.RefreshAttibutes()
            objMailroomDoc.SetDisplayText(Nothing)
        Next lngCount

    End Sub

    ''' <summary>
    ''' Post-order recursion over 0-based child folders: every subfolder is validated before its
    ''' parent, and each folder uses the project validator that matches its Level. Example: a root
    ''' with two subfolders validates each subfolder's subtree first and the root last.
    ''' </summary>
    Private Sub ValidateFolders(ByVal oFolder As Galtarix.Cascade.XDoc.CscXFolder)
        Dim lngCount As Integer

        BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Trace, "modBatch.ValidateFolders", "Validate folders", 0, False)

        For lngCount = 0 To oFolder.Folders.Count - 1
            ValidateFolders(oFolder.Folders.ItemByIndex(lngCount))
        Next lngCount

        Main.m_ofrmCorrection.Project.FolderByLevel(oFolder.Level).Validate(oFolder)

    End Sub

    ''' <summary>
    ''' Walks every document in the tree by 0-based global index but revalidates only modified ones.
    ''' It uses the project class named by ExtractionClass and skips a document whose class name is
    ''' not found in the project.
    ''' </summary>
    Private Sub ValidateModifiedDocuments()
        Dim lngCount As Integer
        Dim oDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo
        Dim oDocument As Galtarix.Cascade.XDoc.CscXDocument
        Dim oClass As Galtarix.Cascade.Project.CscClass

        BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Trace, "modBatch.ValidateModifiedDocuments", "Validate modified documents", 0, False)

        ' The upper bound is count - 1, so an empty tree runs no iterations.
        For lngCount = 0 To MailroomBatch.XRootFolder.GetTotalDocumentCount - 1

            oDocInfo = MailroomBatch.XRootFolder.GetDocInfoByGlobalIndex(lngCount)

            If oDocInfo.Modified Then

                oDocument = oDocInfo.XDocument
                oClass = Main.m_ofrmCorrection.Project.ClassByName(oDocInfo.ExtractionClass)

                If oClass IsNot Nothing Then
                    oClass.Validate(oDocument)
                End If
            End If
        Next lngCount
    End Sub

    ''' <summary>
    ''' Returns True only when InitBatch left a batch ready for correction. With
    ''' TerminateOnCloseBatch the form is closed. In manual mode the operator picks a batch. In
    ''' automatic mode BatchOpenNext is tried, with one guarded retry, after which polling is armed
    ''' or the one-shot message is shown.
    ''' </summary>
    Friend Function InternalOpenNextBatch() As Boolean

        BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Trace, "modBatch.InternalOpenNextBatch", "Internal open next Batch", 0, False)

        Dim sMsg As String
        Dim bOK As Boolean = False

        Dim cancelForpartialBatchRelease As Boolean = False

        Try

            ' TerminateOnCloseBatch ends the application's work after one batch instead of
            ' fetching another.
            If Main.m_ofrmCorrection.TerminateOnCloseBatch Then
                InitBatch(Nothing)

                Main.m_ofrmCorrection.Close()

                Return False
            End If

            ' Manual mode shows a loading note in the empty view while the selection dialog is
            ' open.
            If Not Main.m_ofrmCorrection.BatchSettings.OpenNextBatchAutomatically Then

                InitBatch(Nothing, Resources.modBatch_lng.TreeInfo_Loading)

                Try
                    BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Trace, "modBatch.InternalOpenNextBatch", "Select batch", 0, False)
                    Main.BatchManager.BatchSelect(_oem.MsgBoxTitle)
                Catch ex As System.Exception
                    ' Same mapping as in OpenBatch: one specific error number shows a localized
                    ' resource message and any other error shows the exception text.
                    If Err.Number = -2147220732 Then
                        sMsg = Resources.modBatch_lng.Msg_Err_BatchDeleted
                    Else
                        sMsg = ex.Message
                    End If

                    BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Error, "modBatch.InternalOpenNextBatch",
                                     String.Format("Error: {0}", sMsg), 0, False)

                    MessageBox.Show(sMsg, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Finally
                End Try

                ' Whatever is active after the dialog goes to InitBatch; Nothing gives the empty
                ' view and a False result.
                Return InitBatch(Main.BatchManager.ActiveBatch, "")
            End If

            Main.m_ofrmCorrection.SetStatusbarInfoMessage(Resources.modBatch_lng.STB_OpenBatch)

            Try
                BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Trace, "modBatch.InternalOpenNextBatch", "Batch open next", 0, False)
                Main.BatchManager.BatchOpenNext()
            Catch ex As System.Exception
                BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Error, "modBatch.InternalOpenNextBatch",
                                 String.Format("Error: {0}", ex.Message), 0, False)

                MessageBox.Show(ex.Message, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Remembers that opening failed, so the no-waiting message below is not added on
                ' top of the error the operator has already seen.
                cancelForpartialBatchRelease = True
            Finally
            End Try

            Main.m_ofrmCorrection.SetStatusbarInfoMessage("")

            ' bOK is passed as InitBatch's ByRef license-error flag, so after this call it is True
            ' only if the project's license check failed.
            If InitBatch(Main.BatchManager.ActiveBatch, "", bOK) Then
                Return True
            End If

            If Main.m_ofrmCorrection.BatchSettings.OpenNextBatchAutomatically Then

                ' Example: the first BatchOpenNext finds nothing, so the nested call tries once
                ' more with the guard set and cannot recurse again. If that also finds nothing,
                ' polling is armed or the message is shown.
                If Not m_bOpenNextBatch Then

                    m_bOpenNextBatch = True

                    Dim bNextOpened As Boolean = InternalOpenNextBatch()
                    m_bOpenNextBatch = False

                    If Not bNextOpened Then

                        m_bOpenNextBatch = False

                        ' With polling on, the timer is armed instead of showing the message, so
                        ' an unattended station keeps waiting for work.
                        If Main.m_ofrmCorrection.BatchSettings.PollToOpenBatch Then

                            RemainingSeconds = Main.m_ofrmCorrection.BatchSettings.PollIntervall
                            Main.m_ofrmCorrection.TimerPolling.Interval = 1000
                            Main.m_ofrmCorrection.TimerPolling.Enabled = True

                        Else
                            ' Shown at most once per cycle; cleared after showing until a suspend,
                            ' close or manual open sets it again.
                            If m_bMsgNoWaitingBatches Then
                                MsgBox(Resources.modBatch_lng.Msg_Info_NoWaitingBatches, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, _oem.MsgBoxTitle)
                                MsgNoWaitingBatches = False
                            End If
                        End If

                    End If
                End If
            Else
                'Check for no waiting Batches only inf not in PartialBatchRelease mode 

                If Not bOK And Not cancelForpartialBatchRelease Then

                    ' Skipped when the license check failed or BatchOpenNext threw, because the
                    ' operator already got a message for that.
                    If MsgNoWaitingBatches Then
                        MsgBox(Resources.modBatch_lng.Msg_Info_NoWaitingBatches, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, _oem.MsgBoxTitle)
                        MsgNoWaitingBatches = False
                    End If

                End If
            End If

            Return False
        Catch ex As Exception

            ' Any other failure is logged and shown and returns False; polling is not re-armed on
            ' this path.
            BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Error, "modBatch.InternalOpenNextBatch",
                String.Format("Error: {0}", ex.Message), 0, False)

            MessageBox.Show(ex.Message, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Passes every document in the tree to the reporting session, not only modified ones. Both the
    ''' suspend and close routines call it before the reporting batch is closed.
    ''' </summary>
    Private Sub ReportCorrectedDocuments()
        Dim lngCount As Integer
        Dim oDocInfo As Galtarix.Cascade.XDoc.CscXDocument

        BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Trace, "modBatch.ReportCorrectedDocuments", "Report corrected documents", 0, False)

        ' Report all Documents corrected by the operator
        For lngCount = 0 To MailroomBatch.XRootFolder.GetTotalDocumentCount - 1

            oDocInfo = MailroomBatch.XRootFolder.GetDocInfoByGlobalIndex(lngCount).XDocument
            Main.ReportingSession.Correct(oDocInfo)

        Next lngCount
    End Sub


    ''' <summary>
    ''' Order: refresh display texts, save the current document, report, save the root folder, close
    ''' the batch in reporting and in the batch manager as suspended, then clear the UI. The batch
    ''' field is left assigned for the caller to replace.
    ''' </summary>
    Friend Sub InternalSuspendBatch(ByVal isWindowsShutdown As Boolean)

        BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Trace, "modBatch.InternalSuspendBatch", "START Internal suspend batch", 0, False)

        UpdateDocumentsDisplayTextInBatch(MailroomBatch)

        ' The current document is saved only when FastSave is off, and never during a shutdown.
        If Not Main.m_ofrmCorrection.CtlCorrection1.FastSave And Not isWindowsShutdown Then
            BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Trace, "modBatch.InternalSuspendBatch", "Save current document", 0, False)

            Main.m_ofrmCorrection.CtlCorrection1.Save()
        End If

        ReportCorrectedDocuments()

        If Not isWindowsShutdown Then
            ' Skipped during a shutdown. Otherwise the root folder and folder validity are saved
            ' before the reporting session and batch manager close the batch.
            InternalSaveXRootFolder()
        End If

        BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Trace, "modBatch.InternalSuspendBatch", "Closing batch in reporting session", 0, False)
        Main.ReportingSession.CloseBatch(MailroomBatch.XRootFolder, BatchState.BatchState_Suspended)

        Main.m_ofrmCorrection.SetStatusbarInfoMessage(Resources.modBatch_lng.STB_CloseBatch)

        ' The batch manager is told whether partial release was resolved and receives the
        ' suspended state with an empty message.
        Main.BatchManager.BatchClose(MailroomBatch.PartialBatchReleaseResolved, DorvolinDbState.DorvolinDbStateSuspended, 0, "")

        BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Info, "modBatch.InternalSuspendBatch", Resources.modBatch_lng.Info_SuspendBatch, 0, False)

        Main.m_ofrmCorrection.SetStatusbarInfoMessage("")
        Main.m_ofrmCorrection.StatusbarClearBatchInfo()

        Main.m_ofrmCorrection.CtlCorrection1.ClearControl()

        BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Trace, "modBatch.InternalSuspendBatch", "END   Internal suspend batch", 0, False)
    End Sub

    ''' <summary>
    ''' Releases the batch to the ready state with the given message and disposes it through the
    ''' property. It does no validation, saving or reporting close; InitBatch uses it for a batch
    ''' with no documents.
    ''' </summary>
    Friend Sub InternalCloseBatchNoBatchClose(ByVal sMessage As String)

        BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Trace, "modBatch.InternalCloseBatchNoBatchClose",
                         "Close the batch without firing closing events and without perform document routing", 0, False)
        Main.m_ofrmCorrection.SetStatusbarInfoMessage(Resources.modBatch_lng.STB_CloseBatch)
        Main.BatchManager.BatchClose(m_oMailroomBatch.PartialBatchReleaseResolved, DorvolinDbState.DorvolinDbStateReady, 0, sMessage)
        MailroomBatch = Nothing
    End Sub

    ''' <summary>
    ''' Order: validate modified documents, save the current document, report, validate folders,
    ''' refresh display texts, save the root folder, then close the batch in reporting and in the
    ''' batch manager and dispose it. Folders are validated after their documents.
    ''' </summary>
    Friend Sub InternalCloseBatch()

        BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Trace, "modBatch.InternalCloseBatch", "START Internal close batch", 0, False)

        Main.m_ofrmCorrection.SetStatusbarInfoMessage(Resources.modBatch_lng.STB_Validating)

        ValidateModifiedDocuments()

        If Not Main.m_ofrmCorrection.CtlCorrection1.FastSave Then
            Main.m_ofrmCorrection.CtlCorrection1.Save()
        End If

        ReportCorrectedDocuments()

        ValidateFolders(MailroomBatch.XRootFolder)
        UpdateDocumentsDisplayTextInBatch(MailroomBatch)

        Main.m_ofrmCorrection.SetStatusbarInfoMessage(Resources.modBatch_lng.STB_CloseBatch)

        InternalSaveXRootFolder()


        ' Reporting records Completed when this module, identified by the batch manager's
        ' UniqueID, is the last one for the batch, and Ready otherwise.
        If Not MailroomBatch.IsLastModule(Main.BatchManager.UniqueID) Then
            Main.ReportingSession.CloseBatch(MailroomBatch.XRootFolder, BatchState.BatchState_Ready)
        Else
            Main.ReportingSession.CloseBatch(MailroomBatch.XRootFolder, BatchState.BatchState_Completed)
        End If

        ' The batch manager always gets the ready state here, whatever reporting recorded.
        Main.BatchManager.BatchClose(MailroomBatch.PartialBatchReleaseResolved, DorvolinDbState.DorvolinDbStateReady, 0, "")


        BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Info, "modBatch.InternalCloseBatch", Resources.modBatch_lng.Info_CloseBatch, 0, False)

        Main.m_ofrmCorrection.SetStatusbarInfoMessage("")
        Main.m_ofrmCorrection.StatusbarClearBatchInfo()

        ' The setter disposes the batch, so this must follow every use of MailroomBatch above.
        MailroomBatch = Nothing
        Main.m_ofrmCorrection.CtlCorrection1.ClearControl()

        BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Trace, "modBatch.InternalCloseBatch", "END   Internal close batch", 0, False)
    End Sub

    ''' <summary>
    ''' Closes the batch in the error state in both reporting and the batch manager, passing sErrMsg
    ''' as the reason and into the log format. It does not clear the batch field; callers follow up
    ''' with InitBatch(Nothing) or a new InitBatch.
    ''' </summary>
    Friend Sub InternalRejectBatch(Optional ByVal sErrMsg As String = "")

        BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Info, "modBatch.InternalRejectBatch",
                         String.Format(Resources.modBatch_lng.Info_RejectBatch, sErrMsg), 0, False)

        Main.ReportingSession.CloseBatch(MailroomBatch.XRootFolder, BatchState.BatchState_Error)

        ' Len returns 0 for Nothing as well as for an empty string, so both send an empty reason.
        If Len(sErrMsg) > 0 Then
            Main.BatchManager.BatchClose(m_oMailroomBatch.PartialBatchReleaseResolved, DorvolinDbState.DorvolinDbStateError, 0, sErrMsg)
        Else
            Main.BatchManager.BatchClose(m_oMailroomBatch.PartialBatchReleaseResolved, DorvolinDbState.DorvolinDbStateError, 0, "")
        End If

        Main.m_ofrmCorrection.StatusbarClearBatchInfo()
        Main.m_ofrmCorrection.CtlCorrection1.ClearControl()

    End Sub

    ''' <summary>
    ''' Makes oActiveBatch the current batch. Nothing resets the form. Otherwise it wraps the batch,
    ''' checks e-documents, starts batch logging, applies high-availability and reporting settings,
    ''' loads the project, checks the license and root folder, starts the correction control and
    ''' applies any deferred close mode. Returns True only when a batch is ready for correction.
    ''' Failures reject or close the batch, reset the form, then close it or move to the next batch.
    ''' bLicError is set True by reference when the license check fails.
    ''' </summary>
    Friend Function InitBatch(oActiveBatch As IBatch, Optional ByVal sInfo As String = "", Optional ByRef bLicError As Boolean = False) As Boolean
        Dim bOK As Boolean
        Dim bLicenseFailed As Boolean

        If oActiveBatch Is Nothing Then

            ' The setter disposes the previous batch before clearing it, and the batch log is
            ' ended.
            MailroomBatch = Nothing
            BatchLogging.EndBatchLogging(_oem.OemCorrection)
            Main.m_ofrmCorrection.Text = _oem.MsgBoxTitle

            ' Example: InitBatch(Nothing) shows TreeInfo_NoWaitingBatches, while
            ' InternalOpenNextBatch passes TreeInfo_Loading to show that text instead.
            If Len(sInfo) = 0 Then
                sInfo = Resources.modBatch_lng.TreeInfo_NoWaitingBatches
            End If

            Main.m_ofrmCorrection.InitGUI(False, sInfo, False)

            Return False
        End If

        ' Assigning through the property disposes any batch still held.
        MailroomBatch = New MailroomBatch(Main.LicenseProvider, oActiveBatch, MailroomBatch.eModuleType.Correction, False, Main.ReportingSession)

        Dim strError As String = ""

        ' Unsupported e-documents are rejected before batch logging starts, so this failure goes
        ' only to the general log.
        If Not MailroomBatch.CheckForSupportedEDocuments(strError) Then

            strError = Resources.modBatch_lng.Msg_Error_Loading & Environment.NewLine & strError

            MessageBox.Show(strError, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)

            InternalRejectBatch(strError)

            ' InternalRejectBatch keeps the batch field, so this call disposes it and resets the
            ' form.
            InitBatch(Nothing)

            If Main.m_ofrmCorrection.TerminateOnCloseBatch Then

                BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Info, "modBatch.InitBatch",
                                 Resources.modBatch_lng.Info_ApplicationTerminated, 0, False)
                Main.m_ofrmCorrection.Close()
                Return False
            Else

                ' Button2 makes No the default, so pressing Enter does not open another batch.
                If MessageBox.Show(Resources.modBatch_lng.Msg_Question_TryOpenNextBatch2, _oem.MsgBoxTitle,
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                    ' Mutual recursion: InternalOpenNextBatch calls InitBatch again for the next
                    ' batch.
                    Return InternalOpenNextBatch()
                Else
                    Return False
                End If

            End If
        End If

        'Initialization of batch logging
        BatchLogging.StartBatchLogging(MailroomBatch.BatchImagePath & "\Log", MailroomBatch.Hex_ExternalBatchID, 0, _oem.OemCorrection)

        ' The log directory is the batch's image path plus "\Log", and files are keyed by the
        ' external batch ID.
        BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Info, "modBatch.InitBatch", "New MailroomBatch", 0, False)

        BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Info, "modBatch.InitBatch", String.Format(Resources.modBatch_lng.Info_PartialBatchRelease, MailroomBatch.PartialBatchReleaseResolved.ToString()), 0, False)
        ' Partial release is only logged as an error; loading still continues.
        If m_oMailroomBatch.PartialBatchReleaseResolved Then
            BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Error, "modBatch.InitBatch", Resources.modBatch_lng.Error_PartialBatchReleaseNotSupported, 0, False)
        End If
        Dim config As ICaptureConfiguration = CaptureBackend.Default.Configuration
        ' The same three backend settings are applied here and given to the correction control
        ' further down, so both use one retry policy.
        HighAvailability.Initialize(config.ReliableFileSystem, config.MaxRetrySeconds, config.MillisecondsBetweenTries)
        BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Info, "modBatch.InitBatch", "SupportHighAvailability = " & config.ReliableFileSystem.ToString, 0, False)
        If config.ReliableFileSystem Then
            BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Info, "modBatch.InitBatch", "MaxRetrySeconds = " & config.MaxRetrySeconds.ToString, 0, False)
            BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Info, "modBatch.InitBatch", "MilliSecondsBetweenTries = " & config.MillisecondsBetweenTries.ToString, 0, False)
        End If

        BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Info, "modBatch.InitBatch",
                         String.Format(Resources.modBatch_lng.Info_BatchOpened, m_oMailroomBatch.Name, _oem.ProductName), 0, False)

        Main.m_ofrmCorrection.Text = m_oMailroomBatch.Name & " - " & _oem.MsgBoxTitle


        ' Reporting is disabled when the batch mapping suppresses it or the batch does not use
        ' reporting, and enabled only when neither holds.
        If (m_oMailroomBatch.BatchMapping.CSS_SuppressReporting OrElse Not m_oMailroomBatch.UseReportingForBatch) Then

            'Disable the reporting session
            Main.ReportingSession.Disable()

        Else
            'Enable the reporting session
            Main.ReportingSession.Enable()
        End If

        BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Trace, "modBatch.InitBatch", String.Format(Resources.modBatch_lng.Info_SuppressReporting, m_oMailroomBatch.BatchMapping.CSS_SuppressReporting.ToString()), 0, False)
        BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Trace, "modBatch.InitBatch", String.Format(Resources.modBatch_lng.Info_UseReportingForBatch, m_oMailroomBatch.UseReportingForBatch.ToString()), 0, False)

        Main.m_ofrmCorrection.Cursor = Cursors.WaitCursor
        Main.m_ofrmCorrection.SetStatusbarInfoMessage(Resources.modBatch_lng.STB_LoadProject)

        ' The LoadProject result picks the path: True goes on to the license and folder checks,
        ' and False jumps to the project-failure handling at the end of the method. Dictionaries
        ' are updated in both cases.
        bOK = Main.m_ofrmCorrection.LoadProject(m_oMailroomBatch)
        Main.m_ofrmCorrection.Project.Dictionaries.AutoUpdate()

        If bOK Then
            BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Info, "modBatch.InitBatch", Resources.modBatch_lng.Info_ProjectLoaded, 0, False)

            ' A license failure rejects the batch with a license message, resets the form, sets
            ' bLicError, then closes the form or asks whether to open the next batch.
            If Not CheckLicense(Main.m_ofrmCorrection.Project) Then

                BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Error, "modBatch.InitBatch",
                                 Resources.modBatch_lng.STB_LoadingProjectFailedLicError, 0, False)

                Main.m_ofrmCorrection.SetStatusbarInfoMessage(Resources.modBatch_lng.STB_LoadingProjectFailedLicError)
                bLicError = True
                InternalRejectBatch(Resources.modBatch_lng.Error_LoadingProjectFailedLicError)
                InitBatch(Nothing, "")

                Main.m_ofrmCorrection.Cursor = Cursors.Default

                If Main.m_ofrmCorrection.TerminateOnCloseBatch Then

                    BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Info, "modBatch.InitBatch",
                                     Resources.modBatch_lng.Info_ApplicationTerminated, 0, False)
                    Main.m_ofrmCorrection.Close()

                    Return False
                Else

                    If MessageBox.Show(Resources.modBatch_lng.Msg_Question_TryOpenNextBatch, _oem.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                        Return InternalOpenNextBatch()
                    Else
                        Return False
                    End If

                End If

            End If

            BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Info, "modBatch.InitBatch",
                             String.Format(Resources.modBatch_lng.Info_AllowOnlineLearning,
                                           m_oMailroomBatch.AllowOnlineLearning.ToString()), 0, False)

            Main.m_ofrmCorrection.SetStatusbarInfoMessage("")

            Dim strInitBatchErrorMessage As String = ""

            ' InitializeRootFolder reports its failure reason through strInitBatchErrorMessage,
            ' the same variable the checks below use.
            bOK = m_oMailroomBatch.InitializeRootFolder(strInitBatchErrorMessage)

            ' A batch with no documents is not rejected. It is released to the ready state with an
            ' informational message, and the form is closed or reset.
            If bOK AndAlso m_oMailroomBatch.TotalACDocumentCount = 0 Then

                Dim message As String = Resources.modBatch_lng.Msg_Info_NoDocumentsToProcess

                BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Info, "modBatch.InitBatch",
                                 message, 0, False)

                MessageBox.Show(message, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                InternalCloseBatchNoBatchClose(message)


                If Main.m_ofrmCorrection.TerminateOnCloseBatch Then

                    Main.m_ofrmCorrection.TimerPolling.Enabled = False
                    Main.m_ofrmCorrection.Close()

                Else

                    InitBatch(Nothing)
                    Main.m_ofrmCorrection.SetStatusbarInfoMessage("")
                End If

                Return False

            End If

            ' The checks are chained: each runs only if the one before passed, so the message
            ' describes the first failure.
            If bOK Then

                bOK = m_oMailroomBatch.Check_eDocuments(strInitBatchErrorMessage)

            End If

            If bOK Then

                bOK = m_oMailroomBatch.Check_TIF_PDF_Replaces(_oem.ProductName, strInitBatchErrorMessage)

            End If

            ' A failed root-folder setup or a failed check rejects the batch with the collected
            ' message. No question about the next batch is asked; the form is closed or reset.
            If Not bOK Then
                Dim strMessage As String

                strMessage = String.Format(Resources.modBatch_lng.Msg_Info_InvalidBatchStructure, strInitBatchErrorMessage)

                BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Warning, "modBatch.InitBatch", strMessage, 0, False)

                MessageBox.Show(strMessage, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                InternalRejectBatch(strInitBatchErrorMessage)

                If Main.m_ofrmCorrection.TerminateOnCloseBatch Then

                    Main.m_ofrmCorrection.TimerPolling.Enabled = False
                    Main.m_ofrmCorrection.Close()
                Else
                    InitBatch(Nothing)
                End If

                Return False

            End If

            ' Logs whether the root folder was re-created or mapped to the existing batch data.
            If m_oMailroomBatch.XFolderReInitialized Then

                BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Info, "modBatch.InitBatch", Resources.modBatch_lng.Info_XFolderObjectReinitialized, 0, False)

            Else

                BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Info, "modBatch.InitBatch",
                                 String.Format(Resources.modBatch_lng.Info_XFolderMappedWithAC,
                                               Main.m_sCaptureAppTitle), 0, False)

            End If

            ' Interactive mode is set and the last-modification statistics are reset before the
            ' control gets the root folder.
            MailroomBatch.XRootFolder.InteractiveMode = Galtarix.Cascade.XDoc.CscInteractiveMode.cscInteractive

            MailroomBatch.XRootFolder.ResetDocumentSessionStatistics(Galtarix.Cascade.XDoc.CscXDocModuleStatistic.cscXDocStatLastModification)

            ' Giving the root folder to the control is what InitGUI and the start check below test
            ' for.
            Main.m_ofrmCorrection.CtlCorrection1.CorrectionBatch = MailroomBatch.XRootFolder
            Main.m_ofrmCorrection.CtlCorrection1.SetHASettings(config.ReliableFileSystem, config.MaxRetrySeconds, config.MillisecondsBetweenTries)

            Main.m_ofrmCorrection.SetStatusbarInfoMessage(Resources.modBatch_lng.STB_OpenBatch)

            BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Info, "modBatch.InitBatch",
                             String.Format("XRootFolder.Valid = {0}.", m_oMailroomBatch.XRootFolder.Valid.ToString()), 0, False)

            BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Info, "modBatch.InitBatch",
                             String.Format(Resources.modBatch_lng.Info_CountInvalidDocuments,
                                           m_oMailroomBatch.XRootFolder.GetInvalidDocumentCount().ToString()), 0, False)

            BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Info, "modBatch.InitBatch",
                             String.Format(Resources.modBatch_lng.Info_CountInvalidFolders,
                                           m_oMailroomBatch.XRootFolder.GetInvalidFolderCount(Main.m_ofrmCorrection.Project.FolderValidationInstance - 1).ToString()), 0, False)

            ' Open session               
            Dim oBatchInfo As IBatchInfo = m_oMailroomBatch.CreateBatchInfo()
            ' The reporting batch is opened only after every check has passed.
            Main.ReportingSession.OpenBatch(Main.m_ofrmCorrection.Project, MailroomBatch.XRootFolder, oBatchInfo)

            Main.m_ofrmCorrection.SetStatusbarInfoMessage("")

            Main.m_ofrmCorrection.InitGUI(Main.m_ofrmCorrection.CtlCorrection1.CorrectionBatch IsNot Nothing, sInfo, False)

            If Main.m_ofrmCorrection.CtlCorrection1.CorrectionBatch IsNot Nothing Then

                ' Set just before Start and cleared on both the success and the exception paths.
                m_onStartCorrectionControl = True

                Try
                    ' A BatchEmptyException runs a full normal close (validation, save, report,
                    ' Ready or Completed), resets the title and cursor, then closes the form or
                    ' shows the empty view, and returns False.
                    Main.m_ofrmCorrection.CtlCorrection1.Start()
                Catch oEx As Galtarix.Correction.BatchEmptyException

                    Main.m_ofrmCorrection.InitGUI(False, "", False)

                    BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Error, "modBatch.InitBatch", String.Format("Error: {0}", oEx.Message), 0, False)

                    MessageBox.Show(oEx.Message, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                    InternalCloseBatch()

                    Main.m_ofrmCorrection.Text = _oem.MsgBoxTitle

                    Main.m_ofrmCorrection.Cursor = Cursors.Default


                    If Main.m_ofrmCorrection.TerminateOnCloseBatch Then
                        Main.m_ofrmCorrection.TimerPolling.Enabled = False
                        Main.m_ofrmCorrection.Close()
                    Else
                        InitBatch(Nothing)
                    End If

                    m_onStartCorrectionControl = False
                    Return False
                End Try

                m_onStartCorrectionControl = False
                ' Example: after SetBatchCloseMode(Suspend) and this InitBatch, the control
                ' starts, the status bar is zeroed, the batch is suspended at once and the next
                ' batch opens automatically.
                If m_batchCloseMode = BatchCloseMode.None OrElse m_batchCloseMode = BatchCloseMode.Cancel Then
                    Main.m_ofrmCorrection.SetStatusbarFieldIndex(Main.m_ofrmCorrection.CtlCorrection1.CurrentFieldPosition, Main.m_ofrmCorrection.CtlCorrection1.FieldCount)
                    Main.m_ofrmCorrection.SetStatusbarInvalidFieldCount(Main.m_ofrmCorrection.CtlCorrection1.UnconfidentFieldCount)
                Else
                    Main.m_ofrmCorrection.SetStatusbarFieldIndex(0, 0)
                    Main.m_ofrmCorrection.SetStatusbarInvalidFieldCount(0)
                    InternalExecuteBatchClose(m_batchCloseMode, True)
                End If
            Else

                ' Without a root folder in the control, the control is cleared and the status bar
                ' shows no field position.
                Main.m_ofrmCorrection.CtlCorrection1.ClearControl()
                Main.m_ofrmCorrection.SetStatusbarFieldIndex(0, 0)
                Main.m_ofrmCorrection.SetStatusbarInvalidFieldCount(0)

            End If

            ' A deferred close above may have replaced the batch or cleared it through
            ' InitBatch(Nothing), so the field is checked again here.
            If Not m_oMailroomBatch Is Nothing Then

                If Not bLicenseFailed Then

                    ' When no documents or folders remain undeleted the empty view is shown and
                    ' False is returned, but the batch stays open.
                    If _
                        m_oMailroomBatch.TotalACDocumentCountNotDeleted = 0 And
                        m_oMailroomBatch.TotalACFolderCountNotDeleted = 0 Then

                        Main.m_ofrmCorrection.InitGUI(False, Resources.modBatch_lng.TreeInfo_NoDocuments, False)
                        Main.m_ofrmCorrection.Cursor = Cursors.Default

                        Return False
                    End If

                End If

            Else
                ' The batch was closed by the deferred mode and nothing new opened, so the empty
                ' no-waiting view is shown.
                Main.m_ofrmCorrection.InitGUI(False, Resources.modBatch_lng.TreeInfo_NoWaitingBatches, False)
                Main.m_ofrmCorrection.Cursor = Cursors.Default

                Return False
            End If

            Main.m_ofrmCorrection.Cursor = Cursors.Default

            Return True
        End If

        ' Reached only when LoadProject failed. The batch is closed in the error state through the
        ' batch manager alone, with no reporting close. The form is reset, then the form is closed
        ' or the next batch is fetched without asking.
        Main.m_ofrmCorrection.InitGUI(False, Resources.modBatch_lng.TreeInfo_LoadingProjectFailed, False)

        BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Error, "modBatch.InitBatch",
                         Resources.modBatch_lng.TreeInfo_LoadingProjectFailed, 0, False)

        Main.m_ofrmCorrection.SetStatusbarInfoMessage("")

        ' m_oMailroomBatch is still set here; InitBatch(Nothing) below disposes it.
        Main.BatchManager.BatchClose(m_oMailroomBatch.PartialBatchReleaseResolved, DorvolinDbState.DorvolinDbStateError, 0, "")

        Main.m_ofrmCorrection.Text = _oem.MsgBoxTitle
        Main.m_ofrmCorrection.Cursor = Cursors.Default

        InitBatch(Nothing, "")

        If Main.m_ofrmCorrection.TerminateOnCloseBatch Then

            BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Info, "modBatch.InitBatch",
                             Resources.modBatch_lng.Info_ApplicationTerminated, 0, False)
            Main.m_ofrmCorrection.Close()
            Return False
        Else
            ' Unlike the license and e-document failures, this path does not ask before trying the
            ' next batch.
            Return InternalOpenNextBatch()
        End If

    End Function

    ''' <summary>
    ''' Saves the root folder through the batch, then copies each non-deleted folder's current
    ''' XFolder validity into its IsValid. Folders are indexed 1 to TotalACFolderCount.
    ''' </summary>
    Private Sub InternalSaveXRootFolder()
        Dim oMailroomFolder As MailroomFolder

        m_oMailroomBatch.SaveXRootFolder(MailroomBatch.XRootFolder)

        BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Info, "modBatch.InternalSaveXRootFolder",
                         String.Format(Resources.modBatch_lng.Info_SaveXRootFolder, m_oMailroomBatch.XRootFolder.FileName), 0, False)

        ' Update the validity status of the folders that are not deleted
        For lngCount As Integer = 1 To m_oMailroomBatch.TotalACFolderCount

            oMailroomFolder = DirectCast(m_oMailroomBatch.GetIndexedACFolder(lngCount), MailroomFolder)

            If Not oMailroomFolder.IsDeleted Then
                ' Deleted folders keep their previous IsValid value.
                oMailroomFolder.IsValid = oMailroomFolder.XFolder.Valid

            End If

        Next

    End Sub

    ''' <summary>
    ''' Saves one document found by GUID. Returns False with nothing saved and no status change when
    ''' the GUID is unknown. The root folder is saved and its field data synchronized only when it
    ''' was modified, and the form's invalid field count is then refreshed.
    ''' </summary>
    Friend Function SaveDocument(ByVal GUID As String, bMustSynchronizeDoc As Boolean, ByVal bSilent As Boolean) As Boolean
        Dim oMailroomDoc As MailroomDocument

        BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Trace, "modBatch.SaveDocument", String.Format("Saving document with GUID: {0};bMustSynchronizeDoc: {1}", GUID, bMustSynchronizeDoc), 0, False)

        oMailroomDoc = m_oMailroomBatch.GetMailroomDocByGUID(GUID)

        If oMailroomDoc Is Nothing Then
            SaveDocument = False

            Exit Function
        End If

        Main.m_ofrmCorrection.SetStatusbarInfoMessage(Resources.modBatch_lng.STB_SaveDoc)
        oMailroomDoc.SaveXDocument()

        BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Info, "modBatch.SaveDocument",
                         String.Format(Resources.modBatch_lng.Info_SaveChangesToXDocument, oMailroomDoc.XDocInfo.FileName), 0, False)

        Main.m_ofrmCorrection.SetStatusbarInfoMessage("")

        ' Only a modified root folder is saved, followed by
        ' SynchronizeXFolderFieldDataToKC(False), so an unchanged folder causes no extra write.
        If m_oMailroomBatch.XRootFolder.Modified Then

            m_oMailroomBatch.XRootFolder.Save()
            m_oMailroomBatch.SynchronizeXFolderFieldDataToKC(False)

            BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Info, "modBatch.SaveDocument", String.Format(Resources.modBatch_lng.Info_SaveChangesToXDocument_SaveXRootFolder, m_oMailroomBatch.XRootFolder.FileName), 0, False)
        End If

        BatchLogging.Log(Galtarix.Mailroom.Logger.LogLevels.Trace, "modBatch.SaveDocument", "Updating invalid field count", 0, False)

        ' Runs after every successful document save, whether or not the root folder was written.
        Main.m_ofrmCorrection.UpdateInvalidFieldCount()

        SaveDocument = True

    End Function

#End Region

End Module
