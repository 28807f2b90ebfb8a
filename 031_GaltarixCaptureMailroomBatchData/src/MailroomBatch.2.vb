Imports System.IO
Imports Galtarix.Mailroom.ClientLogic.NewSamples
Imports System.Xml.Serialization
Imports System.Windows.Forms
Imports Galtarix.Capture.BatchData
Imports Galtarix.Capture.BatchDef
Imports Galtarix.Capture.BatchData.UltraFastReportingProvider
Imports Galtarix.Capture.SDK.Data
Imports Galtarix.Capture.Backend.Interfaces
Imports Galtarix.Mailroom.Logger
Imports Galtarix.Cascade.Image
Imports Galtarix.Mailroom.Reporting
Imports Galtarix.Reporting.Integration

Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Project
Imports Galtarix.Capture.Common
Imports Galtarix.Mailroom.ClientLogic
Imports Galtarix.Capture.Backend
Imports Galtarix.Memphis.Forms
Imports Galtarix.Mailroom.Common
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Cascade.PDFDocument
Imports Galtarix.Transformation.Shared.Extensions
Imports CscXDocInfo = Galtarix.Cascade.XDoc.CscXDocInfo
Imports CscXDocument = Galtarix.Cascade.XDoc.CscXDocument
Imports CscXFolder = Galtarix.Cascade.XDoc.CscXFolder
Imports ICscXValue = Galtarix.Cascade.XDoc.ICscXValue

Namespace Galtarix.Capture.Mailroom.BatchData
Partial Public Class MailroomBatch
    Inherits ACBatch

#Region "Public Members"

    ''' <summary>
    ''' Synchronize the XRootFolder to reflect the changes of the object model in Mailroom and to save these changes back to Capture
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks>The code in here has to handle the case where all the XFolders have to be moved out of the batch. All other use cases shall be possible
    ''' to handle as in previous design and via the normal KC object model functionality. With these external changes in the object model the processing logic here can be very 
    ''' straight forward. The documents and folders will be updated and most of the operations will be done directly as with mailroom operations.
    ''' The only differences to normal mailroom operations are that all operations that change the folder structure of the batch have a direct impact on the 
    ''' XRootFolder.
    ''' 1. It has to be ensured that all page files known to Mailroom do exist also on the Capture side. In case that files are deleted via the KC server page delete operations
    ''' for Mailroom pages have to be executed so that all mailroom documents and pages can be refreshed from the XDoc data without any problems.
    ''' 2. After Capture batch operations have been updated it has to be ensured that all documents that have a corresponding XDoc can still be found on the CaptureServer.
    ''' This is especially needed to ensure that page level operations are at least not leading to an error as documents are not there. For page move operations also source documents are
    ''' needed so the page move operation can be synchronized from the Mailroom object model back to KC.
    ''' 3. At this point the processing logic of the pages is no longer needed and the XDoc handles the synchronization of the pages.
    ''' 4. The next step is the synchronization of the folder structure back to KC which can be done easily as a new folder structure is recreated in KC based on the Mailroom objects
    ''' The mapping between XFolder objects and MailroomFolder has to be restored after that.
    ''' 5. In the last step MailroomDocuments are updated with the changed information from the XDoc files and XRoot that have been applied in previous steps.
    ''' </remarks>
    Public Function SynchronizeXRootFolderToKCBatch(ByVal oModifiedInfo As ModifiedInfo, ByVal bBatchOpenedEvent As Boolean, ByVal bChildRootFolder As Boolean) As Boolean

        ' The return value tells the caller that a page refresh is needed. It becomes True when a
        ' Capture document loses all its pages, when a document is added, when a document is
        ' deleted after its last page moved away, or when an XDoc file is renamed.
        InternalLog(LogLevels.logDebug, "MailroomBatch.SynchronizeXRootFolderToKCBatch", "START Synchronize XRootFolder to KC batch", False)

        Dim bDeletedPageRefreshRequired As Boolean = False
        Dim nBatchPriority As Integer
        ' Validity is captured before any change so that batch validation runs further down only
        ' when the batch goes from valid to invalid.
        Dim bBatchWasValid As Boolean = m_oXRootFolder.Valid

        InternalLog(LogLevels.logDebug, "MailroomBatch.SynchronizeXRootFolderToKCBatch", $"BatchStructureModified: {oModifiedInfo.BatchStructureModified}, DocumentClassChanged: {oModifiedInfo.DocumentClassChanged}, DocumentFieldsModified: {oModifiedInfo.DocumentFieldsModified}, DocumentsStructureModified: {oModifiedInfo.DocumentsStructureModified}, FolderFieldsModified: {oModifiedInfo.FolderFieldsModified}", False)
        Dim dStartStamp As DateTime = Now

        'Notes:
        'Maximum reference code used: CAPTUREMCLIENT-12119

        If oModifiedInfo.DocumentsStructureModified Then

            InternalLog(LogLevels.logDebug, "MailroomBatch.SynchronizeXRootFolderToKCBatch", "Delete all pages that do not have anymore a reference in the reloaded root folder", False)
            ' The keys are lower-cased file names, so the comparison ignores case. An XDoc with a
            ' read-only page structure counts as one page, because only its first image file name
            ' stands for the whole document.
            Dim oXPagesCollection As New SortedList(Of String, String)
            For i As Integer = 0 To m_oXRootFolder.GetTotalDocumentCount - 1
                Dim oDocInfo As CscXDocInfo = m_oXRootFolder.GetDocInfoByGlobalIndex(i)
                Dim nCount As Integer = oDocInfo.PageCount
                If oDocInfo.IsPageStructureReadOnly Then
                    nCount = 1
                End If
                For j As Integer = 0 To nCount - 1
                    Dim sImagefilename As String = oDocInfo.ImageFilename(j)
                    If Not oXPagesCollection.ContainsKey(sImagefilename.ToLower) Then
                        oXPagesCollection.Add(sImagefilename.ToLower, sImagefilename)
                    End If
                Next
            Next

            Dim oMailroomMissingPagesCollection As New SortedList(Of String, String)
            ' This check matches only if the ImageFilenames keys are held in lower case, like the
            ' keys collected above.
            For i As Integer = 0 To ImageFilenames.Count - 1
                If Not oXPagesCollection.ContainsKey(ImageFilenames.Keys(i)) Then
                    oMailroomMissingPagesCollection.Add(ImageFilenames.Keys(i), ImageFilenames.Values(i))
                End If
            Next

            If oMailroomMissingPagesCollection.Count > 0 Then

                InternalLog(LogLevels.logDebug, "MailroomBatch.SynchronizeXRootFolderToKCBatch", "Delete all pages in capture that are part of that image list and refresh the batch", False)

                ' Capture documents and pages are 1-based here, while XDoc indices are 0-based.
                For i As Integer = 1 To TotalACDocumentCount
                    Dim oDocument As MailroomDocument = Me.GetIndexedACDocument(i)
                    Dim bPageRefreshRequired As Boolean = False

                    ' Pages are walked backwards so that deleting one does not shift the indices
                    ' of pages not yet visited.
                    For j As Integer = oDocument.PageCount To 1 Step -1
                        Dim sImageFilename As String = oDocument.Page(j).ImageFilename
                        If oMailroomMissingPagesCollection.ContainsKey(sImageFilename.ToLower) Then
                            oDocument.DeletePage(j)
                            bPageRefreshRequired = True
                        End If

                    Next

                    If bPageRefreshRequired Then
                        ' A document left without pages is not refreshed here; the caller is told
                        ' to refresh instead.
                        If oDocument.PageCount > 0 Then
                            oDocument.Refresh()
                        Else
                            bDeletedPageRefreshRequired = True
                        End If
                    End If
                Next
            End If


            If UseReportingForBatch Then
                ' CAPTUREMCLIENT-12119: Seize the opportunity to add the DOCGUID restoring in case of XDoc refresh
                InternalLog(LogLevels.logDebug, "MailroomBatch.SynchronizeXRootFolderToKCBatch", "For Galtarix Capture with reporting support", False)
                ' The key is the XDoc GUID and each entry is "pageGUID;docGUID;pageIndex", for
                ' example "P1;D7;0" for the first page. The later Split on ";" relies on the GUIDs
                ' containing no semicolon.
                Dim oPageGuidTracker As New SortedList(Of String, List(Of String))
                ' The page GUID list must be initialised before ContainsPageGuid is used.
                Me.InitPageGuidList()

                For nDoc As Integer = 0 To m_oXRootFolder.GetTotalDocumentCount - 1
                    Dim oXDocInfo As CscXDocInfo = m_oXRootFolder.GetDocInfoByGlobalIndex(nDoc)
                    Dim nDocPageCount As Integer = oXDocInfo.PageCount
                    If oXDocInfo.IsPageStructureReadOnly Then
                        nDocPageCount = 1
                    End If

                    For nPage As Integer = 0 To nDocPageCount - 1
                        If Not Me.ContainsPageGuid(oXDocInfo.PageGUID(nPage)) Then
                            If oPageGuidTracker.ContainsKey(oXDocInfo.GUID) Then
                                Dim oGuidList As List(Of String) = oPageGuidTracker.Item(oXDocInfo.GUID)
                                oGuidList.Add(oXDocInfo.PageGUID(nPage) & ";" & oXDocInfo.GUID & ";" & nPage.ToString)
                            Else
                                Dim oGuidList As New List(Of String)
                                oGuidList.Add(oXDocInfo.PageGUID(nPage) & ";" & oXDocInfo.GUID & ";" & nPage.ToString)
                                oPageGuidTracker.Add(oXDocInfo.GUID, oGuidList)
                            End If
                        End If
                    Next
                Next

                If oPageGuidTracker.Count > 0 Then
                    ' We found some page GUIDs missing
                    Me.InitDocGuidList()

                    Dim oPageTracker As New Dictionary(Of String, String)
                    InternalLog(LogLevels.logDebug, "MailroomBatch.SynchronizeXRootFolderToKCBatch", "Iterate over the missing page GUIDs and add them for High Availability", False)
                    For nDoc As Integer = 0 To m_oXRootFolder.GetTotalDocumentCount - 1
                        Dim oDocInfo As CscXDocInfo = m_oXRootFolder.GetDocInfoByGlobalIndex(nDoc)
                        If oPageGuidTracker.ContainsKey(oDocInfo.GUID) Then
                            ' new page has to be added 
                            Dim oGuidList As List(Of String) = oPageGuidTracker.Item(oDocInfo.GUID)
                            Dim sDocGUID As String = String.Empty
                            Dim sPageGUID As String = String.Empty
                            Dim nPageIndex As Integer = 0
                            Dim oXDoc As CscXDocument = Nothing
                            Dim oMailDoc As MailroomDocument = Nothing
                            For nK As Integer = 0 To oGuidList.Count - 1
                                Dim taskInfo() As String = Split(oGuidList(nK), ";")
                                sPageGUID = taskInfo(0)
                                sDocGUID = taskInfo(1)
                                nPageIndex = CInt(taskInfo(2))
                                If Not Me.ContainsPageGuid(sPageGUID) Then
                                    oXDoc = HighAvailability.TryFileOperation(Function() oDocInfo.CscXDocument())
                                    Dim sImageFilename As String = oDocInfo.ImageFilename(nPageIndex)
                                    Dim nDocIndex As Integer
                                    Dim oPage As MailroomPage
                                    If Me.ContainsDocGuid(sDocGUID, nDocIndex) Then
                                        oMailDoc = Me.GetIndexedACDocument(nDocIndex)
                                        ' The XDoc page index is 0-based, so it is inserted at
                                        ' Mailroom position nPageIndex + 1.
                                        Dim nIndex As Integer = oMailDoc.AddPage(oXDoc.CDoc.Pages.ItemByIndex(nPageIndex).GetImage, oDocInfo.ImageFilename(nPageIndex), oDocInfo.PageGUID(nPageIndex), nPageIndex + 1)
                                        oPage = oMailDoc.Page(nIndex)
                                    Else
                                        ' If no Capture document holds this GUID, the page is
                                        ' added at batch level with position -1.
                                        oPage = Me.AddPage(oXDoc.CDoc.Pages.ItemByIndex(nPageIndex).GetImage, oDocInfo.ImageFilename(nPageIndex), oDocInfo.PageGUID(nPageIndex), -1)
                                    End If
                                    ' it is page level and document level read only so we do update the XDoc and replace the page source file with the image file in the image directory
                                    If oDocInfo.IsPageStructureReadOnly Then
                                        Dim oPdfImagefile As New FileInfo(oPage.OriginalImageFilename)
                                        For nPdfPage As Integer = 0 To oDocInfo.PageCount - 1
                                            oXDoc.ReplacePageSourceFile(oPdfImagefile.FullName, "PDF", nPdfPage, nPdfPage)
                                        Next
                                        oXDoc.CDoc.UnloadImages()
                                    Else
                                        ' A TIFF page image holds a single page, so its source
                                        ' page index is always 0.
                                        Dim oTiffImageFile As New FileInfo(oPage.ImageFilename)

                                        oXDoc.ReplacePageSourceFile(oTiffImageFile.FullName, "TIFF", nPageIndex, 0)
                                    End If
                                    ' These file names are remembered so that image files no
                                    ' longer referenced by any XDoc can be deleted afterwards.
                                    If Not oPageTracker.ContainsKey(sImageFilename) Then
                                        oPageTracker.Add(sImageFilename, sImageFilename)
                                    End If
                                End If
                            Next
                            ' The XDoc is saved and unloaded once per document, after all of its
                            ' missing pages are handled.
                            If Not oXDoc Is Nothing Then
                                HighAvailability.TryFileOperation(AddressOf oXDoc.Save)
                                oDocInfo.UnloadDocument()
                            End If
                            If Not oMailDoc Is Nothing Then
                                oMailDoc.Refresh()
                            End If
                        End If
                    Next
                    Me.ClearPageGuidList()
                    InternalLog(LogLevels.logDebug, "MailroomBatch.SynchronizeXRootFolderToKCBatch", "Clean up remembered newly added page filenames, they can come from copied or added pages / documents", False)
                    ' Names still referenced by some XDoc are removed from the tracker first; only
                    ' the remainder is deleted from disk.
                    If oPageTracker.Count > 0 Then
                        ' search for page images that are part of a xdoc
                        For i As Integer = 0 To m_oXRootFolder.GetTotalDocumentCount - 1
                            Dim oXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo = m_oXRootFolder.GetDocInfoByGlobalIndex(i)
                            For k As Integer = 0 To oXDocInfo.PageCount - 1
                                If oPageTracker.ContainsKey(oXDocInfo.ImageFilename(k)) Then
                                    ' remove all found ones which does not mean that this is the complete list of 
                                    ' orphaned page images
                                    oPageTracker.Remove(oXDocInfo.ImageFilename(k))
                                End If
                            Next
                        Next
                        ' delete all orphaned page images as they are already moved to the right documents via XDoc refresh
                        For Each sImageFilename As String In oPageTracker.Values
                            ' A per-iteration local is handed to the retried delete delegate.
                            Dim sFilename As String = sImageFilename
                            HighAvailability.TryFileOperation(Sub() File.Delete(sFilename))
                        Next
                    End If
                End If

            Else
                ' Here we need the GUID handling without KC server
                InternalLog(LogLevels.logDebug, "MailroomBatch.SynchronizeXRootFolderToKCBatch", "For KC without reporting the GUID", False)
                ' Without reporting, a file name seen twice across XDocs means a page move between
                ' XDocs that Mailroom has not applied yet. The second occurrence gets a page added
                ' on both sides.
                Dim oXPageCollection As New SortedList(Of String, String)
                For nDoc As Integer = 0 To m_oXRootFolder.GetTotalDocumentCount - 1
                    Dim oXDocInfo As CscXDocInfo = m_oXRootFolder.GetDocInfoByGlobalIndex(nDoc)
                    ' If no Mailroom document carries this __DOCGUID, the page is added at batch
                    ' level.
                    Dim oMailDoc As MailroomDocument = GetMailroomDocByGUID(oXDocInfo.XValues.Item("__DOCGUID"))
                    Dim oXDoc As CscXDocument = Nothing
                    Dim nPageCount As Integer = oXDocInfo.PageCount
                    If oXDocInfo.IsPageStructureReadOnly Then
                        nPageCount = 1
                    End If

                    For nPage As Integer = 0 To nPageCount - 1
                        Dim sPageFilename As String = oXDocInfo.ImageFilename(nPage)

                        If Not oXPageCollection.ContainsKey(sPageFilename.ToLower) Then
                            oXPageCollection.Add(sPageFilename.ToLower, sPageFilename)
                        Else
                            ' It can happen that a page move moves a page between documents in the XDoc files
                            ' which is not applied to Mailroom yet but Mailroom needs to have a page there
                            ' Here we need to add the missing pages on the Mailroom and the CaptureServer side
                            ' to both objects
                            oXDoc = HighAvailability.TryFileOperation(Function() oXDocInfo.CscXDocument())
                            Dim oPage As MailroomPage
                            If Not oMailDoc Is Nothing Then
                                oMailDoc.AddPage(oXDoc.CDoc.Pages.ItemByIndex(nPage).GetImage, oXDocInfo.ImageFilename(nPage), oXDocInfo.PageGUID(nPage), nPage + 1)
                                ' This relies on AddPage placing the page at position nPage + 1.
                                oPage = oMailDoc.Page(nPage + 1)
                            Else
                                oPage = Me.AddPage(oXDoc.CDoc.Pages.ItemByIndex(nPage).GetImage, oXDocInfo.ImageFilename(nPage), oXDocInfo.PageGUID(nPage), -1)
                            End If
                            ' it is page level and document level read only so we do update the XDoc and replace the page source file with the image file in the image directory
                            If oXDocInfo.IsPageStructureReadOnly Then
                                Dim oPdfImagefile As New FileInfo(oPage.OriginalImageFilename)
                                For nPdfPage As Integer = 0 To oXDocInfo.PageCount - 1
                                    oXDoc.ReplacePageSourceFile(oPdfImagefile.FullName, "PDF", nPdfPage, nPdfPage)
                                Next
                                oXDoc.CDoc.UnloadImages()
                            Else
                                Dim oTiffImageFile As New FileInfo(oPage.ImageFilename)
                                oXDoc.ReplacePageSourceFile(oTiffImageFile.FullName, "TIFF", nPage, 0)
                            End If
                        End If
                    Next
                    ' Saving happens only when a page was added for this document, because oXDoc
                    ' stays Nothing otherwise.
                    If Not oXDoc Is Nothing Then
                        HighAvailability.TryFileOperation(AddressOf oXDoc.Save)
                        oXDocInfo.UnloadDocument()
                        If Not oMailDoc Is Nothing Then
                            oMailDoc.Refresh()
                        End If
                    End If
                Next
            End If

            InternalLog(LogLevels.logDebug, "MailroomBatch.SynchronizeXRootFolderToKCBatch", "Iterate over XDocInfos and do all move page operations on the Capture side", False)
            ' The document GUID list is rebuilt so that it reflects the documents that exist at
            ' this point.
            Me.InitDocGuidList()

            ' Without reporting, the first XDoc with a given __DOCGUID keeps the existing Mailroom
            ' document. A later XDoc with the same __DOCGUID gets a new one. Example: XDocs with
            ' __DOCGUID A, A and B leave the second A to be added.
            Dim oXDocGuidCollection As New SortedList(Of String, String)
            For nDoc As Integer = 0 To m_oXRootFolder.GetTotalDocumentCount - 1
                Dim oXDocInfo As CscXDocInfo = m_oXRootFolder.GetDocInfoByGlobalIndex(nDoc)
                Dim nDocToBeAdded As Boolean = False
                Dim sDocGUID As String = String.Empty
                Dim lIndex As Integer

                ' With reporting, identity is the XDoc GUID. Here __DOCGUID only names a source
                ' document whose processing flags are copied.
                If UseReportingForBatch Then
                    If Not Me.ContainsDocGuid(oXDocInfo.GUID, lIndex) Then
                        nDocToBeAdded = True
                        If oXDocInfo.XValues.ItemExists("__DOCGUID") Then
                            sDocGUID = oXDocInfo.XValues.Item("__DOCGUID")
                        End If
                    End If
                Else
                    If Not oXDocInfo.XValues.ItemExists("__DOCGUID") Then
                        nDocToBeAdded = True
                    Else
                        sDocGUID = oXDocInfo.XValues.Item("__DOCGUID")
                        If Not oXDocGuidCollection.ContainsKey(sDocGUID) Then
                            oXDocGuidCollection.Add(sDocGUID, sDocGUID)
                            nDocToBeAdded = False
                        Else
                            nDocToBeAdded = True
                        End If
                    End If
                End If


                Dim oMailDoc As MailroomDocument = Nothing
                If nDocToBeAdded Then
                    bDeletedPageRefreshRequired = True
                    Dim oMailFolder As MailroomFolder = Nothing
                    If oXDocInfo.ParentFolder.IsRootFolder Then
                        Dim oDocElement As IACDataElement

                        oDocElement = Me.CreateDocumentElement(oXDocInfo.GUID)
                        oMailDoc = Me.AddDocumentElement(oDocElement, Nothing, -1)
                    Else
                        ' The parent folder is found through its __FLDGUID. If no Mailroom folder
                        ' matches, the document goes to the batch root.
                        oMailFolder = GetMailroomFolderByGUID(oXDocInfo.ParentFolder.XValues.Item("__FLDGUID"))
                        If oMailFolder Is Nothing Then
                            Dim oDocElement As IACDataElement

                            oDocElement = Me.CreateDocumentElement(oXDocInfo.GUID)
                            oMailDoc = Me.AddDocumentElement(oDocElement, Nothing, -1)
                        Else
                            oMailDoc = oMailFolder.AddDocument(oXDocInfo.GUID)
                        End If

                    End If
                    If oMailDoc Is Nothing Then
                        Cursor.Current = Cursors.Default
                        InternalLog(LogLevels.logFatalError, "MailroomBatch.SynchronizeXRootFolderToKCBatch", "Error_NoDocumentCreated", True)
                    Else
                        ' A non-empty __DOCGUID marks a document derived from an existing one. It
                        ' inherits classification, extraction and separation state from that
                        ' source.
                        If sDocGUID.Length > 0 Then
                            Dim oMailDoc2 As MailroomDocument = GetMailroomDocByGUID(sDocGUID)
                            If Not oMailDoc2 Is Nothing Then
                                oMailDoc.IsClassified = oMailDoc2.IsClassified
                                oMailDoc.IsExtracted = oMailDoc2.IsExtracted
                                oMailDoc.ToSeparate = oMailDoc2.ToSeparate
                            End If

                        ElseIf m_bIsModuleServer Then
                            ' On a module server, documents created outside the batch-open event
                            ' count as classified. They also count as extracted on Server2, or on
                            ' Server1 when the first server does extraction.
                            If bBatchOpenedEvent = False Then 'new created docs
                                oMailDoc.IsClassified = True
                                If m_ModuleType = eModuleType.Server1 And FirstServerDoesExtraction Then
                                    oMailDoc.IsExtracted = True
                                ElseIf m_ModuleType = eModuleType.Server2 Then
                                    oMailDoc.IsExtracted = True
                                End If
                            Else
                                ' During the batch-open event, a new document is only marked for
                                ' separation when separation is active and the script runs in
                                ' Step1.
                                If m_Project.ActivateDocumentSeparation And m_Project.ScriptExecutionInstance = ScriptExecutionInstance.Step1 Then
                                    oMailDoc.ToSeparate = True
                                End If
                            End If
                        End If
                        oMailDoc.InitXDocInfo(oXDocInfo, "")
                        If oXDocInfo.ParentFolder.IsRootFolder Then
                            ' IndexInFolder is 0-based, while the Capture order is 1-based.
                            MoveDocument(oMailDoc, oXDocInfo.IndexInFolder + 1)
                        Else
                            If Not oMailFolder Is Nothing Then
                                oMailFolder.MoveDocument(oMailDoc, oXDocInfo.IndexInFolder + 1)
                            End If
                        End If
                        ' Make sure that the document is in the capture server also
                        oMailDoc.SaveXDocToCapture(False)
                        ' needed so that the document is not in read only mode while moving pages
                        oMailDoc.UnloadXDocument()

                        ' The list is rebuilt after every addition so that later ContainsDocGuid
                        ' lookups and the indices they return include the new document.
                        Me.InitDocGuidList()

                    End If
                Else
                    If UseReportingForBatch Then
                        oMailDoc = Me.GetIndexedACDocument(lIndex)
                    Else
                        oMailDoc = GetMailroomDocByGUID(sDocGUID)
                    End If

                    ' Deleted documents are skipped for page alignment.
                    If Not oMailDoc Is Nothing AndAlso oMailDoc.IsDeleted Then
                        oMailDoc = Nothing
                    End If
                End If
                If Not oMailDoc Is Nothing Then
                    Dim nPageCount As Integer = oXDocInfo.PageCount
                    Dim bPageRefreshRequired As Boolean = False

                    If oXDocInfo.IsPageStructureReadOnly Then
                        nPageCount = 1
                    End If

                    ' Each XDoc page position is matched by image file name, ignoring case. A page
                    ' found at another position in the same document is moved to nPage + 1.
                    For nPage As Integer = 0 To nPageCount - 1
                        Dim bPageAlreadyAvailable As Boolean = False
                        Dim sImageFilename As String = oXDocInfo.ImageFilename(nPage)
                        For nExistingPage As Integer = 1 To oMailDoc.PageCount

                            If (nPage + 1 <> nExistingPage) Then
                                If oMailDoc.Page(nExistingPage).ImageFilename.ToLower = sImageFilename.ToLower Then
                                    oMailDoc.MovePage(nExistingPage, nPage + 1)
                                    bPageAlreadyAvailable = True
                                    Exit For
                                Else
                                    If bPageAlreadyAvailable Then
                                        Exit For
                                    End If
                                End If
                            Else
                                If oMailDoc.Page(nExistingPage).ImageFilename.ToLower = sImageFilename.ToLower Then
                                    bPageAlreadyAvailable = True
                                    Exit For
                                End If
                            End If
                        Next
                        ' Next, the page is looked for in other documents. A source document
                        ' emptied by the move is deleted, and the caller is told to refresh.
                        If Not bPageAlreadyAvailable Then
                            Dim nPageIndexInDoc As Integer
                            Dim oMailDoc2 As MailroomDocument = GetMailDocByImageFilename(sImageFilename, nPageIndexInDoc)
                            If Not oMailDoc2 Is Nothing AndAlso Not oMailDoc2 Is oMailDoc Then
                                'the mail page is from other doc
                                oMailDoc.MovePage(oMailDoc2, nPageIndexInDoc, nPage + 1)
                                If oMailDoc2.PageCount = 0 Then
                                    oMailDoc2.Delete()
                                    bDeletedPageRefreshRequired = True
                                End If
                                bPageAlreadyAvailable = True
                            End If

                        End If
                        ' CAPTUREMCLIENT-12119: Handle the use case of a loose page
                        If Not bPageAlreadyAvailable Then

                            Dim oMailLoosePage As MailroomPage = Me.GetLoosePageByImageFilename(sImageFilename)
                            If Not oMailLoosePage Is Nothing Then
                                oMailDoc.MovePage(oMailLoosePage, nPage + 1)
                            Else

                                'Add new page
                                Dim oXDoc As CscXDocument = HighAvailability.TryFileOperation(Function() oXDocInfo.CscXDocument())

                                oMailDoc.AddPage(oXDoc.CDoc.Pages.ItemByIndex(nPage).GetImage, oXDocInfo.ImageFilename(nPage), oXDocInfo.PageGUID(nPage), nPage + 1)
                                bPageRefreshRequired = True
                                ' it is page level and document level read only so we do update the XDoc and replace the page source file with the image file in the image directory
                                If oXDocInfo.IsPageStructureReadOnly Then
                                    Dim oPdfImagefile As New FileInfo(oMailDoc.Page(nPage + 1).OriginalImageFilename)
                                    For nPdfPage As Integer = 0 To oXDocInfo.PageCount - 1
                                        oXDoc.ReplacePageSourceFile(oPdfImagefile.FullName, "PDF", nPdfPage, nPdfPage)
                                    Next
                                    oXDoc.CDoc.UnloadImages()
                                Else
                                    Dim oTiffImageFile As New FileInfo(oMailDoc.Page(nPage + 1).ImageFilename)
                                    oXDoc.ReplacePageSourceFile(oTiffImageFile.FullName, "TIFF", nPage, 0)
                                End If
                                HighAvailability.TryFileOperation(AddressOf oXDoc.Save)
                                oXDocInfo.UnloadDocument()
                                Dim oFile As New FileInfo(sImageFilename)
                                ' The read-only attribute is cleared first because File.Delete
                                ' fails on read-only files.
                                If oFile.IsReadOnly Then
                                    oFile.IsReadOnly = False
                                End If
                                HighAvailability.TryFileOperation(Sub() File.Delete(sImageFilename))

                            End If
                        End If
                    Next
                    ' A document with no added pages and no pages left is deleted instead of
                    ' refreshed.
                    If bPageRefreshRequired Then
                        oMailDoc.Refresh()
                    Else
                        If oMailDoc.PageCount = 0 Then
                            oMailDoc.Delete()
                        End If
                    End If
                End If
            Next

            InternalLog(LogLevels.logDebug, "MailroomBatch.SynchronizeXRootFolderToKCBatch", "Check for orphaned XDocuments in the file system and delete them, important for next step", False)

            ' Every .xdc file under the batch image path that the root folder does not reference
            ' is deleted. This must run before the renaming below, because a leftover file with a
            ' target name would block a rename.
            Dim m_XDocsFromFileSystem() As String = Directory.GetFiles(MyBase.BatchImagePath, "*." & "xdc", SearchOption.AllDirectories)

            Dim oSortedListOfDocsToDelete As New SortedList(Of String, String)

            For i As Integer = 0 To m_oXRootFolder.GetTotalDocumentCount - 1
                Dim oDocInfo As CscXDocInfo = m_oXRootFolder.GetDocInfoByGlobalIndex(i)
                ' SortedList.Add throws on a duplicate key, so XDoc file names must be unique
                ' regardless of case.
                oSortedListOfDocsToDelete.Add(oDocInfo.FileName.ToLower, oDocInfo.FileName)
            Next

            For i As Integer = 0 To m_XDocsFromFileSystem.Length - 1
                Dim sXDocFilename As String = m_XDocsFromFileSystem(i)
                If Not oSortedListOfDocsToDelete.ContainsKey(sXDocFilename.ToLower) Then
                    HighAvailability.TryFileOperation(Sub() File.Delete(sXDocFilename))
                End If
            Next

            'Looking for file renaming

            InternalLog(LogLevels.logDebug, "MailroomBatch.SynchronizeXRootFolderToKCBatch", "Iterate over all documents and check if the XDocument name is correct (connected to the first page image filename)", False)

            ' Each XDoc file must be named after its first page image. A rename whose target name
            ' still exists is retried in a further pass. Example: A needs name X, which B holds; B
            ' moves to Y in this pass, and A moves to X in the next. Passes repeat until no rename
            ' is blocked or a pass renames nothing.
            Dim bDeepScan As Boolean = True
            While bDeepScan = True
                bDeepScan = False
                Dim bRenamed As Boolean = False
                For i As Integer = 0 To m_oXRootFolder.GetTotalDocumentCount - 1
                    Dim oDocInfo As CscXDocInfo = m_oXRootFolder.GetDocInfoByGlobalIndex(i)
                    Dim sFirstImage As String = Me.GetXDocFilename(oDocInfo.ImageFilename(0))
                    Dim sFileName As String = oDocInfo.FileName

                    ' A name ending in "t.xdc" loses that suffix, for example "0001t.xdc" becomes
                    ' "0001.xdc".
                    If sFirstImage.ToLower.IndexOf("t.xdc") > 0 Then
                        sFirstImage = sFirstImage.Substring(0, sFirstImage.Length - 5) & ".xdc"
                    End If

                    If sFileName.ToLower <> sFirstImage.ToLower Then
                        If Not File.Exists(sFirstImage) Then
                            ' The old online-learning file name derives from the old XDoc name, so
                            ' it must be read before the XDoc is saved under the new name.
                            Dim sOllInfoFilenameOld As String = Galtarix.Mailroom.NewSamples.OnlineLearningInfo.GetOllInfoFilenameFromXDocFilename(oDocInfo.FileName)

                            bDeletedPageRefreshRequired = True
                            bRenamed = True
                            HighAvailability.Custom.TrySaveXDocumentToFile(oDocInfo, sFirstImage)
                            HighAvailability.TryFileOperation(Sub() File.Delete(sFileName))

                            ' Delete the online learning info file if the one exists
                            If sOllInfoFilenameOld IsNot String.Empty Then
                                Dim sOllInfoFilenameNew As String = Galtarix.Mailroom.NewSamples.OnlineLearningInfo.GetNewOllInfoFilenameFromXDocFilename(sFirstImage, sOllInfoFilenameOld)
                                If File.Exists(sOllInfoFilenameNew) Then
                                    HighAvailability.TryFileOperation(Sub() oDocInfo.DeleteOllInfo())
                                End If
                                HighAvailability.TryFileOperation(Sub() oDocInfo.RenameOllInfoFile(sOllInfoFilenameOld, sOllInfoFilenameNew))
                            End If
                        Else
                            bDeepScan = True
                        End If
                    End If
                Next
                If Not bRenamed Then
                    bDeepScan = False
                End If
            End While
        End If

        InternalLog(LogLevels.logDebug, "MailroomBatch.SynchronizeXRootFolderToKCBatch", "Synchronize modified folder structure back to KC", False)

        'Save changes to folder structure
        If oModifiedInfo.BatchStructureModified Then
            ' All documents are moved to the batch root before the folders are deleted, so that no
            ' document is inside a folder when it goes. The folder structure is then rebuilt from
            ' the XFolders.
            If Me.TotalACFolderCount > 0 Then
                For i As Integer = Me.TotalACDocumentCount To 1 Step -1
                    Dim oMailDoc2 As MailroomDocument = Me.GetIndexedACDocument(i)
                    If oMailDoc2.IsDeleted = False Then
                        MoveDocument(oMailDoc2, 1)
                    End If
                Next

                ' Folders are walked backwards so that deletions do not shift indices not yet
                ' visited.
                For i As Integer = Me.TotalACFolderCount To 1 Step -1
                    Dim oFolder As MailroomFolder = Me.GetIndexedACFolder(i)
                    If oFolder.IsDeleted = False Then
                        oFolder.Delete()
                    End If
                Next

                Me.ClearAllFolders()
            End If

            InternalLog(LogLevels.logDebug, "MailroomBatch.SynchronizeXRootFolderToKCBatch", "Recreate folder structure in KC from root XFolder object", False)
            ' Folders are visited in global index order, and a child looks up its parent through
            ' __FLDGUID. A parent must therefore be created before its children.
            For i As Integer = 0 To XRootFolder.GetTotalFolderCount - 1
                Dim oMailFolder As MailroomFolder
                Dim oXFolder As CscXFolder = XRootFolder.GetFolderByGlobalIndex(i)
                Dim sAssignedMailFolderClass As String = BatchMapping.AssignedACFolderClass(oXFolder.Level)
                If oXFolder.ParentFolder.IsRootFolder Then
                    oMailFolder = CType(Me.CreateChildFolder(oXFolder.GUID), MailroomFolder)
                Else
                    Dim sMailParentFolderGUID As String = oXFolder.ParentFolder.XValues.Item("__FLDGUID")
                    Dim oMailParentFolder As MailroomFolder = GetMailroomFolderByGUID(sMailParentFolderGUID)
                    oMailFolder = CType(oMailParentFolder.CreateChildFolder(oXFolder.GUID), MailroomFolder)
                End If
                oMailFolder.FolderClassName = sAssignedMailFolderClass
                Dim sMailFolderGUID As String
                ' __FLDGUID links the XFolder to its MailroomFolder. A new XFolder receives the
                ' generated GUID so that later lookups find it.
                If Not oXFolder.XValues.ItemExists("__FLDGUID") Then
                    sMailFolderGUID = oMailFolder.InitGUID
                    oXFolder.XValues.Add("__FLDGUID", sMailFolderGUID, True)
                Else
                    sMailFolderGUID = oXFolder.XValues.Item("__FLDGUID")
                    oMailFolder.GUID = sMailFolderGUID
                End If

                oMailFolder.XFolder = oXFolder
                For nDocInfoIndex As Integer = 0 To oXFolder.DocInfos.Count - 1

                    Dim oDocInfo As CscXDocInfo = oXFolder.DocInfos.ItemByIndex(nDocInfoIndex)
                    Dim oMailDoc As MailroomDocument = GetMailroomDocByGUID(oDocInfo.XValues.Item("__DOCGUID"))
                    If Not oMailDoc Is Nothing Then
                        ' Documents are appended in DocInfos order, so the folder order follows
                        ' the XFolder.
                        oMailFolder.MoveDocument(oMailDoc, oMailFolder.ACDocumentCount + 1)
                    End If
                Next
            Next
        Else
            ' Link between MailroomFolder and XFolder
            ' xFolder may be new
            ' mailFolder may be new
            ' they must be linked in this function
            InternalLog(LogLevels.logDebug, "MailroomBatch.SynchronizeXRootFolderToKCBatch", "Refresh mapping for MailroomFolder to XFolder and vice versa if no batch restructuring have been applied", False)
            ' Without restructuring, each existing folder is only relinked to its XFolder by GUID.
            ' A missing match is logged as fatal.
            For i As Integer = Me.TotalACFolderCount To 1 Step -1

                Dim oMailFolder As MailroomFolder = Me.GetIndexedACFolder(i)
                If oMailFolder.IsDeleted = False Then
                    oMailFolder.XFolder = GetXFolderByGUID(oMailFolder.GUID, m_oXRootFolder)
                    If oMailFolder.XFolder Is Nothing Then

                        InternalLog(LogLevels.logFatalError, "MailroomBatch.SynchronizeXRootFolderToKCBatch", "oMailFolder.XFolder is nothing", True)
                    End If
                End If
            Next
        End If
        ' Documents are walked backwards because some are deleted. Documents without pages are
        ' removed, and the others are relinked to their XDocInfo.
        For i As Integer = Me.TotalACDocumentCount To 1 Step -1

            Dim oMailDoc As MailroomDocument = Me.GetIndexedACDocument(i)
            If oMailDoc.IsDeleted = False Then
                If oMailDoc.PageCount = 0 Then

                    oMailDoc.Delete()
                Else
                    Dim oXDocInfo As CscXDocInfo = GetXDocInfoByGUID(m_oXRootFolder, oMailDoc.GUID)
                    oMailDoc.InitXDocInfo(oXDocInfo, oMailDoc.GUID)
                    If oMailDoc.XDocInfo Is Nothing Then

                        InternalLog(LogLevels.logFatalError, "MailroomBatch.SynchronizeXRootFolderToKCBatch", "oMailDoc.XDocInfo Is Nothing for GUID:" & oMailDoc.GUID, True)
                    End If
                End If
            End If
        Next


        InternalLog(LogLevels.logDebug, "MailroomBatch.SynchronizeXRootFolderToKCBatch", "Refresh of all documents that remained in batch root", False)

        For i As Integer = 0 To m_oXRootFolder.DocInfos.Count - 1
            Dim oXDocInfo As CscXDocInfo = m_oXRootFolder.DocInfos.ItemByIndex(i)
            Dim oMailDoc As MailroomDocument = GetMailroomDocByGUID(oXDocInfo.XValues.Item("__DOCGUID"))
            If Not oMailDoc Is Nothing Then
                oMailDoc.RefreshAttibutes()
                ' The position in DocInfos is 0-based, while OrderNumber is 1-based.
                If CInt(oMailDoc.OrderNumber) <> i + 1 Then
                    Me.MoveDocument(oMailDoc, i + 1)
                End If
                oMailDoc.Refresh()
            End If
        Next


        'refresh all documents to reflect their XDoc-based version
        For i As Integer = 0 To XRootFolder.GetTotalDocumentCount - 1
            Dim oXDocInfo As CscXDocInfo = XRootFolder.GetDocInfoByGlobalIndex(i)
            ' A document without a matching __DOCGUID is logged and skipped; nothing else is
            ' synchronised for it.
            Dim oMailDoc As MailroomDocument = GetMailroomDocByGUID(oXDocInfo.XValues.Item("__DOCGUID"))
            If oMailDoc Is Nothing Then
                InternalLog(LogLevels.logFatalError, "MailroomBatch.SynchronizeXRootFolderToKCBatch", "oMailDoc is nothing for DOCGUID: " & oXDocInfo.XValues.Item("__DOCGUID"), True)
                Continue For
            End If

            Dim bClassificationOfDocumentDataSuccessful As Boolean = False

            If oModifiedInfo.DocumentFieldsModified Or oModifiedInfo.DocumentClassChanged Then
                'Check if it is document level change only
                ' In case of Background Classification workflow it is required to check the corresponding XValues if either the field values have been changed or the class has been changed
                ' The check is done in a way that these values are verifying against true but in case the value has not been changed and it is set to true then the Property Convert function 
                ' will verify against true and then false and then it will return false as expected by this check
                ' So either the setup action ClassifyGetFormType has set it to false or the personalization interface will have set it to be true
                ' In both cases there will be a value stored in the XValues which can be interpreted as boolean to decide if the OCR, Form Type and Document Fields has to be updated into the Document in Mailroom
                Dim bFieldsChanged As Boolean = oXDocInfo.XValues.ItemExists("KTM.FieldsChanged") AndAlso BoolConverter.Convert(CType(oXDocInfo.XValues.ItemByName("KTM.FieldsChanged"), ICscXValue).Value)
                Dim bClassChanged As Boolean = oXDocInfo.XValues.ItemExists("KTM.ClassChanged") AndAlso BoolConverter.Convert(CType(oXDocInfo.XValues.ItemByName("KTM.ClassChanged"), ICscXValue).Value)
                'A backgound class set can have one or two xvaules
                If bClassChanged OrElse bFieldsChanged Then
                    ' The XDoc data is committed to Capture, then both flags are reset to "0" so
                    ' that the next synchronisation does not commit them again.
                    oMailDoc.SaveXDocToCapture(False)
                    bClassificationOfDocumentDataSuccessful = True
                    If bClassChanged Then
                        oXDocInfo.XValues.Set("KTM.ClassChanged", "0")
                    End If
                    If bFieldsChanged Then
                        oXDocInfo.XValues.Set("KTM.FieldsChanged", "0")
                    End If
                End If
            End If

            ' Without a commit, the form type is saved (except during the batch-open event) and
            ' the classification state is restored from the XValues.
            If bClassificationOfDocumentDataSuccessful = False Then
                'Changing folder might make use of a recreation of all xdocinfos and xdocument in folder if the folder data was changed
                If bBatchOpenedEvent = False Then
                    oMailDoc.SaveFormType()
                End If
                oMailDoc.RestoreDocumentCSSFromXValues(oXDocInfo.XValues)
            End If

            ' Restore the Fields to Xvalues.  If classificationCommit was successful we dont want to restore 
            ' the fields as the fields have already been committed
            oMailDoc.CopyDocumentFieldsToXValues(oXDocInfo.XValues)

            ' Copy the Formtype from the XValues to the FormTypeValue,
            ' The purpose of performing it here is to keep formtype as a metadata of the current document
            oMailDoc.CopyFormTypeToXValue(oXDocInfo.XValues)

            oMailDoc.SetDisplayText(Nothing)
            ' for a valid xdoc info but missing pages on server this cannot set valid to true for the mailroom document
            oMailDoc.IsValid = oXDocInfo.Valid
            oMailDoc.IsVerified = oXDocInfo.Verified
            ' CAPTUREMCLIENT-12029 handle the Mailroom document rejections via the XValues
            If oXDocInfo.XValues.ItemExists("AC_REJECTED_DOCUMENT") Then
                Dim sRejectNote As String = String.Empty
                If oXDocInfo.XValues.ItemExists("AC_REJECTED_DOCUMENT_NOTE") Then
                    sRejectNote = CType(oXDocInfo.XValues.ItemByName("AC_REJECTED_DOCUMENT_NOTE"), ICscXValue).Value
                End If
                If oMailDoc.IsRejected Then
                    If sRejectNote <> oMailDoc.RejectNote Then
                        ReportDocumentReject(oMailDoc, sRejectNote, bChildRootFolder)
                        oMailDoc.RejectNote = sRejectNote
                    End If
                Else
                    oMailDoc.Reject(sRejectNote)
                    ReportDocumentReject(oMailDoc, sRejectNote, bChildRootFolder)
                End If
            Else
                If oMailDoc.IsRejected Then
                    oMailDoc.Unreject()
                    ReportDocumentUnreject(oMailDoc, bChildRootFolder)
                End If
            End If

            ' Page rejections are applied only when the page structure is editable and both sides
            ' have the same page count. The XValue suffix is the 1-based page number, so
            ' "AC_REJECTED_PAGE3" is Mailroom page 3 and XDoc index 2. The report calls receive
            ' the 0-based index.
            If Not oXDocInfo.IsPageStructureReadOnly And oXDocInfo.PageCount = oMailDoc.PageCount Then
                For nPage As Integer = 0 To oXDocInfo.PageCount - 1
                    If oXDocInfo.XValues.ItemExists("AC_REJECTED_PAGE" & (nPage + 1).ToString) Then
                        Dim sPageRejectNote As String = String.Empty
                        If oXDocInfo.XValues.ItemExists("AC_REJECTED_PAGE_NOTE" & (nPage + 1).ToString) Then
                            sPageRejectNote = CType(oXDocInfo.XValues.ItemByName("AC_REJECTED_PAGE_NOTE" & (nPage + 1).ToString), ICscXValue).Value
                        End If
                        If oMailDoc.Page(nPage + 1).IsRejected Then
                            If oMailDoc.Page(nPage + 1).RejectNote <> sPageRejectNote Then
                                oMailDoc.Page(nPage + 1).RejectNote = sPageRejectNote
                                ReportPageReject(oMailDoc, nPage, sPageRejectNote, bChildRootFolder)
                            End If
                        Else
                            oMailDoc.Page(nPage + 1).Reject(sPageRejectNote)
                            ReportPageReject(oMailDoc, nPage, sPageRejectNote, bChildRootFolder)
                        End If
                    Else
                        If oMailDoc.Page(nPage + 1).IsRejected Then
                            oMailDoc.Page(nPage + 1).Unreject()
                            ReportPageUnreject(oMailDoc, nPage, bChildRootFolder)
                        End If
                    End If
                Next
            End If

        Next


        InternalLog(LogLevels.logDebug, "MailroomBatch.SynchronizeXRootFolderToKCBatch", "START Synchronize XFolder field data to KC", False)

        ' Folder field data is written back when folder fields changed or the folders were
        ' recreated above.
        If oModifiedInfo.FolderFieldsModified Or oModifiedInfo.BatchStructureModified Then
            Me.SynchronizeXFolderFieldDataToKC(True)
        End If

        InternalLog(LogLevels.logDebug, "MailroomBatch.SynchronizeXRootFolderToKCBatch", "END   Synchronize XFolder field data to KC", False)


        If bBatchWasValid And Not XRootFolder.Valid Then
            InternalLog(LogLevels.logDebug, "MailroomBatch.SynchronizeXRootFolderToKCBatch", "START Validate batch", False)
            ' Validation runs only on a transition from valid to invalid, wrapped in
            ' ExecuteWithFolderAccessDenied.
            CscXFolderExtensions.ExecuteWithFolderAccessDenied(XRootFolder, Sub() CascadeProject.ValidateBatch(XRootFolder))
            InternalLog(LogLevels.logDebug, "MailroomBatch.SynchronizeXRootFolderToKCBatch", "END   Validate batch", False)
        End If

        ' The priority stays -1 and Me.Priority is left unchanged when the XValue is absent. CInt
        ' throws on a non-numeric value.
        nBatchPriority = -1

        If XRootFolder.XValues.ItemExists("AC_BATCH_PRIORITY") Then
            nBatchPriority = CInt(XRootFolder.XValues.Item("AC_BATCH_PRIORITY"))
            Me.Priority = nBatchPriority
        End If

        'Save batch priority change
        If XRootFolder.Modified Then
            InternalLog(LogLevels.logDebug, "MailroomBatch.SynchronizeXRootFolderToKCBatch", "Save the XRoot folder", False)
            Me.SaveXRootFolder(XRootFolder)
        End If

        ' The flags are reset so that a later call does not repeat the work done here.
        oModifiedInfo.Reset()
        InternalLog(LogLevels.logDebug, "MailroomBatch.SynchronizeXRootFolderToKCBatch", $"Operation took {Now.Subtract(dStartStamp).TotalMilliseconds} ms.", False)
        InternalLog(LogLevels.logDebug, "MailroomBatch.SynchronizeXRootFolderToKCBatch", "END   Synchronize XRoot folder to KC batch", False)

        Return bDeletedPageRefreshRequired

    End Function

#End Region

End Class
End Namespace
