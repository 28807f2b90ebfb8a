' Keeps the mailroom batch model in step with edits made in the document review control, such as
' moved, merged, deleted and renamed pages and documents, and decides whether a batch can be
' closed or rejected. Several edits are split into a Before handler that stores a document GUID in
' a form field and an After handler that resolves that GUID to a MailroomDocument, applies the
' change and clears the field. The Before event must therefore run first. Any change to page
' composition sets IsExtracted to False on the affected documents. InternalCheckBatchCanBeClosed
' counts the remaining problems and, depending on batch settings and user confirmation, closes or
' rejects the batch and starts the timer for the next one, or reinitializes the GUI.
Imports Galtarix.ProjectExtension
Imports Galtarix.Cascade
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.Project2
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.XDoc2
Imports Galtarix.AC7.Mailroom.BatchData
Imports Galtarix.AC7.Mailroom.Common
Imports Galtarix.AC7.BatchData
Imports Galtarix.DocumentReview
Imports Galtarix.OEM
Imports Galtarix.Shared
Imports Galtarix.Memphis.Viewer2
Imports System.Runtime.InteropServices
Imports System.Resources
Imports Galtarix.AC7.BatchDef

Partial Public Class frmDocReview
    Inherits System.Windows.Forms.Form
    Implements IApplication

#Region "Private Members"

#End Region

#Region "Event handling"

    ''' <summary>
    ''' Occurs when Before/AfterXXX script method is Called.
    ''' This event handling fixes documents goups in a batch.
    ''' Additionally documents have to be extracted again in export in case of moving. 
    ''' </summary>
    ''' <param name="sender">The sender.</param>
    ''' <param name="EventArgs">The <see cref="Galtarix.DocumentReview.AfterMovePageEventArgs"/> instance containing the event data.</param>
    Private Sub AfterMovePageHandler(ByVal sender As Object, ByVal EventArgs As Galtarix.DocumentReview.AfterMovePageEventArgs)
        Dim oSourceDoc As CscXDocInfo = EventArgs.sourceXDocInfo
        Dim oTargetDoc As CscXDocInfo = EventArgs.targetXDocInfo
        Dim iSourcePageIndex As Integer = EventArgs.sourcePageIndex
        Dim iTargetPageIndex As Integer = EventArgs.targetPageIndex
        Dim iSourceGlobalIndex As Integer
        ' The event may carry no source XDoc. In that case -1 appears only in the log message; the
        ' source MailroomDocument is always found through m_sMovedPageFromDocGUID instead.
        If oSourceDoc IsNot Nothing Then
            iSourceGlobalIndex = oSourceDoc.GlobalIndex
        Else
            iSourceGlobalIndex = -1
        End If

        Log( _
            Logger.ErrorTypes.Info, _
            "_AfterMovePage", _
            String.Format( _
                m_oResMgr.GetString("Info_PageMoved"), _
                iSourceGlobalIndex, _
                iSourcePageIndex, _
                oTargetDoc.GlobalIndex, _
                iTargetPageIndex _
            ), _
            0, _
            False _
        )

        ' The __DOCGUID XValue links an XDoc to its MailroomDocument. The target is resolved from
        ' the event's XDoc and the source from the GUID stored before the move.
        Dim sTargetDocGUID As String = oTargetDoc.XValues("__DOCGUID")
        Dim oTargetMDoc As MailroomDocument = MailroomBatch.GetMailroomDocByGUID(sTargetDocGUID)
        Dim oSourceMDoc As MailroomDocument = MailroomBatch.GetMailroomDocByGUID(m_sMovedPageFromDocGUID)

        ' Because of moving pages between document, it's no longer guaranteed that the documents are extracted
        oTargetMDoc.IsExtracted = False
        oSourceMDoc.IsExtracted = False

        ' Equal GUIDs mean the page was reordered within one document; otherwise it is taken from
        ' oSourceMDoc. Both event indexes are shifted by one before they are passed on, so moving
        ' from index 0 to index 2 calls MovePage with 1 and 3.
        If sTargetDocGUID = m_sMovedPageFromDocGUID Then
            'move inside document
            oTargetMDoc.MovePage(iSourcePageIndex + 1, iTargetPageIndex + 1)
        Else
            'move between documents
            oTargetMDoc.MovePage(oSourceMDoc, iSourcePageIndex + 1, iTargetPageIndex + 1)

        End If

        ' A move between documents can leave the source without pages. The inline comment below
        ' gives the reason for deleting it at once.
        If oSourceMDoc.PageCount = 0 Then
            Log( _
                Logger.ErrorTypes.Info, _
                "_AfterMovePage", _
                String.Format( _
                    m_oResMgr.GetString("Info_DocumentDeletedPageCount0"), _
                    oSourceMDoc.Filename _
                ), _
                0, _
                False _
            )
            oSourceMDoc.Delete() ' It's absolutely necessary to delete the empty ACDocument immediately (otherwise it can cause a crash of DR in Analyze)
        End If

        ' Problem count, clipboard info and menu state are refreshed from the control after the
        ' model has changed.
        Me.SetStatusbarNumProblems(Me.CtlDocumentReview1.NumberOfProblems)
        Me.SetStatusbarClipboardInfo()

        UpdateMenuItems()

        ' The stored source GUID is reset so that it belongs to a single move.
        m_sMovedPageFromDocGUID = ""

        LogDebug(Logger.ErrorTypes.Info, "AfterMovePageHandler", "AfterMovePageHandler finished", 0)
    End Sub

    ''' <summary>
    ''' Occurs when BeforeRenameXDocument script method is called.
    ''' </summary>
    ''' <param name="sender">The sender.</param>
    ''' <param name="EventArgs">The <see cref="Galtarix.DocumentReview.RenameXDocumentEventArgs"/> instance containing the event data.</param>
    Private Sub RenameXDocumentHandler(ByVal sender As Object, ByVal EventArgs As Galtarix.DocumentReview.RenameXDocumentEventArgs)
        Dim sNewFilename As String = EventArgs.newFilename
        Dim oXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo = EventArgs.xDocInfo
        Dim sOldFilename As String = oXDocInfo.FileName

        ' IndexOf > 0 matches "t.xdc" at any position after the first character, but the last five
        ' characters are the ones replaced. For example, "doc1t.xdc" becomes "doc1.xdc".
        If sNewFilename.ToLower.IndexOf("t.xdc") > 0 Then
            sNewFilename = sNewFilename.Substring(0, sNewFilename.Length - 5) & ".xdc"
        End If

        ' The XDoc is saved under the new name first. The old file is deleted only when the names
        ' differ ignoring case, so renaming to the same name keeps the freshly saved file.
        HAFileOperations.HA_SaveXDocToFile(oXDocInfo, sNewFilename)

        If String.Compare(sNewFilename, sOldFilename, True) <> 0 Then
            HAFileOperations.HA_DeleteFile(sOldFilename)
        End If
    End Sub

    ''' <summary>
    ''' Occurs before the script method BeforeMergeDocument is called.
    ''' </summary>
    ''' <param name="sender">The sender.</param>
    ''' <param name="EventArgs">The <see cref="Galtarix.DocumentReview.BeforeMergeDocumentEventArgs"/> instance containing the event data.</param>
    Private Sub BeforeMergeDocumentHandler(ByVal sender As Object, ByVal EventArgs As Galtarix.DocumentReview.BeforeMergeDocumentEventArgs)
        ' The GUID of the second document is kept for AfterMergeDocumentHandler, which only
        ' receives the merged XDoc.
        Dim XDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo = EventArgs.secondXDocInfo  ' second document is merged with first one
        Me.m_sMergedDocGUID = XDocInfo.XValues("__DOCGUID")
    End Sub
    ''' <summary>
    ''' Occurs when Post/AfterMergeDocument script methods are called.
    ''' </summary>
    ''' <param name="sender">The sender.</param>
    ''' <param name="EventArgs">The <see cref="Galtarix.DocumentReview.AfterMergedDocumentEventArgs"/> instance containing the event data.</param>
    Private Sub AfterMergeDocumentHandler(ByVal sender As Object, ByVal EventArgs As Galtarix.DocumentReview.AfterMergedDocumentEventArgs)
        Dim XDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo = EventArgs.MergedXDocInfo
        Dim iMergedIndex As Integer = EventArgs.MergedPageIndex

        Log(Logger.ErrorTypes.Info, "_AfterMergeDocument", String.Format(m_oResMgr.GetString("Info_DocumentMerged"), iMergedIndex), 0, False)

        ' Both documents are resolved by GUID, and MergeWith applies the merge to the mailroom
        ' model, with SecondMDoc taken from the GUID stored by BeforeMergeDocumentHandler.
        Dim MergedMDoc As MailroomDocument = MailroomBatch.GetMailroomDocByGUID(XDocInfo.XValues("__DOCGUID"))

        Dim SecondMDoc As MailroomDocument = MailroomBatch.GetMailroomDocByGUID(Me.m_sMergedDocGUID)

        MergedMDoc.MergeWith(SecondMDoc)

        ' Because of merging document it's no longer guaranteed that the documents are extracted
        MergedMDoc.IsExtracted = False

        Me.SetStatusbarNumProblems(Me.CtlDocumentReview1.NumberOfProblems)
        ' The merge GUID is cleared so that it belongs to a single merge.
        m_sMergedDocGUID = ""
        LogDebug(Logger.ErrorTypes.Info, "AfterMergeDocumentHandler", "AfterMergeDocumentHandler finished", 0)
    End Sub
    ''' <summary>
    ''' Relies on BeforeDeleteDocumentHandler having stored the GUID of the deleted document.
    ''' </summary>
    Private Sub AfterDeleteDocumentHandler(ByVal sender As Object, ByVal e As EventArgs)
        Me.SetStatusbarInfoMessage(m_oResMgr.GetString("STB_DeletingDocument"))
        ' With no stored GUID the handler returns early, and the deleting message set above
        ' remains in the status bar.
        If Not Me.m_sDeletedDocGUID.Length > 0 Then
            Exit Sub
        End If
        Dim oDoc As MailroomDocument = MailroomBatch.GetMailroomDocByGUID(Me.m_sDeletedDocGUID)
        oDoc.Delete()
        ' The GUID is cleared after deletion so that a later event without a preceding Before call
        ' does nothing.
        Me.m_sDeletedDocGUID = String.Empty
        Me.SetStatusbarInfoMessage(String.Empty)

        LogDebug(Logger.ErrorTypes.Info, "AfterDeleteDocumentHandler", "AfterDeleteDocumentHandler finished", 0)
    End Sub
    Private Sub AfterDeletePageHandler(ByVal sender As Object, ByVal e As Galtarix.DocumentReview.DeletePageEventArgs)
        ' The document is looked up by its global index in the XDoc root folder. The logged page
        ' count is PageCount + 1, so an XDoc reporting 4 pages is logged as 5.
        Dim XDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo = MailroomBatch.XRootFolder.GetDocInfoByGlobalIndex(e.GlobalIndex)
        Log(Logger.ErrorTypes.Info, "_AfterDeletePage", String.Format(m_oResMgr.GetString("Info_PageDeleted"), e.PageIndex, XDocInfo.PageCount + 1), 0, False)

        Dim sDocGUID As String = XDocInfo.XValues("__DOCGUID")
        Dim oDoc As MailroomDocument
        ' Because of deleting a page of a document, it's no longer guaranteed that the documents are extracted
        oDoc = MailroomBatch.GetMailroomDocByGUID(sDocGUID)
        ' The zero-based event index is shifted by one as in the move handler, so index 0 deletes
        ' page 1.
        oDoc.DeletePage(e.PageIndex + 1)
        oDoc.IsExtracted = False

        Me.SetStatusbarInfoMessage(String.Empty)

        Me.SetStatusbarClipboardInfo()
        UpdateMenuItems()
        LogDebug(Logger.ErrorTypes.Info, "AfterDeletePageHandler", "AfterDeletePageHandler finished", 0)
    End Sub

    ''' <summary>
    ''' Acts only while the control reports a running script macro. onInitBatch picks the message
    ''' texts for a batch that was opened without problems rather than one whose problems were fixed
    ''' during review.
    ''' </summary>
    Friend Sub InternalCheckBatchCanBeClosed(ByVal onInitBatch As Boolean)
        Dim bConfRejection As Boolean = False
        Dim bAllProblemsFixed As Boolean

        If Not CtlDocumentReview1.ScriptMacroRunning Then
            Exit Sub
        End If

        ' With partial release resolved the count is taken with True, otherwise with False. In
        ' both cases a count of zero means all problems are fixed.
        Dim iProblemCount As Integer

        ' partial release "off" -> no document can be fixed
        ' partial release "on" -> all documents with problems that can be resolved already are resolved:
        ' the check of instance problems can therefore be skipped
        If MailroomBatch.PartialBatchReleaseResolved Then
            ' All Problems fixed >
            ' resolved Document problems, rejected documents and resolved instance problems are skipped
            iProblemCount = MailroomBatch.DocReviewProblemCount(True)
            bAllProblemsFixed = (iProblemCount = 0)
        Else
            ' All Problems fixed >
            ' resolved Document problems, rejected documents and resolved instance problems are skipped
            iProblemCount = MailroomBatch.DocReviewProblemCount(False)
            bAllProblemsFixed = (iProblemCount = 0)
        End If

        ' Closing is considered only when all problems are fixed and AutomaticallyCloseBatch is
        ' set. Partial release leads to closing, rejected documents lead to rejection, and
        ' otherwise the batch is closed. Each outcome asks for confirmation only when
        ' ConfirmBatchClosing is set.
        Dim bBatchClosing As Boolean = False
        If bAllProblemsFixed And m_oBatchSettings.AutomaticallyCloseBatch Then
            Dim sConfirmBoxMsg As String

            If MailroomBatch.PartialBatchReleaseResolved Then

                If m_oBatchSettings.ConfirmBatchClosing Then
                    sConfirmBoxMsg = m_oResMgr.GetString("Msg_AllProblemsFixed_PartialRelease")
                    If MessageBox.Show(Me, sConfirmBoxMsg, m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        bBatchClosing = True
                    End If
                Else
                    bBatchClosing = True
                End If

            ElseIf MailroomBatch.RejectedDocumentCount > 0 Then

                If (m_oBatchSettings.ConfirmBatchClosing) Then
                    If onInitBatch Then
                        sConfirmBoxMsg = m_oResMgr.GetString("Msg_NoProblemsRejectedDocs")
                    Else
                        sConfirmBoxMsg = m_oResMgr.GetString("Msg_AllProblemsFixedRejectedDocs")
                    End If
                    ' For rejected documents the dialog is OK/Cancel, and OK sets the rejection
                    ' flag instead of the closing flag.
                    If MessageBox.Show(sConfirmBoxMsg, m_IOEM.MsgBoxTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                        bConfRejection = True
                    End If
                Else
                    bConfRejection = True
                End If

            Else

                If m_oBatchSettings.ConfirmBatchClosing Then
                    If onInitBatch Then
                        sConfirmBoxMsg = m_oResMgr.GetString("Msg_NoProblemsInBatch")
                    Else
                        sConfirmBoxMsg = m_oResMgr.GetString("Msg_AllProblemsFixed")
                    End If
                    ' When m_bSuppressMessage is set, no dialog is shown and the batch is not
                    ' closed in this branch.
                    If Not m_bSuppressMessage AndAlso MessageBox.Show(sConfirmBoxMsg, m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        bBatchClosing = True
                    End If
                Else
                    bBatchClosing = True
                End If
            End If
        End If

        ' InteractiveClosingCanceled can stop the close and leave the batch and GUI unchanged. If
        ' it throws, the error is shown and the batch is rejected instead.
        If bBatchClosing Then
            Try
                ' Check if closing of the batch was canceled by user
                If InteractiveClosingCanceled(CscBatchCloseMode.CscBatchCloseNormal) Then
                    Exit Sub
                End If
            Catch ex As System.Exception
                MessageBox.Show(ex.Message, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                InternalRejectBatch("")
                ' After rejecting or closing, InitGUI receives the inverse of
                ' OpenNextBatchAutomatically, and the batch-open timer is started with a text
                ' naming the path taken.
                m_ofrmDocReview.InitGUI(Not m_ofrmDocReview.BatchSettings.OpenNextBatchAutomatically)
                ActivateTimerBatchOpen("InternalCheckBatchCanBeClosed, Reject because of exception in InteractiveClosingCanceled, onInitBatch  = " & onInitBatch.ToString)
                Exit Sub
            End Try
            InternalCloseBatch()
            m_ofrmDocReview.InitGUI(Not m_ofrmDocReview.BatchSettings.OpenNextBatchAutomatically)
            ActivateTimerBatchOpen("InternalCheckBatchCanBeClosed, Close, onInitBatch = " & onInitBatch.ToString)
        ElseIf bConfRejection Then
            InternalRejectBatch("")
            m_ofrmDocReview.InitGUI(Not m_ofrmDocReview.BatchSettings.OpenNextBatchAutomatically)
            ActivateTimerBatchOpen("InternalCheckBatchCanBeClosed, Reject, onInitBatch  = " & onInitBatch.ToString)
        Else
            ' When neither closing nor rejection was chosen, the batch stays open: the status
            ' message is cleared and the GUI is reinitialized with True.
            Me.SetStatusbarInfoMessage("")
            InitGUI(True)
        End If
    End Sub
    ''' <summary>
    ''' Only sets the status message, which AfterDeletePageHandler clears once the model is updated.
    ''' </summary>
    Private Sub BeforeDeletePageHandler(ByVal sender As Object, ByVal e As Galtarix.DocumentReview.DeletePageEventArgs)
        Me.SetStatusbarInfoMessage(m_oResMgr.GetString("STB_DeletingDocument"))
    End Sub

    Private Sub BeforeDeleteDocumentHandler(ByVal sender As Object, ByVal e As Galtarix.DocumentReview.SaveEventArgs)
        Me.SetStatusbarInfoMessage(m_oResMgr.GetString("Deleting Document"))
        ' The document GUID is looked up by global index before deletion, while the XDoc still
        ' exists, and stored for AfterDeleteDocumentHandler.
        Dim oDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo = MailroomBatch.XRootFolder.GetDocInfoByGlobalIndex(e.GlobalIndex)
        Me.m_sDeletedDocGUID = oDocInfo.XValues("__DOCGUID")
    End Sub

    Private Sub DeleteXDocumentHandler(ByVal sender As Object, ByVal e As Galtarix.DocumentReview.DeleteXDocumentEventArgs)
        Try
            ' A failure to delete the XDC file is logged as an error and shown to the user but not
            ' rethrown, so the control's delete continues.
            HAFileOperations.HA_DeleteFile(e.XDCFilePath)
            Log(Logger.ErrorTypes.Info, "_DeleteXDocument", String.Format(m_oResMgr.GetString("Info_DeleteFileXDoc"), e.XDCFilePath), 0, False)
        Catch exc As System.Exception
            Log(Logger.ErrorTypes.Error, "_DeleteXDocument", exc.Message, 0, False)
            MessageBox.Show(exc.Message, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

End Class
