' Turns a batch's documents and folders into an XDoc folder tree, and checks a document's pages
' against its XDoc info. InitializeXFolderFromKCBatch drives the build: it names the root folder,
' fills it through InitializeNewRootFolder, attaches every document, creates each folder through
' InitFolder, then calls VerifyBatch. InitializeNewRootFolder initializes the level-0 fields
' first, then copies the old root's properties when one is given, then the batch fields and batch
' properties, then the checksum and encoding values. InternalConsistencyCheckForDocument marks a
' document invalid when its page count, page files or page order no longer match; in document
' review mode it also marks the document failed. The methods share m_oXRootFolder, m_ModuleType,
' m_oBatchManagerInfo and m_bUseUTF7EncodingForCSS.
Option Strict Off
Option Explicit On 

Imports Galtarix.AC7.BatchData
Imports Galtarix.AC7.BatchDef
Imports Galtarix.Mailroom.Common
Imports Galtarix.Cascade.XDoc

Partial Public Class MailroomBatch
    Inherits ACBatch




    ''' <summary>
    ''' Stops at the first problem it finds, so each call reports at most one error. Every error
    ''' uses the same steps: format a resource message with CaptureAppTitle, call
    ''' MarkDocumentAsFailed only in document review mode, then call MarkDocumentAsInvalid.
    ''' </summary>
    Private Sub InternalConsistencyCheckForDocument(ByVal oXDocInfo As CscXDocInfo, ByVal oMailDoc As MailroomDocument)
        Dim strError As String
        Dim sPDFImageSource As String
        Dim pdfDocument As Galtarix.Cascade.Image.PDFDocument.CscPDFDocument
        Dim nCount As Integer
        Dim i As Integer
        Dim strErrorPagesAdded As String
        Dim strErrorPagesDeleted As String
        Dim bPageFound As Boolean
        Dim bPagePositionChanged As Boolean
        Dim j As Integer
        Dim k As Integer
        Dim strErrorImagesChanged As String
        Dim strErrorImagesSequenceChanged As String

        ' check for consistency
        If oXDocInfo.IsPageStructureReadOnly = True Then
            ' compare document pages
            ' the first page must be an eDocument, if not, error
            If (oMailDoc.Page(1).IsEDocument = True) Then
                ' With a read-only page structure, the expected page count is the page count of
                ' the PDF that page 1's image file points to, not oMailDoc.PageCount.
                sPDFImageSource = oMailDoc.Page(1).ImageFilename
                pdfDocument = New Galtarix.Cascade.Image.PDFDocument.CscPDFDocumentClass()
                Try
                    pdfDocument.Load(sPDFImageSource)
                    nCount = pdfDocument.GetPageCount()
                Finally
                    ' The release is in Finally, so the COM object is freed even if Load or
                    ' GetPageCount throws. Such an exception still leaves this method, and nCount
                    ' is never used.
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(pdfDocument)
                End Try
            Else
                ' A first page that is not an eDocument cannot be checked against a PDF. After the
                ' error, Exit Sub skips the count and file checks.
                strError = String.Format(My.Resources.clsMailroomBatch_lng.Error_ImagesChanged, CaptureAppTitle)
                If (m_ModuleType = MailroomBatch.eModuleType.ModuleTypeDocumentReview) Then
                    oXDocInfo.DocumentReview.MarkDocumentAsFailed(strError, False)
                End If
                oXDocInfo.MarkDocumentAsInvalid(strError)
                Exit Sub
            End If
        Else
            ' With an editable page structure, any eDocument page is an error. Pages are 1-based
            ' here.
            For i = 1 To oMailDoc.PageCount
                If oMailDoc.Page(i).IsEDocument = True Then
                    strError = String.Format(My.Resources.clsMailroomBatch_lng.Error_ImagesChanged, CaptureAppTitle)
                    If (m_ModuleType = MailroomBatch.eModuleType.ModuleTypeDocumentReview) Then
                        oXDocInfo.DocumentReview.MarkDocumentAsFailed(strError, False)
                    End If
                    oXDocInfo.MarkDocumentAsInvalid(strError)
                    Exit Sub
                End If
            Next

            ' With no eDocument pages, the expected count is simply the number of mail pages.
            nCount = oMailDoc.PageCount
        End If

        ' For example, if the XDoc has 3 pages and nCount is 5, the pages-added message is used.
        ' If the XDoc has 6 pages and nCount is 5, the pages-deleted message is used.
        If oXDocInfo.PageCount <> nCount Then
            ' Page count has changed. Error.
            If (oXDocInfo.PageCount < nCount) Then
                ' pages(s) have been added.
                strErrorPagesAdded = String.Format(My.Resources.clsMailroomBatch_lng.Error_PagesAdded, CaptureAppTitle)
                If (m_ModuleType = MailroomBatch.eModuleType.ModuleTypeDocumentReview) Then
                    oXDocInfo.DocumentReview.MarkDocumentAsFailed(strErrorPagesAdded, False)
                End If
                oXDocInfo.MarkDocumentAsInvalid(strErrorPagesAdded)
            ElseIf (oXDocInfo.PageCount > nCount) Then
                ' pages(s) have been deleted.
                strErrorPagesDeleted = String.Format(My.Resources.clsMailroomBatch_lng.Error_PagesDeleted, CaptureAppTitle)
                If (m_ModuleType = MailroomBatch.eModuleType.ModuleTypeDocumentReview) Then
                    oXDocInfo.DocumentReview.MarkDocumentAsFailed(strErrorPagesDeleted, False)
                End If
                oXDocInfo.MarkDocumentAsInvalid(strErrorPagesDeleted)
            End If
        Else
            ' If the page count is the same, check if the file names 
            ' exist somewhere within KCDocument. If they do not exist at all
            ' flag failure.  If they exist, but in the wrong position
            ' then flag failure
            bPagePositionChanged = False
            ' Mail pages are 1-based (j) and XDoc images are 0-based (k), so a page is in place
            ' when k + 1 = j. File names are compared without regard to case. For example, if mail
            ' page 2's file is found at k = 0, the page is found but bPagePositionChanged becomes
            ' True. The scan goes on so that a missing file is still detected.
            For j = 1 To oMailDoc.PageCount
                bPageFound = False
                For k = 0 To oXDocInfo.PageCount - 1
                    If (String.Compare(oMailDoc.Page(j).ImageFilename, oXDocInfo.ImageFilename(k), True) = 0) Then
                        bPageFound = True
                        If (k + 1 = j) Then
                            Exit For
                        Else
                            bPagePositionChanged = True
                            Exit For
                        End If
                    End If
                Next

                ' A missing file ends the outer loop with bPageFound still False. That skips the
                ' order check below, so only the images-changed error is raised.
                If (bPageFound = False) Then
                    strErrorImagesChanged = String.Format(My.Resources.clsMailroomBatch_lng.Error_ImagesChanged, CaptureAppTitle)
                    ' mark as failed
                    If (m_ModuleType = MailroomBatch.eModuleType.ModuleTypeDocumentReview) Then
                        oXDocInfo.DocumentReview.MarkDocumentAsFailed(strErrorImagesChanged, False)
                    End If
                    oXDocInfo.MarkDocumentAsInvalid(strErrorImagesChanged)
                    Exit For
                End If
            Next

            ' bPageFound holds the result for the last page examined, so True here means every
            ' page's file was found. If the loop never ran, bPageFound keeps its default of False
            ' and nothing is reported.
            If (bPageFound) Then
                If (bPagePositionChanged) Then
                    ' Page sequece has changed. Error.
                    strErrorImagesSequenceChanged = String.Format(My.Resources.clsMailroomBatch_lng.Error_SequenceChanged, CaptureAppTitle)
                    ' mark as failed
                    If (m_ModuleType = MailroomBatch.eModuleType.ModuleTypeDocumentReview) Then
                        oXDocInfo.DocumentReview.MarkDocumentAsFailed(strErrorImagesSequenceChanged, False)
                    End If
                    oXDocInfo.MarkDocumentAsInvalid(strErrorImagesSequenceChanged)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Fields are paired by index, not by name, and the loop count comes from the new folder. The
    ''' old folder must therefore have at least as many fields, in the same order. The display name,
    ''' field states, XValues and LongTag are copied; the fields' definitions are not.
    ''' </summary>
    Private Sub CopyFolderProperties(ByVal oNewFolder As CscXFolder, ByVal oOldFolder As CscXFolder)
        Dim i As Integer
        Dim oNewField As Galtarix.Cascade.XDoc.CscXFolderField
        Dim oOldField As Galtarix.Cascade.XDoc.CscXFolderField
        Dim oOldValue As CscXValue
        'Copy the folder attributes
        oNewFolder.Displayname = oOldFolder.Displayname

        ' Copy the FolderFieldAttributes
        For i = 0 To oNewFolder.Fields.Count - 1
            ' DirectCast throws InvalidCastException if an item is not a CscXFolderField.
            oNewField = DirectCast(oNewFolder.Fields.ItemByIndex(i), Galtarix.Cascade.XDoc.CscXFolderField)
            oOldField = DirectCast(oOldFolder.Fields.ItemByIndex(i), Galtarix.Cascade.XDoc.CscXFolderField)
            oNewField.Confidence = oOldField.Confidence
            oNewField.DateFormatted = oOldField.DateFormatted
            oNewField.DateValue = oOldField.DateValue
            oNewField.DoubleFormatted = oOldField.DoubleFormatted
            oNewField.DoubleValue = oOldField.DoubleValue
            oNewField.ErrorDescription = oOldField.ErrorDescription
            oNewField.ExtractionConfident = oOldField.ExtractionConfident
            oNewField.ForcedValid = oOldField.ForcedValid
            oNewField.ForcedValidDescription = oOldField.ForcedValidDescription
            oNewField.FormattingFailed = oOldField.FormattingFailed
            oNewField.Height = oOldField.Height
            oNewField.Left = oOldField.Left
            oNewField.LongTag = oOldField.LongTag
            oNewField.Modified = oOldField.Modified
            oNewField.OriginalText = oOldField.OriginalText
            oNewField.OriginalValid = oOldField.OriginalValid
            oNewField.OriginalVerified = oOldField.OriginalVerified
            oNewField.PageIndex = oOldField.PageIndex
            oNewField.StringTag = oOldField.StringTag
            oNewField.Text = oOldField.Text
            oNewField.Top = oOldField.Top
            oNewField.Valid = oOldField.Valid
            oNewField.ValidatedText = oOldField.ValidatedText
            oNewField.Verified = oOldField.Verified
            oNewField.Width = oOldField.Width
        Next

        'copy the CSS XValues.
        For i = 0 To oOldFolder.XValues().Count - 1
            ' Set writes the value under the same key, so an XValue the new folder already has
            ' takes the old folder's value. The MustSynchronize flag is only ever raised, never
            ' cleared, on the new value.
            oOldValue = oOldFolder.XValues.ItemByIndex(i)
            oNewFolder.XValues.Set(oOldValue.Key, oOldValue.Value)

            'Mark all the xValues as modified, so that those
            'values which have not been set by KC will not be lost.
            If oOldValue.MustSynchronize Then
                oNewFolder.XValues.ItemByName(oOldValue.Key).MustSynchronize = True
            End If
        Next

        oNewFolder.LongTag = oOldFolder.LongTag

    End Sub

    ''' <summary>
    ''' Same XValue copy as in CopyFolderProperties, but for a document. Only the XValues, LongTag
    ''' and Displayname are carried over; no fields are copied.
    ''' </summary>
    Private Sub CopyDocumentProperties(ByVal oNewXDocInfo As CscXDocInfo, ByVal oOldXDocInfo As CscXDocInfo)
        Dim i As Integer
        Dim oOldValue As CscXValue
        For i = 0 To oOldXDocInfo.XValues.Count - 1
            oOldValue = oOldXDocInfo.XValues.ItemByIndex(i)
            oNewXDocInfo.XValues.Set(oOldValue.Key, oOldValue.Value)

            'Mark all the xValues as modified, so that those
            'values which have not been set by KC will not be lost.
            If oOldValue.MustSynchronize Then
                oNewXDocInfo.XValues.ItemByName(oOldValue.Key).MustSynchronize = True
            End If
        Next
        oNewXDocInfo.LongTag = oOldXDocInfo.LongTag
        oNewXDocInfo.Displayname = oOldXDocInfo.Displayname
    End Sub
    ''' <summary>
    ''' Writes the batch header into root-folder XValues under fixed AC_ keys, replacing any values
    ''' already there. The three user entries come from m_oBatchManagerInfo, not from the batch
    ''' itself.
    ''' </summary>
    Private Sub CopyACBatchProperties(ByVal oRootFolder As CscXFolder)
        oRootFolder.XValues.Set("AC_BATCH_NAME", Name)
        oRootFolder.XValues.Set("AC_BATCH_CLASS_NAME", BatchClassName)
        oRootFolder.XValues.Set("AC_BATCH_PRIORITY", Priority)
        oRootFolder.XValues.Set("AC_IMAGE_DIRECTORY", ImageDirectory)
        oRootFolder.XValues.Set("AC_EXTERNAL_BATCHID", ExternalBatchID)
        oRootFolder.XValues.Set("AC_BATCH_GUID", BatchGUID)
        oRootFolder.XValues.Set("AC_BATCH_CREATIONDATETIME", CreationDateTime)
        oRootFolder.XValues.Set("AC_BATCH_CREATIONSITENAME", CreationSiteName)
        oRootFolder.XValues.Set("AC_BATCH_CREATIONUSERID", CreationUserID)
        oRootFolder.XValues.Set("AC_BATCH_OPERATORUSERID", OperatorUserID)
        oRootFolder.XValues.Set("AC_BATCH_USERID", m_oBatchManagerInfo.UserID)
        oRootFolder.XValues.Set("AC_BATCH_USERNAME", m_oBatchManagerInfo.UserName)
        oRootFolder.XValues.Set("AC_BATCH_WINDOWSUSERNAME", m_oBatchManagerInfo.WindowsUserName)
    End Sub

    ''' <summary>
    ''' Pushes batch field values in two forms: into mapped root-folder field text, and into
    ''' AC_FIELD_ XValues. Display text is rebuilt only when some field text actually changed.
    ''' </summary>
    Private Sub CopyBatchFields(ByVal oRootFolder As CscXFolder)
        Dim oACBatchField As ACBatchField
        Dim i As Integer
        Dim oFieldMapping As Common.ACFolderFieldMapping
        Dim oNewXField As CscXFolderField
        Dim bModified As Boolean = False
        Dim bSetFieldValues As Boolean

        For i = 0 To oRootFolder.Fields.Count - 1
            oNewXField = oRootFolder.Fields.ItemByIndex(i)
            ' A root field with no batch mapping is left untouched.
            oFieldMapping = BatchMapping.BatchFieldMapping(oNewXField.Name)
            If (Not oFieldMapping Is Nothing) Then
                ' The batch field is looked up by the mapped name here, and by its 1-based
                ' position in the XValue loop below.
                oACBatchField = ACBatchField(oFieldMapping.ACFolderFieldName)
                If (oNewXField.Text <> oACBatchField.Value) Then
                    bModified = True
                    oNewXField.Text = oACBatchField.Value
                End If
            End If
        Next i

        ' if there is any change, then set display text
        If (bModified) Then
            SetDisplayText(oRootFolder)
        End If

        ' Every AC_FIELD_ entry is removed before they are written again. An entry for a batch
        ' field that no longer exists therefore does not survive, and when the setting turns the
        ' writing off, no such entries remain.
        Me.DeleteFolderXValuesWithPrefix("AC_FIELD_", oRootFolder)

        bSetFieldValues = True
        ' Only when AscentInfo reports KC10SP2OrGreater does the mapping's CSS_CreateFieldXValues
        ' setting decide; otherwise the field XValues are always written.
        If (AscentInfo.KC10SP2OrGreater = True) Then
            bSetFieldValues = BatchMapping.CSS_CreateFieldXValues
        End If
        If (bSetFieldValues = True) Then
            For i = 1 To ACBatchFieldCount
                oACBatchField = ACBatchField(i)
                oRootFolder.XValues.Set("AC_FIELD_" & oACBatchField.Name, oACBatchField.Value)
            Next i
        End If

    End Sub

    Public Sub DeleteFolderXValuesWithPrefix(ByVal Prefix As String, ByVal oXFolder As CscXFolder)
        Dim i As Integer
        Dim key As String
        ' Walks backwards, so deleting an item never shifts an item not yet visited. StartsWith
        ' here is case-sensitive.
        For i = oXFolder.XValues.Count - 1 To 0 Step -1
            key = oXFolder.XValues.ItemByIndex(i).Key
            If (key.StartsWith(Prefix)) Then
                oXFolder.XValues.Delete(key)
            End If
        Next
    End Sub

    Public Sub DeleteDocumentXValuesWithPrefix(ByVal Prefix As String, ByVal oXDocInfo As CscXDocInfo)
        Dim i As Integer
        Dim key As String
        ' Same backward walk as DeleteFolderXValuesWithPrefix, applied to a document's XValues.
        For i = oXDocInfo.XValues.Count - 1 To 0 Step -1
            key = oXDocInfo.XValues.ItemByIndex(i).Key
            If (key.StartsWith(Prefix)) Then
                oXDocInfo.XValues.Delete(key)
            End If
        Next
    End Sub


    ''' <summary>
    ''' Fills a new root folder from the batch and copies the folder properties
    ''' from the old root folder
    ''' </summary>
    ''' <param name="oNewXRootFolder">New root folder to fill</param>
    ''' <param name="oOldXRootFolder">Old root folder. If nothing the newly created
    ''' folder structure will be filled for a new document.</param>
    Friend Sub InitializeNewRootFolder(ByVal oNewXRootFolder As CscXFolder, ByVal oOldXRootFolder As CscXFolder)
        Dim sReadRegistry As String

        ' The level-0 definition creates the root fields before anything is copied.
        ' CopyFolderProperties and CopyBatchFields both read those fields by index.
        Dim oFolder As Galtarix.Cascade.Project.CscFolderDef = CascadeProject.FolderByLevel(0)
        oFolder.InitializeFolderFields(oNewXRootFolder)

        ' Calling the CopyFolderProperties only makes sense when creating a new version, based on an existing one
        If Not oOldXRootFolder Is Nothing Then
            CopyFolderProperties(oNewXRootFolder, oOldXRootFolder)
        End If

        ' Copy properties that Capture will manually set on the root folder
        CopyBatchFields(oNewXRootFolder)
        ' Batch fields and batch properties are written after the old folder's values were copied,
        ' so the current batch values replace those carried over from the old root.
        CopyACBatchProperties(oNewXRootFolder)


        ' Set the project CheckSum value.
        SetCSSValue("TM.ProjectCheckSum", CascadeProject.ProjectCheckSum.ToString)


        ' Set the TM.Encoding value using the "UseUTF7EncodingForCSS" registry entry.
        ' This registry key is present only if we want to forcefully use UTF-7 encoding
        ' for storing CSS.
        sReadRegistry = Galtarix.Shared.Registry.ReadRegistry(Galtarix.Shared.Registry.RegistryRoot.HKeyLocalMachine, "SOFTWARE\Galtarix\Transformation\4.0", "UseUTF7EncodingForCSS", "0")

        ' The read falls back to "0", so a missing registry value selects UTF8. Only the exact
        ' string "1" selects UTF7. The flag is kept in m_bUseUTF7EncodingForCSS. The UTF7 case is
        ' logged through LogEvent, while the UTF8 case goes only to the debug log.
        If sReadRegistry = "1" Then
            m_bUseUTF7EncodingForCSS = True
            SetCSSValue("TM.Encoding", "UTF7")
            RaiseEvent LogEvent(Common.[Global].ErrorTypes.ReportError, "InitializeRootFolder", My.Resources.clsMailroomBatch_lng.CSSEncodingIsForcedByRegistryToUTF7)
        Else
            m_bUseUTF7EncodingForCSS = False
            SetCSSValue("TM.Encoding", "UTF8")
            RaiseEvent LogDebugEvent(Common.[Global].ErrorTypes.ReportError, "InitializeRootFolder", My.Resources.clsMailroomBatch_lng.CSSEncodingIsUTF8)
        End If
    End Sub

    ''' <summary>
    ''' Any exception from a step, including those InitFolder throws for folder errors, is caught.
    ''' Its message goes into ErrorMessage and the function returns False, leaving m_oXRootFolder
    ''' only partly built. True is returned only after VerifyBatch has finished.
    ''' </summary>
    Private Function InitializeXFolderFromKCBatch(ByVal oOldRootFolder As CscXFolder, ByRef ErrorMessage As String) As Boolean
        Try
            m_oXRootFolder.Displayname = Name
            InitializeNewRootFolder(m_oXRootFolder, oOldRootFolder)
            ' Runs after InitializeNewRootFolder, so the display text reflects the root fields
            ' that were just filled.
            SetDisplayText()

            Dim ACDoc As MailroomDocument
            Dim iDoc As Integer
            ' Documents are attached to the root (1-based) before any folder is created.
            For iDoc = 1 To ACDocumentCount
                ACDoc = GetACDocument(iDoc)
                Me.InitDocument(ACDoc, m_oXRootFolder)
            Next iDoc

            Dim iFold As Integer
            Dim ACFolder As MailroomFolder
            Dim oNewXFolder As CscXFolder
            For iFold = 1 To ACFolderCount
                ACFolder = GetACFolder(iFold)
                ' Each folder is created directly under the root. It is then passed, together with
                ' its batch folder and the old root, to InitializeFolder.
                oNewXFolder = InitFolder(ACFolder, m_oXRootFolder, oOldRootFolder)
                InitializeFolder(ACFolder, oNewXFolder, oOldRootFolder)
            Next

            ' Verification runs once, after every document and folder is in place.
            VerifyBatch(CascadeProject, m_oXRootFolder)
            Return True

        Catch e As Exception
            ErrorMessage = e.Message
            Return False
        End Try
    End Function


    Private Function GetDocChangeStateMessage(ByVal oMailDoc As MailroomDocument) As String
        ' Maps each known change state to its localized message; any other state gives an empty
        ' string.
        Select Case oMailDoc.DocChangeState
            Case MailroomDocument.eDocChangeState.NotModified
                Return My.Resources.clsMailroomBatch_lng.DocStateNotModified
            Case MailroomDocument.eDocChangeState.NoXDoc
                Return My.Resources.clsMailroomBatch_lng.DocStateNoXDoc
            Case MailroomDocument.eDocChangeState.PagesAdded
                Return My.Resources.clsMailroomBatch_lng.DocStatePagesAdded
            Case MailroomDocument.eDocChangeState.PagesChanged
                Return My.Resources.clsMailroomBatch_lng.DocStatePagesChanged
            Case MailroomDocument.eDocChangeState.PagesDeleted
                Return My.Resources.clsMailroomBatch_lng.DocStatePagesDeleted
            Case MailroomDocument.eDocChangeState.PagesModificationDateChanged
                Return My.Resources.clsMailroomBatch_lng.DocStatePagesModificationDateChanged
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' The new folder sits one level below oParentXFolder and must use the folder class assigned to
    ''' that level. For example, under the root (level 0) the class for level 1 is used, and the
    ''' build is refused if the maximum folder level is 0. The folder's GUID is created when missing
    ''' and is stored as __FLDGUID before the folder is attached.
    ''' </summary>
    Private Function InitFolder(ByVal oMailFolder As MailroomFolder, ByVal oParentXFolder As CscXFolder, _
                                ByVal oOldRootFolder As CscXFolder) As CscXFolder
        Dim oNewFolder As New CscXFolder
        Dim oFolder As Galtarix.Cascade.Project.CscFolderDef
        Dim FolderClass As String
        Dim sErr As String
        Dim sGUID As String

        sGUID = oMailFolder.GUID
        If Len(sGUID) = 0 Then sGUID = oMailFolder.InitGUID()
        oNewFolder.XValues.Add("__FLDGUID", sGUID, True)

        If CascadeProject.FolderingEnabled Then
            If CascadeProject.GetMaxFolderLevel() > oParentXFolder.Level Then
                ' Select folder class according to level
                FolderClass = BatchMapping.AssignedACFolderClass(oParentXFolder.Level + 1)
                oFolder = CascadeProject.FolderByLevel(oParentXFolder.Level + 1)
                ' Check Consistency
                If Len(oMailFolder.FolderClassName) > 0 Then
                    If FolderClass <> oMailFolder.FolderClassName Then
                        sErr = String.Format(My.Resources.clsMailroomBatch_lng.Msg_Err_InvalidFolderStructure, oParentXFolder.Level + 1, CaptureAppTitle, FolderClass)
                        RaiseEvent LogEvent(Common.[Global].ErrorTypes.Abort, "InitFolder", sErr)
                        Throw New Exception(sErr)
                    End If
                Else
                    sErr = String.Format(My.Resources.clsMailroomBatch_lng.Msg_Info_FolderNotAssigned, CaptureAppTitle, FolderClass)
                    RaiseEvent LogEvent(Common.[Global].ErrorTypes.ReportError, "InitFolder", sErr)
                    oMailFolder.FolderClassName = FolderClass
                End If
                oParentXFolder.Folders.Add(oNewFolder)
                ' The folder is read back from the last index of the parent's collection. That
                ' reference is the one stored on the batch folder, initialized, and returned.
                oNewFolder = oParentXFolder.Folders.ItemByIndex(oParentXFolder.Folders.Count - 1)
                oMailFolder.XFolder = oNewFolder

                oFolder = CascadeProject.FolderByLevel(oParentXFolder.Level + 1)
                oFolder.InitializeFolderFields(oNewFolder)

                ' Fields are copied first, because the batch folder's display text is set from
                ' them. The folder's CSS values go into XValues afterwards.
                CopyFolderFields(oMailFolder, oNewFolder)
                oMailFolder.SetDisplayText()
                CopyFolderCSSToXValues(oMailFolder, oNewFolder)

            Else
                ' Thrown when the parent is already at or beyond the project's maximum folder
                ' level.
                sErr = String.Format(My.Resources.clsMailroomBatch_lng.Msg_Err_InvalidFolderLevel, oParentXFolder.Level + 1, CascadeProject.GetMaxFolderLevel())
                RaiseEvent LogEvent(Common.[Global].ErrorTypes.Fatal, "InitFolder", sErr)
                Throw New Exception(sErr)
            End If
        Else
            ' Folder not allowed
            sErr = String.Format(My.Resources.clsMailroomBatch_lng.Msg_Err_InvalidFolderNoFoldering)
            RaiseEvent LogEvent(Common.[Global].ErrorTypes.Fatal, "InitFolder", sErr)
            Throw New Exception(sErr)
        End If
        Return oNewFolder
    End Function


End Class
