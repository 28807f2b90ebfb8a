' Brings the Capture-side batch (MailroomDocument, MailroomFolder and MailroomPage objects) back
' in line with the XRoot folder after XRoot has been changed, guided by the flags in a
' ModifiedInfo. When the document structure changed, it drops Capture pages whose images XRoot no
' longer references and gives duplicated images their own copies. It then creates or reuses a
' Capture document for each XDoc by __DOCGUID and puts pages into XDoc order. After that it
' deletes unreferenced .xdc files and renames XDoc files after their first image. When the batch
' structure changed, the Capture folder tree is rebuilt from XRoot; otherwise existing folders are
' only relinked. Finally each remaining document is rebound to its XDocInfo and takes over fields,
' form type, validity and rejection state from XValues, before folder fields, validation,
' priority, saving and the flag reset.
Imports System.IO
Imports Galtarix.AC7.BatchData
Imports Galtarix.AC7.BatchDef
Imports Galtarix.AC7.Mailroom.Common
Imports Galtarix.AC7.Mailroom.Common.Global
Imports Galtarix.Mailroom.Common
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.PDFDocument
Imports Galtarix.Cascade.XDoc
Imports Galtarix.OEM
Imports Galtarix.Mailroom.NewSamples

Partial Public Class MailroomBatch
    Inherits ACBatch

    ''' <summary>
    ''' Returns True only when this call created or deleted a Capture document or renamed an XDoc
    ''' file. bBatchOpenedEvent changes how a new document without a GUID is flagged, and it skips
    ''' saving the form type.
    ''' </summary>
    Public Function SynchronizeXRootFolderToKCBatch(ByVal oModifiedInfo As ModifiedInfo, Optional ByVal bBatchOpenedEvent As Boolean = False) As Boolean
        SynchronizeXRootFolderToKCBatch = False
        ' Validity is taken before any change, so that at the end the batch is validated only when
        ' this synchronisation turned a valid root invalid.
        Dim bTmpXRootFolderValid As Boolean = m_oXRootFolder.Valid

        Dim oNow As Date
        Dim sTmp As String
        Dim oTotalDocIDs As SortedList(Of String, String)
        Dim oTotalNewDocIDs As SortedList(Of String, String)
        Dim iCount As Integer
        Dim iPageCount As Integer
        Dim iPage As Integer
        Dim sImageFilename As String
        Dim oXDoc As Galtarix.Cascade.XDoc.CscXDocument
        Dim oMailDoc As MailroomDocument
        Dim j As Integer
        Dim sGuid As String
        Dim bModified As Boolean
        Dim iPriority As Integer
        Dim sNewXDocFilename As String
        Dim sDocFilename As String
        Dim oDoc As Galtarix.Cascade.XDoc.CscXDocInfo
        Dim oXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo
        Dim iCntPages As Integer
        Dim sNewFilename As String
        Dim oParentFolder As MailroomFolder
        Dim oXDocData2 As DBLiteOpt.ACDataElement
        Dim oXDocData3 As DBLiteOpt.ACDataElement
        Dim oMovedDoc As MailroomDocument
        Dim k As Integer
        Dim m As Integer
        Dim oMoveDoc As MailroomDocument
        Dim iMovePageIndex As Integer = 0
        Dim oMovePage As MailroomPage
        Dim oXDocFileInfo As IO.FileInfo
        Dim oPagesFileInfo As IO.FileInfo
        Dim n As Integer

        Dim sFilenameToDelete As String

        Dim sSourceFiles() As String
        Dim sSourceFilesByDoc As SortedList(Of String, String)
        Dim oDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo
        Dim iPages As Integer
        Dim sOllFilename As String
        Dim sNewOllFilename As String
        Dim oCacheFolder As MailroomFolder
        Dim oLoopFolder As MailroomFolder
        Dim oMoveFolder As Galtarix.Cascade.XDoc.CscXFolder
        Dim sACFolderClass As String
        Dim sGUID3 As String
        Dim oCacheMovedFolder As MailroomFolder
        Dim sMovedFolderGuid As String
        Dim oMoveXDoc As MailroomDocument
        Dim oXDocInfo2 As Galtarix.Cascade.XDoc.CscXDocInfo
        Dim sStatus As String

        sTmp = String.Format("BatchStructureModified: {0}, DocumentClassChanged: {1}, DocumentFieldsModified: {2}, DocumentsStructureModified: {3}, FolderFieldsModified: {4}", oModifiedInfo.BatchStructureModified, oModifiedInfo.DocumentClassChanged, oModifiedInfo.DocumentFieldsModified, oModifiedInfo.DocumentsStructureModified, oModifiedInfo.FolderFieldsModified)
        RaiseEvent LogDebug(ErrorTypes.MethodTraceInfo, "SynchronizeXRootFolderToKCBatch", sTmp)
        ' Start time for the duration written to the debug log at the end.
        oNow = Now

        If oModifiedInfo.DocumentsStructureModified Then
            'Remove document pages

            oTotalDocIDs = New SortedList(Of String, String)
            ' Builds the set of image files that XRoot references, keyed in lower case so that
            ' later lookups ignore case. A document with a read-only page structure contributes
            ' only its first image.
            For iCount = 0 To m_oXRootFolder.GetTotalDocumentCount() - 1 Step 1
                Dim oXInfo As Galtarix.Cascade.XDoc.CscXDocInfo = Nothing
                oXInfo = m_oXRootFolder.GetDocInfoByGlobalIndex(iCount)
                iPageCount = oXInfo.PageCount()
                If oXInfo.IsPageStructureReadOnly Then
                    iPageCount = 1
                End If
                For iPage = 0 To iPageCount - 1 Step 1
                    sImageFilename = oXInfo.ImageFilename(iPage)
                    ' An image shared by several XDocs is stored once, so Add never meets a
                    ' duplicate key.
                    If Not (oTotalDocIDs.ContainsKey(sImageFilename.ToLower)) Then
                        oTotalDocIDs.Add(sImageFilename.ToLower, sImageFilename)
                    End If
                Next iPage
            Next iCount

            oTotalNewDocIDs = New SortedList(Of String, String)
            ' ImageFilenames keys are looked up as they stand, while the keys here are lower case.
            ' Any entry not found is an image that the Capture batch holds but XRoot no longer
            ' references.
            For iCount = 0 To ImageFilenames.Count - 1 Step 1
                If Not (oTotalDocIDs.ContainsKey(ImageFilenames.Keys(iCount))) Then
                    oTotalNewDocIDs.Add(ImageFilenames.Keys(iCount), ImageFilenames.Values(iCount))
                End If
            Next iCount

            If (oTotalNewDocIDs.Count > 0) Then
                ' Documents are 1-based and pages are walked from last to first, so deleting page
                ' j does not shift pages that are still to be checked. A document left with no
                ' pages is deleted, and the result becomes True.
                For iCount = 1 To TotalACDocumentCount Step 1
                    oMailDoc = GetIndexedACDocument(iCount)
                    bModified = False
                    For j = oMailDoc.PageCount To 1 Step -1
                        sImageFilename = oMailDoc.Page(j).ImageFilename
                        If (oTotalNewDocIDs.ContainsKey(sImageFilename.ToLower)) Then
                            oMailDoc.DeletePage(j)
                            bModified = True
                        End If
                    Next j
                    If (bModified) Then
                        If (oMailDoc.PageCount > 0) Then
                            oMailDoc.Refresh()
                        Else
                            SynchronizeXRootFolderToKCBatch = True
                            oMailDoc.Delete()
                        End If
                    End If
                Next iCount
            End If

            '-----------

            'Add multi-page documents

            oTotalDocIDs = New SortedList(Of String, String)
            ' Second pass: an image file met a second time in XRoot means two XDoc pages share one
            ' file. The repeated occurrence gets its own image file below.
            For iCount = 0 To m_oXRootFolder.GetTotalDocumentCount() - 1 Step 1
                oMailDoc = Nothing
                oXDocInfo = m_oXRootFolder.GetDocInfoByGlobalIndex(iCount)
                oMailDoc = GetMailroomDocByGUID(CType(oXDocInfo.XValues, Galtarix.Cascade.XDoc.ICscXValues).Item("__DOCGUID"))
                ' Reset per document, so the save and unload after the page loop only run for
                ' documents where a shared image was found.
                oXDoc = Nothing
                iPageCount = oXDocInfo.PageCount
                If oXDocInfo.IsPageStructureReadOnly Then
                    iPageCount = 1
                End If
                For iPage = 0 To iPageCount - 1 Step 1
                    sImageFilename = oXDocInfo.ImageFilename(iPage)
                    If Not (oTotalDocIDs.ContainsKey(sImageFilename.ToLower)) Then
                        oTotalDocIDs.Add(sImageFilename.ToLower, sImageFilename)
                    Else
                        oXDoc = HAFileOperations.HA_LoadXDocFromXDocInfo(oXDocInfo)

                        Dim sNewFilenameX2 As String = sImageFilename
                        Dim oMailPageX2 As MailroomPage
                        If (Not (oMailDoc Is Nothing)) Then
                            ' The rendered page image is added under the same file name at 1-based
                            ' position iPage + 1 of the Capture document with this __DOCGUID.
                            ' Without such a document, a loose page is added with position -1.
                            oMailDoc.AddPage(CType(CType(CType(oXDoc.CDoc, Galtarix.Cascade.XDoc.ICscCDocument).Pages, Galtarix.Cascade.XDoc.ICscCDocPages).ItemByIndex(iPage), ICscCDocPage).GetImage(), sNewFilenameX2, iPage + 1)
                            oMailPageX2 = CType(oMailDoc.Page(iPage + 1), MailroomPage)
                        Else
                            oMailPageX2 = CType(AddPage(sNewFilenameX2, -1), MailroomPage)
                        End If

                        'Update CDoc page
                        Dim iCntPagesX2 As Integer = CType(CType(CType(oXDoc.CDoc, Galtarix.Cascade.XDoc.ICscCDocument).Pages, Galtarix.Cascade.XDoc.ICscCDocPages).ItemByIndex(iPage), ICscCDocPage).IndexOfSourceFile

                        ' With a read-only page structure, every XDoc page is pointed at the
                        ' page's original file as PDF, with XDoc page n taken from page n of that
                        ' file. Otherwise only this page is pointed at the new TIFF, page 0 of
                        ' that file. The value read into iCntPagesX2 just before is replaced by
                        ' the loop counter.
                        If (oXDocInfo.IsPageStructureReadOnly) Then
                            Dim oPageFileInfoX2 As IO.FileInfo = New IO.FileInfo(oMailPageX2.OriginalImageFilename)
                            For iCntPagesX2 = 0 To oXDocInfo.PageCount - 1 Step 1
                                oXDoc.ReplacePageSourceFile(oPageFileInfoX2.FullName, "PDF", iCntPagesX2, iCntPagesX2)
                            Next iCntPagesX2
                        Else
                            Dim oPageFileInfoX2 As IO.FileInfo = New IO.FileInfo(oMailPageX2.ImageFilename)
                            oXDoc.ReplacePageSourceFile(oPageFileInfoX2.FullName, "TIFF", iPage, 0)
                        End If

                    End If
                Next iPage
                ' The changed XDoc is saved and unloaded before the next document is loaded, and
                ' the Capture document is refreshed so it reflects the new page files.
                If Not (oXDoc Is Nothing) Then
                    HAFileOperations.HA_SaveXDocToFile(oXDoc)
                    oXDocInfo.UnloadDocument()
                    If Not (oMailDoc Is Nothing) Then
                        oMailDoc.Refresh()
                    End If
                End If
            Next iCount

            '------------

            'Check for documents in XRoot, which were added to AC documents
            oTotalDocIDs = New SortedList(Of String, String)
            ' Third pass. The first XDoc carrying a given __DOCGUID keeps the existing Capture
            ' document; an XDoc without the value or with an already seen one gets a new Capture
            ' document. Example: two XDocs both tagged "A" — the first maps to the existing
            ' document and the second gets a new one that takes over A's flags.
            For iCount = 0 To m_oXRootFolder.GetTotalDocumentCount() - 1 Step 1
                oDoc = CType(m_oXRootFolder.GetDocInfoByGlobalIndex(iCount), Galtarix.Cascade.XDoc.CscXDocInfo)
                sGuid = String.Empty
                Dim bDocCreated As Boolean

                'If __DOCGUID does not exist or is used twice, a new document object has to be created
                If (Not oDoc.XValues.ItemExists("__DOCGUID")) Then
                    bDocCreated = True
                Else
                    sGuid = oDoc.XValues.Item("__DOCGUID")
                    If oTotalDocIDs.ContainsKey(sGuid) Then
                        bDocCreated = True
                    Else
                        oTotalDocIDs.Add(sGuid, sGuid)
                        bDocCreated = False
                    End If
                End If

                If bDocCreated = True Then
                    SynchronizeXRootFolderToKCBatch = True
                    oParentFolder = Nothing
                    ' Placement of the new document: an XDoc in the root goes to the batch level,
                    ' one in a folder with a known __FLDGUID goes into that Capture folder, and
                    ' one whose folder is unknown falls back to the batch level.
                    If CType(oDoc.ParentFolder, Galtarix.Cascade.XDoc.ICscXFolder).IsRootFolder Then
                        oXDocData2 = CreateDocumentElement()
                        oMailDoc = CType(AddDocumentElement(oXDocData2, Nothing, -1), MailroomDocument)
                    Else
                        oParentFolder = GetMailroomFolderByGUID(CType(oDoc.ParentFolder, Galtarix.Cascade.XDoc.ICscXFolder).XValues.Item("__FLDGUID"))
                        If (oParentFolder Is Nothing) Then
                            oXDocData3 = CreateDocumentElement()
                            oMailDoc = CType(AddDocumentElement(oXDocData3, Nothing, -1), MailroomDocument)
                        Else
                            oMailDoc = CType(oParentFolder.AddDocument, MailroomDocument)
                        End If
                    End If
                    If (oMailDoc Is Nothing) Then
                        ' The cursor is reset to the default so it is not left in a wait state
                        ' while the failure is logged.
                        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
                        RaiseEvent LogEvent(ErrorTypes.MethodCallFailed, "SynchronizeXRootFolderToKCBatch", "Error_NoDocumentCreated")
                    Else
                        ' A non-empty sGuid means this XDoc duplicates an existing document. The
                        ' new one copies the classification, extraction and separation flags from
                        ' the document that still owns that GUID.
                        If sGuid.Length > 0 Then
                            oMovedDoc = GetMailroomDocByGUID(sGuid)
                            oMailDoc.IsClassified = oMovedDoc.IsClassified
                            oMailDoc.IsExtracted = oMovedDoc.IsExtracted
                            oMailDoc.ToSeparate = oMovedDoc.ToSeparate
                        Else
                            ' A document without a GUID on a server module counts as classified
                            ' unless this is the batch-opened event. It counts as extracted on the
                            ' second server, or on the first server when FirstServerDoesExtraction
                            ' is set. On the batch-opened event it is instead marked for
                            ' separation, when separation is active and this is script execution
                            ' instance 1.
                            If m_bIsModuleServer Then
                                'It represents a document created with Batch Classify and Extract functions
                                ' and with AC Actions executed on the batch
                                If bBatchOpenedEvent = False Then
                                    oMailDoc.IsClassified = True
                                    If m_ModuleType = eModuleType.ModuleTypeServer1 And FirstServerDoesExtraction Then
                                        oMailDoc.IsExtracted = True
                                    ElseIf m_ModuleType = eModuleType.ModuleTypeServer2 Then
                                        oMailDoc.IsExtracted = True
                                    End If
                                ElseIf m_Project.ActivateDocumentSeparation And m_Project.ScriptExecutionInstance = 1 Then
                                    oMailDoc.ToSeparate = True
                                End If
                            End If
                        End If

                        ' The new Capture document is bound to its XDocInfo before it is moved and
                        ' before its XDoc is written back.
                        oMailDoc.InitXDocInfo(oDoc, "")

                        'Move Documents

                        If CType(oDoc.ParentFolder, Galtarix.Cascade.XDoc.ICscXFolder).IsRootFolder Then
                            ' IndexInFolder is 0-based while Capture positions are 1-based. For
                            ' example, the third XDoc in the root (index 2) goes to position 3.
                            MoveDocument(oMailDoc, oDoc.IndexInFolder + 1)
                        Else
                            If Not (oParentFolder Is Nothing) Then
                                oParentFolder.MoveDocument(oMailDoc, oDoc.IndexInFolder + 1)
                            End If
                        End If

                        ' Writes the XDoc data into the Capture document, then unloads it, so only
                        ' the XDocInfo stays in memory.
                        oMailDoc.SaveXDocToCapture()
                        oMailDoc.UnloadXDocument()
                    End If

                Else
                    oMailDoc = GetMailroomDocByGUID(sGuid)
                End If


                ' Page alignment: XDoc page k (0-based) must end up as Capture page k + 1. A
                ' read-only page structure counts as one page, and a missing Capture document
                ' skips the loop so oMailDoc is never dereferenced while Nothing.
                iCntPages = oDoc.PageCount

                bModified = False
                If oDoc.IsPageStructureReadOnly Then
                    iCntPages = 1
                End If
                If oMailDoc Is Nothing Then
                    iCntPages = 0
                End If
                For k = 0 To iCntPages - 1 Step 1
                    Dim bPageMoved As Boolean = False
                    sNewFilename = oDoc.ImageFilename(k)

                    'Find page in the existing document
                    For m = 1 To oMailDoc.PageCount Step 1
                        'Move pages within the document

                        If (k + 1 <> m) Then

                            ' File names are compared in lower case. A match at another position
                            ' is moved to k + 1; a match already at k + 1 needs nothing.
                            If (oMailDoc.Page(m).ImageFilename.ToLower = sNewFilename.ToLower) Then
                                oMailDoc.MovePage(m, k + 1)
                                bPageMoved = True
                                Exit For
                            Else
                                If bPageMoved Then
                                    'already checked for all pages, page cannot exist
                                    Exit For
                                End If
                            End If
                        Else
                            If (oMailDoc.Page(m).ImageFilename.ToLower = sNewFilename.ToLower) Then
                                'page already exists on right position, no need to do anything
                                bPageMoved = True
                                Exit For
                            End If
                        End If

                    Next m

                    'If the page was not found in this document, check if it exists in another document
                    If bPageMoved = False Then
                        ' Not in this document: the page is looked for in any other Capture
                        ' document, and iMovePageIndex is then used as the source page index for
                        ' the move.
                        oMoveDoc = GetMailDocByImageFilename(sNewFilename, iMovePageIndex)
                        If Not (oMoveDoc Is Nothing) Then
                            If oMoveDoc IsNot oMailDoc Then

                                oMailDoc.MovePage(oMoveDoc, iMovePageIndex, k + 1)
                                ' A source document emptied by the move is deleted, and the result
                                ' becomes True.
                                If (oMoveDoc.PageCount = 0) Then
                                    oMoveDoc.Delete()
                                    SynchronizeXRootFolderToKCBatch = True
                                End If

                                bPageMoved = True
                            End If
                        End If
                    End If

                    'Move pages from loose pages
                    If Not bPageMoved Then
                        ' Still not found: the page is taken from the loose pages that belong to
                        ' no document.
                        oMovePage = GetLoosePageByImageFilename(sNewFilename)

                        If Not (oMovePage Is Nothing) Then
                            ' Moving the loose page leaves bModified unset, so only pages built
                            ' from an XDoc image below lead to a refresh.
                            oMailDoc.MovePage(oMovePage, k + 1)
                        Else
                            'Move pages from other XDocs in XRoot
                            oXDoc = HAFileOperations.HA_LoadXDocFromXDocInfo(oDoc)

                            ' The image exists nowhere in Capture, so page k is rendered from the
                            ' XDoc and added under the same file name at position k + 1.
                            oMailDoc.AddPage(CType(CType(CType(oXDoc.CDoc, Galtarix.Cascade.XDoc.ICscCDocument).Pages, Galtarix.Cascade.XDoc.ICscCDocPages).ItemByIndex(k), ICscCDocPage).GetImage(), sNewFilename, k + 1)
                            bModified = True

                            'Update CDoc page
                            If (oDoc.IsPageStructureReadOnly) Then
                                ' Same source-file rules as for shared images, but for a read-only
                                ' structure the page count comes from the Capture document's
                                ' XDocInfo.
                                oPagesFileInfo = New IO.FileInfo(oMailDoc.Page(k + 1).OriginalImageFilename)
                                For n = 0 To oMailDoc.XDocInfo.PageCount - 1 Step 1
                                    oXDoc.ReplacePageSourceFile(oPagesFileInfo.FullName, "PDF", n, n)
                                Next n
                            Else
                                oPagesFileInfo = New IO.FileInfo(oMailDoc.Page(k + 1).ImageFilename)
                                oXDoc.ReplacePageSourceFile(oPagesFileInfo.FullName, "TIFF", k, 0)
                            End If

                            'Save XDoc the same way as in PW.
                            HAFileOperations.HA_SaveXDocument(oXDoc)
                            CType(oDoc, Galtarix.Cascade.XDoc.ICscXDocInfo).UnloadDocument()

                            ' The read-only attribute is cleared first, so the file deletion is
                            ' not blocked by it.
                            oXDocFileInfo = New IO.FileInfo(sNewFilename)
                            If oXDocFileInfo.IsReadOnly Then
                                oXDocFileInfo.IsReadOnly = False
                            End If
                            HAFileOperations.HA_DeleteFile(sNewFilename)
                        End If
                    End If
                Next k

                ' Refreshed once per document after all of its pages were added, not once per
                ' page.
                If Not oMailDoc Is Nothing Then
                    If bModified Then
                        oMailDoc.Refresh()
                        bModified = False
                    End If
                End If

            Next iCount

            'Document Cleanup

            sSourceFiles = Directory.GetFiles(BatchImagePath, "*.xdc", SearchOption.AllDirectories)
            ' Cleanup: every .xdc file under BatchImagePath, subfolders included, whose path
            ' matches no XDocInfo file name (ignoring case) is deleted.
            sSourceFilesByDoc = New SortedList(Of String, String)
            For iCount = 0 To m_oXRootFolder.GetTotalDocumentCount() - 1 Step 1
                oDocInfo = m_oXRootFolder.GetDocInfoByGlobalIndex(iCount)
                sSourceFilesByDoc.Add(oDocInfo.FileName.ToLower, oDocInfo.FileName)
            Next iCount
            For iPages = 0 To sSourceFiles.Length - 1
                sFilenameToDelete = sSourceFiles(iPages)
                If Not sSourceFilesByDoc.ContainsKey(sFilenameToDelete.ToLower) Then
                    'file doesn't exist anymore -> do delete it
                    HAFileOperations.HA_DeleteFile(sFilenameToDelete)
                End If
            Next iPages

            'Rename XDocs
            Dim bNewLoop As Boolean
            Dim bRenamed As Boolean
            ' Each XDoc file is renamed after its first image file. When the target name
            ' already exists, it may still belong to another XDoc that has not been renamed
            ' yet, so that XDoc is skipped and the whole pass repeats. The loop ends once
            ' a pass meets no existing target or renames nothing.
            bNewLoop = True

            While bNewLoop = True
                bNewLoop = False
                bRenamed = False
                For iCount = 0 To m_oXRootFolder.GetTotalDocumentCount() - 1 Step 1
                    oXDocInfo = Nothing
                    oXDocInfo = m_oXRootFolder.GetDocInfoByGlobalIndex(iCount)
                    sNewXDocFilename = String.Empty
                    ' The target name comes from the XDoc's first image.
                    sNewXDocFilename = GetXDocFilename(oXDocInfo.ImageFilename(0))
                    sDocFilename = oXDocInfo.FileName
                    ' A name containing "t.xdc" has its last five characters replaced by ".xdc",
                    ' so "00042t.xdc" becomes "00042.xdc".
                    If sNewXDocFilename.ToLower.IndexOf("t.xdc") > 0 Then
                        sNewXDocFilename = String.Concat(sNewXDocFilename.Substring(0, sNewXDocFilename.Length - 5), ".xdc")
                    End If
                    ' Renaming happens only when the current and target names differ, ignoring
                    ' case.
                    If Not (sDocFilename.ToLower = sNewXDocFilename.ToLower) Then
                        'check if we can rename or if we need a new loop
                        If Not File.Exists(sNewXDocFilename) Then
                            bRenamed = True
                            ' The companion file name is taken before the rename, because it is
                            ' derived from the old XDoc file name.
                            sOllFilename = GetOllInfoFilenameFromXDocFilename(oXDocInfo.FileName)
                            SynchronizeXRootFolderToKCBatch = True
                            ' The XDoc is saved under the new name and the old file is deleted.
                            ' The companion file is then moved to match the new name, replacing
                            ' any file already there.
                            HAFileOperations.HA_SaveXDocToFile(oXDocInfo, sNewXDocFilename)
                            HAFileOperations.HA_DeleteFile(sDocFilename)
                            If (sOllFilename IsNot String.Empty) Then
                                sNewOllFilename = GetNewOllInfoFilenameFromXDocFilename(sNewXDocFilename, sOllFilename)
                                If (File.Exists(sNewOllFilename)) Then
                                    HAFileOperations.HA_DeleteFile(sNewOllFilename)
                                End If
                                HAFileOperations.HA_MoveFile(sOllFilename, sNewOllFilename)
                            End If
                        Else
                            bNewLoop = True
                        End If
                    End If
                Next iCount
                If Not bRenamed Then
                    bNewLoop = False
                End If
            End While

            'Move and copy documents
        End If

        ' When folders exist, each non-deleted document is moved to position 1 and each folder is
        ' deleted, both from the highest index down. The folder cache is then cleared, so the tree
        ' can be rebuilt from XRoot.
        If oModifiedInfo.BatchStructureModified Then
            If TotalACFolderCount > 0 Then
                For iCount = TotalACDocumentCount To 1 Step -1
                    oMoveXDoc = GetIndexedACDocument(iCount)
                    If Not oMoveXDoc.IsDeleted Then
                        MoveDocument(oMoveXDoc, 1)
                    End If
                Next iCount
                For iCount = TotalACFolderCount To 1 Step -1
                    Dim oLoopFolder0 As MailroomFolder = GetIndexedACFolder(iCount)
                    If Not oLoopFolder0.IsDeleted Then
                        oLoopFolder0.Delete()
                    End If
                Next iCount
                ClearAllFolders()
            End If

            'Move root subfolder

            For iCount = 0 To XRootFolder.GetTotalFolderCount() - 1 Step 1
                oMoveFolder = XRootFolder.GetFolderByGlobalIndex(iCount)
                ' The Capture folder class is chosen by nesting level through the batch mapping.
                sACFolderClass = BatchMapping.AssignedACFolderClass(oMoveFolder.Level)
                If oMoveFolder.ParentFolder.IsRootFolder Then
                    oCacheMovedFolder = CreateChildFolder()
                Else
                    sMovedFolderGuid = oMoveFolder.ParentFolder.XValues.Item("__FLDGUID")
                    oCacheFolder = GetMailroomFolderByGUID(sMovedFolderGuid)
                    oCacheMovedFolder = oCacheFolder.CreateChildFolder
                End If

                oCacheMovedFolder.FolderClassName = sACFolderClass

                ' An XFolder without a GUID receives the new Capture folder's GUID in its XValues;
                ' otherwise the Capture folder takes over the existing GUID, so both stay linked
                ' either way.
                If (Not CType(oMoveFolder.XValues, ICscXValues).ItemExists("__FLDGUID")) Then
                    sGUID3 = oCacheMovedFolder.InitGUID()
                    CType(oMoveFolder.XValues, ICscXValues).Add("__FLDGUID", sGUID3, True)
                Else
                    sGUID3 = CType(oMoveFolder.XValues, ICscXValues).Item("__FLDGUID")
                    oCacheMovedFolder.GUID = sGUID3
                End If

                oCacheMovedFolder.XFolder = oMoveFolder
                ' Documents are appended to the folder in XFolder order.
                For m = 0 To oMoveFolder.DocInfos.Count - 1 Step 1
                    Dim oDocInfo0 As Galtarix.Cascade.XDoc.CscXDocInfo = oMoveFolder.DocInfos.ItemByIndex(m)
                    oMoveXDoc = GetMailroomDocByGUID(CType(oDocInfo0.XValues, ICscXValues).Item("__DOCGUID"))
                    If Not (oMoveXDoc Is Nothing) Then
                        oCacheMovedFolder.MoveDocument(oMoveXDoc, oCacheMovedFolder.ACDocumentCount + 1)
                    End If
                Next m
            Next iCount

            'Copy documents & update indexes

            For m = 0 To m_oXRootFolder.DocInfos.Count - 1 Step 1
                Dim oDocInfo0 As Galtarix.Cascade.XDoc.CscXDocInfo = m_oXRootFolder.DocInfos.ItemByIndex(m)
                oMoveXDoc = GetMailroomDocByGUID(CType(oDocInfo0.XValues, ICscXValues).Item("__DOCGUID"))
                If Not (oMoveXDoc Is Nothing) Then
                    oMoveXDoc.RefreshAttibutes()
                    If CType(oMoveXDoc.OrderNumber, Integer) <> (m + 1) Then
                        MoveDocument(oMoveXDoc, m + 1)
                    End If
                    oMoveXDoc.Refresh()
                End If
            Next m

        Else
            ' Without a batch structure change, each non-deleted Capture folder is only relinked
            ' to its XFolder by GUID, and a failure is logged when none is found.
            For iCount = TotalACFolderCount To 1 Step -1
                oLoopFolder = GetIndexedACFolder(iCount)
                If Not (oLoopFolder.IsDeleted) Then
                    oLoopFolder.XFolder = GetXFolderByGUID(oLoopFolder.GUID, m_oXRootFolder)
                    If (oLoopFolder.XFolder Is Nothing) Then
                        RaiseEvent LogEvent(ErrorTypes.MethodCallFailed, "ReloadRootFolder", "oMailFolder.XFolder is nothing")
                    End If
                End If
            Next iCount
        End If

        ' Each non-deleted Capture document is rebound to the XDocInfo with the same GUID; a
        ' document with no match is logged.
        For iCount = TotalACDocumentCount To 1 Step -1
            oMailDoc = GetIndexedACDocument(iCount)
            If Not (oMailDoc.IsDeleted) Then
                oXDocInfo2 = GetXDocInfoByGUID(m_oXRootFolder, oMailDoc.GUID)
                oMailDoc.InitXDocInfo(oXDocInfo2, oMailDoc.GUID)

                If (oMailDoc.XDocInfo Is Nothing) Then
                    RaiseEvent LogEvent(ErrorTypes.MethodCallFailed, "ReloadRootFolder", "oMailDoc.XDocInfo Is Nothing")
                End If
            End If
        Next iCount

        ' Per XDoc: pushes changed XDoc data to Capture, then copies its state onto the Capture
        ' document.
        For iCount = 0 To XRootFolder.GetTotalDocumentCount() - 1 Step 1
            Dim oXDocInfoX2 As Galtarix.Cascade.XDoc.CscXDocInfo = XRootFolder.GetDocInfoByGlobalIndex(iCount)
            oMailDoc = GetMailroomDocByGUID(CType(oXDocInfoX2.XValues, ICscXValues).Item("__DOCGUID"))
            If (oMailDoc Is Nothing) Then
                RaiseEvent LogEvent(ErrorTypes.MethodCallFailed, "ReloadRootFolder", "oMailDoc is nothing for DOCGUID: " + CType(oXDocInfoX2.XValues, ICscXValues).Item("__DOCGUID"))
            Else
                bModified = False
                If oModifiedInfo.DocumentFieldsModified Or oModifiedInfo.DocumentClassChanged Then

                    ' A value of "1" in KTM.FieldsChanged or KTM.ClassChanged marks an XDoc
                    ' changed elsewhere. Its data is written to Capture and the flag is set back
                    ' to "0", so the next synchronisation does not write it again.
                    Dim bFieldsModified As Boolean = (CType(oXDocInfoX2.XValues, ICscXValues).ItemExists("KTM.FieldsChanged") AndAlso CType(oXDocInfoX2.XValues, ICscXValues).ItemByName("KTM.FieldsChanged").Value = "1")
                    Dim bClassChanged As Boolean = (CType(oXDocInfoX2.XValues, ICscXValues).ItemExists("KTM.ClassChanged") AndAlso CType(oXDocInfoX2.XValues, ICscXValues).ItemByName("KTM.ClassChanged").Value = "1")

                    If (bClassChanged OrElse bFieldsModified) Then
                        oMailDoc.SaveXDocToCapture()
                        bModified = True
                        If (bClassChanged) Then
                            CType(oXDocInfoX2.XValues, ICscXValues).Set("KTM.ClassChanged", "0")
                        End If
                        If (bFieldsModified) Then
                            CType(oXDocInfoX2.XValues, ICscXValues).Set("KTM.FieldsChanged", "0")
                        End If
                    End If
                End If
                ' When nothing was written, the form type is saved (except on the batch-opened
                ' event) and the document CSS is restored from XValues.
                If Not bModified Then
                    If Not bBatchOpenedEvent Then
                        oMailDoc.SaveFormType()
                    End If
                    oMailDoc.RestoreDocumentCSSFromXValues(oXDocInfoX2)
                End If

                CopyDocumentFieldsToXValues(oMailDoc, oXDocInfoX2)
                oMailDoc.CopyFormTypeToXValue(oXDocInfoX2)
                oMailDoc.SetDisplayText(Nothing)
                ' Validity and verification always follow the XDocInfo.
                oMailDoc.IsValid = oXDocInfoX2.Valid()
                oMailDoc.IsVerified = oXDocInfoX2.Verified
                'Set the Document Rejection Status from XValues
                If CType(oXDocInfoX2.XValues, ICscXValues).ItemExists("AC_REJECTED_DOCUMENT") Then
                    sStatus = String.Empty
                    If CType(oXDocInfoX2.XValues, ICscXValues).ItemExists("AC_REJECTED_DOCUMENT_NOTE") Then
                        sStatus = DirectCast(CType(oXDocInfoX2.XValues, ICscXValues).ItemByName("AC_REJECTED_DOCUMENT_NOTE"), ICscXValue).Value
                    End If
                    If (oMailDoc.IsRejected) Then
                        oMailDoc.RejectNote = sStatus
                    Else
                        oMailDoc.Reject(sStatus)
                    End If
                Else
                    If oMailDoc.IsRejected Then
                        oMailDoc.Unreject()
                    End If
                End If

                ' Page rejection is copied only for an editable page structure whose page count
                ' equals the Capture count, so XDoc page k maps to Capture page k + 1. The keys
                ' are 1-based: the third page (k = 2) reads AC_REJECTED_PAGE3 and
                ' AC_REJECTED_PAGE_NOTE3.
                If Not oXDocInfoX2.IsPageStructureReadOnly And oXDocInfoX2.PageCount = oMailDoc.PageCount Then
                    For k = 0 To oXDocInfoX2.PageCount - 1 Step 1
                        'Set the Page Rejection Status from XValues
                        If CType(oXDocInfoX2.XValues, ICscXValues).ItemExists("AC_REJECTED_PAGE" & (k + 1).ToString) Then
                            sStatus = String.Empty
                            If CType(oXDocInfoX2.XValues, ICscXValues).ItemExists("AC_REJECTED_PAGE_NOTE" & (k + 1).ToString) Then
                                sStatus = DirectCast(CType(oXDocInfoX2.XValues, ICscXValues).ItemByName("AC_REJECTED_PAGE_NOTE" & (k + 1).ToString), ICscXValue).Value
                            End If
                            If oMailDoc.Page(k + 1).IsRejected Then
                                oMailDoc.Page(k + 1).RejectNote = sStatus
                            Else
                                oMailDoc.Page(k + 1).Reject(sStatus)
                            End If
                        Else
                            If oMailDoc.Page(k + 1).IsRejected Then
                                oMailDoc.Page(k + 1).Unreject()
                            End If
                        End If
                    Next k
                End If
            End If
        Next iCount

        ' Folder field data is synchronised when folder fields changed or the folder tree was
        ' rebuilt.
        If (oModifiedInfo.FolderFieldsModified Or oModifiedInfo.BatchStructureModified) Then
            SynchronizeXFolderFieldDataToKC(True)
        End If

        ' Validation runs only when the root was valid at the start and is no longer valid.
        If (bTmpXRootFolderValid And Not XRootFolder.Valid()) Then
            modMain.ValidateBatch(CascadeProject, XRootFolder)
        End If

        ' Priority changes only when AC_BATCH_PRIORITY exists. CInt raises an exception for a
        ' value that is not numeric.
        iPriority = -1
        If (CType(XRootFolder.XValues, ICscXValues).ItemExists("AC_BATCH_PRIORITY")) Then
            iPriority = CInt(CType(XRootFolder.XValues, ICscXValues).Item("AC_BATCH_PRIORITY"))
            Priority = iPriority
        End If

        ' XRoot is written only when it was modified.
        If XRootFolder.Modified Then
            SaveXRootFolder(XRootFolder)
        End If

        ' The flags are cleared, so the same changes are not synchronised again on the next call.
        oModifiedInfo.Reset()
        sTmp = String.Format("Operation took {0} secs.", Now.Subtract(oNow).TotalSeconds)
        RaiseEvent LogDebug(ErrorTypes.MethodTraceInfo, "SynchronizeXRootFolderToKCBatch", sTmp)
    End Function
End Class
