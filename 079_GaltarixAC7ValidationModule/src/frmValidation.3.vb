' Keeps the Mailroom batch model in step with edits the user makes in BatchView1, handling copies,
' creates, deletes, merges and moves of documents, pages and folders. Each After handler finds the
' matching MailroomDocument or MailroomFolder through the GUIDs stored in the view objects'
' XValues ("__DOCGUID", "__FLDGUID") and applies the same change there. It then renumbers the
' documents in the affected folder or batch and refreshes display text and the invalid-document
' count. The delete and merge handlers read GUIDs from the form's fields, so those fields must be
' set before the view raises the matching After event; the handlers clear them once used.
Option Strict Off
Option Explicit On

Imports Galtarix.ProjectExtension
Imports Galtarix.Cascade
Imports Galtarix.Cascade.Project2
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.RecSearch2
Imports Galtarix.Validation
Imports Infragistics.Win.UltraWinToolbars

Imports Galtarix.AC7.BatchData
Imports Galtarix.AC7.Mailroom.Common
Imports Galtarix.AC7.Mailroom.BatchData
Imports Galtarix.Mailroom.Common

Imports System.IO

Imports System.Resources
Imports System.Reflection
Imports System.Threading.Thread
Imports Infragistics.Win

Partial Public Class frmValidation
	Inherits System.Windows.Forms.Form
	Implements IApplication

	''' <summary>
	''' GUIDs of the document and folder being deleted; AfterDeleteDocument and
	''' BatchView1_AfterDeleteFolder look them up and reset them to an empty string afterwards.
	''' </summary>
	Dim m_sDeletedDocGUID As String
	Dim m_sDeletedFolderGUID As String
	''' <summary>
	''' GUIDs of the document and folder being merged away; the merge handlers use them as the
	''' source of MergeWith and then reset them.
	''' </summary>
	Dim m_sMergedDocGUID As String
	Dim m_sMergedFolderGUID As String

	''' <summary>
	''' Builds a Mailroom copy of a copied document in the batch root or in the new parent folder,
	''' and places it at the view's position. It then adds each source page image to the copy and
	''' points the new XDoc's source files at the image files Mailroom produced.
	''' </summary>
	Private Sub BatchView1_AfterCopyDocument(ByVal pNewXDocInfo As CscXDocInfo, ByVal pSrcXDocInfo As CscXDocInfo)
		Dim pMailroomDocument As MailroomDocument = Nothing
		Dim pSrcMailroomDoc As MailroomDocument
		Dim pfoNewMFolder As MailroomFolder = Nothing
		Dim pACDataElement As DBLiteOpt.ACDataElement
		Dim lCopyCount As Integer
		Dim pFilesInDoc As FileInfo
		Dim pACPage As MailroomPage
		Dim pTargetXDoc As CscXDocument

		Log(Logger.ErrorTypes.Info, "_AfterCopyDocument", String.Format(m_oResMgr.GetString("Info_DocumentCopied"), _
		pSrcXDocInfo.FileName, pSrcXDocInfo.GlobalIndex, pNewXDocInfo.FileName, pNewXDocInfo.GlobalIndex), 0, False)

		Cursor.Current = Cursors.WaitCursor
		' The source Mailroom document is needed only for its PageCount, which drives the page
		' loop below.
		pSrcMailroomDoc = MailroomBatch.GetMailroomDocByGUID(pSrcXDocInfo.XValues("__DOCGUID"))

		' A document in the root folder becomes a batch-level element; otherwise the parent
		' Mailroom folder is found by the "__FLDGUID" stored on the view folder.
		If pNewXDocInfo.ParentFolder.IsRootFolder = True Then
			pACDataElement = MailroomBatch.CreateDocumentElement
			pMailroomDocument = MailroomBatch.AddDocumentElement(pACDataElement, Nothing, -1)
		Else
			pfoNewMFolder = MailroomBatch.GetMailroomFolderByGUID(pNewXDocInfo.ParentFolder.XValues("__FLDGUID"))

			pMailroomDocument = pfoNewMFolder.AddDocument
		End If

		If pMailroomDocument Is Nothing Then
			Cursor.Current = Cursors.Default
			Log(Logger.ErrorTypes.Error, "_AfterCopyDocument", "Error_NoDocumentCreated", 0, False)
			Exit Sub
		End If
		' The copy is flagged as already classified and extracted, in the same way as documents
		' built in BatchView1_AfterCreateDocument.
		pMailroomDocument.IsClassified = True
		pMailroomDocument.IsExtracted = True
		pMailroomDocument.InitXDocInfo(pNewXDocInfo, "")

		If pNewXDocInfo.ParentFolder.IsRootFolder = True Then
			' IndexInFolder is zero-based while Mailroom positions are one-based, so a copy shown
			' at index 0 is moved to position 1.
			MailroomBatch.MoveDocument(pMailroomDocument, pNewXDocInfo.IndexInFolder + 1)
		Else
			pfoNewMFolder.MoveDocument(pMailroomDocument, pNewXDocInfo.IndexInFolder + 1)
		End If

		' The images are taken from the source XDoc loaded from disk; Mailroom pages run from 1 to
		' PageCount and XDoc pages from 0, so loop value 2 reads ItemByIndex(1).
		pTargetXDoc = HAFileOperations.HA_LoadXDocFromXDocInfo(pSrcXDocInfo)
		Dim lMergeCount0 As Integer
		For lCopyCount = 1 To pSrcMailroomDoc.PageCount
			Try
				pMailroomDocument.AddPage(pTargetXDoc.CDoc.Pages.ItemByIndex(lCopyCount - 1).GetImage, pNewXDocInfo.ImageFilename(lCopyCount - 1), -1)
			Catch
				BeforeDeleteDocument(pNewXDocInfo)
				AfterDeleteDocument()
				Throw
			End Try
			pACPage = pMailroomDocument.Page(lCopyCount)
			With pNewXDocInfo.XDocument
				' Each page's source-file entry is found through its IndexOfSourceFile and renamed
				' to the full path of the image Mailroom stored for that page, so the new XDoc
				' refers to Mailroom's file.
				lMergeCount0 = .CDoc.Pages.ItemByIndex(lCopyCount - 1).IndexOfSourceFile
				pFilesInDoc = New FileInfo(pACPage.OriginalImageFilename)
				.CDoc.SourceFiles.ItemByIndex(lMergeCount0).FileName = pFilesInDoc.FullName
			End With
		Next

		pMailroomDocument.SaveFormType()

		' Renumbers around the copied document after it has been positioned; the method's own body
		' decides which documents that covers.
		UpdateDocumentOrderNumbers(pMailroomDocument)

		pMailroomDocument.SetDisplayText(Nothing)

		UpdateInvalidDocumentCount()

		LogDebug(Logger.ErrorTypes.Info, "AfterCopyDocument", "AfterCopyDocument finished", 0)
	End Sub

	''' <summary>
	''' Inserts one copied page into the Mailroom document that matches the target XDocInfo, using
	''' the source XDoc's page image.
	''' </summary>
	Private Sub BatchView1_AfterCopyPage(ByVal pTargetXDocInfo As CscXDocInfo, ByVal TargetPageIndex As Integer, ByVal pSrcXDocInfo As CscXDocInfo, ByVal SrcPageIndex As Integer)

		Dim pSrcMailroomDoc As MailroomDocument
		Dim pTargetMailroomDoc As MailroomDocument
		Dim pACPage As MailroomPage
		Dim sOriginalImageFilename As String
		Dim pTargetXDoc As CscXDocument

		Log(Logger.ErrorTypes.Info, "AfterCopyPage", String.Format(m_oResMgr.GetString("Info_PageCopied"), _
		pSrcXDocInfo.GlobalIndex, SrcPageIndex, pTargetXDocInfo.GlobalIndex, TargetPageIndex), 0, False)

		Cursor.Current = Cursors.WaitCursor
		pSrcMailroomDoc = MailroomBatch.GetMailroomDocByGUID(pSrcXDocInfo.XValues("__DOCGUID"))

		pTargetMailroomDoc = Nothing
		' The target is matched by its XDocInfo rather than by GUID; when no Mailroom document is
		' found, the handler restores the cursor, logs an error and stops.
		pTargetMailroomDoc = MailroomBatch.GetMailroomDocByXDocInfo(pTargetXDocInfo)
		If pTargetMailroomDoc Is Nothing Then
			Cursor.Current = Cursors.Default
			Log(Logger.ErrorTypes.Error, "_AfterCopyPage", "Error_NoMailroomDocumentFound", 0, False)
			Exit Sub
		End If

		pTargetXDoc = HAFileOperations.HA_LoadXDocFromXDocInfo(pSrcXDocInfo)
		' Zero-based view index to one-based Mailroom position: a page dropped at TargetPageIndex
		' 0 becomes Mailroom page 1.
		pTargetMailroomDoc.AddPage(pTargetXDoc.CDoc.Pages.ItemByIndex(SrcPageIndex).GetImage, pTargetXDocInfo.ImageFilename(TargetPageIndex), TargetPageIndex + 1)
		pACPage = pTargetMailroomDoc.Page(TargetPageIndex + 1)
		sOriginalImageFilename = pACPage.OriginalImageFilename

		'Set the original image filename to that of the source file, otherwise the filename can be altered when the destination's XDoc is saved
		pTargetXDocInfo.XDocument.ReplacePageSourceFile(sOriginalImageFilename, "TIFF", TargetPageIndex, 0)

		UpdateInvalidDocumentCount()

		LogDebug(Logger.ErrorTypes.Info, "AfterCopyPage", "AfterCopyPage finished", 0)
	End Sub

	''' <summary>
	''' Builds a Mailroom document for a document the view created from existing pages. Each page is
	''' matched by image filename to a page already in the batch and moved into the new document.
	''' </summary>
	Private Sub BatchView1_AfterCreateDocument(ByVal pNewXDocInfo As CscXDocInfo)
		Dim pMailroomDocument As MailroomDocument = Nothing
		Dim lbFound As Boolean
		Dim lDocIndex As Integer
		Dim lDocCounter As Integer
		Dim lDocPageCounter As Integer
		Dim pMDoc As MailroomDocument
		Dim sTifFileName As String
		Dim sMissingFileNames As String
		Dim lMergeCount0 As Integer
		Dim lSubTotal0 As Integer
		Dim pPage As MailroomPage
		Dim bDeletedDoc As Boolean
		Dim pMDocFolder As MailroomFolder
		Dim pXDoc As CscXDocument


		Log(Logger.ErrorTypes.Info, "_AfterCreateDocument", String.Format(m_oResMgr.GetString("Info_NewDocumentCreated"), pNewXDocInfo.PageCount), _
		0, False)

		pMDocFolder = Nothing


		Cursor.Current = Cursors.WaitCursor
		' Root placement creates a batch-level element; otherwise the document is added to the
		' Mailroom folder found by the view folder's GUID.
		If pNewXDocInfo.ParentFolder.IsRootFolder = True Then
			Dim pACDataElement1 As DBLiteOpt.ACDataElement
			pACDataElement1 = MailroomBatch.CreateDocumentElement
			pMailroomDocument = MailroomBatch.AddDocumentElement(pACDataElement1, Nothing, -1)
		Else
			pMDocFolder = MailroomBatch.GetMailroomFolderByGUID(pNewXDocInfo.ParentFolder.XValues("__FLDGUID"))

			pMailroomDocument = pMDocFolder.AddDocument
		End If

		If pMailroomDocument Is Nothing Then
			Cursor.Current = Cursors.Default
			Log(Logger.ErrorTypes.Error, "_AfterCreateDocument", "Error_NoDocumentCreated", 0, False)
			Exit Sub
		End If
		pMailroomDocument.IsClassified = True
		pMailroomDocument.IsExtracted = True
		pMailroomDocument.InitXDocInfo(pNewXDocInfo, "")

		lbFound = False
		lDocPageCounter = 1
		bDeletedDoc = False
		sMissingFileNames = ""


		pXDoc = pNewXDocInfo.XDocument
		' For every page of the new XDoc, its source filename is searched among all non-deleted
		' Mailroom documents, scanning documents and pages from last to first; the first match is
		' moved into the new document.
		For lDocCounter = 0 To pXDoc.CDoc.Pages.Count - 1
			With pXDoc
				lMergeCount0 = .CDoc.Pages.ItemByIndex(lDocCounter).IndexOfSourceFile
				lbFound = False
				pMDoc = Nothing
				sTifFileName = .CDoc.SourceFiles.ItemByIndex(lMergeCount0).FileName
				pPage = Nothing

				For lDocIndex = MailroomBatch.TotalACDocumentCount To 1 Step -1

					pMDoc = MailroomBatch.GetIndexedACDocument(lDocIndex)

					If pMDoc.IsDeleted = False Then
						For lSubTotal0 = pMDoc.PageCount To 1 Step -1

							pPage = pMDoc.Page(lSubTotal0)
							LogDebug(Logger.ErrorTypes.Info, "BatchView1_AfterCreateDocument", "BatchView1_AfterCreateDocument: ACPage(" & lDocCounter.ToString & "): " & pPage.ImageFilename, 0)
							LogDebug(Logger.ErrorTypes.Info, "BatchView1_AfterCreateDocument", "BatchView1_AfterCreateDocument: TifFilename(: " & sTifFileName, 0)
							' The filename match ignores case; lDocPageCounter is the next free
							' position, so pages arrive in XDoc order.
							If String.Compare(pPage.ImageFilename, sTifFileName, True) = 0 Then
								pMailroomDocument.MovePage(pMDoc, lSubTotal0, lDocPageCounter)
								' Both documents reload their pages after the move so that
								' PageCount and page indexes reflect it before the next search.
								pMailroomDocument.LoadPages(MailroomBatch, pMailroomDocument)
								pMDoc.LoadPages(MailroomBatch, pMDoc)
								' A source document left with no pages is deleted, and its former
								' siblings are renumbered in its folder or, if it had none, in the
								' batch.
								If pMDoc.PageCount = 0 Then
									pMDocFolder = pMDoc.ParentFolder
									bDeletedDoc = True

									pMDoc.Delete()
									If Not pMDocFolder Is Nothing Then
										UpdateDocumentsOrderNumbersInFolder(pMDocFolder)
									Else
										UpdateDocumentsOrderNumbersInBatch(MailroomBatch)
									End If
								End If
								' The counter advances only on a match, so unmatched pages leave
								' no gap: if pages 1 and 3 match and page 2 does not, they land at
								' positions 1 and 2.
								lDocPageCounter = lDocPageCounter + 1
								lbFound = True

								' Leaves the page loop; the lbFound check then leaves the document
								' loop, so each XDoc page moves at most one Mailroom page.
								Exit For
							End If
						Next lSubTotal0

					End If

					If lbFound Then
						Exit For
					End If
				Next lDocIndex

				If Not lbFound Then
					' Unmatched names are gathered as "a.tif, b.tif, " and logged once after the
					' loop.
					sMissingFileNames = sMissingFileNames & sTifFileName & ", "
				End If
			End With
		Next lDocCounter

		If Len(sMissingFileNames) > 0 Then
			Log(Logger.ErrorTypes.Error, "BatchView1_AfterCreateDocument", "Image file not found in batch: " & sMissingFileNames, 0, False)
		End If

		' Renumbering of the new document runs only when a source document was removed.
		If bDeletedDoc Then
			UpdateDocumentOrderNumbers(pMailroomDocument)
		End If

		UpdateInvalidDocumentCount()

		pMailroomDocument.SaveFormType()

		pMailroomDocument.SetDisplayText(Nothing)

		Cursor.Current = Cursors.Default

		LogDebug(Logger.ErrorTypes.Info, "AfterCreateDocument", "AfterCreateDocument finished", 0)
	End Sub

	''' <summary>
	''' Mirrors a new view folder with a Mailroom folder under the batch or the parent folder, and
	''' gives it a GUID and a folder class chosen by level. It then moves the folder's documents
	''' into it.
	''' </summary>
	Private Sub BatchView1_AfterCreateFolder(ByVal pNewXFolder As CscXFolder)
		Dim pfoNewMFolder As MailroomFolder = Nothing
		Dim pfoSrcMFolder As MailroomFolder
		Dim sGUID As String
		Dim sACFolderClassName As String
		Dim lDocIndex As Integer
		Dim pMDoc As MailroomDocument = Nothing
		Dim pMFolder As MailroomFolder

		Log(Logger.ErrorTypes.Info, "_AfterCreateFolder", String.Format(m_oResMgr.GetString("Info_NewFolderCreated"), pNewXFolder.DocInfos.Count), 0, False)

		pfoSrcMFolder = Nothing

		If pNewXFolder.ParentFolder.IsRootFolder = True Then
			pfoNewMFolder = MailroomBatch.CreateChildFolder
		Else
			pfoSrcMFolder = MailroomBatch.GetMailroomFolderByXFolder(pNewXFolder.ParentFolder)
			pfoNewMFolder = pfoSrcMFolder.CreateChildFolder
		End If
		pfoNewMFolder.XFolder = pNewXFolder

		sGUID = pfoNewMFolder.InitGUID
		' The GUID is written back to the view folder's XValues so that later handlers can find
		' this Mailroom folder by "__FLDGUID".
		pNewXFolder.XValues.Add("__FLDGUID", sGUID, True)
		sACFolderClassName = MailroomBatch.BatchMapping.AssignedACFolderClass(pNewXFolder.Level)
		pfoNewMFolder.FolderClassName = sACFolderClassName

		'Verschieben der Dokumente in den neuen XDoc-Folder
		If pNewXFolder.DocInfos.Count > 0 Then
			' Documents are taken last to first and each is moved to position 1, which keeps the
			' view order: for A, B, C, C goes in first, then B ahead of it, then A.
			For lDocIndex = pNewXFolder.DocInfos.Count - 1 To 0 Step -1
				pMDoc = Nothing
				pMDoc = MailroomBatch.GetMailroomDocByGUID(pNewXFolder.DocInfos.ItemByIndex(lDocIndex).XValues("__DOCGUID"))

				pMFolder = Nothing
				' The old parent is captured before the move so that the folder the document left,
				' or the batch, can be renumbered.
				pMFolder = pMDoc.ParentFolder
				pfoNewMFolder.MoveDocument(pMDoc, 1)
				If Not pMFolder Is Nothing Then
					UpdateDocumentsOrderNumbersInFolder(pMFolder)
				Else
					UpdateDocumentsOrderNumbersInBatch(MailroomBatch)
				End If
			Next lDocIndex
		End If

		UpdateDocumentsOrderNumbersInFolder(pfoNewMFolder)

		pfoNewMFolder.SetDisplayText()

		LogDebug(Logger.ErrorTypes.Info, "AfterCreateFolder", "AfterCreateFolder finished", 0)
	End Sub

	Private Sub BatchView1_AfterDeleteDocument(ByVal pParentXFolder As CscXFolder, ByVal DeletedDocumentIndex As Integer)
		Log(Logger.ErrorTypes.Info, "_AfterDeleteDocument", String.Format(m_oResMgr.GetString("Info_DocumentDeleted"), DeletedDocumentIndex), 0, False)

		AfterDeleteDocument()

		LogDebug(Logger.ErrorTypes.Info, "AfterDeleteDocument", "AfterDeleteDocument finished", 0)
	End Sub

	''' <summary>
	''' Removes the Mailroom document named by m_sDeletedDocGUID; used both after a view delete and
	''' to undo a failed copy.
	''' </summary>
	Private Sub AfterDeleteDocument()
		Dim pfoParentMFolder As MailroomFolder = Nothing
		Dim pDeletedMailroomDocument As MailroomDocument

		pDeletedMailroomDocument = MailroomBatch.GetMailroomDocByGUID(m_sDeletedDocGUID)
		' The parent is read before Delete so that renumbering afterwards targets the right
		' folder, or the batch when the document had none.
		If Not pDeletedMailroomDocument.ParentFolder Is Nothing Then
			pfoParentMFolder = pDeletedMailroomDocument.ParentFolder
		End If
		pDeletedMailroomDocument.Delete()
		If Not pfoParentMFolder Is Nothing Then
			UpdateDocumentsOrderNumbersInFolder(pfoParentMFolder)
		Else
			UpdateDocumentsOrderNumbersInBatch(MailroomBatch)
		End If

		UpdateInvalidDocumentCount()

		m_sDeletedDocGUID = ""
	End Sub

	''' <summary>
	''' Deletes the Mailroom folder whose GUID was recorded in m_sDeletedFolderGUID, then clears
	''' that field.
	''' </summary>
	Private Sub BatchView1_AfterDeleteFolder(ByVal pParentXFolder As CscXFolder, ByVal DeletedFolderIndex As Integer)
		Dim pDeletedMailroomFolder As MailroomFolder

		Log(Logger.ErrorTypes.Info, "_AfterDeleteFolder", String.Format(m_oResMgr.GetString("Info_FolderDeleted"), DeletedFolderIndex), 0, False)

		pDeletedMailroomFolder = MailroomBatch.GetMailroomFolderByGUID(m_sDeletedFolderGUID)
		pDeletedMailroomFolder.Delete()

		UpdateInvalidDocumentCount()

		m_sDeletedFolderGUID = ""

		LogDebug(Logger.ErrorTypes.Info, "AfterDeleteFolder", "AfterDeleteFolder finished", 0)
	End Sub

	Private Sub BatchView1_AfterDeletePage(ByVal pXDocInfo As CscXDocInfo, ByVal DeletedPageIndex As Integer)
		Dim sDocGUID As String
		Dim pMailroomDocument As MailroomDocument

		Log(Logger.ErrorTypes.Info, "_AfterDeletePage", String.Format(m_oResMgr.GetString("Info_PageDeleted"), _
		 DeletedPageIndex, pXDocInfo.PageCount + 1), 0, False)

		sDocGUID = pXDocInfo.XValues("__DOCGUID")
		pMailroomDocument = MailroomBatch.GetMailroomDocByGUID(sDocGUID)
		' DeletedPageIndex is zero-based; Mailroom pages are one-based, so view page 0 removes
		' Mailroom page 1.
		pMailroomDocument.DeletePage(DeletedPageIndex + 1)

		' Only when SetDisplayText returns True is the view row located and its first column
		' rewritten; a negative row index is skipped.
		If pMailroomDocument.SetDisplayText(Nothing) Then
			Dim lIndex As Integer = BatchView1.GetIndexOfObject(pMailroomDocument.XDocInfo, True)
			If lIndex > -1 Then
				BatchView1.SetCellText(lIndex, 0, pMailroomDocument.XDocInfo.Displayname)
			End If
		End If

		UpdateInvalidDocumentCount()

		LogDebug(Logger.ErrorTypes.Info, "AfterDeletePage", "AfterDeletePage finished", 0)
	End Sub

	''' <summary>
	''' Merges the document recorded in m_sMergedDocGUID into the one the view kept, then renumbers
	''' around both, since the source's neighbours also shift.
	''' </summary>
	Private Sub BatchView1_AfterMergeDocument(ByVal pMergedXDocInfo As CscXDocInfo, ByVal MergedPageIndex As Integer)
		Dim pTargetMailroomDocument As MailroomDocument
		Dim pSourceMailroomDocument As MailroomDocument

		Log(Logger.ErrorTypes.Info, "_AfterMergeDocument", String.Format(m_oResMgr.GetString("Info_DocumentMerged"), MergedPageIndex), _
		0, False)

		pTargetMailroomDocument = MailroomBatch.GetMailroomDocByGUID(pMergedXDocInfo.XValues("__DOCGUID"))
		pSourceMailroomDocument = MailroomBatch.GetMailroomDocByGUID(m_sMergedDocGUID)
		pTargetMailroomDocument.MergeWith(pSourceMailroomDocument)

		UpdateDocumentOrderNumbers(pTargetMailroomDocument)
		UpdateDocumentOrderNumbers(pSourceMailroomDocument)

		pTargetMailroomDocument.SetDisplayText(Nothing)

		UpdateInvalidDocumentCount()

		m_sMergedDocGUID = ""
		LogDebug(Logger.ErrorTypes.Info, "AfterMergeDocument", "AfterMergeDocument finished", 0)
	End Sub

	''' <summary>
	''' Merges the folder recorded in m_sMergedFolderGUID into the folder the view kept, then
	''' renumbers and relabels the surviving folder.
	''' </summary>
	Private Sub BatchView1_AfterMergeFolder(ByVal pMergedXFolder As CscXFolder, ByVal MergedDocumentIndex As Integer)
		Dim pMergedMailroomFolder As MailroomFolder
		Dim pMailroomFolder As MailroomFolder

		Log(Logger.ErrorTypes.Info, "_AfterMergeFolder", String.Format(m_oResMgr.GetString("Info_FolderMerged"), MergedDocumentIndex), 0, False)

		pMergedMailroomFolder = MailroomBatch.GetMailroomFolderByGUID(pMergedXFolder.XValues("__FLDGUID"))
		pMailroomFolder = MailroomBatch.GetMailroomFolderByGUID(m_sMergedFolderGUID)
		pMergedMailroomFolder.MergeWith(pMailroomFolder)

		UpdateDocumentsOrderNumbersInFolder(pMergedMailroomFolder)
		pMergedMailroomFolder.SetDisplayText()

		m_sMergedFolderGUID = ""
		LogDebug(Logger.ErrorTypes.Info, "AfterMergeFolder", "AfterMergeFolder finished", 0)
	End Sub

	''' <summary>
	''' Repeats a view move in Mailroom at TargetDocIndex + 1 and renumbers the destination; the
	''' source is renumbered as well when it is a different folder.
	''' </summary>
	Private Sub BatchView1_AfterMoveDocument(ByVal pXDocInfo As CscXDocInfo, ByVal pTargetXFolder As CscXFolder, ByVal TargetDocIndex As Integer, ByVal pSrcXFolder As CscXFolder, ByVal SrcDocIndex As Integer)
		Dim pMDoc As MailroomDocument
		Dim pDestFolder As MailroomFolder
		Dim pSourceFolder As MailroomFolder

		Log(Logger.ErrorTypes.Info, "_AfterMoveDocument", _
		 String.Format(m_oResMgr.GetString("Info_DocumentMoved"), _
		 pXDocInfo.GlobalIndex, pSrcXFolder.GlobalIndex, SrcDocIndex, _
		 pTargetXFolder.GlobalIndex, TargetDocIndex), 0, False)

		pMDoc = MailroomBatch.GetMailroomDocByGUID(pXDocInfo.XValues("__DOCGUID"))

		' A root target means the batch itself holds the document, so the batch rather than a
		' folder is renumbered.
		If pTargetXFolder.IsRootFolder Then
			MailroomBatch.MoveDocument(pMDoc, TargetDocIndex + 1)
			UpdateDocumentsOrderNumbersInBatch(MailroomBatch)
		Else
			pDestFolder = MailroomBatch.GetMailroomFolderByGUID(pTargetXFolder.XValues("__FLDGUID"))
			pDestFolder.MoveDocument(pMDoc, TargetDocIndex + 1)
			UpdateDocumentsOrderNumbersInFolder(pDestFolder)
		End If

		'Reset the DocumentCount
		If Not (pTargetXFolder.GlobalIndex = pSrcXFolder.GlobalIndex) Then
			If Not pSrcXFolder.IsRootFolder Then
				pSourceFolder = MailroomBatch.GetMailroomFolderByGUID(pSrcXFolder.XValues("__FLDGUID"))
				UpdateDocumentsOrderNumbersInFolder(pSourceFolder)
			Else
				UpdateDocumentsOrderNumbersInBatch(MailroomBatch)
			End If
		End If

		pMDoc.SetDisplayText(Nothing)
		LogDebug(Logger.ErrorTypes.Info, "AfterMoveDocument", "AfterMoveDocument finished", 0)
	End Sub

End Class
