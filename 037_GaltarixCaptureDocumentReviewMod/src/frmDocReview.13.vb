' Keeps the document review form's statusbar and batch lifecycle in step with the batch management
' object and the review control. When a batch opens, the review control takes its permissions from
' the batch and is loaded with the root folder and the global indexes of rejected documents. On
' close, review and close statistics are written into the root folder's XValues and saved before
' the control closes its folder. The close and suspend checks turn problem and rejection counts
' and user answers into a close mode or a cancel. Script window events toggle the control's
' ScriptMacroRunning flag, and both close checks read that flag.
Imports System.Drawing.Printing
Imports System.Reflection
Imports Galtarix.Capture.BatchData
Imports Galtarix.Capture.DocumentReview.Module.My.Resources
Imports Galtarix.Capture.Mailroom.BatchData
Imports Galtarix.Capture.Mailroom.Common
Imports Galtarix.Capture.Mailroom.Common.Logging
Imports Galtarix.Capture.Modules
Imports Galtarix.Capture.Modules.Ui
Imports Galtarix.Cascade.XDoc
Imports Galtarix.DocumentReview
Imports Galtarix.Mailroom.Logger

Partial Public Class frmDocReview
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    'membervariables

#Region " Statusbar "

    ''' <summary>
    ''' Sets the document index and total document count at the statusbar.
    ''' </summary>
    ''' <param name="nDocIndex">The document index of the current document.</param>
    Private Sub SetStatusbarDocumentIndex(ByVal nDocIndex As Integer, ByVal nDocCount As Integer)
        ' Three cases are handled. A multi-selection shows only the count. A negative index means
        ' no document is selected, so the index shows "-" and the page panel is reset. Otherwise
        ' the zero-based index is shown one-based, so index 2 of 10 reads "3" and "10".
        Dim sResultText As String

        If (CtlDocumentReview1.SelectedDocumentsCount > 1) Then
            sResultText = String.Format(frmDocReview_lng.STB_Docs, nDocCount.ToString)
        ElseIf nDocIndex < 0 Then
            ' With no documents at all, both the index and the count show "-". With some documents
            ' but none selected, only the index shows "-".
            If nDocCount = 0 Then
                sResultText = String.Format(frmDocReview_lng.STB_DocIndex, "-", "-")
            Else
                sResultText = String.Format(frmDocReview_lng.STB_DocIndex, "-", nDocCount.ToString)
            End If

            ' A page count of 0 makes SetStatusbarPageIndex show "-/-", unless the current
            ' selection makes it show a selection count.
            SetStatusbarPageIndex(0, 0)
        Else
            sResultText = String.Format(frmDocReview_lng.STB_DocIndex, (nDocIndex + 1).ToString, nDocCount.ToString)
        End If

        stbDocReview.Panels("Document").Text = sResultText
    End Sub

    ''' <summary>
    ''' Sets the page index and total page count at the statusbar.
    ''' </summary>
    ''' <param name="pageIndex">The index of the selected page.</param>
    Private Sub SetStatusbarPageIndex(ByVal pageIndex As Integer, ByVal pageCount As Integer)
        Dim sResultText As String
        Dim docCount As Integer

        ' The selected node count decides whether this panel shows a selection count or a page
        ' position.
        docCount = CtlDocumentReview1.GetSelectedNodes.Count

        ' In mark mode one selected node is enough to show the selection count; outside mark mode
        ' it needs more than one. For example, mark mode with 1 node shows the count, while normal
        ' mode with 1 node falls through to the page index.
        If (CtlDocumentReview1.IsMarkMode AndAlso docCount > 0) OrElse docCount > 1 Then
            sResultText = String.Format(frmDocReview_lng.STB_DocsSel, docCount)
        ElseIf pageCount > 0 Then
            ' A negative page index is treated as the first page, so index -1 with 4 pages shows
            ' "1" and "4".
            If pageIndex < 0 Then pageIndex = 0

            sResultText = String.Format(frmDocReview_lng.STB_PageIndex, (pageIndex + 1).ToString, pageCount.ToString)
        Else
            ' With no pages and no multi-selection, the panel shows a plain placeholder instead of
            ' a formatted text.
            sResultText = "-/-"
        End If

        stbDocReview.Panels("Page").Text = sResultText
    End Sub

    Friend Sub SetStatusbarNumProblems(ByVal nNumProblems As Integer)
        Dim sResultText As String

        ' The count is formatted into the Problems panel; after a batch opens it comes from the
        ' review control's NumberOfProblems.
        sResultText = String.Format(frmDocReview_lng.STB_NumProblems, nNumProblems.ToString)
        stbDocReview.Panels("Problems").Text = sResultText
    End Sub

    Friend Sub StatusbarClearBatchInfo()
        ' Only the batch-related panels are blanked; the clipboard panel is then recomputed by
        ' SetStatusbarClipboardInfo rather than cleared.
        stbDocReview.Panels("Folder").Text = ""
        stbDocReview.Panels("Document").Text = ""
        stbDocReview.Panels("Page").Text = ""
        stbDocReview.Panels("Problems").Text = ""

        SetStatusbarClipboardInfo()
    End Sub

#End Region

#Region " TimerStart "

    ''' <summary>
    ''' Starts opening the batch once the start timer has fired.
    ''' </summary>
    Private Sub TimerStart_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerStart.Tick
        ' The timer is switched off before starting, so the batch is started once and later ticks
        ' do not start it again.
        TimerStart.Enabled = False

        _batchManagement.Start(Main.BatchId)
    End Sub

#End Region

#Region " Xfolder related methods "

    ''' <summary>
    ''' Gets the document indexes of all rejected documents 
    ''' - for use in document review.
    ''' </summary>
    Private Function GetRejectedGlobalIndexes() As Integer()
        Dim lstGlobalIndexes As New List(Of Integer)
        ' Every document of the root folder is visited by global index, from 0 to the total count
        ' minus 1. An empty batch yields an empty array.
        For i As Integer = 0 To _batchManagement.ActiveBatch.XRootFolder.GetTotalDocumentCount - 1
            Dim docInfo As CscXDocInfo = _batchManagement.ActiveBatch.XRootFolder.GetDocInfoByGlobalIndex(i)
            ' The document GUID stored in the XValues links the folder entry to its mailroom
            ' document, which holds the rejection state.
            Dim DocGUID As String = docInfo.XValues("__DOCGUID")
            Dim MailroomDoc As ACDocument = CType(_batchManagement.ActiveBatch.GetMailroomDocByGUID(DocGUID), ACDocument)

            If MailroomDoc.IsRejected Then
                ' The index taken is the one reported by the doc info itself, which is the form
                ' ReviewBatch receives.
                lstGlobalIndexes.Add(docInfo.GlobalIndex)
            End If
        Next

        BatchLogging.Log(LogLevels.logDebug, "frmDocReview.GetRejectedGlobalIndexes", String.Format("Rejected document count: {0}", lstGlobalIndexes.Count), 0, False)
        ' The array is handed to the review control, together with the root folder, when the batch
        ' opens.
        Return lstGlobalIndexes.ToArray()
    End Function

    ''' <summary>
    ''' Saves all statistics of the review XFolder.
    ''' </summary>
    Private Sub CloseXFolder(ByVal mailroomBatch As MailroomBatch)
        ' Get the statistic values of the current batch
        BatchLogging.Log(LogLevels.logDebug, "frmDocReview.CloseXFolder", "Close the XFolder which is currently being displayed in the Document Review control", 0, False)
        Dim nvcBatchStatistics As Specialized.NameValueCollection
        ' Statistics are read from the review control before CloseXFolder at the end of this
        ' method closes the control's folder.
        nvcBatchStatistics = CtlDocumentReview1.GetBatchStatistics()

        If nvcBatchStatistics IsNot Nothing Then
            ' Get the statistic values at the current level (batch level) of the current batch
            ' and update the statistics with the new values
            If Not mailroomBatch.XRootFolder.XValues.ItemExists(nvcBatchStatistics.GetKey(0)) Then
                ' If the first statistics key already exists on the root folder, every statistic
                ' is treated as stored, so batch statistics are added only on the first close and
                ' never overwritten.
                For Each sKey As String In nvcBatchStatistics.AllKeys
                    Dim sValue As String = nvcBatchStatistics.Item(sKey)
                    mailroomBatch.XRootFolder.XValues.Add(sKey, sValue, True)
                Next
            End If
        End If

        ' Get the statistic about closing the batch of the current batch
        Dim nvcBatchClose As Specialized.NameValueCollection
        ' Close statistics, unlike batch statistics, are merged on every close.
        nvcBatchClose = CtlDocumentReview1.GetBatchCloseStats()

        ' Update batchclose statistics: an existing value gets the new value appended
        For Each sKey As String In nvcBatchClose.AllKeys
            Dim newValue As String
            Dim origValue As CscXValue
            If mailroomBatch.XRootFolder.XValues.ItemExists(sKey) Then
                origValue = mailroomBatch.XRootFolder.XValues.ItemByName(sKey)
                If origValue IsNot Nothing Then
                    ' A value already stored gets the new one appended with a pipe separator, so
                    ' stored "A" plus new "B" becomes "A|B" and keeps one entry per close.
                    newValue = origValue.Value & "|" & nvcBatchClose.Item(sKey)
                Else
                    ' A key that exists but returns no value object is treated like a missing key
                    ' and gets just the new value.
                    newValue = nvcBatchClose.Item(sKey)
                End If
            Else
                ' If the current value wasnt already set for this key, then use the new value
                newValue = nvcBatchClose.Item(sKey)
            End If
            ' Update the value
            mailroomBatch.XRootFolder.XValues.Set(sKey, newValue)
        Next

        ' Save the XFolder
        mailroomBatch.SaveXRootFolder(mailroomBatch.XRootFolder)
        ' The control's folder is closed only after the updated root folder has been saved.
        CtlDocumentReview1.CloseXFolder()
    End Sub

#End Region

#Region " BatchManagement Events "

    Private Sub _batchManagement_BatchClosed(sender As Object, e As BatchManagement.BatchClosedEventArgs) Handles _batchManagement.BatchClosed
        StatusbarClearBatchInfo()
    End Sub


    Private Sub _batchManagement_BatchClosedError(sender As Object, e As EventArgs) Handles _batchManagement.BatchClosedError
        StatusbarClearBatchInfo()
    End Sub

    Private Sub _batchManagement_BatchOpen(sender As Object, e As BatchManagement.BatchOpenEventArgs) Handles _batchManagement.BatchOpen
        _skipInitGUI = True
        ' Permissions are applied before ReviewBatch loads the tree, so the loaded documents
        ' already use the batch's delete, copy/paste and annotation settings.
        CtlDocumentReview1.IsDeletable = _batchManagement.ActiveBatch.DRAllowDelete
        BatchLogging.Log(LogLevels.logInfo, "frmDocReview._batchManagement_BatchOpen", String.Format(frmDocReview_lng.LogInfo_AllowDelete, _batchManagement.ActiveBatch.DRAllowDelete), 0, False)
        CtlDocumentReview1.IsCopyPasteable = _batchManagement.ActiveBatch.DRAllowCopyPaste
        BatchLogging.Log(LogLevels.logInfo, "frmDocReview._batchManagement_BatchOpen", String.Format(frmDocReview_lng.LogInfo_AllowCopyPaste, _batchManagement.ActiveBatch.DRAllowCopyPaste), 0, False)
        CtlDocumentReview1.AnnotationViewState(_batchManagement.ActiveBatch.DRAllowAnnotations)
        BatchLogging.Log(LogLevels.logInfo, "frmDocReview._batchManagement_BatchOpen", String.Format(frmDocReview_lng.LogInfo_AllowAnnotations, _batchManagement.ActiveBatch.DRAllowAnnotations), 0, False)
        ' The rejected global indexes are computed here from the active batch's mailroom
        ' documents, at the moment the folder is loaded.
        CtlDocumentReview1.ReviewBatch(e.RootXFolder, GetRejectedGlobalIndexes())
        Main.ReportingSession.StartDocumentReview(e.RootXFolder)
        ' _skipInitGUI stays True for the whole setup and is reset only after reporting has
        ' started for the same root folder.
        _skipInitGUI = False
    End Sub

    Private Sub _batchManagement_BatchOpened(sender As Object, e As EventArgs) Handles _batchManagement.BatchOpened
        BatchLogging.Log(LogLevels.logDebug, "frmDocReview._batchManagement_BatchOpened", "Batch opened", 0, False)

        ' A control that is not set to initialize immediately needs StartReview once the batch is
        ' fully opened; otherwise it has already started.
        If CtlDocumentReview1.ImmediateControlInitialization = False Then
            CtlDocumentReview1.StartReview()
        End If
        SetStatusbarNumProblems(CtlDocumentReview1.NumberOfProblems())

    End Sub

    Private Sub _batchManagement_OnBatchClose(sender As Object, e As EventArgs) Handles _batchManagement.OnBatchClose
        BatchLogging.Log(LogLevels.logDebug, "frmDocReview._batchManagement_OnBatchClose", "On batch close", 0, False)
        ' Statistics are written and the folder saved before the script window is closed.
        CloseXFolder(_batchManagement.ActiveBatch)

        If _frmScript IsNot Nothing Then
            ' The script window is closed only if it exists and is currently visible.
            If _frmScript.Visible Then _frmScript.Close()
        End If
    End Sub

    Private Sub _batchManagement_BatchInitialized(sender As Object, e As EventArgs) Handles _batchManagement.BatchInitialized
        AllowScripting = _batchManagement.ActiveBatch.DRAllowScripting
        BatchLogging.Log(LogLevels.logInfo, "frmDocReview._batchManagement_BatchInitialized", String.Format(frmDocReview_lng.LogInfo_AllowScripting, _batchManagement.ActiveBatch.DRAllowScripting.ToString), 0, False)
    End Sub

    Private Sub _batchManagement_SortBatch(sender As Object, e As BatchManagement.BatchSortArgs) Handles _batchManagement.SortingBatchDocument
        BatchLogging.Log(LogLevels.logDebug, "frmDocReview._batchManagement_SortBatch", "Sort batch", 0, False)
        ' Documents are reordered by the class name list that batch management supplies with the
        ' event.
        CtlDocumentReview1.SortDocuments(e.ClassNamelist)
    End Sub

#End Region

#Region " BatchManagement UI Events "

    Private Sub _batchManagement_BlockUI(sender As Object, e As EventArgs) Handles _batchManagement.BlockUI
        ' Batch management calls this while it is busy to disable the form; InitUI re-enables it
        ' through InitGUI(True).
        InitGUI(False)
    End Sub

    Private Sub _batchManagement_InitUI(sender As Object, e As EventArgs) Handles _batchManagement.InitUI
        InitGUI(True)
    End Sub

    Private Sub _batchManagement_OnLoadProject(sender As Object, e As BatchManagement.OnLoadProjectEventArgs) Handles _batchManagement.OnLoadProject
        BatchLogging.Log(LogLevels.logDebug, "frmDocReview._batchManagement_OnLoadProject", "On load project", 0, False)
        Dim errorMessage As String = String.Empty
        ' LoadProject reports through its return value and fills the error message by reference;
        ' both go back to batch management with the loaded project.
        e.SuccessLoading = LoadProject(_batchManagement.ActiveBatch, errorMessage)
        e.CscProject = Project
        e.ErrMessage = errorMessage
    End Sub

    Private Sub _batchManagement_Log(sender As Object, e As BatchManagement.LogEventArgs) Handles _batchManagement.Log
        BatchLogging.Log(e.LogType, e.LogFunction, e.LogMessage, 0, e.ShowOnUi)
    End Sub


    Private Function BatchHasProblems() As Boolean
        ' The problem count takes the batch's partial-release state into account; any nonzero
        ' count means the batch still has problems.
        Return (_batchManagement.ActiveBatch.DocReviewProblemCount(_batchManagement.ActiveBatch.PartialBatchReleaseResolved) <> 0)
    End Function

    Private Sub _batchManagement_OnAutomaticCheckBatchCanBeClosed(sender As Object, e As BatchManagement.OnAutomaticCheckBatchCanBeClosedEventArgs) Handles _batchManagement.OnAutomaticCheckBatchCanBeClosed
        BatchLogging.Log(LogLevels.logDebug, "frmDocReview._batchManagement_OnAutomaticCheckBatchCanBeClosed", "On automatic check batch can be closed", 0, False)
        ' Every decision below needs ScriptMacroRunning; without it the batch is always kept open.
        If CtlDocumentReview1.ScriptMacroRunning Then

            If BatchHasProblems() Then
                ' With problems left, rejection is offered only when partial release is not
                ' resolved and some document or page is rejected. The message box is shown only
                ' after both conditions hold, and answering No sets neither Close nor Reject.
                If Not _batchManagement.ActiveBatch.PartialBatchReleaseResolved AndAlso _
                        (_batchManagement.ActiveBatch.RejectedDocumentCount > 0 OrElse _
                        _batchManagement.ActiveBatch.RejectedPageCount > 0) AndAlso _
                    (MessageBox.Show(Question_RejectBatch, Main._oem.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes) Then
                    e.Reject = True
                End If
            Else
                ' Without problems, ConfirmBatchClosing decides whether closing needs a Yes.
                ' Rejection always asks, in both branches.
                If BatchSettings.ConfirmBatchClosing Then
                    If _batchManagement.ActiveBatch.PartialBatchReleaseResolved Then
                        If MessageBox.Show(
                           Question_AllProblemsFixedPartialRelease, Main._oem.MsgBoxTitle,
                           MessageBoxButtons.YesNo,
                           MessageBoxIcon.Question) _
                                    = Windows.Forms.DialogResult.Yes Then
                            e.Close = True
                        End If
                    Else

                        ' No rejected documents or pages means the batch can simply close after
                        ' confirmation; any rejection turns the question into a reject.
                        If _batchManagement.ActiveBatch.RejectedDocumentCount = 0 AndAlso
                                   _batchManagement.ActiveBatch.RejectedPageCount = 0 Then
                            If MessageBox.Show(
                                Message_NoProblemsInBatch, Main._oem.MsgBoxTitle,
                                MessageBoxButtons.YesNo) _
                                        = Windows.Forms.DialogResult.Yes Then
                                e.Close = True
                            End If
                        Else
                            If MessageBox.Show(
                                Question_RejectBatch, Main._oem.MsgBoxTitle,
                            MessageBoxButtons.YesNo,
                                MessageBoxIcon.Warning) _
                                = Windows.Forms.DialogResult.Yes Then
                                e.Reject = True
                            End If
                        End If
                    End If
                Else
                    ' Without confirmation, a resolved partial release closes at once. Otherwise
                    ' only rejected documents or pages still prompt, and only a Yes sets Reject.
                    If _batchManagement.ActiveBatch.PartialBatchReleaseResolved Then
                        e.Close = True
                    Else
                        If _batchManagement.ActiveBatch.RejectedDocumentCount > 0 OrElse
                            _batchManagement.ActiveBatch.RejectedPageCount > 0 Then
                            If MessageBox.Show(Question_RejectBatch, Main._oem.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                                e.Reject = True
                            End If

                        Else
                            e.Close = True
                        End If
                    End If

                End If
            End If

        Else
            e.Close = False
        End If

    End Sub

    Private Sub _batchManagement_OnCheckBatchClose(sender As Object, e As BatchManagement.OnCheckBatchCloseEventArgs) Handles _batchManagement.OnCheckBatchClose
        BatchLogging.Log(LogLevels.logDebug, "frmDocReview._batchManagement_OnCheckBatchClose", "On check batch close", 0, False)
        If CtlDocumentReview1.ScriptMacroRunning Then

            'Check whether the user changed the document class of the selected document before closing the batch.
            Try
                ' Get the system assigned class
                Dim runDRTR As DocReviewNode = CType(CType(CType(CType(CtlDocumentReview1, ContainerControl).ActiveControl, _
                    System.Windows.Forms.Integration.ElementHost).Child, DocReviewTree).SelectedItem, DocReviewNode)
                Dim RunDType As String = runDRTR.DocumentClass
                ' Get the user selected class
                Dim ProjectDType As String = runDRTR.DocumentClassComboBoxSelectedValue
                ' If they dont match then the user has changed
                ' the class, if they match then the user just selected the same class
                If (ProjectDType IsNot Nothing) AndAlso Not RunDType.Equals(ProjectDType) Then
                    ' Warn the user that the document was modified due to
                    ' the class assignment/reassignment was done after DocumentClassification
                    If MessageBox.Show(Warning_ConfirmBatch, Main._oem.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                        e.Canceled = True
                        Exit Sub
                    End If
                End If
            Catch ex As Exception
            End Try
            Try
                ' Class changes are ignored while navigating to the batch node, and Finally
                ' restores the flag even if GotoBatchNode throws.
                CtlDocumentReview1.IgnoreClassChanges = True
                GotoBatchNode()
            Finally
                CtlDocumentReview1.IgnoreClassChanges = False
            End Try

            ' With problems left, the batch can only be suspended, rejected or kept open, never
            ' released.
            If BatchHasProblems() Then

                ' Under a resolved partial release the only offer is to suspend; declining cancels
                ' the close.
                If _batchManagement.ActiveBatch.PartialBatchReleaseResolved Then
                    If MessageBox.Show(Question_ProblemsSuspendBatch, Main._oem.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        e.ClosingMode = CloseMode.closeSuspend
                    Else
                        e.Canceled = True
                    End If
                Else
                    ' Rejected documents or pages lead to an OK/Cancel reject prompt; otherwise
                    ' the user may suspend.
                    If _batchManagement.ActiveBatch.RejectedDocumentCount > 0 OrElse _batchManagement.ActiveBatch.RejectedPageCount > 0 Then
                        If MessageBox.Show(Message_RejectedDocs, Main._oem.MsgBoxTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                            e.ClosingMode = CloseMode.closeReject
                        Else
                            e.Canceled = True
                        End If
                    Else
                        If MessageBox.Show(Question_ProblemsSuspendBatch, Main._oem.MsgBoxTitle, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                            e.ClosingMode = CloseMode.closeSuspend
                        Else
                            e.Canceled = True
                        End If
                    End If

                End If

            Else

                ' Without problems and with partial release resolved, the batch is released. The
                ' user is asked only when confirmation is enabled and the batch still has
                ' documents.
                If _batchManagement.ActiveBatch.PartialBatchReleaseResolved Then
                    If BatchSettings.ConfirmBatchClosing Then
                        If _batchManagement.ActiveBatch.ACDocumentCount > 0 Then
                            If MessageBox.Show(
                               Question_AllProblemsFixedPartialRelease, Main._oem.MsgBoxTitle,
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question) =
                                        Windows.Forms.DialogResult.Yes Then
                                e.ClosingMode = CloseMode.closeRelease
                            Else
                                e.Canceled = True
                            End If
                        Else
                            e.ClosingMode = CloseMode.closeRelease
                        End If
                    Else
                        e.ClosingMode = CloseMode.closeRelease
                    End If
                Else
                    ' Rejections take priority over release and always need OK. For example, 2
                    ' rejected documents and no problems give closeReject after OK, and a cancel
                    ' otherwise.
                    If _batchManagement.ActiveBatch.RejectedDocumentCount > 0 OrElse _batchManagement.ActiveBatch.RejectedPageCount > 0 Then
                        If MessageBox.Show(Message_AllProblemsFixedRejectedDocs, Main._oem.MsgBoxTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
                            e.ClosingMode = CloseMode.closeReject
                        Else
                            e.Canceled = True
                        End If
                    Else
                        ' With nothing rejected, the batch is released, asking first only if
                        ' ConfirmBatchClosing is set.
                        If BatchSettings.ConfirmBatchClosing Then
                            If MessageBox.Show(Message_AllProblemsFixed, Main._oem.MsgBoxTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
                                e.ClosingMode = CloseMode.closeRelease
                            Else
                                e.Canceled = True
                            End If
                        Else
                            e.ClosingMode = CloseMode.closeRelease
                        End If

                    End If

                End If

            End If

        Else
            ' Without ScriptMacroRunning the close request is always cancelled.
            e.Canceled = True

        End If

    End Sub

    Private Sub _batchManagement_OnCheckBatchSuspend(sender As Object, e As BatchManagement.OnCheckBatchCloseEventArgs) Handles _batchManagement.OnCheckBatchSuspend
        ' Suspending always asks the user, with no problem or ScriptMacroRunning checks; declining
        ' cancels.
        If MessageBox.Show(Question_ProblemsSuspendBatch, Main._oem.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            e.ClosingMode = CloseMode.closeSuspend
        Else
            e.Canceled = True
        End If
    End Sub

    Private Sub _batchManagement_SetApplicationTitle(sender As Object, e As BatchManagement.SetApplicationTitleEventArgs) Handles _batchManagement.SetApplicationTitle
        ' The title is rebuilt from scratch each time, so a previous batch name never stays in it.
        Me.Text = Main._oem.ProductName + " - " + Main._oem.ModuleName
        ' Len returns 0 for both an empty and a Nothing batch name, so only a real name is
        ' prefixed, giving "Batch1 - Product - Module".
        If Len(e.BatchName) > 0 Then Me.Text = e.BatchName + " - " + Me.Text
    End Sub

    Private Sub _batchManagement_SetDefaultCursor(sender As Object, e As EventArgs) Handles _batchManagement.SetDefaultCursor
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub _batchManagement_SetStatusbarInfo(sender As Object, e As BatchManagement.SetStatusbarInfoEventArgs) Handles _batchManagement.SetStatusbarInfo
        SetStatusbarInfoMessage(e.InfoMessage)
    End Sub

    Private Sub _batchManagement_SetWaitCursor(sender As Object, e As EventArgs) Handles _batchManagement.SetWaitCursor
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
    End Sub


    Private Sub _batchManagement_ShowSelectBatchWindow(sender As Object, e As BatchManagement.ShowSelectBatchWindowEventArgs) Handles _batchManagement.ShowSelectBatchWindow
        ' A fresh selection UI is created on each request, and its handlers are attached before
        ' the window is shown.
        Dim batchMgmtUi As New BatchManagementUi

        AddHandler batchMgmtUi.OnShowHelp, AddressOf Main._oem.ShowHelp
        ' A new filter is passed straight to the batch manager, so later refreshes use it.
        AddHandler batchMgmtUi.OnApplyNewFilter,
            Sub(batchFilteringData As BatchFilteringData) _batchManagement.BatchManager.SetBatchFilter(batchFilteringData)

        AddHandler batchMgmtUi.OnRefreshBatchCollectionInfo, AddressOf HandleRefreshBatchCollectionInfo
        AddHandler batchMgmtUi.OnGetBatchFieldValuesCollection, AddressOf HandleGetBatchFieldValuesCollection
        ' The name returned from the selection window goes back to batch management through the
        ' event args.
        e.SelectedBatchName = batchMgmtUi.ShowSelectBatchWindow(e.BatchCollectionInfo, e.FilteringData, e.BatchFieldNames,
            e.PublishedBatchClasses, e.ModuleId, Me, e.RegRoot, e.Oem)
    End Sub

    Private Sub HandleRefreshBatchCollectionInfo(ByRef batchCollectionInfo As BatchCollectionInfo)
        ' The ByRef argument is replaced with a newly fetched collection, so the selection UI sees
        ' the current batches after a filter change.
        batchCollectionInfo = _batchManagement.BatchManager.GetAvailableBatchCollection()
    End Sub

    Private Sub _batchManagement_ShutDownModule(sender As Object, e As EventArgs) Handles _batchManagement.ShutDownModule
        Me.Close()
    End Sub

    Private Sub HandleGetBatchFieldValuesCollection(batchFieldName As String, ByRef values As List(Of String))
        ' The values list is replaced by reference with the batch manager's values for the given
        ' field name.
        values = _batchManagement.BatchManager.GetBatchFieldValuesCollection(batchFieldName)
    End Sub


#End Region

#Region " Script methods "

    Private Sub m_oProject_ShowScriptWindow()
        ' The script window gets the current project and a fixed registry key path for its
        ' settings.
        _frmScript.ShowScriptWindow(_cscProject, "SOFTWARE\Galtarix\Transformation\4.0\DocumentReview")
    End Sub

    Private Sub m_Script_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _frmScript.VisibleChanged
        ' The visibility is cached in _scriptVisible for use outside this handler.
        _scriptVisible = _frmScript.Visible

        ' Opening another batch is allowed only when the module does not end on batch close and
        ' the script window is hidden.
        utmVal.Tools("OpenBatch").SharedProps.Enabled = Not Main.TerminateOnBatchClose And Not _scriptVisible
    End Sub


    Private Sub m_Script_ScriptMacroBegin() Handles _frmScript.ScriptMacroBegin
        ' Setting the flag lets the close checks act, since both need ScriptMacroRunning.
        CtlDocumentReview1.ScriptMacroRunning = True
    End Sub

    Private Sub m_Script_ScriptMacroEnd() Handles _frmScript.ScriptMacroEnd
        ' The flag is cleared only while the script window is visible; a macro ending with the
        ' window hidden leaves it set.
        If _frmScript.Visible Then CtlDocumentReview1.ScriptMacroRunning = False
    End Sub


    Private Sub m_oProject_DoEvents()
        ' Windows messages are pumped only while the script window is visible.
        If _frmScript.Visible Then Application.DoEvents()
    End Sub

#End Region


    Private Sub CtlDocumentReview1_UpdateMenu(ByVal sender As Object, ByVal e As EventArgs) Handles CtlDocumentReview1.UpdateMenu
        ' The page panel reflects the control's current page and page count before the GUI is
        ' refreshed and enabled.
        SetStatusbarPageIndex(CtlDocumentReview1.SelectedPageIndex, CtlDocumentReview1.SelectedDocumentNumPages)
        InitGUI(True)
    End Sub

End Class
