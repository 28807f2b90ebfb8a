' Handles events raised by the CtlDocumentReview1 review control and applies each user action
' (reject, move, split, merge, delete, rename, save) to the matching MailroomDocument in the
' active batch. Control-side XDoc infos are matched to batch documents through their "__DOCGUID"
' XValue. Page moves, merges and document deletes come as Before/After event pairs. The Before
' handler stores a GUID in a form field (_movedPageFromDocGUID, _mergedDocGUID, _deletedDocGUID),
' and the After handler reads it and then clears it. After most changes, ForceExtraction refreshes
' the document's data and the status bar problem count is updated from the control.
Imports Microsoft.VisualBasic
Imports Galtarix.Capture.Mailroom
Imports Galtarix.Capture.Mailroom.Common
Imports Galtarix.Capture.Mailroom.Common.Logging
Imports Galtarix.Capture.Mailroom.BatchData
Imports Galtarix.Mailroom.Logger
Imports Galtarix.Mailroom.ClientLogic
Imports Galtarix.Capture.Modules
Imports System.Diagnostics
Imports Galtarix.Cascade
Imports Galtarix.Cascade.XDoc
Imports Galtarix.DocumentReview
Imports Galtarix.Mailroom.Reporting
Imports Galtarix.Reporting.Integration
Imports Galtarix.Cascade.Extensions
Imports System
Imports System.IO
Imports Galtarix.Memphis.Viewer

Partial Public Class frmDocReview
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rejects through the dialog path, passing True to RejectDocument. On success the reason is
    ''' written back to the event args and kept in _rejectionReason so that later dialog-less
    ''' rejections can reuse it. On failure the stored reason is cleared and the event is cancelled.
    ''' The trace log runs in both cases.
    ''' </summary>
    Private Sub RejectDocumentHandler(ByVal sender As Object, ByVal e As DocumentRejectedEventArgs) Handles CtlDocumentReview1.RejectDocument

        Dim rejectionReason As String = e.RejectionReason
        If (Me.RejectDocument(e.GlobalIndex, rejectionReason, True)) Then
            e.RejectionReason = rejectionReason
            _rejectionReason = rejectionReason
            Me.InitGUI(True)
            Me.UpdateCustomMenu()
        Else
            _rejectionReason = String.Empty
            e.Cancel = True
        End If
        BatchLogging.Log(LogLevels.Trace, "frmDocReview.RejectDocumentHandler", String.Format("Document {0} is rejected. Reason: {1}", e.XDocInfo.FileName, e.RejectionReason))

    End Sub

    ''' <summary>
    ''' Reuses the reason kept by the last dialog-based rejection, which is empty if that rejection
    ''' failed. The Boolean result of RejectDocument is ignored here, so a failure does not cancel
    ''' the event.
    ''' </summary>
    Private Sub RejectDocumentWithoutDialogHandler(ByVal sender As Object, ByVal e As DocumentRejectedEventArgs) Handles CtlDocumentReview1.RejectDocumentWithoutDialog
        Me.RejectDocument(e.GlobalIndex, _rejectionReason, False)
    End Sub


    ''' <summary>
    ''' Unrejects by global index, then rebuilds the GUI and the custom menu, as a successful
    ''' rejection does.
    ''' </summary>
    Private Sub UnRejectDocumentHandler(ByVal sender As Object, ByVal e As DocumentRejectedEventArgs) Handles CtlDocumentReview1.UnRejectDocument
        BatchLogging.Log(LogLevels.Trace, "frmDocReview.UnRejectDocumentHandler", $"Document {e.XDocInfo.FileName} is unrejected")
        Me.UnrejectDocument(e.GlobalIndex)
        InitGUI(True)
        Me.UpdateCustomMenu()
    End Sub

    ''' <summary>
    ''' Keeps the status bar count in step with the control's problem count.
    ''' </summary>
    Private Sub ProblemChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles CtlDocumentReview1.ProblemChanged

        BatchLogging.Log(LogLevels.Trace, "frmDocReview.ProblemChangedHandler", "Number of problems changed")
        Me.SetStatusbarNumProblems(Me.CtlDocumentReview1.NumberOfProblems())
        Me.InitGUI(True)

        ' Closes the batch automatically once no problems remain, but only when the batch settings
        ' enable it.
        If _batchSettings.AutomaticallyCloseBatch AndAlso Me.CtlDocumentReview1.NumberOfProblems() = 0 Then
            _batchManagement.CloseBatch(True)
        End If

    End Sub

    ''' <summary>
    ''' Adjusts the proposed file name before the control creates a new XDocument and writes the
    ''' result back to the event args for the control to use.
    ''' </summary>
    Private Sub CreatingNewXDocumentHandler(ByVal sender As Object, ByVal eventArgs As CreatingNewXDocumentEventArgs) Handles CtlDocumentReview1.CreatingNewXDocument

        BatchLogging.Log(LogLevels.Trace, "frmDocReview.CreatingNewXDocumentHandler", String.Format("Creating new XDocument: {0}", eventArgs.XDocFilename))

        ' Make sure new xdoc/msd filename does not already exist in the current folder.
        Dim newFilename As String = eventArgs.XDocFilename
        ' Any name whose lowercased form contains "t.xdc" after the first character loses its last
        ' five characters, and ".xdc" is appended. For example, "Doc0001t.xdc" (length 12) keeps
        ' its first 7 characters and becomes "Doc0001.xdc".
        If newFilename.ToLower().IndexOf("t.xdc") > 0 Then
            newFilename = newFilename.Substring(0, newFilename.Length - 5) + ".xdc"
        End If
        ' Only a name that already exists on disk is replaced by a unique one. Otherwise the
        ' adjusted name is used as is.
        If File.Exists(newFilename) Then
            ' Find an xdc-filename based on the first filename.
            newFilename = Galtarix.Capture.Mailroom.BatchData.Main.GetUniqueFilename(newFilename)
        End If
        eventArgs.XDocFilename = newFilename

    End Sub

    Private Sub CtlDocumentReview1_AfterMoveDocument(ByVal sender As Object, ByVal e As AfterMoveDocumentEventArgs) Handles CtlDocumentReview1.AfterMoveDocument

        Dim movedXDocInfo As XDoc.CscXDocInfo = e.movedXDocInfo
        ' The control reports a document index one lower than the one MoveDocument receives. For
        ' example, a control index of 2 becomes destination 3.
        Dim destinationIndex As Integer = e.movedDocumentIndex + 1

        BatchLogging.Log(LogLevels.Info, "frmDocReview.CtlDocumentReview1_AfterMoveDocument", String.Format(My.Resources.frmDocReview_lng.Info_DocumentMoved2, movedXDocInfo.GlobalIndex, destinationIndex))

        ' Finds the batch document through the GUID stored in the moved XDoc's XValues.
        Dim docGuid = movedXDocInfo.XValues.Item("__DOCGUID")
        Dim doc As MailroomDocument = Me._batchManagement.ActiveBatch.GetMailroomDocByGUID(docGuid)
        Me._batchManagement.ActiveBatch.MoveDocument(doc, destinationIndex)

        ' Update the statusbar
        Me.SetStatusbarNumProblems(Me.CtlDocumentReview1.NumberOfProblems())

        BatchLogging.Log(LogLevels.Trace, "frmDocReview.CtlDocumentReview1_AfterMoveDocument", "AfterMoveDocumentHandler finished")

    End Sub

    ''' <summary>
    ''' Mirrors a split in the control onto the batch. The first XDoc keeps the original document's
    ''' GUID, and the second XDoc becomes a new MailroomDocument.
    ''' </summary>
    Private Sub AfterSplitDocumentHandler(ByVal sender As Object, ByVal eventArgs As AfterSplitDocumentEventArgs) Handles CtlDocumentReview1.AfterSplitDocument

        Dim origXDocInfo As XDoc.CscXDocInfo = eventArgs.firstXDocInfo
        Dim newXDocInfo As XDoc.CscXDocInfo = eventArgs.secondXDocInfo
        ' The logged page count is that of the first part after the split.
        BatchLogging.Log( _
                LogLevels.Info, _
                "frmDocReview.AfterSplitDocumentHandler", _
                String.Format( _
                        My.Resources.frmDocReview_lng.Info_DocumentSplitted, _
                        origXDocInfo.GlobalIndex, _
                        origXDocInfo.PageCount))

        ' Split the MailroomDocument contained by the same Batch as the SplittedMCF.
        Dim docGuid = origXDocInfo.XValues.Item("__DOCGUID")
        Dim origMailroomDoc As MailroomDocument = _
                Me._batchManagement.ActiveBatch.GetMailroomDocByGUID(docGuid)
        ' SplitDocument receives the new XDoc's GUID, the original's internal index and the page
        ' count now left in the first part, which marks where the split happens.
        Dim newDoc As MailroomDocument = _
                Me._batchManagement.ActiveBatch.SplitDocument(newXDocInfo.GUID, origMailroomDoc.InternalIndex, origXDocInfo.PageCount)

        ' Binds the new batch document to the control's second XDoc so that later lookups by GUID
        ' find it.
        newDoc.InitXDocInfo(newXDocInfo, String.Empty)

        ' Refresh the document data (type, index values, etc.)
        Me.ForceExtraction(origMailroomDoc)
        ' Marks the new document as classified only when the second XDoc already has an extraction
        ' class, before its extraction runs.
        newDoc.IsClassified = Not String.IsNullOrEmpty(eventArgs.secondXDocInfo.ExtractionClass)
        Me.ForceExtraction(newDoc)

        Me.SetStatusbarNumProblems(Me.CtlDocumentReview1.NumberOfProblems())
        BatchLogging.Log(LogLevels.Trace, "frmDocReview.AfterSplitDocumentHandler", "AfterSplitDocumentHandler finished")

    End Sub

    ''' <summary>
    ''' Logs the save request, but writes the root folder only when it is modified.
    ''' </summary>
    Private Sub SaveRootXFolderHandler(ByVal sender As System.Object, ByVal eventArgs As SaveXFolderEventArgs) Handles CtlDocumentReview1.SaveRootXFolder

        BatchLogging.Log(LogLevels.Info, "frmDocReview.SaveRootXFolderHandler", String.Format(My.Resources.frmDocReview_lng.Info_SaveRootXFolder, _
                         Me._batchManagement.ActiveBatch.XRootFolder.FileName))
        If Me._batchManagement.ActiveBatch.XRootFolder.Modified Then
            Me._batchManagement.ActiveBatch.SaveXRootFolder(Me._batchManagement.ActiveBatch.XRootFolder)
            ' The consistency check runs only after a real save, only when enabled on the form,
            ' and only when the event supplies a folder.
            If Me._doConsistencyCheck Then
                If eventArgs.XFolder IsNot Nothing Then
                    Me._batchManagement.ActiveBatch.InternalConsistencyCheck(eventArgs.XFolder, True)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unmodified XDocs are only logged. Modified ones are re-extracted, saved to file and to
    ''' Capture, then reported to the reporting session.
    ''' </summary>
    Private Sub SaveXDocumentHandler(ByVal sender As Object, ByVal eventArgs As SaveXDocumentEventArgs) Handles CtlDocumentReview1.SaveXDocument
        BatchLogging.Log(LogLevels.Info, "frmDocReview.SaveXDocumentHandler", String.Format(My.Resources.frmDocReview_lng.Info_SaveChangesToXDocument, eventArgs.XDocInfo.FileName))

        If (eventArgs.XDocInfo.Modified) Then
            ' The matching batch document is looked up by the XDoc's "__DOCGUID" value.
            Dim doc As MailroomDocument = Me._batchManagement.ActiveBatch.GetMailroomDocByGUID(eventArgs.XDocInfo.XValues.Item("__DOCGUID"))

            ' Recalculation of index, form and document type is done before saving
            Me.ForceExtraction(doc)

            BatchLogging.Log(LogLevels.Trace, "frmDocReview.SaveXDocumentHandler", "START Save XDoc to file using HA")
            ' Writes the XDoc to the document's default file name through the HighAvailability
            ' wrapper, rather than to the name the control reports.
            HighAvailability.Custom.TrySaveXDocumentToFile(eventArgs.XDocInfo, doc.DefaultXDocFilename)
            BatchLogging.Log(LogLevels.Trace, "frmDocReview.SaveXDocumentHandler", "END   Save XDoc to file using HA")

            ' The Capture save follows the file save, so the two saves happen in a fixed order.
            doc.SaveXDocToCapture(True)
            BatchLogging.Log(LogLevels.Info, "frmDocReview.SaveXDocumentHandler", String.Format(My.Resources.frmDocReview_lng.Info_SaveChangesToXDocument, eventArgs.XDocInfo.FileName))
            ' Reports the review with the form type and document class that ForceExtraction has
            ' just refreshed.
            Main.ReportingSession.Review(doc.XDocInfo.XDocument, doc.FormTypeName, doc.DocumentClassName)
        End If
    End Sub

    ''' <summary>
    ''' Stores the source document's GUID for AfterMovePageHandler, which uses it to find the source
    ''' document in the batch.
    ''' </summary>
    Private Sub BeforeMovePageHandler(ByVal sender As Object, ByVal eventArgs As BeforeMovePageEventArgs) Handles CtlDocumentReview1.BeforeMovePage
        Me._movedPageFromDocGUID = eventArgs.sourceXDocInfo.XValues.Item("__DOCGUID")
    End Sub

    Private Sub AfterMovePageHandler(ByVal sender As Object, ByVal eventArgs As AfterMovePageEventArgs) Handles CtlDocumentReview1.AfterMovePage

        Dim sourceXDocInfo As XDoc.CscXDocInfo = eventArgs.sourceXDocInfo
        Dim targetXDocInfo As XDoc.CscXDocInfo = eventArgs.targetXDocInfo
        Dim sourcePage As Integer = eventArgs.sourcePageIndex
        Dim targetPage As Integer = eventArgs.targetPageIndex

        BatchLogging.Log( _
                LogLevels.Info, _
                "frmDocReview.AfterMovePageHandler", _
                String.Format( _
                        My.Resources.frmDocReview_lng.Info_PageMoved, _
                        If(sourceXDocInfo Is Nothing, -1, sourceXDocInfo.GlobalIndex), _
                        sourcePage, _
                        targetXDocInfo.GlobalIndex, _
                        targetPage))

        Dim docGuid As String = targetXDocInfo.XValues.Item("__DOCGUID")
        Dim targetDoc As MailroomDocument = Me._batchManagement.ActiveBatch.GetMailroomDocByGUID(docGuid)
        Dim sourceDoc As MailroomDocument = Me._batchManagement.ActiveBatch.GetMailroomDocByGUID(Me._movedPageFromDocGUID)

        ' A move inside one document uses the single-document MovePage overload. A move between
        ' documents passes the source document as well. Both page indexes are shifted by one, so
        ' control page 0 becomes page 1.
        If docGuid = Me._movedPageFromDocGUID Then
            targetDoc.MovePage(sourcePage + 1, targetPage + 1)
        Else
            targetDoc.MovePage(sourceDoc, sourcePage + 1, targetPage + 1)
        End If

        ' Refresh the datarecords of both source and target documents after the page move.
        Me.ForceExtraction(targetDoc)
        ' Both documents are re-extracted because each one's page set has changed.
        Me.ForceExtraction(sourceDoc)

        If sourceDoc.PageCount = 0 Then
            ' Document has moved all pages to the target xdoc during drag and drop, so
            ' delete it from the client-side batch.
            BatchLogging.Log(LogLevels.Info, "frmDocReview.AfterMovePageHandler", String.Format(My.Resources.frmDocReview_lng.Info_DocumentDeletedPageCount0, sourceDoc.Filename))
            ' Removing the last page leaves an empty source document, which is deleted from the
            ' batch.
            sourceDoc.Delete()
        End If

        Me.SetStatusbarNumProblems(Me.CtlDocumentReview1.NumberOfProblems())
        Me.SetStatusbarClipboardInfo()
        Me.UpdateMenuItems()

        ' Clears the stored GUID so that a later move cannot pick up this source.
        Me._movedPageFromDocGUID = ""
        BatchLogging.Log(LogLevels.Trace, "frmDocReview.AfterMovePageHandler", "AfterMovePageHandler finished")

    End Sub

    ''' <summary>
    ''' Handles only the OLL info file that belongs to the XDoc. The new XDoc name is normalized
    ''' with the same "t.xdc" rule used when creating documents, so the OLL name matches it.
    ''' </summary>
    Private Sub RenameXDocumentHandler(ByVal sender As Object, ByVal eventArgs As RenameXDocumentEventArgs) Handles CtlDocumentReview1.RenameXDocument
        Dim filenameOLLInfo As String
        Dim newFilenameOLLInfo As String
        Dim newFilename As String = eventArgs.newFilename
        Dim xDocInfo As XDoc.CscXDocInfo = eventArgs.xDocInfo

        BatchLogging.Log(LogLevels.Trace, "frmDocReview.RenameXDocumentHandler", String.Format("Rename XDocument: {0} to {1}", xDocInfo.FileName, newFilename))

        If newFilename.ToLower().IndexOf("t.xdc") > 0 Then
            newFilename = newFilename.Substring(0, newFilename.Length - 5) + ".xdc"
        End If

        ' Move the OLL-file too if it exist.
        filenameOLLInfo = Galtarix.Mailroom.NewSamples.OnlineLearningInfo.GetOllInfoFilenameFromXDocFilename(xDocInfo.FileName)
        ' The OLL file is moved only when a name is returned for the current XDoc file.
        If filenameOLLInfo IsNot String.Empty Then
            newFilenameOLLInfo = Galtarix.Mailroom.NewSamples.OnlineLearningInfo.GetNewOllInfoFilenameFromXDocFilename(newFilename, filenameOLLInfo)
            ' File.Move throws if the destination exists, so any file already at the target name
            ' is deleted first.
            If File.Exists(newFilenameOLLInfo) Then
                BatchLogging.Log(LogLevels.Trace, "frmDocReview.RenameXDocumentHandler", "START Delete OLL file")
                ' Delete existing file with target name to avoid an exception due to that the target file already exist.
                HighAvailability.TryFileOperation( _
                  Sub()
                      File.Delete(newFilenameOLLInfo)
                  End Sub)
                BatchLogging.Log(LogLevels.Trace, "frmDocReview.RenameXDocumentHandler", "END   Delete OLL file")
            End If
            BatchLogging.Log(LogLevels.Trace, "frmDocReview.RenameXDocumentHandler", "START Move OLL file")
            HighAvailability.TryFileOperation( _
                  Sub()
                      File.Move(filenameOLLInfo, newFilenameOLLInfo)
                  End Sub)
            BatchLogging.Log(LogLevels.Trace, "frmDocReview.RenameXDocumentHandler", "END   Move OLL file")
        End If

    End Sub

    ''' <summary>
    ''' Stores the GUID of the second XDoc, which is the document that gets merged into the first.
    ''' </summary>
    Private Sub BeforeMergeDocumentHandler(ByVal sender As Object, ByVal eventArgs As BeforeMergeDocumentEventArgs) Handles CtlDocumentReview1.BeforeMergeDocument

        Me._mergedDocGUID = eventArgs.secondXDocInfo.xValues.Item("__DOCGUID")

    End Sub

    ''' <summary>
    ''' The merged XDoc identifies the surviving document. The GUID stored by
    ''' BeforeMergeDocumentHandler identifies the document it absorbs.
    ''' </summary>
    Private Sub AfterMergeDocumentHandler(ByVal sender As Object, ByVal eventArgs As AfterMergedDocumentEventArgs) Handles CtlDocumentReview1.AfterMergeDocument

        Dim mergedXDocInfo As XDoc.CscXDocInfo = eventArgs.MergedXDocInfo
        Dim mergedPage As Integer = eventArgs.MergedPageIndex
        BatchLogging.Log(LogLevels.Info, "frmDocReview.AfterMergeDocumentHandler", String.Format(My.Resources.frmDocReview_lng.Info_DocumentMerged, mergedPage))

        Dim doc As MailroomDocument = Me._batchManagement.ActiveBatch.GetMailroomDocByGUID(mergedXDocInfo.XValues.Item("__DOCGUID"))
        Dim mergedDoc As MailroomDocument = Me._batchManagement.ActiveBatch.GetMailroomDocByGUID(Me._mergedDocGUID)

        ' Merges the stored document into the surviving one in the batch, then re-extracts only
        ' the survivor.
        doc.MergeWith(mergedDoc)

        Me.ForceExtraction(doc)

        Me.SetStatusbarNumProblems(Me.CtlDocumentReview1.NumberOfProblems())

        Me._mergedDocGUID = ""

        BatchLogging.Log(LogLevels.Trace, "frmDocReview.AfterMergeDocumentHandler", "AfterMergeDocumentHandler finished")

    End Sub

    ''' <summary>
    ''' Depends on BeforeDeleteDocumentHandler having stored the GUID, because the control's XDoc is
    ''' no longer looked up here.
    ''' </summary>
    Private Sub AfterDeleteDocumentHandler(ByVal sender As Object, ByVal eventArgs As EventArgs) Handles CtlDocumentReview1.AfterDeleteDocument

        BatchLogging.Log(LogLevels.Info, "frmDocReview.AfterDeleteDocumentHandler", String.Format(My.Resources.frmDocReview_lng.Info_DocumentDeleted, Me._deletedDocGUID))
        Me.SetStatusbarInfoMessage(My.Resources.frmDocReview_lng.STB_DeletingDocument)

        ' Acts only when a GUID was stored. Clearing it afterwards keeps a later event from
        ' deleting the same document again.
        If (Me._deletedDocGUID.Length <> 0) Then
            Dim doc As MailroomDocument = Me._batchManagement.ActiveBatch.GetMailroomDocByGUID(Me._deletedDocGUID)
            doc.Delete()
            Me._deletedDocGUID = String.Empty
            Me.SetStatusbarInfoMessage(String.Empty)
            BatchLogging.Log(LogLevels.Trace, "frmDocReview.AfterDeleteDocumentHandler", "AfterDeleteDocumentHandler finished")
        End If

    End Sub

    Private Sub AfterDeletePageHandler(ByVal sender As Object, ByVal eventArgs As DeletePageEventArgs) Handles CtlDocumentReview1.AfterDeletePage
        ' Looks the document up by global index after the page has gone, so PageCount is already
        ' one lower. The log adds 1 to show the count before the delete; for example, 3 remaining
        ' pages log as 4.
        Dim xDocInfo As CscXDocInfo = _batchManagement.ActiveBatch.XRootFolder.GetDocInfoByGlobalIndex(eventArgs.GlobalIndex)
        BatchLogging.Log(LogLevels.Info, "frmDocReview.AfterDeletePageHandler", String.Format(My.Resources.frmDocReview_lng.Info_PageDeleted, eventArgs.PageIndex, xDocInfo.PageCount + 1))

        Dim docGuid = xDocInfo.XValues.Item("__DOCGUID")
        Dim doc As MailroomDocument = Me._batchManagement.ActiveBatch.GetMailroomDocByGUID(docGuid)
        ' The control's page index is shifted by one, so control page 0 is deleted as batch page
        ' 1.
        doc.DeletePage(eventArgs.PageIndex + 1)
        ' Recalculation of index, form and document type is done before saving
        Me.ForceExtraction(doc)
        Me.SetStatusbarInfoMessage(String.Empty)
        Me.SetStatusbarClipboardInfo()

        Me.UpdateMenuItems()

        BatchLogging.Log(LogLevels.Trace, "frmDocReview.AfterDeletePageHandler", "AfterDeletePageHandler finished")
    End Sub

    Private Sub BeforeDeletePageHandler(ByVal sender As Object, ByVal eventArgs As DeletePageEventArgs) Handles CtlDocumentReview1.BeforeDeletePage
        Me.SetStatusbarInfoMessage(My.Resources.frmDocReview_lng.STB_DeletingDocument)
    End Sub

    ''' <summary>
    ''' Looks up the GUID while the document is still in the root folder; AfterDeleteDocumentHandler
    ''' reads it.
    ''' </summary>
    Private Sub BeforeDeleteDocumentHandler(ByVal sender As Object, ByVal eventArgs As SaveEventArgs) Handles CtlDocumentReview1.BeforeDeleteDocument
        Me.SetStatusbarInfoMessage(My.Resources.frmDocReview_lng.STB_DeletingDocument)
        Dim xDocInfo As CscXDocInfo = _batchManagement.ActiveBatch.XRootFolder.GetDocInfoByGlobalIndex(eventArgs.GlobalIndex)
        Me._deletedDocGUID = xDocInfo.XValues.Item("__DOCGUID")
    End Sub

    ''' <summary>
    ''' Deletes the XDC file through the HighAvailability wrapper. Any exception is logged and shown
    ''' in a message box instead of being passed back to the control.
    ''' </summary>
    Private Shared Sub DeleteXDocumentHandler(ByVal sender As Object, ByVal eventArgs As DeleteXDocumentEventArgs) Handles CtlDocumentReview1.DeleteXDocument
        Try
            BatchLogging.Log(LogLevels.Trace, "frmDocReview.DeleteXDocumentHandler", "START Delete XDoc file")
            ' Delete the XDC file with HA
            HighAvailability.TryFileOperation( _
              Sub()
                  File.Delete(eventArgs.XDCFilePath)
              End Sub)
            BatchLogging.Log(LogLevels.Trace, "frmDocReview.DeleteXDocumentHandler", "END   Delete XDoc file")
            BatchLogging.Log(LogLevels.Info, "frmDocReview.DeleteXDocumentHandler", String.Format(My.Resources.frmDocReview_lng.Info_DeleteFileXDoc, eventArgs.XDCFilePath))
        Catch excpt As Exception
            BatchLogging.Log(LogLevels.[Error], "frmDocReview.DeleteXDocumentHandler", excpt.Message)
            MessageBox.Show(excpt.Message, Main._oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.[Error])
        End Try

    End Sub

    ''' <summary>
    ''' Saves the user's choice to suppress the rotate warning in the user settings.
    ''' </summary>
    Private Sub OnSuppressRotateWarningChanged(ByVal suppressRotateWarning As Boolean)
        Me._userSettings.SuppressRotateWarning = suppressRotateWarning
    End Sub

End Class
