' Loads a project for the verification form and handles the end of verification for a batch. It
' also drives document and page navigation and keeps the Reject and Unreject tools and the status
' bar in step with the current document. LoadProject creates the project and its script host on
' the first call and reuses them afterwards. It loads the configuration, raises the
' initialize-script event, and then hands the project to the batch and to CtlVerification1, in
' that order. InternalShowNextNotVerifiedDocument chooses whether to close the batch, send it to
' the reject container, stay on it, or move to the next not-verified document. A 500 ms timer
' defers the opening of the next batch. The toolbar and status helpers find the MailroomDocument
' through the "__DOCGUID" XValue of BatchView1's current XDocInfo.
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.Capture.Backend
Imports Galtarix.Capture.BatchData
Imports Galtarix.Capture.BatchData.Interfaces
Imports Galtarix.Capture.Mailroom.BatchData
Imports Galtarix.Capture.Mailroom.Common.Logging
Imports Galtarix.Capture.SDK.CustomModule
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Mailroom.Common
Imports Galtarix.Mailroom.Logger
Imports Infragistics.Win.UltraWinTabControl
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Cascade.Project
Imports Galtarix.Capture.Mailroom.Common
Imports Galtarix.Shared

Partial Public Class frmVerification
    Inherits Form

#Region "Metods and methods"

    ''' <summary>
    ''' Returns True once the project is loaded and bound to the batch and the verification control,
    ''' and False on any failure. sErrMessage is set only when a script deinitialize or initialize
    ''' event throws. There are three paths: with no project yet, it creates the project, script
    ''' window and engine and then loads; when the same file is already loaded, it only rebinds the
    ''' batch; when the file differs, it deinitializes and clears the old project and then loads.
    ''' </summary>
    Friend Function LoadProject(ByVal oMailroomBatch As MailroomBatch,
                                 Optional ByRef sErrMessage As String = "") As Boolean
        ApplicationLogger.LogDebug("frmVerification", "LoadProject", "Loading project")

        Dim sProjectFileName As String
        Try
            ' Reading the path is guarded on its own, so a failure returns before any project or
            ' script state is touched.
            sProjectFileName = oMailroomBatch.ProjectPathForInteractiveModules
        Catch ex As Exception
            ApplicationLogger.LogError("frmVerification", "LoadProject", String.Format("Error: {0}", ex.Message))
            dlgErrorMessage.ShowErrorEx(ex, Me)
            Return False 'Set Interactivemodule off, check creation in Mailroom
        End Try

        ApplicationLogger.LogDebug("frmVerification", "LoadProject", String.Format("Loading project from path: {0}", sProjectFileName))

        Try
            'load project subroutine
            Dim sConfigSet As String

            ' The project, script window and script engine are created only here, on the first
            ' call, and later calls reuse them.
            If m_oProject Is Nothing Then

                ApplicationLogger.LogDebug("frmVerification", "LoadProject", "Create new project object")

                m_oProject = New CscProject
                ApplicationLogger.LogDebug("frmVerification",
                    "LoadProject",
                    "Prepare all for starting the script engine")
                m_Script = New Galtarix.ProjectExtension.frmScript
                m_Script.PreInitializeScriptWindow()
                ' Owning the script window ties its lifetime and minimize state to this form.
                AddOwnedForm(m_Script)
                CType(m_oProject, Galtarix.Cascade.Project.ICscProject).
                    InitScriptEngine(m_Script.ScriptControl, 0)
                ApplicationLogger.LogDebug("frmVerification",
                "LoadProject",
                "Script engine initialized")
                ' Script debugging needs both the user setting and the batch flag. It is applied
                ' only when the project is first created, so later calls keep the first value.
                If oMailroomBatch IsNot Nothing Then


                    ' Modify local project options
                    CType(m_oProject, Galtarix.Cascade.Project.ICscProject).AllowScriptDebugging =
                        m_oUserSettings.AllowScriptDebugging And
                        oMailroomBatch.VerAllowScripting
                End If

            ElseIf sProjectFileName = m_oProject.FileName Then
                ' Same project file already loaded: no reload happens. The batch is rebound and
                ' the method returns True without raising the initialize-script event again and
                ' without calling CtlVerification1.Init.
                ApplicationLogger.LogDebug("frmVerification",
                        "LoadProject",
                        "Initializing Project")
                oMailroomBatch.InitProject(m_oProject)
                ApplicationLogger.LogDebug("frmVerification",
                        "LoadProject",
                        "Project Initialized")
                Return True
            Else
                ' Different project file: the old project's deinitialize-script event runs first.
                ' The Finally block clears the old project whether or not that event throws, so a
                ' new load always starts from a cleared project.
                Try
                    ApplicationLogger.LogDebug(
                        "frmVerification",
                        "LoadProject",
                        "Project gets unloaded")
                    CType(m_oProject, Galtarix.Cascade.Project.ICscProject).
                    RaiseEventApplicationDeinitializeScript()
                Catch ex As Exception
                    ApplicationLogger.LogError(
                            "frmVerification",
                            "LoadProject",
                            String.Format("Exception: {0}", ex.Message))
                    MessageBox.Show(ex.Message, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    BatchManager.WriteErrorLog(0, 0, 0, _oem.ModuleName & " LoadProject", 0, ex.Message, False)
                    sErrMessage = ex.Message
                    If m_Script IsNot Nothing Then
                        If m_Script.Visible Then
                            m_Script.Close()
                        End If
                    End If
                    Return False
                Finally
                    CType(m_oProject, Galtarix.Cascade.Project.ICscProject).Clear()
                End Try
            End If

            ApplicationLogger.LogDebug("frmVerification",
                        "LoadProject",
                        "Stop the script before loading a new project")

            ' Both the first-load and switch-project paths reach this point. A running script
            ' control is stopped, and DoEvents lets pending window messages be handled before the
            ' load begins.
            If m_Script.ScriptControl.Run Then
                m_Script.ScriptControl.Run = False
                Application.DoEvents()
            End If

            ' The load option is set before LoadConfiguration so that it applies to the load
            ' below.
            CType(m_oProject, Galtarix.Cascade.Project.ICscProject).LoadOptions = CscLoadOptions.cscLoadOptionNoProjectSettings

            ' The backend's active configuration set selects what is loaded. It is later compared
            ' with the set the project actually activated.
            sConfigSet = CaptureBackend.Default.Configuration.ActiveConfigurationSet
            Try
                ApplicationLogger.LogDebug("frmVerification",
                    "LoadProject",
                    "Loading Project",
                    MethodStartEnd.Start)
                ' The load runs inside a lambda passed to HighAvailability.TryFileOperation. Any
                ' exception that escapes is caught below, where the project is cleared and False
                ' is returned.
                HighAvailability.TryFileOperation(Sub() m_oProject.LoadConfiguration(sProjectFileName, sConfigSet))
                ApplicationLogger.LogDebug("frmVerification",
                        "LoadProject",
                        "Loading Project",
                        MethodStartEnd.Finish)
            Catch ex As Exception
                ApplicationLogger.LogError("frmVerification",
                        "LoadProject",
                        String.Format("Error while loading project: {0}", ex.Message))
                MessageBox.Show(ex.Message, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                CType(m_oProject, Galtarix.Cascade.Project.ICscProject).Clear()
                Return False
            End Try

            Dim bIsWarning As Boolean

            ' Compares the requested configuration set with the project's active set. Nothing
            ' means there is nothing to log; otherwise bIsWarning, set by reference, chooses
            ' Warning or Information level.
            Dim sLogMessage = Galtarix.Mailroom.Common.ConfigurationSetHelper.
                        GetConfigSetLogMessage(sConfigSet,
                                               CType(m_oProject, Galtarix.Cascade.Project.ICscProject).ActiveConfigurationSet,
                                               bIsWarning)

            If sLogMessage IsNot Nothing Then
                BatchLogging.Log(IIf(bIsWarning, LogLevels.Warning, LogLevels.Information), "", sLogMessage, , False)
            End If

            'Try to set the language
            CType(m_oProject, Galtarix.Cascade.Project.ICscProject).SetApplicationUILanguage(
                Culture.GetApplicationUILanguage("SOFTWARE\Galtarix\Transformation\4.0"))
            CType(m_oProject, Galtarix.Cascade.Project.ICscProject).ScriptExecutionMode = CscScriptExecutionMode.cscScriptExecutionBasic
        Catch ex As Exception
            ' Catches failures from stopping the script through the language and execution-mode
            ' settings, and clears the project before returning False.
            ApplicationLogger.LogError("frmVerification", "LoadProject", _
                                       String.Format("Error in loading project: {0}", ex.Message))
            MessageBox.Show(ex.Message, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            CType(m_oProject, Galtarix.Cascade.Project.ICscProject).Clear()
            Return False
        End Try

        Try

            ' The initialize-script event runs only after the configuration is loaded. On failure
            ' the message goes to sErrMessage, a visible script window is closed, and the project
            ' is cleared.
            CType(m_oProject, Galtarix.Cascade.Project.ICscProject).RaiseEventApplicationInitializeScript()

        Catch ex As Exception
            MessageBox.Show(ex.Message, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            BatchManager.WriteErrorLog(0, 0, 0, _oem.ModuleName & " LoadProject", 0, ex.Message, False)
            sErrMessage = ex.Message
            If m_Script IsNot Nothing Then
                If m_Script.Visible Then
                    m_Script.Close()
                End If
            End If

            CType(m_oProject, Galtarix.Cascade.Project.ICscProject).Clear()
            Return False
        End Try

        Try
            ' The batch is bound to the project only after script initialization has succeeded.
            oMailroomBatch.InitProject(m_oProject)

        Catch ex As Exception
            ApplicationLogger.LogError("frmVerification", "LoadProject", _
                           String.Format("Exception while assigning project to mailroom batch: {0}", ex.Message))
            MessageBox.Show(ex.Message, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            CType(m_oProject, Galtarix.Cascade.Project.ICscProject).Clear()
            Return False
        End Try

        ' set the project in the verification control
        Try
            ' Last step. Unlike the steps above, a failure here shows the error but does not clear
            ' the loaded project.
            CtlVerification1.Init(m_oProject)
            Return True
        Catch ex As Exception
            ApplicationLogger.LogError("frmVerification", "LoadProject", _
                       String.Format("Exception while initialzing verification control: {0}", ex.Message))
            dlgErrorMessage.ShowErrorEx(ex, Me)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Asks for a 1-based number with "1" as default, and empty input exits silently. The valid
    ''' range is 1 to TotalACDocumentCountNotDeleted, converted to the view's 0-based index: with 3
    ''' such documents, "3" calls GotoDocument(2), while "4" shows the invalid-index message naming
    ''' 1 and 3.
    ''' </summary>
    Private Sub GoToDocument()

        Dim sInput As String = InputDialog.InputBox(My.Resources.frmVerification_lng.Number, My.Resources.frmVerification_lng.Goto_Document, "1")
        If Len(sInput) = 0 Then Exit Sub
        Dim iDocIndex As Integer
        Try
            ' CInt also accepts decimal text and rounds it, so "2.6" becomes 3. Text such as "abc"
            ' throws and is reported as non-numeric.
            iDocIndex = CInt(sInput)
        Catch ex As Exception
            BatchLogging.Log(LogLevels.Error, "frmVerification.GoToDocument", _
                                         String.Format("Error: {0}", ex.Message))
            MessageBox.Show(My.Resources.frmVerification_lng.Only_numeric_values_are_allowed, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End Try

        If iDocIndex > 0 AndAlso iDocIndex <= CType(MailroomBatch, ACBatch).TotalACDocumentCountNotDeleted Then

            BatchView1.GotoDocument(iDocIndex - 1)

        Else
            MessageBox.Show(String.Format(My.Resources.frmVerification_lng.Invalid_document_index, ("1"), CType(MailroomBatch, ACBatch).TotalACDocumentCountNotDeleted), _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Does nothing when the tool is already checked. Otherwise it checks the tool and calls
    ''' OnDisplayColorImage, because setting Checked here does not by itself update
    ''' CtlVerification1.
    ''' </summary>
    Public Sub TurnDisplayColorImageOn()
        Dim state As StateButtonTool = CType(Toolbars.Tools("Display Color Image"), StateButtonTool)
        If Not state.Checked Then
            state.Checked = True
            OnDisplayColorImage()
        End If
    End Sub

    ''' <summary>
    ''' Copies the tool's checked state into CtlVerification1.ShowColorImage, for both on and off.
    ''' </summary>
    Private Sub OnDisplayColorImage()
        If CType(Toolbars.Tools("Display Color Image"), StateButtonTool).Checked Then
            CtlVerification1.ShowColorImage = True
        Else
            CtlVerification1.ShowColorImage = False
        End If
    End Sub

    ''' <summary>
    ''' A negative page index leaves the tools unchanged. With no current document, both tools are
    ''' shown but disabled. Otherwise exactly one of Reject and Unreject is visible and enabled,
    ''' according to whether the current page is rejected.
    ''' </summary>
    Private Sub UpdatePageStateTools(ByVal nPageIndex As Integer)
        If nPageIndex > -1 Then
            ' Update toolbar buttons
            If BatchView1.XDocInfo Is Nothing Then
                Toolbars.Tools("Reject").SharedProps.Enabled = False
                Toolbars.Tools("Reject").SharedProps.Visible = True

                Toolbars.Tools("Unreject").SharedProps.Enabled = False
                Toolbars.Tools("Unreject").SharedProps.Visible = True
            Else
                Dim oMailDoc As MailroomDocument = MailroomBatch.GetMailroomDocByGUID(
                    CType(BatchView1.XDocInfo, ICscXDocInfo).XValues(
                    "__DOCGUID"))
                ' Resolves the view's page index to the matching MailroomPage. ConvertPage throws
                ' if no page matches, and that exception is not caught here.
                Dim oMailPage As MailroomPage = ConvertPage(nPageIndex, oMailDoc)
                Toolbars.Tools("Reject").SharedProps.Enabled = Not oMailPage.IsRejected
                Toolbars.Tools("Reject").SharedProps.Visible = Not oMailPage.IsRejected

                Toolbars.Tools("Unreject").SharedProps.Enabled = oMailPage.IsRejected
                Toolbars.Tools("Unreject").SharedProps.Visible = oMailPage.IsRejected
            End If

        End If
    End Sub

    ''' <summary>
    ''' Matches the XDoc page's image file name against the mailroom pages with a case-insensitive
    ''' compare. nPageIndex is passed to ImageFilename unchanged, while mailroom pages are walked
    ''' from 1 to PageCount. For example, if XDoc page 0 is "B.TIF" and mailroom page 2 is "b.tif",
    ''' page 2 is returned.
    ''' </summary>
    Private Function ConvertPage(ByVal nPageIndex As Integer, ByVal oMailDoc As MailroomDocument) As MailroomPage
        Dim sPageFilename As String = oMailDoc.XDocInfo.ImageFilename(nPageIndex)
        BatchLogging.Log(LogLevels.Debug, "frmVerification.ConvertPage", "Convert XDoc page")


        For i As Integer = 1 To oMailDoc.PageCount
            If String.Compare(oMailDoc.Page(i).ImageFilename, sPageFilename, True) = 0 Then
                Return oMailDoc.Page(i)
            End If
        Next i
        ' Reached only when no mailroom page of the document has the same image file name.
        Throw New Exception("Missing mailroom document for " & sPageFilename)

    End Function

    ''' <summary>
    ''' Returns True when the user stays on this batch: closing was canceled, a dialog was canceled,
    ''' or the view moved to the next not-verified document. Returns False when the batch was closed
    ''' or rejected, and then the next batch is either scheduled by timer or left to termination
    ''' handling.
    ''' </summary>
    Friend Function InternalShowNextNotVerifiedDocument() As Boolean

        BatchLogging.Log(LogLevels.Debug, "frmVerification.InternalShowNextNotVerifiedDocument", "START Internal show the next not verified document")

        ' Loose pages (ACPageCount > 0) end the method at once: the user is informed, the batch
        ' takes the error reject path, and the timer is started even when TerminateOnCloseBatch is
        ' set.
        If CType(MailroomBatch, ACBatch).ACPageCount > 0 Then
            MessageBox.Show(My.Resources.frmVerification_lng.InfoBatchSendToQC_LoosePages, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            InternalRejectBatchErrorCase("")
            EnableTimerToOpenNextBatch()
            BatchLogging.Log(LogLevels.Debug, "frmVerification.InternalShowNextNotVerifiedDocument", "END   Internal show the next not verified document")
            Return False
        End If

        Dim bToQC_RejectContainer As Boolean = False
        Dim bCloseBatch As Boolean = False
        Dim bSendToQC_Cancel As Boolean = False
        Dim bVerificationIsDone As Boolean

        ' Which test decides "done" depends on PartialBatchReleaseResolved: either the count of
        ' not-verified documents is zero, or the root folder's Verified flag is set.
        If MailroomBatch.PartialBatchReleaseResolved Then
            ' Batch will remain current until all docs are queued for QC release
            bVerificationIsDone = (MailroomBatch.NotVerifiedDocumentCount(True) = 0)
        Else
            ' Batch is not released until all docs are queued for QC release 
            ' or else become indexed/ready to scan.
            bVerificationIsDone = CType(MailroomBatch.XRootFolder, ICscXFolder).Verified
        End If
        ' At most one of bCloseBatch, bToQC_RejectContainer and bSendToQC_Cancel becomes True.
        ' When verification is not done, all three stay False, and the code below moves on to the
        ' next not-verified document.
        If bVerificationIsDone Then

            ' In partial release, rejected documents or pages only change the confirmation text.
            ' With confirmation enabled, Yes closes and No stays; without it the batch closes
            ' directly.
            If MailroomBatch.PartialBatchReleaseResolved Then
                If m_oBatchSettings.ConfirmBatchClosing Then
                    Dim sMsg As String = ""
                    If (MailroomBatch.RejectedDocumentCount > 0) Or (MailroomBatch.RejectedPageCount > 0) Then
                        sMsg = String.Format(My.Resources.frmVerification_lng.Msg_AllDocsValidCloseBatchPartialBatchRelease, BatchManager.ActiveBatch.Name)
                    Else
                        sMsg = String.Format(My.Resources.frmVerification_lng.Msg_AllDocsValidCloseBatch, BatchManager.ActiveBatch.Name)
                    End If

                    If MessageBox.Show(Me, sMsg, _oem.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                        bCloseBatch = True
                    Else
                        bSendToQC_Cancel = True
                    End If
                Else
                    bCloseBatch = True
                End If
            Else
                ' Without partial release, any rejected page or document sends the batch to the
                ' reject container after OK. When both exist, the rejected-pages message is shown.
                ' With no rejections the batch closes, after an optional OK/Cancel confirmation.
                Dim sMsg As String = ""
                Dim nPageCount As Integer = MailroomBatch.RejectedPageCount
                Dim nDocumentCount As Integer = MailroomBatch.RejectedDocumentCount
                If (nPageCount > 0) Or (nDocumentCount > 0) Then
                    If nPageCount > 0 Then
                        sMsg = My.Resources.frmVerification_lng.InfoBatchSendToQC_RejectedPages
                    Else
                        sMsg = My.Resources.frmVerification_lng.InfoBatchSendToQC_RejectedDocs
                    End If
                    If MessageBox.Show(sMsg, _oem.MsgBoxTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                        bToQC_RejectContainer = True
                    Else
                        bSendToQC_Cancel = True
                    End If
                Else
                    If m_oBatchSettings.ConfirmBatchClosing Then
                        sMsg = String.Format(My.Resources.frmVerification_lng.Msg_AllDocsValidCloseBatch, BatchManager.ActiveBatch.Name)
                        If MessageBox.Show(sMsg, _oem.MsgBoxTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then
                            bCloseBatch = True
                        Else
                            bSendToQC_Cancel = True
                        End If
                    Else
                        bCloseBatch = True
                    End If
                End If
            End If
        End If

        ' If closing is canceled interactively, the method returns True and the batch stays open.
        ' If that check throws, the batch is rejected instead of closed and False is returned.
        If bCloseBatch Then
            Try
                If InteractiveClosingCanceled(CscBatchCloseMode.cscBatchCloseModeNormal) Then
                    BatchLogging.Log(LogLevels.Debug, "frmVerification.InternalShowNextNotVerifiedDocument", "END   Internal show the next not verified document")
                    Return True
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                InternalRejectBatch("")
                If TerminateOnCloseBatch Then
                    BatchLogging.Log(LogLevels.Debug, "frmVerification.InternalShowNextNotVerifiedDocument", "END   Internal show the next not verified document")
                    Return False
                End If
                EnableTimerToOpenNextBatch()
                BatchLogging.Log(LogLevels.Debug, "frmVerification.InternalShowNextNotVerifiedDocument", "END   Internal show the next not verified document")
                Return False
            End Try
            ' After a normal close, the next batch is opened by timer unless TerminateOnCloseBatch
            ' is set; False is returned either way.
            InternalCloseBatch()
            If TerminateOnCloseBatch Then
                BatchLogging.Log(LogLevels.Debug, "frmVerification.InternalShowNextNotVerifiedDocument", "END   Internal show the next not verified document")
                Return False
            Else
                EnableTimerToOpenNextBatch()
                BatchLogging.Log(LogLevels.Debug, "frmVerification.InternalShowNextNotVerifiedDocument", "END   Internal show the next not verified document")
                Return False
            End If
        Else
            ' Reject-container path: it follows the same terminate-or-timer rule as closing.
            If bToQC_RejectContainer Then
                InternalRejectBatch("")
                If TerminateOnCloseBatch Then
                    BatchLogging.Log(LogLevels.Debug, "frmVerification.InternalShowNextNotVerifiedDocument", "END   Internal show the next not verified document")
                    Return False
                Else
                    EnableTimerToOpenNextBatch()
                    BatchLogging.Log(LogLevels.Debug, "frmVerification.InternalShowNextNotVerifiedDocument", "END   Internal show the next not verified document")
                    Return False
                End If
            Else
                ' The user canceled a dialog: the method returns True and stays on the current
                ' document without navigating.
                If bSendToQC_Cancel Then
                    BatchLogging.Log(LogLevels.Debug, "frmVerification.InternalShowNextNotVerifiedDocument", "END   Internal show the next not verified document")
                    Return True
                Else
                    ' Remembers the current document's GUID so the code can tell whether
                    ' GotoNextNotVerified actually changed the document.
                    Dim sDocumentGuid As String = ""
                    If BatchView1.XDocInfo IsNot Nothing Then
                        sDocumentGuid = CType(BatchView1.XDocInfo, ICscXDocInfo).XValues(
                            "__DOCGUID")
                    End If

                    BatchView1.GotoNextNotVerified()

                    ' Runs only when a document was shown before the move (non-empty GUID), the
                    ' view is still on that same document, the batch is not verified, and the
                    ' document is not yet loaded.
                    If BatchView1.XDocInfo IsNot Nothing AndAlso
                        Len(sDocumentGuid) > 0 AndAlso
                        sDocumentGuid = CType(BatchView1.XDocInfo, ICscXDocInfo).XValues(
                            "__DOCGUID") AndAlso
                        Not CType(MailroomBatch.XRootFolder, ICscXFolder).Verified AndAlso
                        Not CType(BatchView1.XDocInfo, ICscXDocInfo).IsDocumentLoaded Then
                        ' When the batch continues without new document the document
                        ' has to be loaded here the first time that it is shown.
                        BatchView1_LoadDocument(BatchView1.XDocInfo)
                    End If
                    BatchLogging.Log(LogLevels.Debug, "frmVerification.InternalShowNextNotVerifiedDocument", "END   Internal show the next not verified document")
                    Return True
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Opening the next batch happens in the timer's tick after 500 ms, not inside the current call
    ''' chain.
    ''' </summary>
    Private Sub EnableTimerToOpenNextBatch()
        TimerToOpenNextBatch.Interval = 500
        TimerToOpenNextBatch.Enabled = True
    End Sub

#End Region

#Region " GotoDocument functions "
    ''' <summary>
    ''' These wrappers pass only a GotoOptions value; BatchView1 works out the target document from
    ''' its own current position.
    ''' </summary>
    Private Sub OnFirstDocument()
        BatchView1.GotoDocument(Validation.BatchView.GotoOptions.FirstACDocument)
    End Sub

    Private Sub OnLastDocument()
        BatchView1.GotoDocument(Validation.BatchView.GotoOptions.LastACDocument)
    End Sub

    Private Sub OnPreviousDocument()
        BatchView1.GotoDocument(Validation.BatchView.GotoOptions.PreviousACDocument)
    End Sub

    Private Sub OnNextDocument()

        BatchView1.GotoDocument(Validation.BatchView.GotoOptions.NextACDocument)

    End Sub
#End Region

#Region " GotoPage functions "
    ''' <summary>
    ''' As with the document wrappers, the target page is resolved by BatchView1 from its current
    ''' position.
    ''' </summary>
    Private Sub OnNextPage()
        BatchView1.GotoPage(Validation.BatchView.GotoOptions.NextACPage)
    End Sub

    Private Sub OnPreviousPage()
        BatchView1.GotoPage(Validation.BatchView.GotoOptions.PreviousACPage)
    End Sub

    Private Sub OnFirstPage()
        BatchView1.GotoPage(Validation.BatchView.GotoOptions.FirstACPage)
    End Sub

    Private Sub OnLastPage()
        BatchView1.GotoPage(Validation.BatchView.GotoOptions.LastACPage)
    End Sub
#End Region

#Region " Update status bar "
    ''' <summary>
    ''' With no current document the status bar is left as it is. Otherwise it shows the formatted
    ''' reject note for a rejected document, or an empty message that replaces any earlier note.
    ''' </summary>
    Private Sub ShowDocState()
        Dim sMessage As String = ""

        If Not BatchView1.XDocInfo Is Nothing Then
            Dim oMailDoc As MailroomDocument = MailroomBatch.GetMailroomDocByGUID(
                CType(BatchView1.XDocInfo,
                      ICscXDocInfo).XValues("__DOCGUID"))
            If oMailDoc.IsRejected Then
                sMessage = String.Format(My.Resources.frmVerification_lng.DocNote, oMailDoc.RejectNote)
            End If
            SetStatusbarInfoMessage(sMessage)
        End If

    End Sub
#End Region

#Region " Update Tool/Menu State & Visible "


    ' Update the toolbarbuttons for document operations (Remove, Reject, Unreject)
    Private Sub UpdateDocumentStateTools()
        ' Update toolbar buttons
        If BatchView1.XDocInfo Is Nothing Then
            ' With no current document, both tools stay visible but disabled, matching
            ' UpdatePageStateTools.
            Toolbars.Tools("Reject").SharedProps.Enabled = False
            Toolbars.Tools("Reject").SharedProps.Visible = True

            Toolbars.Tools("Unreject").SharedProps.Enabled = False
            Toolbars.Tools("Unreject").SharedProps.Visible = True
        Else
            ' Same lookup as for pages, but the reject state comes from the whole MailroomDocument
            ' rather than from one page.
            Dim oMailDoc As MailroomDocument = MailroomBatch.GetMailroomDocByGUID(
                CType(BatchView1.XDocInfo, ICscXDocInfo).XValues(
                "__DOCGUID"))

            Toolbars.Tools("Reject").SharedProps.Enabled = Not oMailDoc.IsRejected
            Toolbars.Tools("Reject").SharedProps.Visible = Not oMailDoc.IsRejected

            Toolbars.Tools("Unreject").SharedProps.Enabled = oMailDoc.IsRejected
            Toolbars.Tools("Unreject").SharedProps.Visible = oMailDoc.IsRejected

        End If

    End Sub

#End Region

End Class
