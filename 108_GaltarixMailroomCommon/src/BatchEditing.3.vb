Imports Galtarix.Mailroom.Logger
Imports Galtarix.Cascade.Project

Partial Public Class BatchEditing
    Implements IDisposable

#Region "Members"

#End Region

#Region "Events"

#End Region

#Region "Public methods"

    ''' <summary>
    ''' Copies one page within a document or into another one, addressed by global document indexes.
    ''' </summary>
    Public Function CopyPage(ByVal nGlobalDocumentIndex As Integer, ByVal nCopiedPageIndex As Integer, _
ByVal nToGlobalDocumentIndex As Integer, ByVal nToPageIndex As Integer, _
Optional ByVal bValidate As Boolean = False) As Boolean

        InternalLog(LogLevels.Debug, "BatchEditing.CopyPage", "START Copy page")

        'make sure we are ready to work
        InternalCheckInitialization()

        'log params
        Dim sFunction As String = "CopyPage(nGlobalDocumentIndex={0}, nCopiedPageIndex={1}, " & _
            "nToGlobalDocumentIndex={2}, nToPageIndex={3})"
        Dim sCall As String = String.Format(sFunction, nGlobalDocumentIndex, nCopiedPageIndex, _
            nToGlobalDocumentIndex, nToPageIndex)
        InternalLog(LogLevels.Debug, "BatchEditing.CopyPage", sCall)

        Dim oSrcXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo = m_oRootXFolder.GetDocInfoByGlobalIndex(nGlobalDocumentIndex)
        If oSrcXDocInfo Is Nothing Then
            Return (False)
        End If

        'test if XDocInfo can be modified
        If oSrcXDocInfo.IsPageStructureReadOnly Then
            RaiseEvent UserError(My.Resources.clsBatchEditing_lng.Error_ReadOnlyDocumentOperationNotAllowed)

            Return (False)
        End If

        Dim oDstXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo
        ' A copy inside one document reuses the source info, so both read-only checks look at the
        ' same object.
        If nGlobalDocumentIndex = nToGlobalDocumentIndex Then
            oDstXDocInfo = oSrcXDocInfo
        Else
            oDstXDocInfo = m_oRootXFolder.GetDocInfoByGlobalIndex(nToGlobalDocumentIndex)
        End If

        If oDstXDocInfo Is Nothing Then
            Return (False)
        End If

        'test if XDocInfo can be modified
        If oDstXDocInfo.IsPageStructureReadOnly Then
            RaiseEvent UserError(My.Resources.clsBatchEditing_lng.Error_ReadOnlyDocumentOperationNotAllowed)

            Return (False)
        End If

        If nCopiedPageIndex >= oSrcXDocInfo.PageCount Then
            InternalLog(LogLevels.Debug, "BatchEditing.CopyPage", "Error: nPageIndex >= oSrcXDocInfo.PageCount")

            Return (False)
        End If

        Dim bCancel As Boolean = False

        'raise event
        InternalLog(LogLevels.Debug, "BatchEditing.CopyPage", String.Format("Raise event BeforeCopyPage from document: {0} to document {1}", oSrcXDocInfo.FileName, oDstXDocInfo.FileName))
        ' The UI event fires first and the project script hook second; either can cancel.
        ' Cancelling happens before permissions are touched, so nothing needs restoring.
        RaiseEvent BeforeCopyPage(oDstXDocInfo, nToPageIndex, oSrcXDocInfo, nCopiedPageIndex, bCancel)
        If bCancel = True Then
            Return (False)
        End If

        InternalLog(LogLevels.Debug, "BatchEditing.CopyPage", "Call project script event: RaiseEventBeforeCopyPage")
        RaiseEventBeforeCopyPage(oDstXDocInfo, nToPageIndex, oSrcXDocInfo, nCopiedPageIndex, bCancel)
        If bCancel = True Then
            Return (False)
        End If

        'raise event
        RaiseEvent ClearClipboard(eBatchOperation.Copy, ObjectType.Page)

        InternalLog(LogLevels.Debug, "BatchEditing.CopyPage", String.Format("Get folder access permission for: {0}", m_oRootXFolder.FileName))
        ' The old permissions are saved before all bits are opened. The Finally block puts them
        ' back on success and on exception alike.
        Dim nFolderAccessOld As UInteger = m_oRootXFolder.GetFolderAccessPermissions()
        InternalLog(LogLevels.Debug, "BatchEditing.CopyPage", String.Format("Set folder access permission for: {0}", m_oRootXFolder.FileName))
        m_oRootXFolder.SetFolderAccessPermissions(UInteger.MaxValue)
        Try
            Dim sSrcXDocInfoFileName = oSrcXDocInfo.FileName
            Dim sDstXDocInfoFileName = oDstXDocInfo.FileName
            ' The branch is chosen by comparing file names, not indexes. The same document uses
            ' CopyPage and different documents use CopyPageTo.
            If sSrcXDocInfoFileName = sDstXDocInfoFileName Then
                InternalLog(LogLevels.Info, "BatchEditing.CopyPage", String.Format("START Copy page: {0}", oSrcXDocInfo.FileName))
                m_oScriptBatch.CopyPage(oSrcXDocInfo, nCopiedPageIndex, nToPageIndex)
                InternalLog(LogLevels.Info, "BatchEditing.CopyPage", String.Format("END   Copy page: {0}", oSrcXDocInfo.FileName))
            Else

                InternalLog(LogLevels.Info, "BatchEditing.CopyPage", String.Format("START Copy page: {0} to {1}", oSrcXDocInfo.FileName, oDstXDocInfo.FileName))
                m_oScriptBatch.CopyPageTo(oSrcXDocInfo, nCopiedPageIndex, oDstXDocInfo, nToPageIndex)
                InternalLog(LogLevels.Info, "BatchEditing.CopyPage", String.Format("END   Copy page: {0} to {1}", oSrcXDocInfo.FileName, oDstXDocInfo.FileName))
            End If

            'validate
            'the callers option to validate
            If bValidate Then
                InternalLog(LogLevels.Debug, "BatchEditing.CopyPage", "Internal validate document")
                ' Only the target document is validated. The source is left as it is.
                InternalValidateDocument(m_oProject, oDstXDocInfo.XDocument)
            End If

            Try
                InternalLog(LogLevels.Debug, "BatchEditing.CopyPage", String.Format("Raise event after copy page"))
                'raise the event
                RaiseEvent AfterCopyPage(oDstXDocInfo, nToPageIndex, oSrcXDocInfo, nCopiedPageIndex)
            Catch e As Exception
                'possible state: one page copied, the other not copied by script execution
                InternalLog(LogLevels.Warning, "BatchEditing.CopyPage", "Undo the operations")

                InternalLog(LogLevels.Warning, "BatchEditing.CopyPage", "START Delete page")
                ' Undoes only the inserted page at nToPageIndex. The rethrow then skips
                ' SaveXDocument and SaveRootXFolder.
                m_oScriptBatch.DeletePage(oDstXDocInfo, nToPageIndex)
                InternalLog(LogLevels.Warning, "BatchEditing.CopyPage", "END   Delete page")

                Throw 'must re-throw to avoid autosaving an inconsistent batch

            End Try

            InternalLog(LogLevels.Debug, "BatchEditing.CopyPage", "Call project script event RaiseEventAfterCopyPage")
            ' The script hook runs outside the inner Try. If it fails, the copied page stays in
            ' place, but the outer Catch rethrows and nothing is saved.
            RaiseEventAfterCopyPage(oDstXDocInfo, nToPageIndex, oSrcXDocInfo, nCopiedPageIndex)

            'the case when a new first page is added to the document
            If nToPageIndex = 0 Then
                'the first page of the target document changed - need to rename the XDocument and notify upper layers
                InternalLog(LogLevels.Debug, "BatchEditing.CopyPage", "Internal rename XDoc")
                InternalRenameXDoc(oDstXDocInfo, eBatchOperation.Copy, eInfo.PageGetsFirst)

                'the name of the xdocument changed so upper layers need to know
                InternalLog(LogLevels.Debug, "BatchEditing.CopyPage", String.Format("Save XDocument: {0}; PageIndex=0", oDstXDocInfo.FileName))
                RaiseEvent SaveXDocument(oDstXDocInfo)

                ' sDstXDocInfoFileName was read before the rename, so this logs the document's
                ' previous name.
                sFunction = "XDocument renamed (first page of target document changed): " & sDstXDocInfoFileName
                InternalLog(LogLevels.Debug, "BatchView.OnMovePage", sFunction)
            Else
                InternalLog(LogLevels.Debug, "BatchEditing.CopyPage", String.Format("Save XDocument: {0}", oDstXDocInfo.FileName))
                RaiseEvent SaveXDocument(oDstXDocInfo)
            End If

            'the batch was successfully modified so if RecoveryLists is enabled, save the batch
            InternalLog(LogLevels.Debug, "BatchEditing.CopyPage", String.Format("Save root folder: {0}", m_oRootXFolder.FileName))
            ' The root folder is saved only after the copy, events, hooks and document save all
            ' succeed.
            RaiseEvent SaveRootXFolder(m_oRootXFolder)

        Catch ex As Exception
            InternalLog(LogLevels.Error, "BatchEditing.CopyPage", String.Format("Error: {0}", ex.Message))

            Throw

        Finally

            'restore old folder permissions
            InternalLog(LogLevels.Error, "BatchEditing.CopyPage", "Set folder access permissions")
            m_oRootXFolder.SetFolderAccessPermissions(nFolderAccessOld)

        End Try

        InternalLog(LogLevels.Debug, "BatchEditing.CopyPage", "END   Copy page")

        ' Lookup failures, read-only documents, an out-of-range source page and cancellation
        ' return False. Exceptions are rethrown, not turned into False.
        Return (True)
    End Function

    Public Function CopyPageToNewDocument(ByVal globalDocumentIndex As Integer, ByVal copiedPageIndex As Integer, _
        ByVal toGlobalFolderIndex As Integer, ByVal toDocIndexInFolder As Integer, _
        Optional ByVal validate As Boolean = False) As Boolean

        InternalLog(LogLevels.Debug, "BatchEditing.CopyPageToNewDocument", "START Copy page to new document")

        'make sure we are ready to work
        InternalCheckInitialization()

        'log params
        Dim sFunction As String = "CopyPageToNewDocument(globalDocumentIndex={0}, copiedPageIndex={1}, " & _
            "toGlobalFolderIndex={2}, toDocIndexInFolder={3})"
        Dim sCall As String = String.Format(sFunction, globalDocumentIndex, copiedPageIndex, toGlobalFolderIndex, toDocIndexInFolder)
        InternalLog(LogLevels.Debug, "BatchEditing.CopyPage", sCall)

        Dim srcXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo = m_oRootXFolder.GetDocInfoByGlobalIndex(globalDocumentIndex)
        If srcXDocInfo Is Nothing Then
            Return (False)
        End If

        'test if XDocInfo can be modified
        If srcXDocInfo.IsPageStructureReadOnly Then
            RaiseEvent UserError(My.Resources.clsBatchEditing_lng.Error_ReadOnlyDocumentOperationNotAllowed)

            Return (False)
        End If

        If copiedPageIndex >= srcXDocInfo.PageCount Then
            InternalLog(LogLevels.Debug, "BatchEditing.CopyPageToNewDocument", "Error: copiedPageIndex >= srcXDocInfo.PageCount")

            Return (False)
        End If

        Dim targetXFolder As Galtarix.Cascade.XDoc.CscXFolder
        ' A folder index of -1 means the root folder itself.
        If toGlobalFolderIndex = -1 Then
            targetXFolder = m_oRootXFolder
        Else
            targetXFolder = m_oRootXFolder.GetFolderByGlobalIndex(toGlobalFolderIndex)
        End If

        If targetXFolder Is Nothing Then
            Return (False)
        End If

        ' An index equal to DocInfos.Count is allowed and appends the new document at the end.
        If toDocIndexInFolder > targetXFolder.DocInfos.Count Or toDocIndexInFolder < 0 Then
            InternalLog(LogLevels.Debug, "BatchEditing.CopyPageToNewDocument", "Error: toDocIndexInFolder > targetXFolder.DocInfos.Count Or toDocIndexInFolder < 0")

            Return (False)
        End If

        InternalLog(LogLevels.Debug, "BatchEditing.CopyPageToNewDocument", "Internal get default class result")
        ' The default class is fetched before the events so it can be passed to the script hook
        ' below.
        Dim defaultClassResult As String = InternalGetDefaultClsResult()

        Dim cancel As Boolean = False

        InternalLog(LogLevels.Debug, "BatchEditing.CopyPageToNewDocument", "Raise event BeforeCopyPageToNewDocument")
        RaiseEvent BeforeCopyPageToNewDocument(srcXDocInfo, copiedPageIndex, targetXFolder, toDocIndexInFolder, cancel)
        If cancel = True Then
            Return (False)
        End If

        InternalLog(LogLevels.Debug, "BatchEditing.CopyPageToNewDocument", "Call project script event RaiseEventBeforeCopyPageToNewDocument")
        RaiseEventBeforeCopyPageToNewDocument(srcXDocInfo, copiedPageIndex, defaultClassResult, cancel)
        If cancel = True Then
            Return (False)
        End If

        'modify folder permissions to allow operation
        'disable access permission for the folders
        Dim nFolderAccessOld As UInteger = m_oRootXFolder.GetFolderAccessPermissions()
        m_oRootXFolder.SetFolderAccessPermissions(UInteger.MaxValue)

        Try
            InternalLog(LogLevels.Info, "BatchEditing.CopyPageToNewDocument", String.Format("START Copy page to new document to folder: {0}", targetXFolder.FileName))
            m_oScriptBatch.CopyPageToNewDocumentTo(srcXDocInfo, copiedPageIndex, targetXFolder, toDocIndexInFolder)
            InternalLog(LogLevels.Info, "BatchEditing.CopyPageToNewDocument", String.Format("END   Copy page to new document to folder: {0}", targetXFolder.FileName))

            'get the new copied page-doc
            Dim newXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo = targetXFolder.DocInfos.ItemByIndex(toDocIndexInFolder)
            'mark document as invalid (when script NewDocument or NewDocID does not set the params)
            InternalLog(LogLevels.Debug, "BatchEditing.CopyPageToNewDocument", String.Format("Mark document {0} as invalid", newXDocInfo.FileName))
            ' The document is marked invalid unconditionally. Classification or validation below
            ' may set it otherwise.
            newXDocInfo.MarkDocumentAsInvalid("")

            'set the xdocument filename
            'First of all, generate the xdoc filename because that will be also the batch id
            Dim sFileName As String = srcXDocInfo.ImageFilename(copiedPageIndex) 'filepath
            ' The extension of the image path is swapped for "xdc", e.g. "scan01.tif"
            ' gives "scan01.xdc", whatever the length of the original extension.
            sFileName = System.IO.Path.ChangeExtension(sFileName, "xdc")
            InternalLog(LogLevels.Debug, "BatchEditing.CopyPageToNewDocument", String.Format("Create new XDocument with filename: {0}", sFileName))
            'raise the event when this generated
            'this is important to be additionally raised here where the batchid is generated.
            'otherwise the CreatingNewXDocument event would be raised with null reference
            'because the batchid is not assigned.
            'Also a null reference exception will be raised because MoveDocument event is also raised before this one
            RaiseEvent CreatingNewXDocument(sFileName)

            Dim xDocument As Galtarix.Cascade.XDoc.CscXDocument = newXDocInfo.XDocument
            xDocument.FileName = sFileName

            'perform the classification operation
            'this function will fill the class_result structure recursively at the doc level
            If Len(defaultClassResult) > 0 Then
                InternalLog(LogLevels.Debug, "BatchEditing.CopyPageToNewDocument", String.Format("Calling internal classify document for: {0}", defaultClassResult))
                InternalClassifyDocument(defaultClassResult, newXDocInfo, "CopyPageToNewDocument", validate)
            ElseIf validate = True Then
                'the caller requested the recognition but no class was specified to start recognize file
                'so just simply validate the document

                InternalLog(LogLevels.Debug, "BatchEditing.CopyPageToNewDocument", String.Format("START internal Validate document"))

                'perform the validation
                InternalValidateDocument(m_oProject, xDocument)

                InternalLog(LogLevels.Debug, "BatchEditing.CopyPageToNewDocument", String.Format("END   Internal Validate document"))
            End If

            Try
                InternalLog(LogLevels.Debug, "BatchEditing.CopyPageToNewDocument", String.Format("Raise event AfterCopyPageToNewDocument for index: {0}", copiedPageIndex))

                'raise the event
                RaiseEvent AfterCopyPageToNewDocument(srcXDocInfo, copiedPageIndex, newXDocInfo)
            Catch e As Exception
                'possible state: one page copied, the other not copied by script execution
                InternalLog(LogLevels.Debug, "BatchEditing.CopyPageToNewDocument", String.Format("START Delete document at index: {0}", toDocIndexInFolder))
                ' The rollback removes the whole new document at its insertion index, not just a
                ' page.
                m_oScriptBatch.DeleteDocument(targetXFolder, toDocIndexInFolder)
                InternalLog(LogLevels.Debug, "BatchEditing.CopyPageToNewDocument", String.Format("END   Delete document at index: {0}", toDocIndexInFolder))

                Throw 'must re-throw to avoid autosaving an inconsistent batch

            End Try

            InternalLog(LogLevels.Debug, "BatchEditing.CopyPageToNewDocument", String.Format("Raise project script event AfterCopyPageToNewDocument for index: {0}", copiedPageIndex))
            RaiseEventAfterCopyPageToNewDocument(srcXDocInfo, copiedPageIndex, newXDocInfo)

            'added param: the XDoc filename changed
            InternalLog(LogLevels.Debug, "BatchEditing.CopyPageToNewDocument", String.Format("Save XDocument"))
            RaiseEvent SaveXDocument(newXDocInfo)

            'the batch was successfully modified save the folder
            InternalLog(LogLevels.Debug, "BatchEditing.CopyPageToNewDocument", String.Format("Save XRootFolder"))
            RaiseEvent SaveRootXFolder(m_oRootXFolder)

        Catch ex As Exception
            InternalLog(LogLevels.Error, "BatchEditing.CopyPageToNewDocument", String.Format("Error: {0}", ex.Message))

            Throw

        Finally

            'restore old folder permissions
            InternalLog(LogLevels.Debug, "BatchEditing.CopyPageToNewDocument", String.Format("Save Folder Access Permissions for index: {0}", nFolderAccessOld))
            ' This runs on every path after the permissions were raised, including a rethrown
            ' failure.
            m_oRootXFolder.SetFolderAccessPermissions(nFolderAccessOld)

        End Try

        InternalLog(LogLevels.Debug, "BatchEditing.CopyPageToNewDocument", "END   Copy page to new document")
        Return (True)
    End Function

    ''' <summary>
    ''' Moves the listed pages one at a time and returns how many were moved. It returns 0 when
    ''' either document has a read-only page structure. nFromPageIndexes is rewritten in place as
    ''' indexes shift, so the caller's list changes.
    ''' </summary>
    Public Function MovePages(ByVal nFromDocIndex As Integer, ByVal nFromPageIndexes As List(Of Integer), _
    ByVal nToDocIndex As Integer, ByVal nToPageIndex As Integer, Optional ByVal bValidate As Boolean = False) As Integer

        InternalLog(LogLevels.Debug, "BatchEditing.MovePages", String.Format("START Move pages"))
        InternalCheckInitialization()

        Dim nMovedPageCount As Integer = 0
        Dim oSrcXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo = m_oRootXFolder.GetDocInfoByGlobalIndex(nFromDocIndex)

        'test if XDocInfo can be modified
        If oSrcXDocInfo.IsPageStructureReadOnly Then
            ' The user sees an error and nothing is moved. Both documents must allow
            ' page-structure changes before any page moves.
            RaiseEvent UserError(My.Resources.clsBatchEditing_lng.Error_ReadOnlyDocumentOperationNotAllowed)

            Return (0)
        End If

        Dim oDstXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo = m_oRootXFolder.GetDocInfoByGlobalIndex(nToDocIndex)
        If oDstXDocInfo.IsPageStructureReadOnly Then
            RaiseEvent UserError(My.Resources.clsBatchEditing_lng.Error_ReadOnlyDocumentOperationNotAllowed)

            Return (0)
        End If

        'can be multiple elements
        If nFromDocIndex = nToDocIndex Then
            'INTRA - DOCUMENT
            InternalLog(LogLevels.Debug, "BatchEditing.MovePages", String.Format("START moving Pages inside the document for PageCount: {0}", nFromPageIndexes.Count))
            Dim nNewPageToIndex As Integer = 0
            Dim nCheckToPageIndex As Integer = nToPageIndex
            Dim bError As Boolean = False
            For nFromPageIndex As Integer = 0 To nFromPageIndexes.Count - 1
                Dim nFromPageIndexFor As Integer = nFromPageIndexes(nFromPageIndex)
                If nToPageIndex < nFromPageIndexFor Then
                    ' Pages taken from after the target are stacked after the original target, one
                    ' slot further each time. Example: moving {4, 6} to 1 puts page 4 at 1, then
                    ' page 6 at 1 + 1 = 2, so they keep their order. When the target is not below
                    ' the source, the previous target is reused.
                    nToPageIndex = nCheckToPageIndex + nNewPageToIndex
                End If

                'perform the batch edit operation
                Dim bMoveSuccess As Boolean = MovePage(nFromDocIndex, nFromPageIndexFor, nToDocIndex, nToPageIndex, bError, bValidate)
                ' A page that is not moved and does not set bError is skipped and the loop goes
                ' on. When bError comes back True, the loop stops and the count so far is
                ' returned.
                If bMoveSuccess = True Then
                    nMovedPageCount += 1

                    'update now the other indexes that comes next according to the moved page result
                    For i As Integer = nFromPageIndex + 1 To nFromPageIndexes.Count - 1
                        'when the page is moved to a position bigger than this index, the other ones are shifted left, update the value
                        If nToPageIndex > nFromPageIndexes(i) Then
                            nFromPageIndexes(i) -= 1
                        End If
                    Next
                    ' Only a page that came from beyond the target raises the offset. A page moved
                    ' forward from before the target does not, because the pages after it shift
                    ' down instead.
                    If nFromPageIndexFor > nToPageIndex Then
                        nNewPageToIndex += 1
                    End If
                ElseIf bError Then
                    'false because of an unhandled error
                    Exit For
                End If
            Next
        Else
            'MULTI - DOCUMENT
            InternalLog(LogLevels.Debug, "BatchEditing.MovePages", String.Format("START moving Pages to a different document for PageCount: {0}", nFromPageIndexes.Count))
            Dim bError As Boolean = False
            For nFromPageIndex As Integer = 0 To nFromPageIndexes.Count - 1
                'perform the batch edit operation
                Dim nFromPageIndexFor As Integer = nFromPageIndexes(nFromPageIndex)
                ' Adding nMovedPageCount places each moved page right after the previous one in
                ' the target. Per-page validation is always off in this branch, whatever bValidate
                ' says.
                Dim bMoveSuccess As Boolean = MovePage(nFromDocIndex, nFromPageIndexFor, nToDocIndex, nToPageIndex + nMovedPageCount, bError, False)
                If bMoveSuccess = True Then
                    nMovedPageCount += 1

                    'update now the other indexes that comes next according to the moved page result
                    For i As Integer = nFromPageIndex + 1 To nFromPageIndexes.Count - 1
                        'the fromDocIndex is the same where one page was moved
                        nFromPageIndexes(i) -= 1
                    Next
                ElseIf bError Then
                    'false because of an unhandled error
                    Exit For
                End If
            Next
        End If

        InternalLog(LogLevels.Debug, "BatchEditing.MovePages", String.Format("Return moved PageCount: {0}", nMovedPageCount))
        InternalLog(LogLevels.Debug, "BatchEditing.MovePages", String.Format("END   Move pages"))

        Return (nMovedPageCount)
    End Function

#End Region

End Class
