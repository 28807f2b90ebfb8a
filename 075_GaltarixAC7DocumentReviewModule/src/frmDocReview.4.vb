' Keeps the mailroom batch model in step with the document review control: each handler reacts to
' a review event (class change, paste, split, move, reject, save, selection) by finding the
' matching MailroomDocument through the __DOCGUID value stored on the XDocInfo and applying the
' same change there. Most handlers end by refreshing the status bar, InitGUI and the custom menu.
' Paste and split edits leave the affected mailroom documents flagged as not extracted. Closing
' the form drives batch closing, the application deinitialize script and disposal of the batch
' manager. checkConsistency repairs or rejects a document whose XDoc no longer matches its pages.
Imports Cascade = Galtarix.Cascade
Imports Common = Galtarix.Mailroom.Common
Imports Galtarix.AC7.BatchData
Imports Galtarix.AC7.Mailroom.BatchData
Imports Galtarix.AC7.Mailroom.Common

Imports System.Data.OleDb
Imports System.Text
Imports System.IO

Imports DBL = Galtarix.KC8.DBLite
Imports DBLOpt = Galtarix.KC8.DBLiteOpt
Imports Galtarix.Shared
Imports Galtarix.ProjectExtension

Partial Public Class frmDocReview
    Inherits Form
    Implements IApplication

    ''' <summary>
    ''' Handles the three close paths differently. A Windows shutdown only suspends the batch and
    ''' returns, so the script, batch manager and user settings are left untouched. An
    ''' ApplicationExitCall skips all cleanup here. Any other reason goes through batch closing,
    ''' script deinitialization, script stop, disposal and settings save, in that order.
    ''' </summary>
    Private Sub frmDocReview_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.WindowsShutDown Then
            modBatch.SuspendBatch(True)
            Exit Sub
        End If

        If e.CloseReason <> CloseReason.ApplicationExitCall Then
            ' A False result from CloseBatch cancels the close, so the form stays open with the
            ' batch still loaded.
            If Not modBatch.CloseBatch(False) Then
                e.Cancel = True
                Exit Sub
            End If

            Dim bAllowDebugging As Boolean
            ' The deinitialize script runs only while no earlier error is recorded, so after one
            ' failure later close attempts skip it and go straight to cleanup.
            If m_oProject IsNot Nothing And Not m_bErrorOccured Then
                bAllowDebugging = m_oProject.AllowScriptDebugging
                Try
                    m_oProject.RaiseEventApplicationDeinitializeScript()
                Catch ex As Exception
                    m_bErrorOccured = True
                    ' The message and error log appear only on the first failure. When script
                    ' debugging is allowed, that first failure also cancels the close once, and
                    ' m_bDebugged stops it from happening again.
                    If Not m_bDebugged Then
                        MessageBox.Show(ex.Message, Main.m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Main.BatchManager.WriteErrorLog(0, 0, 0, Main.m_IOEM.ModuleName & " frmDocReview_FormClosing", 0, ex.Message, False)
                        If bAllowDebugging Then
                            m_bDebugged = True
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If
                End Try
            End If

            Try
                ' A running script is told to stop, and DoEvents then lets queued window messages
                ' be processed before the batch manager is disposed. Any exception from stopping
                ' is swallowed, so the close still goes ahead.
                If m_Script IsNot Nothing AndAlso m_Script.ScriptControl.Run Then
                    m_Script.ScriptControl.Run = False
                    Application.DoEvents()
                End If
            Catch ex As Exception
            End Try

            ' The manager is disposed and the shared reference cleared before settings are saved,
            ' so nothing after this point may use Main.BatchManager.
            Main.BatchManager.Dispose()
            Main.BatchManager = Nothing
            SaveUserSettings()
        End If
    End Sub

    ''' <summary>
    ''' Re-runs extraction for the reclassified document and records "Reclassified" as its
    ''' classification review outcome in the mailroom document, then refreshes the problem count.
    ''' </summary>
    Private Sub CtlDocumentReview1_AfterClassChanged(ByVal sender As Object, ByVal e As Galtarix.DocumentReview.AfterClassChangedEventArgs)
        modLogging.Log(Logger.ErrorTypes.Information, "_AfterClassChanged", String.Format(m_oResMgr.GetString("Info_DocumentClassChanged"), e.XDocInfo.FileName, e.XDocInfo.GlobalIndex, e.XDocInfo.ExtractionClass), 0, False)
        Cursor.Current = Cursors.WaitCursor
        ForceExtraction(e.XDocInfo)
        Dim oMailroomDoc As MailroomDocument = modBatch.MailroomBatch.GetMailroomDocByGUID(e.XDocInfo.XValues.Item("__DOCGUID"))
        oMailroomDoc.SetCSSValue("Galtarix.Transformation.Reports.ClassificationReviewOutcome", "Reclassified", True)
        SetStatusbarNumProblems(CtlDocumentReview1.NumberOfProblems())
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same sequence as a class change, except the outcome recorded is "Accepted" because the class
    ''' was kept.
    ''' </summary>
    Private Sub CtlDocumentReview1_AfterClassConfirmed(ByVal sender As Object, ByVal e As Galtarix.DocumentReview.AfterClassConfirmedEventArgs)
        modLogging.Log(Logger.ErrorTypes.Information, "_AfterClassConfirmed", String.Format(m_oResMgr.GetString("Info_DocumentClassConfirmed"), e.XDocInfo.FileName, e.XDocInfo.GlobalIndex), 0, False)
        Cursor.Current = Cursors.WaitCursor
        ForceExtraction(e.XDocInfo)
        Dim oMailroomDoc As MailroomDocument = modBatch.MailroomBatch.GetMailroomDocByGUID(e.XDocInfo.XValues.Item("__DOCGUID"))
        oMailroomDoc.SetCSSValue("Galtarix.Transformation.Reports.ClassificationReviewOutcome", "Accepted", True)
        SetStatusbarNumProblems(CtlDocumentReview1.NumberOfProblems())
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Mirrors a paste made in the review control into the mailroom batch. It creates a mailroom
    ''' document in the same folder, moves it to the pasted position, copies every source page image
    ''' into it, and points the XDoc's source files at the new page images.
    ''' </summary>
    Private Sub AfterPasteDocumentHandler(ByVal pNewXDocInfo As Cascade.XDoc.CscXDocInfo, ByVal pSrcXDocInfo As Cascade.XDoc.CscXDocInfo)
        modLogging.Log(Logger.ErrorTypes.Information, "_AfterCopyDocument", String.Format(m_oResMgr.GetString("Info_DocumentCopied"), pSrcXDocInfo.FileName, pSrcXDocInfo.GlobalIndex, pNewXDocInfo.FileName, pNewXDocInfo.GlobalIndex), 0, False)

        Dim oXDoc As Cascade.XDoc.CscXDocument
        Dim oFolder As MailroomFolder
        Dim oNewDoc As MailroomDocument
        Dim oSrcDoc As MailroomDocument
        Dim oElement As DBLOpt.ACDataElement
        Dim i As Integer
        Dim iSourceFileIndex As Integer
        Dim oFileInfo As FileInfo
        Dim oSrcPage As MailroomPage
        Dim oNewPage As MailroomPage

        Cursor.Current = Cursors.WaitCursor

        ' The source document is found through the GUID on the copied-from XDocInfo. Its page
        ' count drives the copy loop below.
        oSrcDoc = modBatch.MailroomBatch.GetMailroomDocByGUID(pSrcXDocInfo.XValues.Item("__DOCGUID"))
        oNewDoc = Nothing
        oFolder = Nothing

        ' Which branch is taken depends on the new document's folder, and the target folder
        ' is looked up from the new document's parent.
        If pNewXDocInfo.ParentFolder.IsRootFolder Then
            oElement = modBatch.MailroomBatch.CreateDocumentElement()
            oNewDoc = CType(modBatch.MailroomBatch.AddDocumentElement(oElement, Nothing, -1), MailroomDocument)
        Else
            oFolder = modBatch.MailroomBatch.GetMailroomFolderByGUID(pNewXDocInfo.ParentFolder.XValues.Item("__FLDGUID"))
            oNewDoc = CType(oFolder.AddDocument(), MailroomDocument)
        End If

        ' If no mailroom document could be created, the handler logs and stops. The pasted XDoc
        ' then has no mailroom counterpart.
        If oNewDoc Is Nothing Then
            Cursor.Current = Cursors.Default
            modLogging.Log(Logger.ErrorTypes.[Error], "_AfterCopyDocument", "Error_NoDocumentCreated", 0, False)
            Exit Sub
        End If

        ' Both flags are set before InitXDocInfo binds the pasted XDocInfo, and IsExtracted is
        ' cleared again only after SaveFormType at the end.
        oNewDoc.IsClassified = True
        oNewDoc.IsExtracted = True
        oNewDoc.InitXDocInfo(pNewXDocInfo, "")

        If pNewXDocInfo.ParentFolder.IsRootFolder Then
            ' One is added to IndexInFolder before moving. For example, an IndexInFolder of 2
            ' moves the new document to position 3.
            modBatch.MailroomBatch.MoveDocument(oNewDoc, pNewXDocInfo.IndexInFolder + 1)
        Else
            oFolder.MoveDocument(oNewDoc, pNewXDocInfo.IndexInFolder + 1)
        End If

        oXDoc = HAFileOperations.HA_LoadXDocFromXDocInfo(pNewXDocInfo)

        ' Mailroom pages are numbered from 1 and XDoc pages from 0. Iteration i therefore takes
        ' the image of XDoc page i-1, adds it as mailroom page i, and rewrites the source file
        ' entry of XDoc page i-1 to that new page's full image path.
        For i = 1 To oSrcDoc.PageCount
            oSrcPage = CType(oSrcDoc.Page(i), MailroomPage)
            modLogging.LogDebug(Logger.ErrorTypes.Information, "_AfterPasteDocument", String.Format(m_oResMgr.GetString("Info_BeforeAddingPage"), oNewDoc.Filename, oSrcPage.OriginalImageFilename), 0)
            oNewDoc.AddPage(CType(oXDoc.CDoc.Pages.ItemByIndex(i - 1).GetImage(), Cascade.Image.CscImage), oSrcPage.OriginalImageFilename, -1)
            oNewPage = CType(oNewDoc.Page(i), MailroomPage)
            iSourceFileIndex = oXDoc.CDoc.Pages.ItemByIndex(i - 1).IndexOfSourceFile
            oFileInfo = New FileInfo(oNewPage.ImageFilename)
            oXDoc.CDoc.SourceFiles.ItemByIndex(iSourceFileIndex).FileName = oFileInfo.FullName
        Next

        ' Clearing IsExtracted after saving the form type leaves the pasted copy marked as needing
        ' extraction.
        oNewDoc.SaveFormType()
        oNewDoc.IsExtracted = False

        SetStatusbarNumProblems(CtlDocumentReview1.NumberOfProblems())
        SetStatusbarClipboardInfo()
        modLogging.LogDebug(Logger.ErrorTypes.Information, "AfterPasteDocumentHandler", "AfterPasteDocumentHandler finished", 0)
    End Sub

    ''' <summary>
    ''' Adds the pasted page to the mailroom document at the same position. PageIndex is zero-based
    ''' for the XDoc, so PageIndex 0 becomes mailroom page 1. The XDoc source file entry for that
    ''' page is then repointed to the mailroom page's original image path.
    ''' </summary>
    Private Sub AfterPastePageHandler(ByVal pXDocInfo As Cascade.XDoc.CscXDocInfo, ByVal PageIndex As Integer)
        modLogging.Log(Logger.ErrorTypes.Information, "_AfterPastePage", String.Format(m_oResMgr.GetString("Info_PageAdded"), pXDocInfo.FileName, pXDocInfo.GlobalIndex, PageIndex), 0, False)

        Dim iSourceFileIndex As Integer
        Dim oFileInfo As FileInfo
        Dim oMailroomDoc As MailroomDocument = modBatch.MailroomBatch.GetMailroomDocByGUID(pXDocInfo.XValues.Item("__DOCGUID"))
        Dim sImageFilename As String = pXDocInfo.ImageFilename(PageIndex)
        Dim oXDoc As Cascade.XDoc.CscXDocument = HAFileOperations.HA_LoadXDocFromXDocInfo(pXDocInfo)

        oMailroomDoc.AddPage(CType(oXDoc.CDoc.Pages.ItemByIndex(PageIndex).GetImage(), Cascade.Image.CscImage), sImageFilename, PageIndex + 1)
        oFileInfo = New FileInfo(oMailroomDoc.Page(PageIndex + 1).OriginalImageFilename)
        iSourceFileIndex = pXDocInfo.XDocument.CDoc.Pages.ItemByIndex(PageIndex).IndexOfSourceFile
        ' The source file name is written through pXDocInfo.XDocument, not through the oXDoc
        ' loaded above, which is used only to read the page image.
        pXDocInfo.XDocument.CDoc.SourceFiles.ItemByIndex(iSourceFileIndex).FileName = oFileInfo.FullName
        oMailroomDoc.IsExtracted = False

        SetStatusbarNumProblems(CtlDocumentReview1.NumberOfProblems())
        SetStatusbarClipboardInfo()
        modLogging.LogDebug(Logger.ErrorTypes.Information, "AfterPastePageHandler", "AfterPastePageHandler finished", 0)
    End Sub

    Private Sub CtlDocumentReview1_KeyPressed(ByVal sender As Object, ByVal e As Galtarix.DocumentReview.KeyPressedEventArgs)
        TriggerCustomHotkey(e.key)
    End Sub

    ''' <summary>
    ''' Compares the mailroom document with its XDoc and asks the user to repair or reject when they
    ''' differ. isRejected, isRepaired and rejectionNote are only ever set, never cleared, so the
    ''' caller must initialize them. A missing mailroom document or a consistent XDoc leaves all
    ''' three unchanged.
    ''' </summary>
    Private Sub checkConsistency(ByVal oXdocInfo As Cascade.XDoc.CscXDocInfo, ByRef isRejected As Boolean, ByRef isRepaired As Boolean, ByRef rejectionNote As String)
        Dim bConsistent As Boolean
        Dim oMailroomDoc As MailroomDocument = modBatch.MailroomBatch.GetMailroomDocByGUID(oXdocInfo.XValues.Item("__DOCGUID"))
        Dim oXDoc As Cascade.XDoc.CscXDocument

        If oMailroomDoc Is Nothing Then
            Dim sMsg As String = m_oResMgr.GetString("Error_NoMailroomDocumentAvailable")
            MessageBox.Show(sMsg, Main.m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            modLogging.Log(Logger.ErrorTypes.[Error], "_LoadDocument", sMsg, 0, False)
            Exit Sub
        End If

        oXDoc = Nothing
        bConsistent = oMailroomDoc.CheckXDocConsistency("", oXDoc)

        If Not bConsistent Then
            ' bRepair starts True. A change state not listed below therefore skips the dialog and
            ' is repaired, with the enum name kept as the note.
            Dim bRepair As Boolean = True
            Dim bReject As Boolean = False
            Dim oResult As DialogResult
            Dim sNote As String = ""

            sNote = oMailroomDoc.DocChangeState.ToString()

            ' Every listed state shows an OK/Cancel dialog: OK means repair and Cancel means
            ' reject. Each state replaces the note with its own resource text.
            Select Case oMailroomDoc.DocChangeState
                Case MailroomDocument.eDocChangeState.NoXDoc
                    oResult = MessageBox.Show(m_oResMgr.GetString("Msg_Error_NoXDoc"), Main.m_IOEM.MsgBoxTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Hand)
                    bRepair = (oResult = DialogResult.OK)
                    bReject = (oResult = DialogResult.Cancel)
                    sNote = m_oResMgr.GetString("Info_NoXDoc")
                Case MailroomDocument.eDocChangeState.PagesAdded
                    oResult = MessageBox.Show(m_oResMgr.GetString("Msg_Error_PagesAdded"), Main.m_IOEM.MsgBoxTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Hand)
                    bRepair = (oResult = DialogResult.OK)
                    bReject = (oResult = DialogResult.Cancel)
                    sNote = m_oResMgr.GetString("Info_PagesAdded")
                Case MailroomDocument.eDocChangeState.PagesDeleted
                    oResult = MessageBox.Show(m_oResMgr.GetString("Msg_Error_PagesDeleted"), Main.m_IOEM.MsgBoxTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Hand)
                    bRepair = (oResult = DialogResult.OK)
                    bReject = (oResult = DialogResult.Cancel)
                    sNote = m_oResMgr.GetString("Info_PagesDeleted")
                Case MailroomDocument.eDocChangeState.PagesChanged
                    oResult = MessageBox.Show(m_oResMgr.GetString("Msg_Error_PagesChanged"), Main.m_IOEM.MsgBoxTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Hand)
                    bRepair = (oResult = DialogResult.OK)
                    bReject = (oResult = DialogResult.Cancel)
                    sNote = m_oResMgr.GetString("Info_PagesChanged")
                Case MailroomDocument.eDocChangeState.PagesModificationDateChanged
                    oResult = MessageBox.Show(m_oResMgr.GetString("Msg_Error_PagesModificationDateChanged"), Main.m_IOEM.MsgBoxTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
                    bRepair = (oResult = DialogResult.OK)
                    bReject = (oResult = DialogResult.Cancel)
                    sNote = m_oResMgr.GetString("Info_PagesModificationDateChanged")
            End Select

            ' A rejection only hands back the note. The XDoc is left as it is and nothing is
            ' saved.
            If bReject Then
                isRejected = True
                rejectionNote = sNote
                Exit Sub
            End If

            If bRepair Then
                ' A document with no XDoc at all gets a new one at its default file name, while
                ' any other inconsistency is repaired in place. After either, the XDocInfo is
                ' marked modified and the form type and root folder are saved.
                If oMailroomDoc.DocChangeState = MailroomDocument.eDocChangeState.NoXDoc Then
                    oMailroomDoc.CreateXDoc(oMailroomDoc.DefaultXDocFilename, True)
                Else
                    oMailroomDoc.RepairXDoc()
                End If
                oXdocInfo.SetModified(True)
                oMailroomDoc.SaveFormType()
                modBatch.MailroomBatch.SaveXRootFolder(modBatch.MailroomBatch.XRootFolder)
                isRepaired = True
            Else
                ' With neither repair nor reject chosen, the current XDoc is written to the
                ' document's default XDoc file.
                HAFileOperations.HA_SaveXDocToFile(oMailroomDoc.XDocInfo, oMailroomDoc.DefaultXDocFilename)
            End If
        End If
    End Sub

    Private Sub CtlDocumentReview1_BatchConsistencyChecked(ByVal sender As Object, ByVal e As Galtarix.DocumentReview.SaveXFolderEventArgs)
        modBatch.MailroomBatch.InternalConsistencyCheck(e.XFolder, True)
    End Sub

    ''' <summary>
    ''' Updates page and document positions in the status bar. The reject note is shown only for a
    ''' rejected document with a valid global index (not -1); for a rejected document with index -1,
    ''' the previous message stays.
    ''' </summary>
    Private Sub DocumentSelectionChangedHandler(ByVal sender As Object, ByVal e As EventArgs)
        SetStatusbarPageIndex(CtlDocumentReview1.SelectedPageIndex, CtlDocumentReview1.SelectedDocumentNumPages)
        SetStatusbarDocumentIndex(CtlDocumentReview1.SelectedDocumentGlobalIndex, CtlDocumentReview1.SelectedFolderNumDocuments)
        If CtlDocumentReview1.IsRejectedDocumentSelected() Then
            Dim iGlobalIndex As Integer = CtlDocumentReview1.SelectedDocumentGlobalIndex
            If iGlobalIndex <> -1 Then
                SetStatusbarInfoMessage(GetRejectNote(iGlobalIndex))
            End If
        Else
            SetStatusbarInfoMessage(String.Empty)
        End If
        InitGUI(True)
        SetStatusbarClipboardInfo()
    End Sub

    Private Sub PageSelectionChangedHandler(ByVal sender As Object, ByVal e As EventArgs)
        SetStatusbarPageIndex(CtlDocumentReview1.SelectedPageIndex, CtlDocumentReview1.SelectedDocumentNumPages)
        InitGUI(True)
        UpdateCustomMenu()
    End Sub

    Private Sub FolderForcedHandler(ByVal sender As Object, ByVal e As EventArgs)
        InitGUI(True)
        UpdateCustomMenu()
    End Sub

    Private Sub FolderUnForcedHandler(ByVal sender As Object, ByVal e As EventArgs)
        InitGUI(True)
        UpdateCustomMenu()
    End Sub

    Private Sub DocumentForcedHandler(ByVal sender As Object, ByVal e As EventArgs)
        InitGUI(True)
        UpdateCustomMenu()
    End Sub

    Private Sub DocumentUnForcedHandler(ByVal sender As Object, ByVal e As EventArgs)
        InitGUI(True)
        UpdateCustomMenu()
    End Sub

    ''' <summary>
    ''' Saves the mailroom document at the event's global index before the GUI is refreshed. The
    ''' class-confirmed handler below does the same.
    ''' </summary>
    Private Sub DocumentClassChangedHandler(ByVal sender As Object, ByVal e As Galtarix.DocumentReview.DocumentClassChangedEventArgs)
        modBatch.SaveDocument(e.GlobalIndex)
        InitGUI(True)
        UpdateCustomMenu()
    End Sub

    Private Sub DocumentClassConfirmedHandler(ByVal sender As Object, ByVal e As Galtarix.DocumentReview.DocumentClassConfirmedEventArgs)
        modBatch.SaveDocument(e.GlobalIndex)
        InitGUI(True)
        UpdateCustomMenu()
    End Sub

    ''' <summary>
    ''' The reason and AskNext pass through local variables and are written back to the event only
    ''' when Reject returns True. A False result cancels the rejection in the control.
    ''' </summary>
    Private Sub RejectDocumentHandler(ByVal sender As Object, ByVal e As Galtarix.DocumentReview.DocumentRejectedEventArgs)
        Dim bAskNext As Boolean
        Dim iGlobalIndex As Integer = e.GlobalIndex
        Dim sRejectionReason As String = e.RejectionReason
        bAskNext = e.AskNext
        If Reject(iGlobalIndex, sRejectionReason, bAskNext) Then
            e.RejectionReason = sRejectionReason
            e.AskNext = bAskNext
            InitGUI(True)
            UpdateCustomMenu()
        Else
            e.Cancel = True
        End If
    End Sub

    Private Sub UnRejectDocumentHandler(ByVal sender As Object, ByVal e As Galtarix.DocumentReview.DocumentRejectedEventArgs)
        Dim iGlobalIndex As Integer = e.GlobalIndex
        Unreject(iGlobalIndex)
        InitGUI(True)
        UpdateCustomMenu()
    End Sub

    ''' <summary>
    ''' User settings are captured from the control only while it is visible. When the batch
    ''' settings ask for automatic closing, every problem change also checks whether the batch can
    ''' now be closed.
    ''' </summary>
    Private Sub ProblemChangedHandler(ByVal sender As Object, ByVal e As EventArgs)
        If CtlDocumentReview1.Visible Then
            CtlDocumentReview1.SaveUserSettings(m_oUserSettings)
        End If
        SetStatusbarNumProblems(CtlDocumentReview1.NumberOfProblems())
        InitGUI(True)
        If m_oBatchSettings.AutomaticallyCloseBatch Then
            InternalCheckBatchCanBeClosed(False)
        End If
    End Sub

    ''' <summary>
    ''' Rewrites a proposed XDoc name ending in "t.xdc" by cutting the last five characters and
    ''' appending ".xdc", so "C:\b\0001t.xdc" becomes "C:\b\0001.xdc". If that file already exists,
    ''' a unique name is taken instead.
    ''' </summary>
    Private Sub CreatingNewXDocumentHandler(ByVal sender As Object, ByVal EventArgs As Galtarix.DocumentReview.CreatingNewXDocumentEventArgs)
        Dim sFilename As String = EventArgs.XDocFilename
        ' IndexOf > 0 requires the text to appear after the first character, so a name starting
        ' with "t.xdc" is not rewritten.
        If sFilename.ToLower().IndexOf("t.xdc") > 0 Then
            sFilename = sFilename.Substring(0, sFilename.Length - 5) & ".xdc"
        End If
        If File.Exists(sFilename) Then
            sFilename = GetUniqueFilename(sFilename)
        End If
        EventArgs.XDocFilename = sFilename
    End Sub

    Private Sub AfterMoveDocumentHandler(ByVal sender As Object, ByVal e As Galtarix.DocumentReview.AfterMoveDocumentEventArgs)
        Dim iNewIndex As Integer
        Dim oXDocInfo As Cascade.XDoc.CscXDocInfo = e.movedXDocInfo
        ' The control's moved index is shifted up by one before moving the mailroom document, so a
        ' move to index 0 becomes position 1 in the batch.
        iNewIndex = e.movedDocumentIndex + 1
        modLogging.Log(Logger.ErrorTypes.Information, "_AfterMoveDocument", String.Format(m_oResMgr.GetString("Info_DocumentMoved2"), oXDocInfo.GlobalIndex, iNewIndex), 0, False)

        Dim oMailroomDoc As MailroomDocument
        Dim sDocGUID As String = oXDocInfo.XValues.Item("__DOCGUID")
        oMailroomDoc = modBatch.MailroomBatch.GetMailroomDocByGUID(sDocGUID)
        modBatch.MailroomBatch.MoveDocument(oMailroomDoc, iNewIndex)

        SetStatusbarNumProblems(CtlDocumentReview1.NumberOfProblems())
        modLogging.LogDebug(Logger.ErrorTypes.Information, "AfterMergeDocumentHandler", "AfterMoveDocumentHandler finished", 0)
    End Sub

    ''' <summary>
    ''' The control has already split the XDoc. This handler splits the mailroom document at the
    ''' first part's page count, for example 2 when two pages stayed in the first part, and binds
    ''' the returned second document to the second XDocInfo.
    ''' </summary>
    Private Sub AfterSplitDocumentHandler(ByVal sender As Object, ByVal EventArgs As Galtarix.DocumentReview.AfterSplitDocumentEventArgs)
        Dim oFirstXDocInfo As Cascade.XDoc.CscXDocInfo = EventArgs.firstXDocInfo
        Dim oFirstDoc As MailroomDocument
        Dim oSecondDoc As MailroomDocument
        Dim oSecondXDocInfo As Cascade.XDoc.CscXDocInfo = EventArgs.secondXDocInfo

        modLogging.Log(Logger.ErrorTypes.Information, "_AfterSplitDocument", String.Format(m_oResMgr.GetString("Info_DocumentSplitted"), oFirstXDocInfo.GlobalIndex, oFirstXDocInfo.PageCount), 0, False)

        Dim sDocGUID As String = oFirstXDocInfo.XValues.Item("__DOCGUID")
        oFirstDoc = modBatch.MailroomBatch.GetMailroomDocByGUID(sDocGUID)
        oSecondDoc = modBatch.MailroomBatch.SplitDocument(oFirstDoc.InternalIndex, oFirstXDocInfo.PageCount)

        ' Both flags are set before InitXDocInfo, then both documents save their form type and are
        ' marked not extracted. This follows the same order as the paste handler.
        oSecondDoc.IsClassified = True
        oSecondDoc.IsExtracted = True
        oSecondDoc.InitXDocInfo(oSecondXDocInfo, "")

        oFirstDoc.SaveFormType()
        oSecondDoc.SaveFormType()

        oFirstDoc.IsExtracted = False
        oSecondDoc.IsExtracted = False

        SetStatusbarNumProblems(CtlDocumentReview1.NumberOfProblems())
        modLogging.LogDebug(Logger.ErrorTypes.Information, "AfterSplitDocumentHandler", "AfterSplitDocumentHandler finished", 0)
    End Sub

    ''' <summary>
    ''' Saves the root XFolder only when it is marked modified. The optional consistency check runs
    ''' after that save, and only when checking is enabled and the event carries a folder.
    ''' </summary>
    Private Sub SaveRootXFolderHandler(ByVal sender As Object, ByVal EventArgs As Galtarix.DocumentReview.SaveXFolderEventArgs)
        If modBatch.MailroomBatch.XRootFolder.Modified Then
            modLogging.Log(Logger.ErrorTypes.Information, "_SaveRootXFolder", String.Format(m_oResMgr.GetString("Info_SaveRootXFolder"), modBatch.MailroomBatch.XRootFolder.FileName), 0, False)
            modBatch.MailroomBatch.SaveXRootFolder(modBatch.MailroomBatch.XRootFolder)
            If m_bDoConsistencyCheck AndAlso EventArgs.XFolder IsNot Nothing Then
                modBatch.MailroomBatch.InternalConsistencyCheck(EventArgs.XFolder, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Extraction is forced before the save, so the file written to the default XDoc name holds the
    ''' re-extracted values. Unmodified XDocs are not written.
    ''' </summary>
    Private Sub SaveXDocumentHandler(ByVal sender As Object, ByVal EventArgs As Galtarix.DocumentReview.SaveXDocumentEventArgs)
        If EventArgs.XDocInfo.Modified Then
            modLogging.Log(Logger.ErrorTypes.Information, "_SaveXDocument", String.Format(m_oResMgr.GetString("Info_SaveChangesToXDocument"), EventArgs.XDocInfo.FileName), 0, False)
            ForceExtraction(EventArgs.XDocInfo)
            Dim oMailroomDoc As MailroomDocument = modBatch.MailroomBatch.GetMailroomDocByGUID(EventArgs.XDocInfo.XValues.Item("__DOCGUID"))
            HAFileOperations.HA_SaveXDocToFile(EventArgs.XDocInfo, oMailroomDoc.DefaultXDocFilename)
        End If
    End Sub

    ''' <summary>
    ''' Records the GUID of the document a page is leaving in m_sMovedPageFromDocGUID. This
    ''' form-level value is overwritten by the next page move.
    ''' </summary>
    Private Sub BeforeMovePageHandler(ByVal sender As Object, ByVal EventArgs As Galtarix.DocumentReview.BeforeMovePageEventArgs)
        Dim oSourceXDocInfo As Cascade.XDoc.CscXDocInfo = EventArgs.sourceXDocInfo
        m_sMovedPageFromDocGUID = oSourceXDocInfo.XValues.Item("__DOCGUID")
    End Sub

End Class
