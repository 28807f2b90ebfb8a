Imports System.Runtime.InteropServices

Imports Galtarix.Cascade.XDoc
Imports Galtarix.Mailroom.Logger

Partial Public Class BatchEditing
    Implements IDisposable

#Region "Private fields"

    ' Cascade XFolder object

#End Region

#Region " Create/Delete document events "

#End Region

#Region " Create document "
    ''' <summary>Create new DocumentInfo and move pages</summary>
    ''' <param name="oPages">Pages to Move.</param>
    ''' <param name="oNewXDocInfo">The created XDocInfo.</param>
    ''' <param name="bValidate">If True, the validate document will raised; default False.</param>
    ''' <param name="bSave">If True, the XDocinfo will be saved after edit; default True.</param>
    ''' <returns>True if successful; False otherwise.</returns>
    Public Function CreateDocument _
        (ByVal oPages As List(Of PageInfo), _
         ByRef oNewXDocInfo As CscXDocInfo, Optional ByVal bValidate As Boolean = False, Optional ByVal bSave As Boolean = True) As Boolean
        ' Returns False without editing when oPages is Nothing or empty, or when the first
        ' page's document is read-only. It also returns False when a listener or the project
        ' script cancels, and then the new document is removed and permissions restored.
        InternalLog(LogLevels.Debug, "BatchEditing.CreateDocument", "START Create document")

        InternalCheckInitialization()

        If oPages Is Nothing OrElse oPages.Count = 0 Then
            Return False
        End If

        Dim oXDoc As CscXDocument
        Dim sClassname As String
        ' Only the first page's document is checked for read-only. It also supplies the parent
        ' folder the new document is added to.
        Dim oXDocInfo As CscXDocInfo = m_oRootXFolder.GetDocInfoByGlobalIndex(oPages.Item(0).m_nGlobalDocIndex)
        If oXDocInfo.IsPageStructureReadOnly Then
            InternalLog(LogLevels.Error, "BatchEditing.CreateDocument", "Error: Readonly document operation is not allowed")
            RaiseEvent UserError(My.Resources.clsBatchEditing_lng.Error_ReadOnlyDocumentOperationNotAllowed)
            Return False
        End If
        oXDoc = New CscXDocument

        ' Need to set the default classname for the new XDocInfo
        sClassname = InternalGetDefaultClsResult()

        Dim sFilename As String = oPages.Item(0).m_sPageFilename
        ' Only a three-character extension is replaced cleanly, e.g. "scan0001.tif" becomes
        ' "scan0001.xdc". A name shorter than three characters makes Substring throw
        ' ArgumentOutOfRangeException.
        sFilename = sFilename.Substring(0, (sFilename.Length - 3)) + "xdc"
        InternalLog(LogLevels.Debug, "BatchEditing.CreateDocument", $"Raise event Creating new XDocument with filename: {sFilename}")
        RaiseEvent CreatingNewXDocument _
       (sFilename)
        oXDoc.FileName = sFilename
        oXDocInfo.ParentFolder.DocInfos.AddByXDoc(oXDoc)
        ' The new document info is taken as the last item of the parent folder, so AddByXDoc
        ' must append at the end.
        oNewXDocInfo = oXDocInfo.ParentFolder.DocInfos.ItemByIndex(oXDocInfo.ParentFolder.DocInfos.Count - 1)

        ' We know we will add these docs to the end, so adjust the global doc indexes accordingly
        ' This allows us to get the correct doc info after the add
        For nPage As Integer = 0 To oPages.Count - 1
            ' A page whose document sits at or after the new document's global index moves up
            ' by one. Example: the new document takes index 5, so a page recorded at document
            ' 5 now refers to 6.
            If oPages.Item(nPage).m_nGlobalDocIndex >= oNewXDocInfo.GlobalIndex Then
                oPages.Item(nPage).m_nGlobalDocIndex += 1
            End If
        Next

        Dim nPageCount As Integer = oPages.Count
        ' Captured before any change so every exit path can restore the caller's permissions.
        Dim lPermissions As UInt32 = m_oRootXFolder.GetFolderAccessPermissions
        Dim bTestCancel As Boolean = False
        InternalLog(LogLevels.Debug, "BatchEditing.CreateDocument", "Raise event before create document")
        RaiseEvent BeforeCreateDocument _
                     (oNewXDocInfo, nPageCount, sClassname, bTestCancel)
        If (bTestCancel = True) Then

            m_oRootXFolder.SetFolderAccessPermissions(UInt32.MaxValue)

            ' before invoking script batch method, remove the document which were added temporarily
            ' to get the document in RaiseEventBeforeCreateDocument.
            ' new document will be added using script batch method which will be saved in batch.xml  
            InternalLog(LogLevels.Info, "BatchEditing.CreateDocument", $"START Remove document: {oNewXDocInfo.FileName}")
            oXDocInfo.ParentFolder.DocInfos.Remove(oNewXDocInfo.IndexInFolder)
            InternalLog(LogLevels.Info, "BatchEditing.CreateDocument", $"END   Remove document: {oNewXDocInfo.FileName}")
            m_oRootXFolder.SetFolderAccessPermissions(lPermissions)

            Return False
        End If
        ' The project script event runs only if no listener cancelled, and both share
        ' bTestCancel.
        RaiseEventBeforeCreateDocument(oNewXDocInfo, nPageCount, sClassname, bTestCancel)
        If (bTestCancel = True) Then

            m_oRootXFolder.SetFolderAccessPermissions(UInt32.MaxValue)

            ' before invoking script batch method, remove the document which were added temporarily
            ' to get the document in RaiseEventBeforeCreateDocument.
            ' new document will be added using script batch method which will be saved in batch.xml
            InternalLog(LogLevels.Info, "BatchEditing.CreateDocument", $"START Remove document: {oNewXDocInfo.FileName}")
            oXDocInfo.ParentFolder.DocInfos.Remove(oNewXDocInfo.IndexInFolder)
            InternalLog(LogLevels.Info, "BatchEditing.CreateDocument", $"END   Remove document: {oNewXDocInfo.FileName}")
            m_oRootXFolder.SetFolderAccessPermissions(lPermissions)

            Return False
        End If

        ' Permissions stay lifted until the Finally block below, except on the page-cancel
        ' paths, which restore them themselves.
        m_oRootXFolder.SetFolderAccessPermissions(UInt32.MaxValue)

        If Not bTestCancel Then
            ' before invoking script batch method, remove the document which were added temporarily
            ' to get the document in RaiseEventBeforeCreateDocument.
            ' new document will be added using script batch method which will be saved in batch.xml
            InternalLog(LogLevels.Info, "BatchEditing.CreateDocument", "START Remove document to add it again through script batch methods")
            oXDocInfo.ParentFolder.DocInfos.Remove(oNewXDocInfo.IndexInFolder)
            InternalLog(LogLevels.Info, "BatchEditing.CreateDocument", "END   Remove document to add it again through script batch methods")

            InternalLog(LogLevels.Info, "BatchEditing.CreateDocument", "START Add document2")
            m_oScriptBatch.AddDocument2(oXDocInfo.ParentFolder, oNewXDocInfo)
            InternalLog(LogLevels.Info, "BatchEditing.CreateDocument", "END   Add docuemnt2")
        End If

        ' Len of Nothing is 0, so a missing default class name skips classification.
        If Len(sClassname) > 0 Then
            InternalLog(LogLevels.Info, "BatchEditing.CreateDocument", $"START Internal classify document with classname: {sClassname}")
            InternalClassifyDocument(sClassname, oNewXDocInfo, "CreatingDocument", bValidate)
            InternalLog(LogLevels.Info, "BatchEditing.CreateDocument", $"END   Internal classify document with classname: {sClassname}")
        End If
        ' After the create document event runs (in event handler) we need
        ' to supress all other create document events like the AddNewPage so
        ' that only the one called from here are executed. Just to make the batch
        ' file more explicit and not to cause double event execution.
        For nPage As Integer = 0 To nPageCount - 1

            oXDocInfo = m_oRootXFolder.GetDocInfoByGlobalIndex(oPages.Item(nPage).m_nGlobalDocIndex)

            RaiseEvent BeforeCreateDocumentMovingPage _
                         (oNewXDocInfo,
                          nPage,
                          oXDocInfo,
                          oPages.Item(nPage).m_nPageIndex,
                          bTestCancel)
            ' By now the new document was added through the script batch and classified, but
            ' no page has moved yet. Only the new document is removed, through the folder of
            ' the current page's document.
            If (bTestCancel = True) Then

                m_oRootXFolder.SetFolderAccessPermissions(UInt32.MaxValue)

                ' new page is moving to new document,create document has beed canceled hence remove the new document.
                ' Will not invoke RaiseEvent as the page is not deleted from old document, page is not moved to new document
                oXDocInfo.ParentFolder.DocInfos.Remove(oNewXDocInfo.IndexInFolder)

                m_oRootXFolder.SetFolderAccessPermissions(lPermissions)

                Return False
            End If
            RaiseEventBeforeCreateDocumentMovingPage(oNewXDocInfo,
                         nPage,
                          oXDocInfo,
                          oPages.Item(nPage).m_nPageIndex,
                          bTestCancel)
            If (bTestCancel = True) Then

                m_oRootXFolder.SetFolderAccessPermissions(UInt32.MaxValue)

                ' new page is moving to new document,create document has beed canceled hence remove the new document.
                ' Will not invoke RaiseEvent as the page is not deleted from old document, page is not moved to new document
                oXDocInfo.ParentFolder.DocInfos.Remove(oNewXDocInfo.IndexInFolder)

                m_oRootXFolder.SetFolderAccessPermissions(lPermissions)
                Return False
            End If
        Next

        ' Clear clipboard
        RaiseEvent ClearClipboard(eBatchOperation.Create, ObjectType.Document)

        Try
            ' keep track of source xdoc which are empty now,these 
            ' will be deleted after the move pages to new xdoc.
            Dim oEmptyXDocument As New SortedList
            ' Pages are moved from last to first. For pages of one document listed in
            ' ascending order, a move then never shifts the index of a page still waiting to
            ' be moved.
            For nPage As Integer = oPages.Count - 1 To 0 Step -1

                ' Get the DocInfo for the current page to be moved
                oXDocInfo = m_oRootXFolder.GetDocInfoByGlobalIndex(oPages.Item(nPage).m_nGlobalDocIndex)

                ' Keep track of the empty xdocinfo
                If Not oEmptyXDocument.ContainsKey(oPages.Item(nPage).m_nGlobalDocIndex.ToString) Then
                    ' Keys are global indexes as strings, so SortedList orders them as text
                    ' ("10" before "2"). Documents reduced to their last page are taken out
                    ' again below. What remains are source documents that keep pages, and only
                    ' those are validated.
                    oEmptyXDocument.Add(oPages.Item(nPage).m_nGlobalDocIndex.ToString, oXDocInfo)
                End If

                ' Determine if we are moving the last page of this doc
                Dim bDeleteSourceDocument As Boolean = False
                Dim sSourceDocFileName As String = String.Empty

                ' A count of 1 before the move means this is the document's last page. Its
                ' file name is taken now, before the move, for the DeleteXDocument event.
                If oXDocInfo.XDocument.CDoc.Pages.Count = 1 Then
                    bDeleteSourceDocument = True
                    sSourceDocFileName = oXDocInfo.FileName

                    ' remove this from empty xdoc collection,as it hold some pages
                    ' after create document event
                    If oEmptyXDocument.ContainsKey(oXDocInfo.GlobalIndex.ToString) Then
                        oEmptyXDocument.Remove(oXDocInfo.GlobalIndex.ToString)
                    End If

                    ' Advertise that we will remove the document info if the last page was moved
                    RaiseEvent BeforeRemoveXDocInfo(oXDocInfo)

                End If

                ' Move the page as part of the script
                InternalLog(LogLevels.Info, "BatchEditing.CreateDocument", "START Move PageTo2")
                m_oScriptBatch.MovePageTo2(oXDocInfo, oPages.Item(nPage).m_nPageIndex, oNewXDocInfo, 0)
                oXDocInfo.SetModified(True)
                InternalLog(LogLevels.Info, "BatchEditing.CreateDocument", "END   Move PageTo2")

                If bDeleteSourceDocument Then
                    InternalLog(LogLevels.Debug, "BatchEditing.CreateDocument", "Raise event delete XDocument")
                    RaiseEvent DeleteXDocument(sSourceDocFileName, eBatchOperation.Create, eInfo.DocumentNoMorePages)
                Else
                    InternalRenameXDoc(oXDocInfo, eBatchOperation.Create, eInfo.Document)
                End If
            Next

            ' The new document is renamed once, after all pages arrived. Source documents were
            ' renamed per moved page.
            InternalRenameXDoc(oNewXDocInfo, eBatchOperation.Create, eInfo.Document)

            If bValidate Then
                For Each xDoc As CscXDocInfo In oEmptyXDocument.Values
                    InternalValidateDocument(m_oProject, xDoc.XDocument)
                Next
                InternalLog(LogLevels.Info, "BatchEditing.CreateDocument", "START Internal validate document")
                InternalValidateDocument(m_oProject, oNewXDocInfo.XDocument)
                InternalLog(LogLevels.Info, "BatchEditing.CreateDocument", "END   Internal validate document")
            End If
            InternalLog(LogLevels.Debug, "BatchEditing.CreateDocument", "Raise event after create document")
            RaiseEvent AfterCreateDocument _
                   (oNewXDocInfo)
            InternalLog(LogLevels.Debug, "BatchEditing.CreateDocument", "Calling project script event RaiseEventAfterCreateDocument")
            ' Neither the listener event nor the script event can cancel here, because the
            ' pages are already moved.
            RaiseEventAfterCreateDocument(oNewXDocInfo)

            ' According the new design the script will only save with create/delete document
            If bSave Then
                ' The loop runs backwards, so index 0 is visited last and its document is
                ' always saved. Other documents are saved when m_sDocFilename differs from the
                ' previous entry. Example: A, A, B saves B at index 2 and A at index 0. Pages
                ' of one source document must be adjacent, or that document is saved more than
                ' once.
                For nPage As Integer = oPages.Count - 1 To 0 Step -1

                    ' get the latest xdoc since its already unloading when moving a page
                    ' to another xdoc.
                    oXDocInfo = m_oRootXFolder.GetDocInfoByGlobalIndex _
                        (oPages.Item(nPage).m_nGlobalDocIndex)
                    Dim bCancelUnload As Boolean = False

                    ' For performance we want to save the doc once at the point that
                    ' we reach the boundary of the source documents.
                    ' For the first page we always need to save first.
                    ' All other pages need to check for a change in the source doc and save then.
                    If nPage > 0 Then
                        If oPages.Item(nPage).m_sDocFilename <> oPages.Item(nPage - 1).m_sDocFilename Then
                            ' Raise event SaveXDocument
                            RaiseEvent SaveXDocument _
                                    (oXDocInfo)
                            RaiseEvent QueryUnloadXDocument _
                                (bCancelUnload, oXDocInfo)
                            ' Unloading is skipped whenever bCancelUnload is True after the
                            ' event.
                            If Not bCancelUnload Then
                                oXDocInfo.UnloadDocument()
                            End If
                        End If
                    Else
                        ' Raise event SaveXDocument
                        RaiseEvent SaveXDocument _
                                (oXDocInfo)
                        RaiseEvent QueryUnloadXDocument _
                            (bCancelUnload, oXDocInfo)
                        If Not bCancelUnload Then
                            oXDocInfo.UnloadDocument()
                        End If
                    End If
                Next

                ' Save the new xdoc
                InternalLog(LogLevels.Debug, "BatchEditing.CreateDocument", "Raise event save XDocument")
                ' The new document is saved after all source documents, and the root folder is
                ' saved last.
                RaiseEvent SaveXDocument _
                        (oNewXDocInfo)

                InternalLog(LogLevels.Debug, "BatchEditing.CreateDocument", "Raise event save root folder")
                RaiseEvent SaveRootXFolder _
                        (m_oRootXFolder)
            End If


        Catch ex As Exception
            InternalLog(LogLevels.Error, "BatchEditing.CreateDocument", $"Error: {ex.Message}")
            Throw
        Finally
            InternalLog(LogLevels.Debug, "BatchEditing.CreateDocument", "Set folder access permissions")
            ' Runs on success and on a rethrown exception, so the lifted permissions never
            ' outlive the call from here on.
            m_oRootXFolder.SetFolderAccessPermissions(lPermissions)

        End Try

        InternalLog(LogLevels.Debug, "BatchEditing.CreateDocument", "END   Create document")
        ' True is returned also when bSave is False and nothing was saved.
        Return True
    End Function

#End Region

#Region " Delete pages "

    ''' <summary>
    ''' Delete document pages from one document.
    ''' </summary>
    ''' <param name="nGlobalDocumentIndex">Global document index.</param>
    ''' <param name="nPageIndexes">Array of Page indexes.</param>
    ''' <param name="bValidate">If True, the validate document will raised; default False.</param>
    ''' <returns>Number of pages that were successfully deleted.</returns>
    Public Function DeletePages(ByVal nGlobalDocumentIndex As Integer, ByVal nPageIndexes As List(Of Integer), Optional ByVal bValidate As Boolean = False) As Integer
        ' Returns -1 when the document is missing or read-only. Otherwise it returns the
        ' number of pages deleted before the first failure or cancel, and 0 for an empty list.
        InternalLog(LogLevels.Debug, "BatchEditing.DeletePages", "START Delete pages")
        InternalCheckInitialization()

        Dim nCountDeletedPages As Integer = 0
        Dim bSuccess As Boolean
        Dim nCurrentPageIndex As Integer
        Dim oXDocInfo As CscXDocInfo = m_oRootXFolder.GetDocInfoByGlobalIndex(nGlobalDocumentIndex)
        If oXDocInfo Is Nothing Then
            Return -1
        End If

        If oXDocInfo.IsPageStructureReadOnly Then
            InternalLog(LogLevels.Error, "BatchEditing.DeletePages", "Error: Read only document operation not allowed")
            RaiseEvent UserError(My.Resources.clsBatchEditing_lng.Error_ReadOnlyDocumentOperationNotAllowed)
            Return -1
        End If
        For nPage = 0 To nPageIndexes.Count - 1
            ' Each deletion shifts the later pages down by one, so the index is reduced by the
            ' number already deleted. Example: [1, 3] deletes page 1, then page 2, which was
            ' page 3 before. This needs indexes in ascending order.
            nCurrentPageIndex = nPageIndexes.Item(nPage) - nCountDeletedPages
            ' When one page remains, DeletePage deletes the whole document instead.
            bSuccess = DeletePage(nGlobalDocumentIndex, nCurrentPageIndex, bValidate)
            If Not bSuccess Then
                ' Pages already deleted stay deleted. The count returned includes them.
                Exit For
            End If
            nCountDeletedPages += 1
        Next
        InternalLog(LogLevels.Info, "BatchEditing.DeletePages", $"Deleted pages count: {nCountDeletedPages}")
        InternalLog(LogLevels.Debug, "BatchEditing.DeletePages", "END   Delete pages")

        Return nCountDeletedPages
    End Function
    ''' <summary>
    ''' Delete document pages from one document.
    ''' </summary>
    ''' <param name="nGlobalDocumentIndex">Global document index.</param>
    ''' <param name="nPageIndex">Page index.</param>
    ''' <param name="bValidate">If True, the validate document will raised; default False.</param>
    ''' <returns>True if successful; False otherwise.</returns>
    Public Function DeletePage(ByVal nGlobalDocumentIndex As Integer, ByVal nPageIndex As Integer, Optional ByVal bValidate As Boolean = False) As Boolean

        ' Page indexes are zero-based; an index at or beyond PageCount returns False before
        ' any event.
        InternalLog(LogLevels.Debug, "BatchEditing.DeletePage", "START Delete page")

        InternalCheckInitialization()

        Dim bCancel As Boolean
        Dim lPermissions As UInt32

        Dim oXDocInfo As CscXDocInfo = m_oRootXFolder.GetDocInfoByGlobalIndex(nGlobalDocumentIndex)
        If oXDocInfo Is Nothing Then
            Return False
        End If

        If oXDocInfo.IsPageStructureReadOnly Then
            RaiseEvent UserError(My.Resources.clsBatchEditing_lng.Error_ReadOnlyDocumentOperationNotAllowed)
            Return False
        End If

        ' if last page then delete the document
        If oXDocInfo.PageCount = 1 AndAlso nPageIndex < 1 Then
            ' Last page of document, delete the document
            InternalLog(LogLevels.Debug, "BatchEditing.DeletePage", $"Delete the document with index: {nGlobalDocumentIndex}")
            Return DeleteDocument(nGlobalDocumentIndex, False)
        End If

        If nPageIndex >= oXDocInfo.PageCount Then
            Return False
        End If

        bCancel = False
        InternalLog(LogLevels.Debug, "BatchEditing.DeletePage", $"Raise event before delete page with index: {nPageIndex}")
        RaiseEvent BeforeDeletePage _
                    (oXDocInfo, nPageIndex, bCancel)
        If bCancel Then
            Return False
        End If

        InternalLog(LogLevels.Debug, "BatchEditing.DeletePage", "Calling project script event RaiseEventBeforeDeletePage")
        ' bCancel is shared, so a listener's cancel keeps the script event from running.
        RaiseEventBeforeDeletePage(oXDocInfo, nPageIndex, bCancel)

        If bCancel Then
            Return False
        End If

        ' Clear clipboard
        RaiseEvent ClearClipboard(eBatchOperation.Delete, ObjectType.Page)

        ' Captured just before lifting, and restored in Finally on success and on exception.
        lPermissions = m_oRootXFolder.GetFolderAccessPermissions
        InternalLog(LogLevels.Debug, "BatchEditing.DeletePage", "Set folder access permissions")
        m_oRootXFolder.SetFolderAccessPermissions(UInt32.MaxValue)

        Try
            InternalLog(LogLevels.Info, "BatchEditing.DeletePage", $"START Delete page with filename: {oXDocInfo.FileName}")
            m_oScriptBatch.DeletePage(oXDocInfo, nPageIndex)
            InternalLog(LogLevels.Info, "BatchEditing.DeletePage", $"END   Delete page with filename: {oXDocInfo.FileName}")

            ' Rename XDoc
            InternalLog(LogLevels.Debug, "BatchEditing.DeletePage", "Calling internal Rename Xdoc")
            InternalRenameXDoc(oXDocInfo, eBatchOperation.Delete, eInfo.Page)
            If bValidate Then
                InternalLog(LogLevels.Info, "BatchEditing.DeletePage", "START Internal validate document")
                InternalValidateDocument(m_oProject, oXDocInfo.XDocument)
                InternalLog(LogLevels.Info, "BatchEditing.DeletePage", "END   Internal validate document")
            End If

            InternalLog(LogLevels.Debug, "BatchEditing.DeletePage", "Raise event after delete page")
            RaiseEvent AfterDeletePage _
                     (oXDocInfo, nPageIndex)
            InternalLog(LogLevels.Debug, "BatchEditing.DeletePage", "Calling project script event RaiseEventAfterDeletePage")
            RaiseEventAfterDeletePage(oXDocInfo, nPageIndex)

            ' According the new design the script will only save with create/delete document
            InternalLog(LogLevels.Debug, "BatchEditing.DeletePage", "Save the document")
            ' The saves run inside Try, so permissions are still lifted for them.
            RaiseEvent SaveXDocument _
                    (oXDocInfo)

            InternalLog(LogLevels.Debug, "BatchEditing.DeletePage", "Save the root folder")
            RaiseEvent SaveRootXFolder _
                    (m_oRootXFolder)

        Catch ex As Exception
            InternalLog(LogLevels.Error, "BatchEditing.DeletePage", $"Error: {ex.Message}")
            Throw
        Finally
            InternalLog(LogLevels.Debug, "BatchEditing.DeletePage", "Set folder access permissions")
            m_oRootXFolder.SetFolderAccessPermissions(lPermissions)

        End Try

        InternalLog(LogLevels.Debug, "BatchEditing.DeletePage", "END   Delete page")

        Return True
    End Function
#End Region

End Class
