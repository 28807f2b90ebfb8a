' Keeps the mailroom batch model in step with edits made in the document review control and runs
' consistency checks on the documents the control shows. Copy handlers create or extend a
' MailroomDocument, either under the batch root or in a folder found through the "__FLDGUID"
' value. They place it at the control's position and add page images from the XDocument, then
' force extraction and refresh the status bar. Batch documents and folders are matched to the
' control's items through the "__DOCGUID" and "__FLDGUID" XValues. The consistency handler asks
' the user how to treat a changed document, then repairs it, saves it, or rejects both the
' document and the batch.
Imports System.IO
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.Capture.Mailroom.BatchData
Imports Galtarix.Capture.Mailroom.Common.Logging
Imports Galtarix.Cascade.XDoc
Imports Galtarix.DocumentReview
Imports Galtarix.Mailroom.Logger

Partial Public Class frmDocReview
  Inherits Form

#Region "Private Properties"

#End Region

#Region "Event Handlers of the DocumentReview Control"

  ''' <summary>
  ''' Mirrors a whole-document copy into the batch. It creates a batch document with the target's
  ''' GUID, places it, and adds one page per page of the source batch document. It then re-extracts
  ''' and refreshes the status bar. The page count comes from the source batch document, so the
  ''' target XDocInfo is indexed up to that count.
  ''' </summary>
  Private Sub CtlDocumentReview1_AfterCopyDocument(ByVal sender As Object, ByVal e As AfterCopyDocumentEventArgs) Handles CtlDocumentReview1.AfterCopyDocument

    Dim oTargetDocInfo As CscXDocInfo = e.TargetXDocInfo
    Dim oSrcDocInfo As CscXDocInfo = e.SrcXDocInfo

    BatchLogging.Log(LogLevels.Info, "frmDocReview.CtlDocumentReview1_AfterCopyDocument", String.Format(My.Resources.frmDocReview_lng.Info_DocumentCopied,
                     oSrcDocInfo.FileName, oSrcDocInfo.GlobalIndex, oTargetDocInfo.FileName, oTargetDocInfo.GlobalIndex))
    ' Within this handler the wait cursor is reset only on the early return below.
    Cursor.Current = Cursors.WaitCursor

    ' The source batch document is found by its "__DOCGUID" XValue; its PageCount drives the page
    ' loop below.
    Dim oSourceBatchDoc As MailroomDocument = _batchManagement.ActiveBatch.GetMailroomDocByGUID(oSrcDocInfo.XValues.Item("__DOCGUID"))

    Dim oDoc As MailroomDocument
    Dim oFld As MailroomFolder = Nothing
    ' A target in the root folder becomes a new document element of the batch. Otherwise the batch
    ' folder is looked up by the "__FLDGUID" XValue of the target's parent folder. oFld stays
    ' Nothing in the root case and is used again only in the matching non-root branch below.
    If oTargetDocInfo.ParentFolder.IsRootFolder Then
      Dim oDocElement As Galtarix.Capture.SDK.Data.IACDataElement = _batchManagement.ActiveBatch.CreateDocumentElement(oTargetDocInfo.GUID)
      oDoc = _batchManagement.ActiveBatch.AddDocumentElement(oDocElement)
    Else
      oFld = _batchManagement.ActiveBatch.GetMailroomFolderByGUID(oTargetDocInfo.ParentFolder.XValues.Item("__FLDGUID"))
      oDoc = oFld.AddDocument(oTargetDocInfo.GUID)
    End If

    ' When neither path yields a document, the error is logged and no XDoc info or pages are
    ' attached.
    If oDoc Is Nothing Then
      Cursor.Current = Cursors.Default
      BatchLogging.Log(LogLevels.Error, "frmDocReview.CtlDocumentReview1_AfterCopyDocument", "Error_NoDocumentCreated")
      Return
    End If

    ' Links the new batch document to the target XDocInfo before it is moved and filled with
    ' pages.
    oDoc.InitXDocInfo(oTargetDocInfo, "")

    ' The +1 turns the zero-based IndexInFolder into the position passed to MoveDocument; a copy
    ' shown at index 2 is moved to 3.
    If oTargetDocInfo.ParentFolder.IsRootFolder Then
      _batchManagement.ActiveBatch.MoveDocument(oDoc, oTargetDocInfo.IndexInFolder + 1)
    Else
      oFld.MoveDocument(oDoc, oTargetDocInfo.IndexInFolder + 1)
    End If

    BatchLogging.Log(LogLevels.Debug, "frmDocReview.CtlDocumentReview1_AfterCopyDocument", "START Load XDoc from XDocInfo using HA")
    ' The images added below are read from the source XDocInfo's XDocument, loaded through the
    ' TryFileOperation wrapper.
    Dim oTargetDoc As CscXDocument = Cascade.Extensions.HighAvailability.TryFileOperation(Function() oSrcDocInfo.XDocument)
    BatchLogging.Log(LogLevels.Debug, "frmDocReview.CtlDocumentReview1_AfterCopyDocument", "END   Load XDoc from XDocInfo using HA")

    ' Batch pages are one-based, while XDocument pages and the XDocInfo filename and page GUID
    ' lists are zero-based, so page i reads index i - 1. For a 3-page source, i runs 1 to 3 and
    ' reads indexes 0 to 2.
    For i As Integer = 1 To oSourceBatchDoc.PageCount
      BatchLogging.Log(LogLevels.Debug, "frmDocReview.CtlDocumentReview1_AfterCopyDocument", String.Format(My.Resources.frmDocReview_lng.Info_BeforeAddingPage, oDoc.Filename, oSrcDocInfo.ImageFilename(i - 1)))
      oDoc.AddPage(oTargetDoc.CDoc.Pages.ItemByIndex(i - 1).GetImage, oTargetDocInfo.ImageFilename(i - 1), oTargetDocInfo.PageGUID(i - 1))

      'Der Pointer eines Einzelseiten-CImages bei jedem ACPage soll zur Orignaldatei der jeweiligen Seite zeigen
      Dim oCopiedPage As MailroomPage = CType(oDoc.Page(i), MailroomPage)
      ' After each page is added, the source file entry of the same page in the target XDocument
      ' is pointed at the new batch page's image file, found through the page's IndexOfSourceFile.
      Dim oSrcDoc As CscXDocument = oTargetDocInfo.XDocument
      Dim nSourceFileIndex As Integer = oSrcDoc.CDoc.Pages.ItemByIndex(i - 1).IndexOfSourceFile
      oSrcDoc.CDoc.SourceFiles.ItemByIndex(nSourceFileIndex).FileName = oCopiedPage.ImageFilename
    Next i
    ' The document counts as classified only when the target has a non-empty extraction class.
    oDoc.IsClassified = Not String.IsNullOrEmpty(oTargetDocInfo.ExtractionClass)

    ' Extraction is forced before the problem count is read for the status bar, and the document's
    ' values are written into the target's XValues last.
    ForceExtraction(oDoc)
    SetStatusbarNumProblems(CtlDocumentReview1.NumberOfProblems())
    SetStatusbarClipboardInfo()
    oDoc.CopyDocumentCSSToXValues(oTargetDocInfo.XValues)

    BatchLogging.Log(LogLevels.Debug, "frmDocReview.CtlDocumentReview1_AfterCopyDocument", "AfterCopyDocument finished")

  End Sub

  ''' <summary>
  ''' Mirrors a single page copied into an existing document. The batch document is found by
  ''' "__DOCGUID" and the page image at TargetPageIndex is inserted at the matching batch position.
  ''' The XDocument page's source file is then pointed at that batch page's original image file.
  ''' </summary>
  Private Sub AfterCopyPageHandler(ByVal sender As Object, ByVal eventArgs As AfterCopyPageEventArgs) Handles CtlDocumentReview1.AfterCopyPage

    Dim oTargetDocInfo As CscXDocInfo = eventArgs.TargetXDocInfo
    Dim nPageIndex As Integer = eventArgs.TargetPageIndex

    BatchLogging.Log(LogLevels.Info, "frmDocReview.AfterCopyPageHandler", String.Format(My.Resources.frmDocReview_lng.Info_PageAdded,
                     oTargetDocInfo.FileName, oTargetDocInfo.GlobalIndex, nPageIndex))

    Dim oDoc As MailroomDocument = _batchManagement.ActiveBatch.GetMailroomDocByGUID(oTargetDocInfo.XValues.Item("__DOCGUID"))
    BatchLogging.Log(LogLevels.Debug, "frmDocReview.AfterCopyPageHandler", "START Load XDoc from XDocInfo using HA")
    Dim oTargetDoc As CscXDocument = Cascade.Extensions.HighAvailability.TryFileOperation(Function() oTargetDocInfo.XDocument)
    BatchLogging.Log(LogLevels.Debug, "frmDocReview.AfterCopyPageHandler", "END   Load XDoc from XDocInfo using HA")

    ' TargetPageIndex is zero-based, so inserting at nPageIndex + 1 keeps batch and XDocument
    ' order aligned; index 0 becomes batch page 1.
    oDoc.AddPage(oTargetDoc.CDoc.Pages.ItemByIndex(nPageIndex).GetImage, oTargetDocInfo.ImageFilename(nPageIndex), oTargetDocInfo.PageGUID(nPageIndex), nPageIndex + 1)
    ' The XDocument page at nPageIndex gets the batch page's original image file as its TIFF
    ' source, so it refers to the batch's own copy of the image.
    oTargetDocInfo.XDocument.ReplacePageSourceFile(oDoc.Page(nPageIndex + 1).OriginalImageFilename, "TIFF", nPageIndex, 0)

    ForceExtraction(oDoc)

    oDoc.SetDisplayText(Nothing) 'Der Pages-Folder wird async sortiert, daher im Draw setzen
    SetStatusbarNumProblems(CtlDocumentReview1.NumberOfProblems())
    SetStatusbarClipboardInfo()
    oDoc.CopyDocumentCSSToXValues(oTargetDocInfo.XValues)

    BatchLogging.Log(LogLevels.Debug, "frmDocReview.AfterCopyPageHandler", "AfterCopyPageHandler finished")

  End Sub

  ''' <summary>
  ''' The after-copy handler reads file name and index from the source XDocInfo, so a copy without
  ''' one is cancelled here.
  ''' </summary>
  Private Sub CtlDocumentReview1_BeforeCopyPageToNewDocument(ByVal sender As Object, ByVal e As BeforeCopyPageToNewDocumentEventArgs) Handles CtlDocumentReview1.BeforeCopyPageToNewDocument
    If e.SourceXDocInfo Is Nothing Then
      ' Not allowed, when control does not support multiple XDocuments.
      e.Cancel = True
    End If
  End Sub

  ''' <summary>
  ''' Mirrors a page copied into a brand-new document. It uses the same create, link and place steps
  ''' as a document copy, then adds a single page read from index 0 of the new XDocInfo.
  ''' </summary>
  Private Sub CtlDocumentReview1_AfterCopyPageToNewDocument(ByVal sender As Object, ByVal e As AfterCopyPageToNewDocumentEventArgs) Handles CtlDocumentReview1.AfterCopyPageToNewDocument

    Dim oSrcDocInfo As CscXDocInfo = e.SourceXDocInfo
    Dim oNewDocInfo As CscXDocInfo = e.NewXDocInfo

    BatchLogging.Log(LogLevels.Info, "frmDocReview.CtlDocumentReview1_AfterCopyPageToNewDocument", String.Format(My.Resources.frmDocReview_lng.Info_CopyPageToNewDocument,
                     e.SourcePageIndex, oSrcDocInfo.FileName, oSrcDocInfo.GlobalIndex, oNewDocInfo.GlobalIndex))
    Cursor.Current = Cursors.WaitCursor

    Dim oDoc As MailroomDocument
    Dim oFld As MailroomFolder = Nothing
    ' The new batch document goes into the batch root or into the folder found by the new
    ' document's parent folder.
    If oNewDocInfo.ParentFolder.IsRootFolder Then
      Dim oDocElement As Galtarix.Capture.SDK.Data.IACDataElement = _batchManagement.ActiveBatch.CreateDocumentElement(oNewDocInfo.GUID)
      oDoc = _batchManagement.ActiveBatch.AddDocumentElement(oDocElement)
    Else
      oFld = _batchManagement.ActiveBatch.GetMailroomFolderByGUID(oNewDocInfo.ParentFolder.XValues.Item("__FLDGUID"))
      oDoc = oFld.AddDocument(oNewDocInfo.GUID)
    End If

    If oDoc Is Nothing Then
      Cursor.Current = Cursors.Default
      BatchLogging.Log(LogLevels.Error, "frmDocReview.CtlDocumentReview1_AfterCopyPageToNewDocument", "Error_NoDocumentCreated")
      Return
    End If

    oDoc.InitXDocInfo(oNewDocInfo, "")

    If oNewDocInfo.ParentFolder.IsRootFolder Then
      _batchManagement.ActiveBatch.MoveDocument(oDoc, oNewDocInfo.IndexInFolder + 1)
    Else
      oFld.MoveDocument(oDoc, oNewDocInfo.IndexInFolder + 1)
    End If

    Dim oNewDoc As CscXDocument = oNewDocInfo.XDocument
    ' Only this log message uses the source page index; the image, filename and page GUID all come
    ' from index 0 of the new document.
    BatchLogging.Log(LogLevels.Debug, "frmDocReview.CtlDocumentReview1_AfterCopyPageToNewDocument", String.Format(My.Resources.frmDocReview_lng.Info_BeforeAddingPage, oDoc.Filename, oSrcDocInfo.ImageFilename(e.SourcePageIndex)))
    oDoc.AddPage(oNewDoc.CDoc.Pages.ItemByIndex(0).GetImage, oNewDocInfo.ImageFilename(0), oNewDocInfo.PageGUID(0))

    'Der Pointer eines Einzelseiten-CImages bei jedem ACPage soll zur Orignaldatei der jeweiligen Seite zeigen
    Dim oCopiedPage As MailroomPage = CType(oDoc.Page(1), MailroomPage)
    ' Applies the same source-file redirection as a document copy, here to batch page 1 and index
    ' 0 of the new XDocument.
    Dim oSrcDoc As CscXDocument = oNewDocInfo.XDocument
    Dim nSourceFileIndex As Integer = oSrcDoc.CDoc.Pages.ItemByIndex(0).IndexOfSourceFile
    oSrcDoc.CDoc.SourceFiles.ItemByIndex(nSourceFileIndex).FileName = oCopiedPage.ImageFilename

    oDoc.IsClassified = Not String.IsNullOrEmpty(oNewDocInfo.ExtractionClass)

    ForceExtraction(oDoc)
    SetStatusbarNumProblems(CtlDocumentReview1.NumberOfProblems())
    SetStatusbarClipboardInfo()

    oDoc.CopyDocumentCSSToXValues(oNewDocInfo.XValues)

    BatchLogging.Log(LogLevels.Debug, "frmDocReview.CtlDocumentReview1_AfterCopyPageToNewDocument", "AfterCopyDocument finished")

  End Sub

  ''' <summary>
  ''' A rotation only forces extraction for the rotated document's XDocInfo and refreshes the
  ''' clipboard info.
  ''' </summary>
  Private Sub AfterRotatePageHandler(sender As Object, e As Galtarix.DocumentReview.RotatePageEventArgs) Handles CtlDocumentReview1.AfterRotatePage
    ForceExtraction(e.XDocInfo)
    SetStatusbarClipboardInfo()

    BatchLogging.Log(LogLevels.Debug, "frmDocReview.AfterRotatePageHandler", "AfterRotatePageHandler finished")
  End Sub

  ''' <summary>
  ''' Unchecks the InsertAnnotation state button once an annotation has been placed, so the toolbar
  ''' no longer shows insert mode.
  ''' </summary>
  Private Sub CtlDocumentReview1_AfterAnnotationAdded(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtlDocumentReview1.AfterAnnotationAdded
    Dim btnAnInsert As StateButtonTool = CType(utmVal.Tools.Item("InsertAnnotation"), StateButtonTool)
    btnAnInsert.Checked = False
  End Sub

  ''' <summary>
  ''' Checks the last selected document at most once and then marks it checked. With a negative
  ''' global index nothing happens at all.
  ''' </summary>
  Private Sub CtlDocumentReview1_DocumentConsistencyChecked(ByVal sender As Object, ByVal e As DocumentConsistencyCheckedEventArgs) Handles CtlDocumentReview1.DocumentConsistencyChecked
    BatchLogging.Log(LogLevels.Debug, "frmDocReview.CtlDocumentReview1_DocumentConsistencyChecked", "Document consistency checked")

    If e.LastSelectedDocGlobalIndex >= 0 Then

      Dim sRejectNote As String = String.Empty

      ' CheckConsistency writes its reject and repair flags straight into the event args through
      ' ByRef. A repaired document that still has a "__DOCGUID" is re-extracted.
      If Not e.IsDocConsistencyChecked Then
        Dim oDocInf As CscXDocInfo = CtlDocumentReview1.XFolder.GetDocInfoByGlobalIndex(e.LastSelectedDocGlobalIndex)
        CheckConsistency(oDocInf, e.IsRejectedAndClosed, e.MustRefreshDocument, sRejectNote)
        If e.MustRefreshDocument AndAlso oDocInf.XValues.ItemExists("__DOCGUID") Then
          ForceExtraction(oDocInf)
        End If
      End If

      ' Set whether or not a check ran in this call, so the control treats the document as
      ' checked.
      e.IsDocConsistencyChecked = True

      ' A rejection rejects the document and then the whole batch with the same note. The note is
      ' empty when no check ran in this call.
      If e.IsRejectedAndClosed Then
        RejectDocument(e.LastSelectedDocGlobalIndex, sRejectNote, False)
        _batchManagement.RejectBatch(sRejectNote)
      End If
    End If

  End Sub

  ''' <summary>
  ''' Compares the batch document with its XDocument through CheckXDocConsistency and, on a
  ''' mismatch, asks the user per change state. OK repairs the XDoc, or recreates it for eNew.
  ''' Cancel sets isRejected and rejectionNote. The ByRef outputs are only set, never cleared, so
  ''' they keep whatever the caller passed in when nothing applies.
  ''' </summary>
  Private Sub CheckConsistency(ByVal oXdocInfo As CscXDocInfo, ByRef isRejected As Boolean, ByRef isRepaired As Boolean, ByRef rejectionNote As String)

    BatchLogging.Log(LogLevels.Debug, "frmDocReview.CheckConsistency", "START Consistency check")

    Dim sRejectNote As String
    Dim bCloseReview As Boolean
    Dim oDoc As MailroomDocument = _batchManagement.ActiveBatch.GetMailroomDocByGUID(oXdocInfo.XValues.Item("__DOCGUID"))
    Dim oCheckDoc As CscXDocument

    ' Without a matching batch document the user sees an error and every ByRef output keeps its
    ' incoming value.
    If oDoc Is Nothing Then

      Dim sMsg As String = My.Resources.frmDocReview_lng.Error_NoMailroomDocumentAvailable
      MessageBox.Show(sMsg, Main._oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
      BatchLogging.Log(LogLevels.Error, "frmDocReview.CheckConsistency", sMsg)
      BatchLogging.Log(LogLevels.Debug, "frmDocReview.CheckConsistency", "END   Consistency check")
      Return

    End If

    oCheckDoc = Nothing

    If Not oDoc.CheckXDocConsistency("", oCheckDoc) Then

      Dim bCorrectDoc As Boolean = True
      bCloseReview = False
      ' The change state's name is the note for any state the Select Case does not list. In that
      ' case bCorrectDoc stays True and the document is repaired without a prompt.
      sRejectNote = oDoc.DocChangeState.ToString()
      BatchLogging.Log(LogLevels.Debug, "frmDocReview.CheckConsistency", "Document chenge state: " & sRejectNote)

      Select Case oDoc.DocChangeState
        Case MailroomDocument.eDocChangeState.eNew 'Image filename changed
          ' In each listed state OK means correct and Cancel means reject. An OKCancel box returns
          ' one of the two, so exactly one of bCorrectDoc and bCloseReview becomes True.
          Dim dlgResult As DialogResult = MessageBox.Show(My.Resources.frmDocReview_lng.Msg_Error_NoXDoc, Main._oem.MsgBoxTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Error)
          bCorrectDoc = (dlgResult = System.Windows.Forms.DialogResult.OK)
          bCloseReview = (dlgResult = System.Windows.Forms.DialogResult.Cancel)
          sRejectNote = My.Resources.frmDocReview_lng.Info_NoXDoc

        Case MailroomDocument.eDocChangeState.ePagesAdded 'Additional pages on disc
          Dim dlgResult As DialogResult = MessageBox.Show(My.Resources.frmDocReview_lng.Msg_Error_PagesAdded, Main._oem.MsgBoxTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Error)
          bCorrectDoc = (dlgResult = System.Windows.Forms.DialogResult.OK)
          bCloseReview = (dlgResult = System.Windows.Forms.DialogResult.Cancel)
          sRejectNote = My.Resources.frmDocReview_lng.Info_PagesAdded

        Case MailroomDocument.eDocChangeState.ePagesDeleted 'Pages are missing on disc
          Dim dlgResult As DialogResult = MessageBox.Show(My.Resources.frmDocReview_lng.Msg_Error_PagesDeleted, Main._oem.MsgBoxTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Error)
          bCorrectDoc = (dlgResult = System.Windows.Forms.DialogResult.OK)
          bCloseReview = (dlgResult = System.Windows.Forms.DialogResult.Cancel)
          sRejectNote = My.Resources.frmDocReview_lng.Info_PagesDeleted

        Case MailroomDocument.eDocChangeState.ePagesChanged
          Dim dlgResult As DialogResult = MessageBox.Show(My.Resources.frmDocReview_lng.Msg_Error_PagesChanged, Main._oem.MsgBoxTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Error)
          bCorrectDoc = (dlgResult = System.Windows.Forms.DialogResult.OK)
          bCloseReview = (dlgResult = System.Windows.Forms.DialogResult.Cancel)
          sRejectNote = My.Resources.frmDocReview_lng.Info_PagesChanged

        Case MailroomDocument.eDocChangeState.ePageModificationDateChanged
          Dim dlgResult As DialogResult = MessageBox.Show(My.Resources.frmDocReview_lng.Msg_Error_PagesModificationDateChanged, Main._oem.MsgBoxTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
          bCorrectDoc = (dlgResult = System.Windows.Forms.DialogResult.OK)
          bCloseReview = (dlgResult = System.Windows.Forms.DialogResult.Cancel)
          sRejectNote = My.Resources.frmDocReview_lng.Info_PagesModificationDateChanged

      End Select

      ' A rejection returns before any repair or save, leaving the XDoc files as they are.
      If bCloseReview Then
        isRejected = True
        rejectionNote = sRejectNote

        BatchLogging.Log(LogLevels.Debug, "frmDocReview.CheckConsistency", "Send batch to QC")
        BatchLogging.Log(LogLevels.Debug, "frmDocReview.CheckConsistency", "END   Consistency check")
        Return
      End If

      ' For eNew a fresh XDoc is built at the default filename, and every other state repairs the
      ' existing one. Both paths then mark the XDocInfo modified, save the form type and the
      ' batch's root folder, and report isRepaired.
      If bCorrectDoc Then
        If oDoc.DocChangeState = MailroomDocument.eDocChangeState.eNew Then
          oDoc.CreateXDoc(oDoc.DefaultXDocFilename, True)
        Else
          oDoc.RepairXDoc()
        End If
        oXdocInfo.SetModified(True)
        oDoc.SaveFormType()
        _batchManagement.ActiveBatch.SaveXRootFolder(_batchManagement.ActiveBatch.XRootFolder)
        isRepaired = True
      Else
        ' Without correction, the document's XDocInfo is written to its default XDoc filename
        ' through the retry wrapper.
        BatchLogging.Log(LogLevels.Debug, "frmDocReview.CheckConsistency", "START Save XDoc to file using HA")
        Cascade.Extensions.HighAvailability.Custom.TrySaveXDocumentToFile(oDoc.XDocInfo, oDoc.DefaultXDocFilename)
        BatchLogging.Log(LogLevels.Debug, "frmDocReview.CheckConsistency", "END   Save XDoc to file using HA")
      End If

    End If

    BatchLogging.Log(LogLevels.Debug, "frmDocReview.CheckConsistency", "END   Consistency check")

  End Sub

  ''' <summary>
  ''' Hands the folder reported by the control to the batch's internal consistency check.
  ''' </summary>
  Private Sub CtlDocumentReview1_BatchConsistencyChecked(ByVal sender As Object, ByVal e As SaveXFolderEventArgs) Handles CtlDocumentReview1.BatchConsistencyChecked
    _batchManagement.ActiveBatch.InternalConsistencyCheck(e.XFolder, True)
  End Sub

  ''' <summary>
  ''' Refreshes page and document indices in the status bar. For a rejected document the reject note
  ''' is shown unless the selected index is -1; otherwise the message is cleared.
  ''' </summary>
  Private Sub DocumentSelectionChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtlDocumentReview1.DocumentSelectionChanged
    BatchLogging.Log(LogLevels.Debug, "frmDocReview.DocumentSelectionChangedHandler", "Handler for document selection changes")

    SetStatusbarPageIndex(CtlDocumentReview1.SelectedPageIndex, CtlDocumentReview1.SelectedDocumentNumPages)
    SetStatusbarDocumentIndex(CtlDocumentReview1.SelectedDocumentIndex, CtlDocumentReview1.SelectedFolderNumDocuments)

    If CtlDocumentReview1.IsRejectedDocumentSelected() Then
      Dim nSelDoc As Integer = CtlDocumentReview1.SelectedDocumentIndex
      If nSelDoc <> -1 Then
        SetStatusbarInfoMessage(GetRejectNote(nSelDoc))
      End If
    Else
      SetStatusbarInfoMessage(String.Empty)
    End If
    InitGUI(True)
    SetStatusbarClipboardInfo()
  End Sub

  ''' <summary>
  ''' A page change refreshes only the page index, then rebuilds the GUI state and the custom menu.
  ''' </summary>
  Private Sub PageSelectionChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtlDocumentReview1.PageSelectionChanged
    BatchLogging.Log(LogLevels.Debug, "frmDocReview.PageSelectionChangedHandler", "Handler for page selection changes")
    SetStatusbarPageIndex(CtlDocumentReview1.SelectedPageIndex, CtlDocumentReview1.SelectedDocumentNumPages)
    InitGUI(True)
    UpdateCustomMenu()
  End Sub

  ''' <summary>
  ''' The four forced-valid handlers all do the same GUI and custom menu refresh after the control
  ''' changes a folder's or document's forced state.
  ''' </summary>
  Private Sub FolderForcedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtlDocumentReview1.FolderForcedValid
    InitGUI(True)
    UpdateCustomMenu()
  End Sub

  Private Sub FolderUnForcedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtlDocumentReview1.FolderUnForcedValid
    InitGUI(True)
    UpdateCustomMenu()
  End Sub

  Private Sub DocumentForcedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtlDocumentReview1.DocumentForcedValid
    InitGUI(True)
    UpdateCustomMenu()
  End Sub

  Private Sub DocumentUnForcedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtlDocumentReview1.DocumentUnForcedValid
    InitGUI(True)
    UpdateCustomMenu()
  End Sub

#End Region

End Class
