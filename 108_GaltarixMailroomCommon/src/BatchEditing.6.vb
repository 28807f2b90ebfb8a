' Adds files as a new document to a batch folder, and merges one document into another. Both
' methods follow the same order. First comes a check of the input and then a host event and a
' project script event, either of which can cancel the operation. After that the clipboard is
' cleared and the root folder's access permissions are opened to all bits. The change is then made
' through m_oScriptBatch, with optional validation against m_oProject, followed by the
' after-events and the save events. The saved permissions are always restored in a Finally block,
' so the folder keeps its original access whether the edit succeeds or throws.
Option Strict Off
Option Explicit On

Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Image.PDFDocument
Imports Galtarix.Cascade.AdvZoneLoc
Imports Galtarix.Transformation.Shared
Imports Galtarix.Transformation.Shared.FileExtensions
Imports Galtarix.Cascade.Extensions
Imports Galtarix.ConfigSetManager
Imports Galtarix.Mailroom.Logger
Imports System.IO

Partial Public Class BatchEditing
	Implements IDisposable

#Region "Private Member"
#End Region

#Region "Events"
#End Region

	''' <summary>
	''' Add list of files to the belonging CscXDocInfo to the given folder and document index
	''' </summary>
	''' <param name="nToGlobalFolderIndex">The global folder index to add the document, if -1 root folder is use</param>
	''' <param name="nToDocIndex">The position of the document in the given global folder</param>
	''' <param name="sFilenames">The filenames to be added to the given document index</param>
	''' <param name="oNewXDocInfo">The new document</param>
	''' <param name="bValidate">OPTIONAL: Should the document after add be validate.</param>
	Public Function AddDocument(ByVal nToGlobalFolderIndex As Integer, ByVal nToDocIndex As Integer, ByVal sFilenames() As String, ByRef oNewXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo, Optional ByVal bValidate As Boolean = False) As Boolean
        ' Returns False without touching the batch when a file fails to load, an extension is
        ' unsupported, a multi-page TIF is disallowed or an event cancels. Once permissions have
        ' been changed, errors are rethrown instead of returning False.
        InternalLog(LogLevels.Debug, "BatchEditing.AddDocument", String.Format("START Add document"))
        InternalCheckInitialization()

        ' bCancel is handed to both before-events, and the add stops if either of them leaves it
        ' True.
        Dim bCancel As Boolean
        Dim bHasMultiPageTif As Boolean = False
        Dim nNumberOfPages As Integer = 0

        'Calculate number of pages
        Dim sFileName As String = sFilenames(0)
        ' Only the first file's extension decides between the PDF and image paths, so sFilenames
        ' needs at least one element. In the PDF path only that first file is opened to count
        ' pages.
        Dim sExtension As String = Path.GetExtension(sFileName)
        Dim bIsPdf As Boolean = SupportedFileExtensions.IsPdfExtension(sExtension)

        ' The PDF is loaded just to read its page count and is then unloaded. A load error is
        ' reported through ExceptionThrownMessage and ends the add with False.
        If bIsPdf Then
            Try
                Dim oPDF As New CscPDFDocument
                InternalLog(LogLevels.Debug, "BatchEditing.AddDocument", String.Format("START Loading the pdf with filename: {0}", sFileName))
                oPDF.Load(sFileName)
                InternalLog(LogLevels.Debug, "BatchEditing.AddDocument", String.Format("END   Loading the pdf with filename: {0}", sFileName))
                nNumberOfPages = oPDF.GetPageCount
                oPDF.Unload()
            Catch ex As Exception
                InternalLog(LogLevels.Error, "BatchEditing.AddDocument", String.Format("Error: {0}", ex.Message))
                RaiseEvent ExceptionThrownMessage(ex.Message)
                Return False
            End Try

        Else
            InternalLog(LogLevels.Debug, "BatchEditing.AddDocument", String.Format("Loading image(s)"))
            ' Every file is checked, and the first unsupported extension rejects the whole add
            ' before anything is inserted.
            For n As Integer = 0 To sFilenames.Length - 1

                If Not SupportedFileExtensions.IsImageExtension(Path.GetExtension(sFilenames(n))) Then
                    RaiseEvent UserError(String.Format(My.Resources.clsBatchEditing_lng.Error_NonSupportedExtensionsNotAllowed, sFilenames(n)))
                    Return False
                End If

                Dim oImage As New CscImage

                Try
                    InternalLog(LogLevels.Info + 1, "BatchEditing.AddDocument", String.Format("START Loading the image with filename: {0}", sFilenames(n)))
                    oImage.Load(sFilenames(n), 0)
                    InternalLog(LogLevels.Info + 1, "BatchEditing.AddDocument", String.Format("END   Loading the image with filename: {0}", sFilenames(n)))

                Catch ex As Exception
                    InternalLog(LogLevels.Info + 1, "BatchEditing.AddDocument", String.Format("Error: {0}", ex.Message))
                    RaiseEvent ExceptionThrownMessage(ex.Message)
                    Return False
                End Try

                ' For formats that support multiple pages, the StgFilterControl result is added as
                ' that file's page count. For example, a 3-page TIF plus a single-page image gives
                ' 3 + 1 = 4 pages, and bHasMultiPageTif is set because 3 > 1.
                If oImage.SupportsMultiplePages Then
                    Dim nPageCountMultiPage As Integer = oImage.StgFilterControl(CscImageFileFormat.cmpATFFN_TIFF_ANY, CscStgControlOptions.cmpSTGC_OVERWRITE + CscStgControlOptions.cmpSTGC_QUERY, sFilenames(n), 0, 0)

                    If nPageCountMultiPage > 1 Then
                        bHasMultiPageTif = True
                    End If

                    nNumberOfPages = nNumberOfPages + nPageCountMultiPage
                Else
                    nNumberOfPages = nNumberOfPages + 1
                End If
            Next

            ' This check runs only after all files have been counted, so one multi-page file
            ' anywhere in the list rejects the whole add.
            If m_bSupportMultiPageTif = False And bHasMultiPageTif = True Then
                RaiseEvent UserError(My.Resources.clsBatchEditing_lng.Error_MultiPageTifsNotSupported)
                Return False
            End If
        End If

		bCancel = False
		' The default classification result is passed to both before-events. If it is non-empty
		' afterwards, it is used to classify the new document.
		Dim sClsResult As String = InternalGetDefaultClsResult()

        InternalLog(LogLevels.Debug, "BatchEditing.AddDocument", String.Format("Raise event before add document for pagecount: {0}", nNumberOfPages))
		' The host event fires first. The project script event only runs if the host did not
		' cancel.
		RaiseEvent BeforeAddDocument(sClsResult, nNumberOfPages, bCancel)

		If bCancel = True Then
			Return False
		End If

        InternalLog(LogLevels.Debug, "BatchEditing.AddDocument", String.Format("Calling project script event RaiseEventBeforeAddDocument"))
		RaiseEventBeforeAddDocument(sClsResult, nNumberOfPages, bCancel)

		If bCancel = True Then
			Return False
		End If

        ' The clipboard is cleared only after both before-events let the add go ahead, so a
        ' cancelled add leaves it untouched.
        RaiseEvent ClearClipboard(eBatchOperation.Add, ObjectType.Document)

        ' The current permissions are kept so the Finally block can put them back after the
        ' temporary full access below.
        Dim nFolderPermissionValue As UInteger = m_oRootXFolder.GetFolderAccessPermissions
        InternalLog(LogLevels.Debug, "BatchEditing.AddDocument", String.Format("Set folder access permissions"))
        m_oRootXFolder.SetFolderAccessPermissions(&HFFFFFFFFUI)

        Try
            Dim oXFolder As Galtarix.Cascade.XDoc.CscXFolder

            ' An index of -1 selects the root folder; any other value is resolved as a global
            ' folder index.
            If nToGlobalFolderIndex = -1 Then
                oXFolder = m_oRootXFolder
            Else
                oXFolder = m_oRootXFolder.GetFolderByGlobalIndex(nToGlobalFolderIndex)
            End If

            Dim eSourceFileType As CscXDocSourceFileType

            If Not bIsPdf Then
                eSourceFileType = CscXDocSourceFileType.cmpSFT_IMG
            Else
                eSourceFileType = CscXDocSourceFileType.cmpSFT_PDF
            End If

            InternalLog(LogLevels.Info + 1, "BatchEditing.AddDocument", String.Format("START Add document multi"))
            ' All the files become a single document inserted at nToDocIndex. The new document
            ' info is then read back from that same index, so the index must be where the insert
            ' places it.
            m_oScriptBatch.AddDocumentMulti(oXFolder, sFilenames, eSourceFileType, nToDocIndex)
            InternalLog(LogLevels.Info + 1, "BatchEditing.AddDocument", String.Format("END   Add document multi"))

            'Get the NewDocInfo
            oNewXDocInfo = oXFolder.DocInfos.ItemByIndex(nToDocIndex)

            'Classify the document - to apply doctype onto the defined doc
            If Len(sClsResult) > 0 Then
                InternalLog(LogLevels.Debug, "BatchEditing.AddDocument", String.Format("Calling InternalClassifyDocument"))
                ' Classification receives the "BeforeAddDocument" label together with bValidate.
                InternalClassifyDocument(sClsResult, oNewXDocInfo, "BeforeAddDocument", bValidate)
            End If

            'Mark the document as valid 
            InternalLog(LogLevels.Debug, "BatchEditing.AddDocument", String.Format("START Mark document as valid"))
            oNewXDocInfo.MarkDocumentAsInvalid("")
            InternalLog(LogLevels.Debug, "BatchEditing.AddDocument", String.Format("END   Mark document as valid"))

            ' Validation runs only on request, against m_oProject and the new document's
            ' XDocument.
            If bValidate Then
                InternalLog(LogLevels.Info + 1, "BatchEditing.AddDocument", String.Format("START Internal validate document"))
                InternalValidateDocument(m_oProject, oNewXDocInfo.XDocument)
                InternalLog(LogLevels.Info + 1, "BatchEditing.AddDocument", String.Format("END   Internal validate document"))
            End If

            ' If an AfterAddDocument handler throws, the new document is deleted from its parent
            ' folder at nToDocIndex and the exception is rethrown. The script after-event and both
            ' saves are skipped, the outer Catch logs the error again, and Finally restores the
            ' permissions.
            Try
                InternalLog(LogLevels.Debug, "BatchEditing.AddDocument", String.Format("Raise event after add document"))
                RaiseEvent AfterAddDocument(oNewXDocInfo)
            Catch ex As Exception
                InternalLog(LogLevels.Error, "BatchEditing.AddDocument", String.Format("Exception: {0}", ex.Message))
                InternalLog(LogLevels.Info + 1, "BatchEditing.AddDocument", String.Format("START Delete document with filename: {0}", oNewXDocInfo.FileName))
                m_oScriptBatch.DeleteDocument(oNewXDocInfo.ParentFolder, nToDocIndex)
                InternalLog(LogLevels.Info + 1, "BatchEditing.AddDocument", String.Format("END   Delete document with filename: {0}", oNewXDocInfo.FileName))
                Throw
            End Try

            InternalLog(LogLevels.Debug, "BatchEditing.AddDocument", String.Format("Calling projecr script event RaiseEventAfterAddDocument"))
            ' The project script after-event runs only after every host after-event handler has
            ' returned without error.
            RaiseEventAfterAddDocument(oNewXDocInfo)

            ' Save XDoc
            InternalLog(LogLevels.Debug, "BatchEditing.AddDocument", String.Format("Save the document with filename: {0}", oNewXDocInfo.FileName))
            ' Saving is delegated to event handlers: the document first, then the root folder that
            ' lists it.
            RaiseEvent SaveXDocument(oNewXDocInfo)

            ' Save Root XFolder
            InternalLog(LogLevels.Debug, "BatchEditing.AddDocument", String.Format("Save the Xroot folder"))
            RaiseEvent SaveRootXFolder(m_oRootXFolder)

        Catch ex As Exception
            InternalLog(LogLevels.Error, "BatchEditing.AddDocument", String.Format("Error: {0}", ex.Message))
            Throw
        Finally
            InternalLog(LogLevels.Debug, "BatchEditing.AddDocument", String.Format("Set folder access permissions"))
            m_oRootXFolder.SetFolderAccessPermissions(nFolderPermissionValue)
        End Try

        InternalLog(LogLevels.Debug, "BatchEditing.AddDocument", String.Format("END   Add document"))
        ' True means the full sequence completed, including both save events.
        Return True
    End Function

    ''' <summary>
    ''' Merge the second CscXDocInfo into the first
    ''' </summary>
    ''' <param name="oFirstXDocInfo">The first document</param>
    ''' <param name="oSecondXDocInfo">The second document. </param>
    ''' <param name="bValidate">OPTIONAL: Should the document after merge be validate.</param>
    ''' <returns>True if merge is successful; False if the user canceled or merge fails.</returns>
    Public Function MergeDocument(ByVal oFirstXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo, ByVal oSecondXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo, Optional ByVal bValidate As Boolean = False) As Boolean
        ' Returns False when either document's page structure is read-only or an event cancels.
        ' Later errors are rethrown.
        InternalLog(LogLevels.Debug, "BatchEditing.MergeDocument", String.Format("START Merge document"))
        InternalCheckInitialization()

		' The read-only check comes before any event, so handlers are never asked about a merge
		' that would be refused.
		If oFirstXDocInfo.IsPageStructureReadOnly OrElse oSecondXDocInfo.IsPageStructureReadOnly Then
            RaiseEvent UserError(My.Resources.clsBatchEditing_lng.Error_ReadOnlyDocumentOperationNotAllowed)
            Return False
        End If

		Dim bCancel As Boolean = False
		' The first document's page count is taken before merging, so both after-events get the
		' pre-merge count. For example, a 2-page first document passes 2 whatever the merged
		' document holds.
		Dim nDocumentPageCount As Integer = oFirstXDocInfo.PageCount

        InternalLog(LogLevels.Error, "BatchEditing.MergeDocument", String.Format("Raise event before merge document"))
        ' This uses the same cancel chain as AddDocument: the host event first, then the project
        ' script event, and either can stop the merge.
        RaiseEvent BeforeMergeDocument(oFirstXDocInfo, oSecondXDocInfo, bCancel)

        If bCancel = True Then
            Return False
        End If

        InternalLog(LogLevels.Error, "BatchEditing.MergeDocument", String.Format("Calling project script event RaiseEventBeforeMergeDocument"))
        RaiseEventBeforeMergeDocument(oFirstXDocInfo, oSecondXDocInfo, bCancel)

        If bCancel = True Then
            Return False
        End If

        RaiseEvent ClearClipboard(eBatchOperation.Merge, ObjectType.Document)

        Dim nFolderPermissionValue As UInteger = m_oRootXFolder.GetFolderAccessPermissions
        InternalLog(LogLevels.Debug, "BatchEditing.MergeDocument", String.Format("Set folder access permissions"))
        ' As in AddDocument, the root folder gets full permissions for the edit, and the saved
        ' value is restored in Finally.
        m_oRootXFolder.SetFolderAccessPermissions(&HFFFFFFFFUI)

        Try

            ' Increase usage statistic
            With oFirstXDocInfo.ActiveSessionStatistics
                ' The second document's keystrokes are added to the first's active session before
                ' merging, for example 10 + 4 = 14.
                .Keystrokes = .Keystrokes + oSecondXDocInfo.ActiveSessionStatistics.Keystrokes
            End With

            ' The file name is read before MergeDocuments runs, and this captured string is what
            ' DeleteXDocument receives afterwards.
            Dim sFileName As String = oSecondXDocInfo.FileName

            InternalLog(LogLevels.Debug, "BatchEditing.MergeDocument", String.Format("Raise event before remove XDocInfo for the document with filename: {0}", sFileName))
            ' Listeners are told before the merge call, while the second document info is still
            ' unchanged.
            RaiseEvent BeforeRemoveXDocInfo(oSecondXDocInfo)

            InternalLog(LogLevels.Info + 1, "BatchEditing.MergeDocument", String.Format("START Merge documents"))
            m_oScriptBatch.MergeDocuments(oFirstXDocInfo, oSecondXDocInfo)
            InternalLog(LogLevels.Info + 1, "BatchEditing.MergeDocument", String.Format("END   Merge documents"))

            InternalLog(LogLevels.Debug, "BatchEditing.MergeDocument", String.Format("Raise event delete Xdocument: {0}", sFileName))
            ' The delete event is tagged with the Merge operation and the Document info kind, so
            ' handlers can tell it apart from other removals.
            RaiseEvent DeleteXDocument(sFileName, eBatchOperation.Merge, eInfo.Document)

            If bValidate Then
                InternalLog(LogLevels.Info + 1, "BatchEditing.MergeDocument", String.Format("START Internal validate document"))
                ' Validation applies to the first document, which now holds the merged result.
                InternalValidateDocument(m_oProject, oFirstXDocInfo.XDocument)
                InternalLog(LogLevels.Info + 1, "BatchEditing.MergeDocument", String.Format("END   Internal Validate document"))
            End If

            InternalLog(LogLevels.Debug, "BatchEditing.MergeDocument", String.Format("Raise event after merge document"))
            RaiseEvent AfterMergeDocument(oFirstXDocInfo, nDocumentPageCount)

            InternalLog(LogLevels.Debug, "BatchEditing.MergeDocument", String.Format("Calling project script event RaiseEventAfterMergeDocument"))
            RaiseEventAfterMergeDocument(oFirstXDocInfo, nDocumentPageCount)

            InternalLog(LogLevels.Debug, "BatchEditing.MergeDocument", String.Format("Raise event save XDocument"))
            ' The merged document is saved before the root folder, matching the order used in
            ' AddDocument.
            RaiseEvent SaveXDocument(oFirstXDocInfo)

            InternalLog(LogLevels.Debug, "BatchEditing.MergeDocument", String.Format("Raise event save root folder"))
            RaiseEvent SaveRootXFolder(m_oRootXFolder)

        Catch ex As Exception
            ' Unlike AddDocument, nothing is undone here. The error is logged and rethrown, and
            ' Finally still restores permissions.
            InternalLog(LogLevels.Error, "BatchEditing.MergeDocument", String.Format("Error: {0}", ex.Message))
            Throw
        Finally
            InternalLog(LogLevels.Debug, "BatchEditing.MergeDocument", String.Format("Set folder access permissions"))
            m_oRootXFolder.SetFolderAccessPermissions(nFolderPermissionValue)
        End Try

        InternalLog(LogLevels.Debug, "BatchEditing.MergeDocument", String.Format("END   Merge document"))
        ' Reached only after the merge, optional validation, after-events and both save events
        ' have completed.
        Return True
    End Function
End Class
