' Part of the validation form that runs auto-foldering and adds documents or pages from
' user-chosen TIF or PDF files. OnAddDocument and OnAddPage check each file for colour through
' HA_CheckIfColorTIF, copy it into the batch under a unique name and pass the resulting paths to
' BatchView1. BatchView1_AfterAddDocument and BatchView1_AfterAddPage take the view's XDocInfo for
' a new document or page and build the matching mailroom records in MailroomBatch. They also
' repoint the XDocument's source file entries at the mailroom page images and rename the xdc file
' after its first image. User-facing texts come from m_oResMgr, and the form cursor is switched to
' a wait cursor during the slow steps.
Imports Galtarix.Cascade
Imports Galtarix.Cascade.Project
Imports Galtarix.Mailroom.Common
Imports System.Threading

Partial Public Class frmValidation
    Inherits System.Windows.Forms.Form

#Region "Member variables"
    ''' <summary>
    ''' Supplies every localized dialog title, file filter, message and log format string used in
    ''' this part of the form.
    ''' </summary>
    Private m_oResMgr As System.Resources.ResourceManager
    ''' <summary>
    ''' Passed reduced by one as the second index to ValidForInstance when deciding whether
    ''' auto-foldering left the root folder invalid.
    ''' </summary>
    Private m_Instance As Integer
#End Region

    Friend WithEvents utmVal As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents BatchView1 As Galtarix.Validation.BatchView

    ''' <summary>
    ''' Runs auto-foldering on the whole batch and rebuilds the view from the result. The EditBatch
    ''' toggle is forced on for the duration and then put back to what the user had, on success and
    ''' on failure alike.
    ''' </summary>
    Private Sub OnAutoFoldering()
        Dim bEditBatchChecked As Boolean
        Dim btnEditBatch As Infragistics.Win.UltraWinToolbars.StateButtonTool = utmVal.Tools("EditBatch")
        Dim oModInfo As Galtarix.Mailroom.Common.ModifiedInfo = Nothing

        ' Remembered so it can be restored after the run, whichever way the run ends.
        bEditBatchChecked = btnEditBatch.Checked

        If bEditBatchChecked = False Then
            btnEditBatch.Checked = True
        End If
        Cursor = Cursors.WaitCursor
        Try
            ' oModInfo starts as Nothing and is read straight afterwards. If the call leaves it
            ' Nothing, the first log line throws and the catch branch reports the error.
            Galtarix.AC7.Mailroom.BatchData.Main.PerformAutoFoldering(m_oProject, MailroomBatch, oModInfo)
            ' Five debug lines follow, one for each kind of change auto-foldering reports, each
            ' formatted from its own resource string.
            LogDebug(BatchData.Logger.ErrorTypes.CADCTLLOGINFO, "OnAutoFoldering", String.Format(m_oResMgr.GetString("Info_AutoFolderingBatchStructureModified"), oModInfo.BatchStructureModified.ToString))
            LogDebug(BatchData.Logger.ErrorTypes.CADCTLLOGINFO, "OnAutoFoldering", String.Format(m_oResMgr.GetString("Info_AutoFolderingFolderFieldsModified"), oModInfo.FolderFieldsModified.ToString))
            LogDebug(BatchData.Logger.ErrorTypes.CADCTLLOGINFO, "OnAutoFoldering", String.Format(m_oResMgr.GetString("Info_AutoFolderingDocumentsStructureModified"), oModInfo.DocumentsStructureModified.ToString))
            LogDebug(BatchData.Logger.ErrorTypes.CADCTLLOGINFO, "OnAutoFoldering", String.Format(m_oResMgr.GetString("Info_AutoFolderingDocumentFieldsModified"), oModInfo.DocumentFieldsModified.ToString))
            LogDebug(BatchData.Logger.ErrorTypes.CADCTLLOGINFO, "OnAutoFoldering", String.Format(m_oResMgr.GetString("Info_AutoFolderingDocumentClassChanged"), oModInfo.DocumentClassChanged.ToString))
            ' Only writes the toggle back when it differs, so a user who already had EditBatch on
            ' sees no change.
            If btnEditBatch.Checked <> bEditBatchChecked Then
                btnEditBatch.Checked = bEditBatchChecked
            End If

            ' The view is rebuilt from the batch's root folder after foldering, because documents
            ' and folders may have moved.
            Main.m_ofrmValidation.BatchView1.InitBatch(MailroomBatch.XRootFolder, MailroomBatch.CascadeProject)

            Dim bTriggerClickedOnDocument As Boolean
            ' The view is only pushed onto a document when an invalid one was found and the root
            ' folder is not valid for this validation instance. The folder instance and m_Instance
            ' are each reduced by one before the check.
            If InternalShowNextInvalidDocument() Then
                bTriggerClickedOnDocument = Not BatchView1.XRootFolder.ValidForInstance(m_oProject.FolderValidationInstance - 1, m_Instance - 1)
            Else
                bTriggerClickedOnDocument = False
            End If
            ' Only jumps to a document when the view has none selected, so a selection made by the
            ' search above is kept.
            If bTriggerClickedOnDocument AndAlso BatchView1.XDocInfo Is Nothing Then
                BatchView1.GotoDocument(Galtarix.Validation.BatchView.GotoOptions.BV_Document)
            End If
        Catch objException As Exception
            Log(BatchData.Logger.ErrorTypes.CADCTLFATAL, "OnAutoFoldering", objException.Message & objException.StackTrace)
            MessageBox.Show(objException.Message, Main.m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Same restore as on success, so a failed run does not leave EditBatch switched on.
            If btnEditBatch.Checked <> bEditBatchChecked Then
                btnEditBatch.Checked = bEditBatchChecked
            End If
        Finally
            ' Runs on every path, including after the error box, so the wait cursor never outlives
            ' the method.
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Lets the user pick one or more TIF files, or a single PDF, copies them into the batch image
    ''' folder and hands every resulting path to BatchView1.AddDocument in one call. sMenu only
    ''' changes the dialog title; any other value leaves the default title.
    ''' </summary>
    Private Sub OnAddDocument(ByVal sMenu As String)
        Dim oFileDialog As New System.Windows.Forms.OpenFileDialog
        Dim i As Integer
        Dim j As Integer
        Dim alNewFiles() As String
        Dim bIsPDF As Boolean
        Dim oFileInfo As System.IO.FileInfo
        Dim tifFiles() As String
        Dim targetFile As String
        Dim newFileInfo As System.IO.FileInfo
        Dim intIndex As Integer

        Select Case sMenu
            Case "AddDocument"
                oFileDialog.Title = m_oResMgr.GetString("MenuAddDocument")
            Case "AddDocumentBefore"
                oFileDialog.Title = m_oResMgr.GetString("MenuAddDocumentBefore")
            Case Else
        End Select

        oFileDialog.Multiselect = True
        oFileDialog.Filter = m_oResMgr.GetString("FileFilter_TIF_PDF")

        If oFileDialog.ShowDialog(Me) = DialogResult.OK Then

            alNewFiles = Nothing

            ' Each selected file is handled in order; one bad file can stop the whole add, and the
            ' view is only called after the loop.
            For i = 0 To oFileDialog.FileNames.Length - 1
                tifFiles = Nothing
                targetFile = oFileDialog.FileNames(i)
                bIsPDF = targetFile.ToLower.EndsWith(".pdf")
                ' A PDF is accepted only as the sole selection. The check is made per file, so the
                ' error shows when the loop reaches the PDF.
                If bIsPDF AndAlso oFileDialog.FileNames.Length > 1 Then
                    MessageBox.Show(String.Format(m_oResMgr.GetString("Msg_Info_MultiplePDFNotAllowed"), targetFile), _
                                    Main.m_IOEM.MsgBoxTitle, _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                Else
                    ' Only non-PDF files are checked for colour, since AndAlso skips the check for
                    ' a PDF.
                    If Not bIsPDF AndAlso HA_CheckIfColorTIF(targetFile) Then
                        ' For a colour file that is not the last one, OK skips just that file and
                        ' Cancel stops the whole add. A colour file in last place always stops the
                        ' add.
                        If i < oFileDialog.FileNames.Length - 1 Then
                            If MessageBox.Show(String.Format(m_oResMgr.GetString("Msg_Info_ColorImagesNotAllowedContinue"), targetFile), _
                                               Main.m_IOEM.MsgBoxTitle, _
                                               MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.Cancel Then
                                Exit Sub
                            End If
                        Else
                            MessageBox.Show(String.Format(m_oResMgr.GetString("Msg_Info_ColorImagesNotAllowed"), targetFile), _
                                                                Main.m_IOEM.MsgBoxTitle, _
                                                                MessageBoxButtons.OK, MessageBoxIcon.Question)
                            Exit Sub
                        End If
                    Else
                        ' The copy keeps the source file's name inside the batch image folder.
                        ' GetUniqueFilename is applied so an existing image there is not
                        ' overwritten.
                        oFileInfo = New System.IO.FileInfo(targetFile)
                        targetFile = MailroomBatch.BatchImagePath & System.IO.Path.DirectorySeparatorChar & oFileInfo.Name
                        targetFile = Galtarix.AC7.Mailroom.BatchData.Main.GetUniqueFilename(targetFile)
                        Try
                            ' A copied PDF is set read-only after the copy. A TIF goes through
                            ' HA_CopyTIF, which can return a list of produced files in tifFiles.
                            If bIsPDF Then
                                HAFileOperations.HA_CopyFile(oFileDialog.FileNames(i), targetFile, False)
                                newFileInfo = New System.IO.FileInfo(targetFile)
                                If Not newFileInfo.IsReadOnly Then
                                    newFileInfo.IsReadOnly = True
                                End If
                            Else
                                HAFileOperations.HA_CopyTIF(oFileDialog.FileNames(i), targetFile, tifFiles)
                            End If
                        Catch ex As Exception
                            MessageBox.Show(ex.Message, _
                                    Main.m_IOEM.MsgBoxTitle, _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End Try

                        ' alNewFiles grows as files arrive. When the TIF copy returns more than
                        ' one file, all of them are appended in order; otherwise only targetFile
                        ' is.
                        If Not tifFiles Is Nothing Then
                            If tifFiles.Length > 1 Then
                                If alNewFiles Is Nothing Then
                                    intIndex = 0
                                Else
                                    intIndex = alNewFiles.Length
                                End If
                                ' Grows the array by the number of returned files. With 2 entries
                                ' and 3 returned files, intIndex is 2, the new upper bound is 4,
                                ' and j from 0 to 2 fills slots 2 to 4.
                                ReDim Preserve alNewFiles((intIndex + tifFiles.Length - 1))
                                For j = LBound(tifFiles) To UBound(tifFiles)
                                    alNewFiles(intIndex + j) = (tifFiles(j))
                                Next
                                intIndex = alNewFiles.Length
                            Else
                                ' ReDim Preserve to index Length adds exactly one slot, because
                                ' the old upper bound is Length - 1. The new path then goes into
                                ' that last slot.
                                If alNewFiles Is Nothing Then
                                    ReDim alNewFiles(0)
                                Else
                                    ReDim Preserve alNewFiles(alNewFiles.Length)
                                End If
                                intIndex = alNewFiles.Length
                                alNewFiles(UBound(alNewFiles)) = targetFile
                            End If
                        Else
                            If alNewFiles Is Nothing Then
                                ReDim alNewFiles(0)
                            Else
                                ReDim Preserve alNewFiles(alNewFiles.Length)
                            End If
                            intIndex = alNewFiles.Length
                            alNewFiles(UBound(alNewFiles)) = targetFile
                        End If
                    End If
                End If
            Next

            ' The loop only gets here after the last selected file was copied and appended, so the
            ' array holds at least one path.
            BatchView1.AddDocument(alNewFiles)

        End If

    End Sub

    ''' <summary>
    ''' True only for the eight TIFF variants listed: big-endian, little-endian, JPEG-compressed and
    ''' LZW, each in single-page and multi-page form. Every other format gives False.
    ''' </summary>
    Friend Function IsTIF(ByVal eImgFileFormat As Galtarix.Cascade.XDoc.CscImageFileFormat) As Boolean
        Select Case eImgFileFormat
            Case Galtarix.Cascade.XDoc.CscImageFileFormat.CSC_IFF_TIFFBE_MultiPage, _
                 Galtarix.Cascade.XDoc.CscImageFileFormat.CSC_IFF_TIFFBE_Singlepage, _
                 Galtarix.Cascade.XDoc.CscImageFileFormat.CSC_IFF_TIFFLE_MultiPage, _
                 Galtarix.Cascade.XDoc.CscImageFileFormat.CSC_IFF_TIFFLE_Singlepage, _
                 Galtarix.Cascade.XDoc.CscImageFileFormat.CSC_IFF_TIFF_JPEG_MultiPage, _
                 Galtarix.Cascade.XDoc.CscImageFileFormat.CSC_IFF_TIFF_JPEG_Singlepage, _
                 Galtarix.Cascade.XDoc.CscImageFileFormat.CSC_IFF_TIFF_LZW_MultiPage, _
                 Galtarix.Cascade.XDoc.CscImageFileFormat.CSC_IFF_TIFF_LZW_Singlepage
                Return True
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Loads the image and returns its IsColor flag, showing a wait cursor meanwhile. Load errors
    ''' are passed to the caller after the previous cursor is put back.
    ''' </summary>
    Private Function HA_CheckIfColorTIF(ByVal sFilename As String) As Boolean
        Dim oImage As New Galtarix.Cascade.Image.CscImage
        Dim oldCursor As Cursor

        oldCursor = Cursor
        Cursor = Cursors.WaitCursor
        ' With high availability on, a failed load is retried until more than MaxRetrySeconds have
        ' passed since the first try, sleeping MilliSecondsBetweenTries between tries. With 10
        ' seconds and 500 ms, that is about twenty attempts.
        If MailroomBatch.SupportHighAvailability Then
            Dim lRetrySeconds As Integer = MailroomBatch.ACBatchSetup.ACConfig.MaxRetrySeconds
            Dim bDone As Boolean = False
            Dim dtStart As DateTime = Now
            Do While Not bDone
                Try
                    oImage.Load(sFilename, Galtarix.Cascade.Image.CscImageGaltarixColorMode.CSC_IMG_DORVOLIN_KNOWN)
                    bDone = True
                Catch ex As Exception
                    ' Elapsed time is measured from before the first attempt, so time spent inside
                    ' a slow Load counts towards the limit.
                    If (Now.Subtract(dtStart).TotalSeconds > lRetrySeconds) Then
                        Cursor = oldCursor
                        Throw
                    Else
                        Thread.Sleep(MailroomBatch.ACBatchSetup.ACConfig.MilliSecondsBetweenTries)
                    End If
                End Try
            Loop
        Else
            Try
                oImage.Load(sFilename, Galtarix.Cascade.Image.CscImageGaltarixColorMode.CSC_IMG_DORVOLIN_KNOWN)
            Catch
                Cursor = oldCursor
                Throw
            End Try
        End If
        Cursor = oldCursor
        ' Reached only after a successful load.
        Return oImage.IsColor
    End Function
    ''' <summary>
    ''' Adds pages from one chosen TIF file to the document selected in BatchView1. The file is
    ''' copied next to that document's xdc file rather than into the batch image folder.
    ''' </summary>
    Private Sub OnAddPage(ByVal sMenu As String)

        ' Without a selected document there is nowhere to add the page, so no dialog is shown.
        If BatchView1.XDocInfo Is Nothing Then
            Exit Sub
        End If
        Dim oFileDialog As New System.Windows.Forms.OpenFileDialog
        Dim oNewFileInfo As System.IO.FileInfo
        Dim oFolderInfo As System.IO.DirectoryInfo
        Dim tifFiles() As String
        Dim targetFile As String
        Dim i As Integer

        Select Case sMenu
            Case "AddPage"
                oFileDialog.Title = m_oResMgr.GetString("MenuAddPage")
            Case "AddPageBefore"
                oFileDialog.Title = m_oResMgr.GetString("MenuAddPageBefore")
            Case Else
        End Select

        oFileDialog.Multiselect = False
        oFileDialog.Filter = m_oResMgr.GetString("FileFilter_TIF")

        If oFileDialog.ShowDialog(Me) = DialogResult.OK Then

            targetFile = oFileDialog.FileName
            If HA_CheckIfColorTIF(targetFile) Then
                MessageBox.Show(String.Format(m_oResMgr.GetString("Msg_Info_ColorImagesNotAllowed"), _
                                                            targetFile), _
                                                                        Main.m_IOEM.MsgBoxTitle, _
                                                            MessageBoxButtons.OK, MessageBoxIcon.Question)
                Exit Sub
            End If
            oNewFileInfo = New System.IO.FileInfo(targetFile)
            ' The target folder is the folder holding the current document's xdc file, and the
            ' copy gets a unique name there.
            oFolderInfo = New System.IO.FileInfo(BatchView1.XDocInfo.FileName).Directory
            targetFile = oFolderInfo.FullName & System.IO.Path.DirectorySeparatorChar & oNewFileInfo.Name
            targetFile = Galtarix.AC7.Mailroom.BatchData.Main.GetUniqueFilename(targetFile)
            tifFiles = Nothing
            Try
                HAFileOperations.HA_CopyTIF(oFileDialog.FileName, targetFile, tifFiles)
            Catch objException As Exception
                MessageBox.Show(objException.Message, _
                                    Main.m_IOEM.MsgBoxTitle, _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try

            ' If the copy produced several files, they are added from the last one to the first.
            ' This keeps them in source order if the view inserts each page at the same position.
            If Not tifFiles Is Nothing Then
                If tifFiles.Length > 1 Then
                    For i = UBound(tifFiles) To LBound(tifFiles) Step -1
                        BatchView1.AddPage(tifFiles(i))
                    Next
                Else
                    BatchView1.AddPage(targetFile)
                End If
            Else
                BatchView1.AddPage(targetFile)
            End If
        End If
    End Sub

    Private Sub InternalRenameXDoc(ByVal oXDocInfo As Cascade.XDoc.CscXDocInfo)

        Dim sNewDocName As String = ""
        ' The document file is named after its first image, with its extension swapped for "xdc"
        ' whatever its length: "scan.tif" gives "scan.xdc". The check is case-insensitive, so a
        ' name that differs only in case is not renamed.
        sNewDocName = System.IO.Path.ChangeExtension(oXDocInfo.get_ImageFilename(0), "xdc")
        If oXDocInfo.FileName.ToLower <> sNewDocName.ToLower Then
            Dim sOldFileName As String = oXDocInfo.FileName
            BatchView1_RenameXDocument(oXDocInfo, sNewDocName)
            ' The old xdc file is deleted only after the rename, and the XDocument is then given
            ' the new name so later saves use it.
            If Not sNewDocName = sOldFileName Then
                Me.BatchView1_DeleteXDocument(sOldFileName)
                oXDocInfo.XDocument.FileName = sNewDocName
            End If
        End If

    End Sub
    ''' <summary>
    ''' Mirrors a document that was added in the view into MailroomBatch. It creates the mailroom
    ''' document, places it at the same position, adds its pages, repoints the source files and
    ''' names the xdc after its first image.
    ''' </summary>
    Private Sub BatchView1_AfterAddDocument(ByVal pXDocInfo As Cascade.XDoc.CscXDocInfo)
        LogDebug(BatchData.Logger.ErrorTypes.CADCTLLOGINFO, "_AfterAddDocument", String.Format(m_oResMgr.GetString("Info_DocumentAdded"), pXDocInfo.FileName, pXDocInfo.GlobalIndex))
        Dim oACDoc As Galtarix.AC7.Mailroom.BatchData.MailroomDocument
        Dim oMRFolder As Galtarix.AC7.Mailroom.BatchData.MailroomFolder = Nothing
        Dim i As Integer
        Dim originalImageFile As String
        Dim oXDoc As Cascade.XDoc.CscXDocument
        Dim blnIsPDF As Boolean

        ' A document in the root folder is added to the batch directly. Otherwise the mailroom
        ' folder is found through the view folder's __FLDGUID value.
        If pXDocInfo.ParentFolder.IsRootFolder Then
            Dim oACElement As DBLiteOpt.ACDataElement
            oACElement = MailroomBatch.CreateDocumentElement
            oACDoc = MailroomBatch.AddDocumentElement(oACElement, Nothing, -1)
        Else
            oMRFolder = (MailroomBatch.GetMailroomFolderByGUID(CType(pXDocInfo.ParentFolder.XValues.Item("__FLDGUID"), Cascade.XDoc.CscXValue).Value))
            oACDoc = oMRFolder.AddDocument()
        End If
        ' If no mailroom document could be created, the handler logs and stops before touching the
        ' view document.
        If oACDoc Is Nothing Then
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
            Log(BatchData.Logger.ErrorTypes.CADCTLFATAL, "_AfterAddDocument", "Error_NoDocumentCreated")
            Exit Sub
        End If

        ' A document added by hand counts as already classified and extracted.
        oACDoc.IsClassified = True
        oACDoc.IsExtracted = True

        oACDoc.InitXDocInfo(pXDocInfo)
        If pXDocInfo.ParentFolder.IsRootFolder Then
            ' The mailroom position is one-based, while IndexInFolder is zero-based. A view
            ' document at index 0 becomes mailroom position 1.
            MailroomBatch.MoveDocument(oACDoc, pXDocInfo.IndexInFolder + 1)
        Else
            oMRFolder.MoveDocument(oACDoc, pXDocInfo.IndexInFolder + 1)
        End If

        oXDoc = HAFileOperations.HA_LoadXDocFromXDocInfo(pXDocInfo)

        originalImageFile = Nothing

        ' Whether the document is a PDF is decided only by the extension of its first image.
        If pXDocInfo.get_ImageFilename(0).ToLower.EndsWith(".pdf") Then
            blnIsPDF = True
        Else
            blnIsPDF = False
        End If
        For i = 0 To pXDocInfo.PageCount - 1
            originalImageFile = pXDocInfo.get_ImageFilename(i)
            Try
                ' If any page fails, the document is deleted again through the same steps as a
                ' user delete, and the error is rethrown to the caller.
                oACDoc.AddPage(oXDoc.CDoc.Pages.get_ItemByIndex(i).GetImage(), originalImageFile)
            Catch objException As Exception
                Me.BeforeDeleteDocument(pXDocInfo)
                Me.AfterDeleteDocument()
                Throw
            End Try

            'Update the sourcefilename of the page if necessary
            Dim iSourcefileIndex As Integer = pXDocInfo.XDocument.CDoc.Pages.get_ItemByIndex(i).IndexOfSourceFile
            ' Mailroom pages are one-based, so view page i matches Page(i + 1). The page's source
            ' file entry is pointed at the full path of that page's original image file.
            Dim oFileInfo As New System.IO.FileInfo(oACDoc.Page(i + 1).OriginalImageFilename)
            pXDocInfo.XDocument.CDoc.SourceFiles.get_ItemByIndex(iSourcefileIndex).FileName = oFileInfo.FullName

            ' Images are unloaded after each page, so a long document does not keep every page
            ' image in memory at once.
            pXDocInfo.XDocument.CDoc.UnloadImages()
            ' For a PDF the loop ends after the first pass, so only one page is added through
            ' AddPage.
            If blnIsPDF Then
                Exit For
            End If
        Next

        ' Renaming comes after the pages are in place, because the new name is taken from image 0.
        InternalRenameXDoc(pXDocInfo)
        UpdateInvalidDocumentCount()
        Me.UpdateDocumentOrderNumbers(oACDoc)
        oACDoc.SaveFormType()
        oACDoc.SetDisplayText(Nothing)
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        LogDebug(BatchData.Logger.ErrorTypes.CADCTLLOGINFO, "AfterAddDocument", "AfterAddDocument finished")
    End Sub
    ''' <summary>
    ''' Mirrors a page added in the view into the mailroom document found by the view document's
    ''' __DOCGUID value. It places the page at the same one-based position and repoints that page's
    ''' source file entry.
    ''' </summary>
    Private Sub BatchView1_AfterAddPage(ByVal pXDocInfo As Cascade.XDoc.CscXDocInfo, ByVal PageIndex As Integer)
        LogDebug(BatchData.Logger.ErrorTypes.CADCTLLOGINFO, "_AfterAddPage", String.Format(m_oResMgr.GetString("Info_PageAdded"), pXDocInfo.FileName, pXDocInfo.GlobalIndex, PageIndex))
        Dim oDoc As Galtarix.AC7.Mailroom.BatchData.MailroomDocument
        Dim oXDoc As Cascade.XDoc.CscXDocument
        Dim sImageFilename As String
        Dim blnIsColorImage As Boolean
        Dim oImage As Cascade.XDoc.ICscImage
        Dim oMRPage As Galtarix.AC7.Mailroom.BatchData.MailroomPage
        Dim oltTempColorFilename As System.IO.FileInfo
        Dim iSourceFileIndex As Integer
        Dim oOldFileName As String
        oDoc = CType(modBatch.MailroomBatch.GetMailroomDocByGUID(CType(pXDocInfo.XValues.Item("__DOCGUID"), Cascade.XDoc.CscXValue).Value), Galtarix.AC7.Mailroom.BatchData.MailroomDocument)

        oXDoc = HAFileOperations.HA_LoadXDocFromXDocInfo(pXDocInfo)
        ' PageIndex is zero-based, so the page is inserted at mailroom position PageIndex + 1. A
        ' page added first in the view becomes Page(1).
        oDoc.AddPage(oXDoc.CDoc.Pages.get_ItemByIndex(PageIndex).GetImage, pXDocInfo.get_ImageFilename(PageIndex), PageIndex + 1)
        oMRPage = oDoc.Page(PageIndex + 1)
        oImage = oXDoc.CDoc.Pages.get_ItemByIndex(PageIndex).GetImage
        ' Counts as colour when there are 8 bits per sample with either 3 samples or 1 sample per
        ' pixel, so 8-bit greyscale also counts.
        blnIsColorImage = oImage.BitsPerSample = 8 And (oImage.SamplesPerPixel = 3 Or oImage.SamplesPerPixel = 1)
        oltTempColorFilename = New System.IO.FileInfo(oDoc.Page(PageIndex + 1).OriginalImageFilename)

        iSourceFileIndex = pXDocInfo.XDocument.CDoc.Pages.get_ItemByIndex(PageIndex).IndexOfSourceFile
        ' The source file name is read before it is overwritten, so the file it named can be
        ' deleted at the end.
        oOldFileName = pXDocInfo.XDocument.CDoc.SourceFiles.get_ItemByIndex(iSourceFileIndex).FileName
        Dim oFileInfo As New System.IO.FileInfo(oDoc.Page(PageIndex + 1).OriginalImageFilename)
        pXDocInfo.XDocument.CDoc.SourceFiles.get_ItemByIndex(iSourceFileIndex).FileName = oFileInfo.FullName
        ' The xdc file name follows image 0, so only a new first page can change it.
        If PageIndex = 0 Then
            InternalRenameXDoc(pXDocInfo)
        End If
        UpdateInvalidDocumentCount()
        oDoc.SetDisplayText(Nothing)
        ' The deletion is the last step, after the source entry already points at the mailroom
        ' page image.
        Galtarix.Mailroom.Common.HAFileOperations.HA_DeleteFile(oOldFileName)
        LogDebug(BatchData.Logger.ErrorTypes.CADCTLLOGINFO, "AfterAddPage", "AfterAddPage finished")
    End Sub

End Class
