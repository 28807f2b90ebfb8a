' Handles the events raised by the batch tree view on the verification form: loading a selected
' document into the verification control, saving the root folder and single documents, keeping
' toolbar tools in step with page navigation and selection, and routing context-menu and Tab-key
' requests. Loading runs a consistency check between the mailroom document and its XDoc. For some
' change states a failed check rejects the document and the whole batch, then aborts the load by
' throwing. Each handler that needs the mailroom document finds it in MailroomBatch through the
' "__DOCGUID" XValue. Toolbar state depends on page index, page count, whether an XDocInfo is
' loaded and whether the verification control is visible.
Option Strict Off
Option Explicit On

Imports System.Resources
Imports System.IO
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinDock
Imports Galtarix
Imports Galtarix.Validation
Imports Galtarix.Capture.BatchData
Imports Galtarix.Capture.Mailroom.BatchData
Imports Galtarix.Capture.Mailroom.Common
Imports Galtarix.Capture.Mailroom.Common.Logging
Imports Galtarix.Mailroom.Logger
Imports Galtarix.Mailroom.ClientLogic
Imports Galtarix.Mailroom.BatchEditing
Imports Galtarix.Mailroom.Licensing
Imports Galtarix.Mailroom.Reporting
Imports Galtarix.Cascade
Imports Galtarix.Cascade.Extensions.HighAvailability
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports lng = Galtarix.Capture.Verification.Module.My.Resources.frmVerification_lng


Partial Public Class frmVerification
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Runs when the view switches documents. A Nothing argument clears the verification control.
  ''' Otherwise the document is checked, possibly rejected, and then handed to the verification
  ''' control. Leaving by the early Return skips the status bar and tool updates at the end. Leaving
  ''' by the thrown exception tells the view that loading was cancelled.
  ''' </summary>
  Private Sub BatchView1_LoadDocument(ByVal oXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo) Handles BatchView1.LoadDocument
    Dim bDocOK As Boolean = True

    Logging.BatchLogging.Log(LogLevels.LOGLEVEL_DEBUG,
                             "frmVerification.BatchView1_LoadDocument",
                             "START Load document")
    
    ' Save XRoot folder after document change
    If BatchView1.XRootFolder.Modified Then
      Dim tmStart As Date = Now
      ' The check looks at the view's root folder, but the folder saved is
      ' MailroomBatch.XRootFolder.
      MailroomBatch.SaveXRootFolder(MailroomBatch.XRootFolder)
      Dim tmSpan As TimeSpan = Now.Subtract(tmStart)
      Logging.BatchLogging.Log(LogLevels.LOGLEVEL_DEBUG,
                               "frmVerification.BatchView1_LoadDocument",
                               "BatchView1_LoadDocument - SaveXRootFolder: " & tmSpan.TotalMilliseconds & " ms")
    End If

    ' Nothing means the view has no document selected, so the verification control drops its
    ' document and is hidden.
    If oXDocInfo Is Nothing Then
      Logging.BatchLogging.Log(LogLevels.LOGLEVEL_INFO, "frmVerification.BatchView1_LoadDocument", lng.Info_DocumentCleared)
      CtlVerification1.RemoveCurrentDocument()
      Me.CtlVerification1.Visible = False
    Else
      SetStatusbarInfoMessage(lng.STB_LoadDoc)
      Dim oMailroomDoc As MailroomDocument = MailroomBatch.GetMailroomDocByGUID(oXDocInfo.XValues.Item("__DOCGUID"))
      ' A document with no mailroom counterpart cannot be checked or verified, so the handler
      ' stops after the error message.
      If oMailroomDoc Is Nothing Then
        Dim strErrMsg As String = lng.Error_NoMailroomDocumentAvailable
        MessageBox.Show(strErrMsg, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Logging.BatchLogging.Log(LogLevels.LOGLEVEL_ERROR, "frmVerification.BatchView1_LoadDocument", strErrMsg)
        Return
      End If
      Dim oXDoc As XDoc.CscXDocument = Nothing
      Dim tmStart As Date = Now
      ' The empty string and ByRef oXDoc are passed as the check expects. On failure,
      ' DocChangeState tells why. oXDoc is read again from the view further down.
      Dim bIsOK As Boolean = oMailroomDoc.CheckXDocConsistency("", oXDoc)
      Dim tmSpan As TimeSpan = Now.Subtract(tmStart)
      Logging.BatchLogging.Log(LogLevels.LOGLEVEL_DEBUG,
                               "frmVerification.BatchView1_LoadDocument",
                               "BatchView1_LoadDocument: Load document and do consistency check: " & tmSpan.TotalMilliseconds & " ms")
      Logging.BatchLogging.Log(LogLevels.LOGLEVEL_INFO, "frmVerification.BatchView1_LoadDocument", "LoadDocument: " & oMailroomDoc.DocChangeState.ToString())

      If Not bIsOK Then
        Dim bRejectDocument As Boolean = False
        Dim strRejectReason As String = ""
        strRejectReason = oMailroomDoc.DocChangeState.ToString()
        ' NO_XDOC and the three page-structure states reject without asking. A modification-date
        ' change asks the user. Any other state leaves bRejectDocument False, so loading goes on
        ' even though the check failed. The default reason is the state's name.
        Select Case oMailroomDoc.DocChangeState
          Case MailroomDocument.eDocChangeState.NO_XDOC
            MessageBox.Show(lng.Msg_Error_NoXDoc, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            bRejectDocument = True
            strRejectReason = lng.Info_NoXDoc
          Case MailroomDocument.eDocChangeState.PAGES_ADDED
            MessageBox.Show(lng.Msg_Error_PagesAdded, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            bRejectDocument = True
            strRejectReason = lng.Info_PagesAdded
          Case MailroomDocument.eDocChangeState.PAGES_DELETED
            MessageBox.Show(lng.Msg_Error_PagesDeleted, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            bRejectDocument = True
            strRejectReason = lng.Info_PagesDeleted
          Case MailroomDocument.eDocChangeState.PAGES_CHANGED
            MessageBox.Show(lng.Msg_Error_PagesChanged, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            bRejectDocument = True
            strRejectReason = lng.Info_PagesChanged
          Case MailroomDocument.eDocChangeState.PAGES_MODIFICATIONDATE_CHANGED
            ' OK rejects the document. Cancel gives DialogResult.Cancel, so bRejectDocument is
            ' False and the document loads as it is.
            bRejectDocument = (MessageBox.Show(lng.Msg_Error_PagesModificationDateChanged, _oem.MsgBoxTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK)
            strRejectReason = lng.Info_PagesModificationDateChanged
        End Select
        If bRejectDocument Then
          ' The steps run in this order: mark the document rejected, report it, reject the whole
          ' batch with the reason, optionally open the next batch, and then throw. The END log is
          ' written here because the one at the end of the method is never reached on this path.
          oMailroomDoc.Reject(strRejectReason)
          ReportingSession.RejectDocument(oMailroomDoc.DocumentGUID, strRejectReason, False)
          Logging.BatchLogging.Log(LogLevels.LOGLEVEL_INFO,
                                   "frmVerification.BatchView1_LoadDocument",
                                   String.Format(lng.Info_BatchSendToQC, strRejectReason))
          InternalRejectBatch(String.Format(lng.Error_DocumentModification, strRejectReason))
          If m_oBatchSettings.OpenNextBatchAutomatically Then
            InternalOpenNextBatch()
          End If
          Logging.BatchLogging.Log(LogLevels.LOGLEVEL_DEBUG,
                                   "frmVerification.BatchView1_LoadDocument",
                                   "END   Load document")
          Throw New Exception("Document loading canceled")
        End If
      End If

      Logging.BatchLogging.Log(LogLevels.LOGLEVEL_INFO, "frmVerification.BatchView1_LoadDocument", String.Format(lng.Info_DocumentLoaded, oXDocInfo.FileName, oXDocInfo.GlobalIndex))

      'the XDoc may be changed in the consistency check - reload xDoc info if necessary
      oXDoc = BatchView1.XDocInfo.XDocument
      Dim tmStart2 As Date = Now
      Me.CtlVerification1.Visible = True
      ' The extraction class is looked up by the name the XDoc carries. The class and the XDoc go
      ' to VerifyDocument before the view's current page is displayed.
      Dim oClass As CscClass = m_oProject.ClassByName(oXDoc.ExtractionClass)
      Me.CtlVerification1.VerifyDocument(oClass, oXDoc)
      Me.CtlVerification1.DisplayPage(BatchView1.PageIndex)
      Dim tmSpan2 As TimeSpan = Now.Subtract(tmStart2)
      Logging.BatchLogging.Log(LogLevels.LOGLEVEL_DEBUG,
                               "frmVerification.BatchView1_LoadDocument",
                               "BatchView1_LoadDocument: Set & verify document: " & tmSpan2.TotalMilliseconds & " ms")

      ' Field commands stay disabled for documents with no fields.
      InternalUpdateFieldCommands(oXDoc.Fields.Count > 0)
    End If

    ' Reached both after a normal load and after a document is cleared.
    If BatchView1.AllowBatchEditing Then
      SetStatusbarInfoMessage("")
    Else
      ShowDocState()
    End If

    UpdateDocumentStateTools()

    Logging.BatchLogging.Log(LogLevels.LOGLEVEL_DEBUG,
                             "frmVerification.BatchView1_LoadDocument",
                             "END   Load document")
  End Sub

  ''' <summary>
  ''' Passes the view's log messages on to the batch log unchanged.
  ''' </summary>
  Private Sub BatchView1_Log(ByVal eType As Galtarix.Mailroom.Logger.LogLevels, ByVal sFunction As String, ByVal sErrorMessage As String) Handles BatchView1.Log
    Logging.BatchLogging.Log(eType, sFunction, sErrorMessage)
  End Sub

  ''' <summary>
  ''' Marks an inserted page row with the rejected icon in its first picture cell. Mailroom pages
  ''' are 1-based, so view index 0 maps to Page(1). When the page structure is read-only, the first
  ''' page's state is used.
  ''' </summary>
  Private Sub BatchView1_PageInsertedIDispatch(ByVal oXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo, ByVal nPageIndex As Integer, ByRef sColumnText() As String, ByRef oCellPictures() As Object) Handles BatchView1.PageInsertedIDispatch
    Dim oMailroomDoc As MailroomDocument = MailroomBatch.GetMailroomDocByGUID(oXDocInfo.XValues.Item("__DOCGUID"))
    Dim oMailroomPage As MailroomPage = Nothing
    If oXDocInfo.IsPageStructureReadOnly Then
      nPageIndex = 0
    End If
    oMailroomPage = oMailroomDoc.Page(nPageIndex + 1)
    If Not oMailroomPage Is Nothing Then
      If oMailroomPage.IsRejected Then
        oCellPictures(0) = Ico_Rejected
      End If
    End If
  End Sub

  ''' <summary>
  ''' A negative nPageIndex means no page is selected. Then First and Previous are disabled, and
  ''' Next and Last are enabled only if the document has pages. For example, index 2 of 3 enables
  ''' First and Previous but disables Next and Last, because 2 + 1 &lt; 3 is False.
  ''' </summary>
  Private Sub BatchView1_PageNavigation(ByVal nPageIndex As Integer, ByVal nPageCount As Integer) Handles BatchView1.PageNavigation
    SetStatusbarPageIndex(nPageIndex, nPageCount)
    If nPageIndex < 0 Then
      Toolbars.Tools("FirstPage").SharedProps.Enabled = False
      Toolbars.Tools("PreviousPage").SharedProps.Enabled = False
      Toolbars.Tools("NextPage").SharedProps.Enabled = (nPageCount > 0)
      Toolbars.Tools("LastPage").SharedProps.Enabled = (nPageCount > 0)
    Else
      CtlVerification1.DisplayPage(nPageIndex)
      Toolbars.Tools("FirstPage").SharedProps.Enabled = (nPageIndex > 0)
      Toolbars.Tools("PreviousPage").SharedProps.Enabled = (nPageIndex > 0)
      Toolbars.Tools("NextPage").SharedProps.Enabled = (nPageIndex + 1 < nPageCount)
      Toolbars.Tools("LastPage").SharedProps.Enabled = (nPageIndex + 1 < nPageCount)
    End If
    If nPageIndex > -1 Then
      ' Page-state tools are updated only for a real page index.
      UpdatePageStateTools(nPageIndex)
    End If
  End Sub

  ''' <summary>
  ''' Leaves bCanceled as passed, so the view goes ahead with the unload.
  ''' </summary>
  Private Sub BatchView1_QueryUnloadXDocument(ByRef bCanceled As Boolean, ByVal oXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo) Handles BatchView1.QueryUnloadXDocument
  End Sub

  Private Sub BatchView1_SaveChangesToXDocument(ByVal oXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo, ByRef bActionCanceled As Boolean) Handles BatchView1.SaveChangesToXDocument
    Logging.BatchLogging.Log(LogLevels.LOGLEVEL_DEBUG,
                             "frmVerification.BatchView1_SaveChangesToXDocument",
                             "Save changes to XDocument")
    ' SaveCurrentDocument returning False marks the save as cancelled for the view.
    bActionCanceled = Not SaveCurrentDocument(False)
  End Sub

  Private Sub BatchView1_SaveRootXFolder(ByVal oRootXFolder As Galtarix.Cascade.XDoc.CscXFolder) Handles BatchView1.SaveRootXFolder
    Logging.BatchLogging.Log(LogLevels.LOGLEVEL_DEBUG,
                             "frmVerification.BatchView1_SaveRootXFolder",
                             "START Save XRoot folder")
    ' An unmodified root folder is neither saved nor checked. After a save, the view's root folder
    ' is consistency-checked with the True flag.
    If oRootXFolder.Modified Then
      Logging.BatchLogging.Log(LogLevels.LOGLEVEL_INFO, "frmVerification.SaveRootXFolder", String.Format(lng.Info_SaveRootXFolder, oRootXFolder.FileName))
      MailroomBatch.SaveXRootFolder(MailroomBatch.XRootFolder)
      If Not BatchView1.XRootFolder Is Nothing Then
        MailroomBatch.InternalConsistencyCheck(BatchView1.XRootFolder, True)
      End If
    End If
    Logging.BatchLogging.Log(LogLevels.LOGLEVEL_DEBUG,
                             "frmVerification.BatchView1_SaveRootXFolder",
                             "END   Save XRoot folder")
  End Sub

  Private Sub BatchView1_SaveXDocument(ByVal oXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo) Handles BatchView1.SaveXDocument
    ' Unmodified documents are skipped. The file written is the mailroom document's
    ' DefaultXDocFilename, not oXDocInfo.FileName.
    If oXDocInfo.Modified Then
      Logging.BatchLogging.Log(LogLevels.LOGLEVEL_INFO, "frmVerification.BatchView1_SaveXDocument", String.Format("Before start saving Xdocument: {0}", oXDocInfo.FileName))
      Dim oMailroomDoc As MailroomDocument = MailroomBatch.GetMailroomDocByGUID(oXDocInfo.XValues.Item("__DOCGUID"))
      Logging.BatchLogging.Log(LogLevels.LOGLEVEL_DEBUG,
                               "frmVerification.BatchView1_SaveXDocument",
                               "START Save XDocument to file")
      Custom.TrySaveXDocumentToFile(oXDocInfo, oMailroomDoc.DefaultXDocFilename)
      Logging.BatchLogging.Log(LogLevels.LOGLEVEL_DEBUG,
                               "frmVerification.BatchView1_SaveXDocument",
                               "END   Save XDocument to file")
      Logging.BatchLogging.Log(LogLevels.LOGLEVEL_INFO, "frmVerification.BatchView1_SaveXDocument", String.Format(lng.Info_SaveChangesToXDocument, oXDocInfo.FileName))
    End If
  End Sub

  Private Sub BatchView1_SelectionChanged() Handles BatchView1.SelectionChanged
    Toolbars.Tools("PageProperties").SharedProps.Enabled = BatchView1.IsPageSelected
    ' Field commands are enabled only when neither a folder nor the batch is selected and batch
    ' editing is off.
    InternalUpdateFieldCommands(Not BatchView1.IsFolderSelected And Not BatchView1.IsBatchSelected And Not BatchView1.AllowBatchEditing)

    ' The viewer and floating-window tools only make sense while the verification control is both
    ' enabled and visible.
    If Not Me.CtlVerification1.Enabled Or Not Me.CtlVerification1.Visible Then
      Toolbars.Tools("Viewer").SharedProps.Enabled = False
      Toolbars.Tools("Reset Floating Windows").SharedProps.Enabled = False
    Else
      Toolbars.Tools("Viewer").SharedProps.Enabled = True
      Toolbars.Tools("Reset Floating Windows").SharedProps.Enabled = True
    End If
    Toolbars.Tools("ZoomIn").SharedProps.Enabled = (Nothing IsNot BatchView1.XDocInfo)
    Toolbars.Tools("ZoomOut").SharedProps.Enabled = (Nothing IsNot BatchView1.XDocInfo)
    Toolbars.Tools("BestFit").SharedProps.Enabled = (Nothing IsNot BatchView1.XDocInfo)
    ' InsertAnnotation is enabled only while annotations are shown and checked. Otherwise its
    ' enabled state is left untouched. In every case it is unchecked on each selection change, so
    ' annotation insertion never carries over to the next selection.
    If (Toolbars.Tools("ShowAnnotations").SharedProps.Enabled And CType(Toolbars.Tools("ShowAnnotations"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked) Then
      Toolbars.Tools("InsertAnnotation").SharedProps.Enabled = (Nothing IsNot BatchView1.XDocInfo)
    End If
    CType(Toolbars.Tools("InsertAnnotation"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = False
    ' A loaded document with no page selected shows its first page.
    If (BatchView1.PageIndex = -1) AndAlso (Nothing IsNot BatchView1.XDocInfo) Then
      CtlVerification1.DisplayPage(0)
    End If
    UpdateRejectNotes()
  End Sub

  Private Sub BatchView1_ShowContextMenuXBatch() Handles BatchView1.ShowContextMenuXBatch
    Toolbars.ShowPopup("Batch_Context")
  End Sub

  Private Sub BatchView1_ShowContextMenuXBatchWithPos(ByVal x As Integer, ByVal y As Integer) Handles BatchView1.ShowContextMenuXBatchWithPos
    ' The view reports coordinates relative to itself, so they are converted to screen coordinates
    ' for the popup.
    Toolbars.ShowPopup("Batch_Context", BatchView1.PointToScreen(New Point(x, y)))
  End Sub

  Private Sub BatchView1_ShowContextMenuXDocument() Handles BatchView1.ShowContextMenuXDocument
    Toolbars.ShowPopup("Document_Context")
  End Sub

  Private Sub BatchView1_ShowContextMenuXDocumentWithPos(ByVal x As Integer, ByVal y As Integer) Handles BatchView1.ShowContextMenuXDocumentWithPos
    Toolbars.ShowPopup("Document_Context", BatchView1.PointToScreen(New Point(x, y)))
  End Sub

  Private Sub BatchView1_ShowContextMenuXFolder() Handles BatchView1.ShowContextMenuXFolder
    Toolbars.ShowPopup("Folder_Context")
  End Sub

  Private Sub BatchView1_ShowContextMenuXFolderWithPos(ByVal x As Integer, ByVal y As Integer) Handles BatchView1.ShowContextMenuXFolderWithPos
    Toolbars.ShowPopup("Folder_Context", BatchView1.PointToScreen(New Point(x, y)))
  End Sub

  Private Sub BatchView1_ShowContextMenuXPage() Handles BatchView1.ShowContextMenuXPage
    Toolbars.ShowPopup("Page_Context")
  End Sub

  Private Sub BatchView1_ShowContextMenuXPageWithPos(ByVal x As Integer, ByVal y As Integer) Handles BatchView1.ShowContextMenuXPageWithPos
    Toolbars.ShowPopup("Page_Context", BatchView1.PointToScreen(New Point(x, y)))
  End Sub

  ''' <summary>
  ''' Shift+Tab moves focus back to the verification control itself, and Tab moves it to the first
  ''' field.
  ''' </summary>
  Private Sub BatchView1_TabPressedOnBatchTree(ByVal bShiftDown As Boolean) Handles BatchView1.TabPressedOnBatchTree
    If bShiftDown Then
      Me.CtlVerification1.Focus()
    Else
      Me.CtlVerification1.FocusFirstField(True, 0)
    End If
  End Sub

  Private Sub m_Script_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_Script.VisibleChanged
    m_bScriptVisible = m_Script.Visible
    ' OpenBatch is disabled while the script window is visible, and also whenever the form
    ' terminates on closing a batch.
    Toolbars.Tools("OpenBatch").SharedProps.Enabled = (Not m_bTerminateOnCloseBatch) And (Not m_bScriptVisible)
  End Sub

  End Class
