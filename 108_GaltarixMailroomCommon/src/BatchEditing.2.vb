Imports Galtarix.Cascade.Extensions
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.Project
Imports Galtarix.Memphis
Imports System.IO
Imports System.Runtime.InteropServices
Imports Galtarix.Mailroom.Logger
Imports Galtarix.Transformation.Shared

Partial Public Class BatchEditing
    Implements IDisposable

#Region "Private variables"

    ' References to MRBatchEditor

    'Clipboard Variables for Cutting pasting

#End Region

#Region "Public Events"
    Public Event SaveRootXFolder As SaveRootXFolderEventHandler
    Public Event ClearClipboard As ClearClipboardEventHandler
    Public Event Log As LogEventHandler

#End Region

#Region "Properties"

    Public Property ClipBoardObjectType() As ObjectType
        Get
            Return m_eClipboardObjectType
        End Get
        Set(ByVal value As ObjectType)
            m_eClipboardObjectType = value
        End Set
    End Property

    ''' <summary>
    ''' Checks whether the provided destination object is valid for our clipboard contents
    ''' </summary>
    ''' <value>The object type to paste into</value>
    ''' <returns>True if the object type is appropriate to accept the contents on the clipboard; false otherwise.  
    ''' If the action on the clipboard is Cut, examines the type and level of the folders in the clipboard.
    ''' </returns>
    ''' <remarks>This property checks provided arguments for the CanPaste property.</remarks>
    Default Public ReadOnly Property CanPaste(ByVal eDestinationObject As ObjectType, Optional ByVal nDestinationFolderLevel As Integer = -1) As Boolean
        Get
            Dim oXFolder As CscXFolder

            ' In the Cut branch, every destination and clipboard type that is not listed falls
            ' through to the final Return.
            If m_eClipboardAction = eClipboardAction.Cut Then
                'Check Clipboard Object type and select control validity as paste target
                Select Case eDestinationObject
                    Case ObjectType.Batch
                        'Check if it's okay to paste our cut folder stuff
                        Select Case m_eClipboardObjectType
                            Case ObjectType.Folder
                                oXFolder = CType(m_oClipboardObject, CscXFolder)
                                ' A cut folder may be pasted onto the batch only if it already
                                ' sits directly under the root folder.
                                If oXFolder.ParentFolder.IsRootFolder Then
                                    Return True
                                Else
                                    Return False
                                End If
                            Case ObjectType.Document
                                Return True
                            Case ObjectType.Batch
                                Return False    'Can't cut and paste a whole batch
                            Case Else
                                Return False    'don't know how to paste this into a batch
                        End Select

                    Case ObjectType.Folder
                        'Check if it's okay to paste our cut folder or document into the selected folder
                        Select Case m_eClipboardObjectType
                            Case ObjectType.Batch, ObjectType.Folder                            'Cut a batch or folder
                                oXFolder = CType(m_oClipboardObject, CscXFolder)
                                'Can only cut/paste folder objects within the same level folder or directly below it
                                If ((nDestinationFolderLevel + 1 = oXFolder.Level) Or (nDestinationFolderLevel = oXFolder.Level)) Then
                                    Return True
                                Else
                                    Return False
                                End If
                            Case ObjectType.Document                                            'Cut a document
                                Return True                 'Can cut and paste documents any where
                            Case Else
                                Return False
                        End Select
                    Case ObjectType.Document
                        'Check if it's okay to paste our cut document stuff
                        Select Case m_eClipboardObjectType
                            Case ObjectType.Batch, ObjectType.Folder          'Cut a Batch or Folder
                                Return False                'BatchObject and FolderObjects cannot be cut and pasted on a document
                            Case ObjectType.Document                          'Cut a Document
                                Return True
                            Case ObjectType.Page         'Cut a Page
                                Return True
                            Case Else
                                Return False
                        End Select
                    Case ObjectType.Page         'All Pages
                        'Check if it's okay to paste our cut page
                        Select Case m_eClipboardObjectType
                            Case ObjectType.Batch, ObjectType.Folder, ObjectType.Document  'Cut a Batch, Folder or Document
                                Return False                            'BatchObject, Folder and DocumentObjects cannot be cut and pasted on a PageObject
                            Case ObjectType.Page         'Cut a Page
                                Return True                             'only Pages can be cut and paste on another Page
                            Case Else
                                Return False
                        End Select
                End Select
            End If

            If m_eClipboardAction = eClipboardAction.Copy Then
                'Check Clipboard Object type and select control validity as paste target
                Select Case eDestinationObject
                    Case ObjectType.Batch, ObjectType.Folder     'MRBatchPanel or FolderControls
                        Select Case m_eClipboardObjectType
                            Case ObjectType.Folder     'Copied a Folder
                                Return False                            'FolderObject cannot be copied pasted on the Batch or Folder folder
                            Case ObjectType.Document         'Copied a Document
                                Return True
                            Case ObjectType.Page         'Copied a Page
                                Return False
                        End Select
                    Case ObjectType.Document         'Paste on a Document
                        Select Case m_eClipboardObjectType
                            Case ObjectType.Folder, ObjectType.Document         'Copied a Folder or Document
                                Return True
                            Case ObjectType.Page         'Copied a Page
                                Return True
                        End Select
                    Case ObjectType.Page                                    'Paste on a Page
                        Select Case m_eClipboardObjectType
                            Case ObjectType.Folder, ObjectType.Document         'Copied a Folder or Document
                                Return False                            'only Pages can be copied and pasted on another Page
                            Case ObjectType.Page                             'Copied a Page
                                Return True                             'only Pages can be copied and pasted on another Page
                        End Select
                End Select
            End If

            ' This is reached when the clipboard action is neither Cut nor Copy, or when a Copy
            ' combination is not listed above. Nothing converts to False for a Boolean, so all of
            ' these cases refuse the paste.
            Return Nothing
        End Get
    End Property


    Public Property ClipBoardAction() As eClipboardAction
        Get
            Return m_eClipboardAction
        End Get
        Set(ByVal value As eClipboardAction)
            m_eClipboardAction = value
        End Set
    End Property

    Public Property ClipBoardObject() As Object
        Get
            Return m_oClipboardObject
        End Get
        Set(ByVal value As Object)
            m_oClipboardObject = value
        End Set
    End Property

#End Region

#Region "Specialized Public Methods"

    Public Function CanPageRotated(ByVal sExtractionClass As String, ByRef sErrorMessage As String) As Boolean
        Return CanPageRotated(m_oProject, sExtractionClass, sErrorMessage)
    End Function

    ''' <summary>
    ''' Check whether a page(s) can be rotated
    ''' </summary>
    ''' <param name="oProject">Project</param>
    ''' <param name="sExtractionClass">Specifies which extraction class to check whether a rotation is allowed</param>
    ''' <param name="sErrorMessage">error message if a page cannot be rotated</param>
    ''' <returns>True if pages can be rotated, false if not</returns>
    Public Shared Function CanPageRotated(ByVal oProject As CscProject, ByVal sExtractionClass As String, ByRef sErrorMessage As String) As Boolean

        ' Get class
        Dim oXClass As CscClass
        Try
            ' A lookup that throws is treated like a missing class. Both lead to the True below,
            ' so an unknown extraction class never blocks rotation.
            oXClass = oProject.get_ClassByName(sExtractionClass)
        Catch ex As Exception
            oXClass = Nothing
        End Try
        If oXClass Is Nothing Then
            Return True
        End If

        ' Pages cannot be rotated when the class has masked (redacted) areas defined
        Dim nMaskCount As Integer = oXClass.ValidationForm(oProject.ScriptExecutionInstance - 1).MaskingSettings.MaskedAreas.Count
        ' sErrorMessage is only written on this path. On a True result, the caller's value is left
        ' unchanged.
        If nMaskCount > 0 Then
            sErrorMessage = My.Resources.clsBatchEditing_lng.Error_RedactedZones
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns False if the document's page structure is read-only or if its extraction class has
    ''' masked areas.
    ''' </summary>
    Public Function CanDocumentEdited(ByVal nGlobalDocumentIndex As Integer, ByRef sErrorMessage As String) As Boolean
        InternalLog(LogLevels.Debug, "BatchEditing.CanDocumentEdited", "START Check if the document supports batch editing actions.")

        InternalCheckInitialization()

        ' Get document
        InternalLog(LogLevels.Debug, "BatchEditing.CanDocumentEdited", "START Get document information by global index.")
        Dim oXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo = m_oRootXFolder.GetDocInfoByGlobalIndex(nGlobalDocumentIndex)
        InternalLog(LogLevels.Debug, "BatchEditing.CanDocumentEdited", "END   Get document information by global index.")

        ' Check document read only flag
        If oXDocInfo.IsPageStructureReadOnly = True Then
            ' This returns without a message and without the END log entry. Callers must not
            ' assume sErrorMessage was set.
            Return False

        End If
        ' Check that pages can be rotated
        If Me.CanPageRotated(oXDocInfo.ExtractionClass, sErrorMessage) = False Then
            InternalLog(LogLevels.Error, "BatchEditing.CanDocumentEdited", String.Format("Exception: {0}", sErrorMessage))
            Return False


        End If

        InternalLog(LogLevels.Debug, "BatchEditing.CanDocumentEdited", "END   Check if the document supports batch editing actions.")

        Return True

    End Function

    ''' <summary>
    ''' Rotate a page of a given document.
    ''' </summary>
    ''' <param name="oXDocInfo">reference to the document containing the page to be rotated</param>
    ''' <param name="nPageIndex">zero based number of the page to be rotated</param>
    ''' <param name="eRotationType">type of the rotation</param>
    ''' <param name="bFireScriptEvents">Should the script events BeforeRotatePage and AfterRotatePage fire?</param>
    Public Shared Function RotatePage(ByVal oProject As CscProject, oXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo, ByVal nPageIndex As Integer, ByVal eRotationType As CscXDocRotationTypeEnum, _
                                      ByVal bFireScriptEvents As Boolean, bThrowScriptErrors As Boolean, ByVal bValidate As Boolean) As Boolean
      
        Dim sErrorMessage As String = String.Empty
        ' Check whether page can be rotated
        If CanPageRotated(oProject, oXDocInfo.ExtractionClass, sErrorMessage) = False Then
            Return False
        End If

        ' Save access permissions, to set proper permissions
        Dim uiOriginalFolderPermissions As UInteger = oXDocInfo.XDocument.GetFolderAccessPermissions
        ' Access permissions are widened to all bits for the edit. The Finally block restores the
        ' saved value even on cancel, on an early Return or on an exception, so every exit path
        ' must stay inside this Try.
        oXDocInfo.XDocument.SetFolderAccessPermissions(UInteger.MaxValue)
        Try

            ' An index outside 0 to Pages.Count - 1 skips the rotation and all events without
            ' raising an error.
            If nPageIndex < oXDocInfo.XDocument.CDoc.Pages.Count And nPageIndex >= 0 Then
                Dim bCancel As Boolean = False
                RaiseEventBeforeRotatePage(oProject, oXDocInfo, nPageIndex, eRotationType, bFireScriptEvents, bThrowScriptErrors, bCancel)

                If bCancel Then
                    Return False
                End If

                ' A new script batch is bound to the given project on each call, so this shared
                ' method does not depend on instance state.
                Dim oScriptBatch As New CscScriptBatch
                oScriptBatch.SetProject(oProject)
                oScriptBatch.RotatePage(oXDocInfo, eRotationType, nPageIndex)
                If bValidate Then
                    InternalValidateDocument(oProject, oXDocInfo.XDocument)
                End If
                ' Throw AfterRotatePage event
                RaiseEventAfterRotatePage(oProject, oXDocInfo, nPageIndex, eRotationType,
                                           bFireScriptEvents, bThrowScriptErrors)
                Return True
            End If

        Catch ex As Exception
            Throw

        Finally
            oXDocInfo.XDocument.SetFolderAccessPermissions(uiOriginalFolderPermissions)
        End Try
    End Function

    ''' <summary>
    ''' Instance variant: it raises the form-level and script events around the rotation, then
    ''' raises SaveXDocument on success.
    ''' </summary>
    Public Function RotatePage(ByVal nGlobalDocumentIndex As Integer, ByVal nPageIndex As Integer, ByVal eRotationType As CscXDocRotationTypeEnum, Optional ByVal bValidate As Boolean = False) As Boolean
        InternalLog(LogLevels.Debug, "BatchEditing.RotatePage", "START Rotate the given page of the specified document into the requested direction.")

        InternalCheckInitialization()

        ' Get document index
        Dim oXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo

        oXDocInfo = m_oRootXFolder.GetDocInfoByGlobalIndex(nGlobalDocumentIndex)
        If oXDocInfo Is Nothing Then
            Return False
        End If

        ' Check whether page can be rotated
        Dim sErrorMessage As String = String.Empty
        If Me.CanPageRotated(oXDocInfo.ExtractionClass, sErrorMessage) = False Then
            InternalLog(LogLevels.Error, "BatchEditing.RotatePage", String.Format("Exception from CanPageRotated: {0}", sErrorMessage))
            ' Throw Message Event
            RaiseEvent ExceptionThrownMessage(sErrorMessage)
            Return False
        End If

        ' Save access permissions, to set proper permissions        
        InternalLog(LogLevels.Debug, "BatchEditing.RotatePage", String.Format("Get folder access permission for document: {0}", oXDocInfo.FileName))
        Dim uiOriginalFolderPermissions As UInteger = oXDocInfo.XDocument.GetFolderAccessPermissions
        InternalLog(LogLevels.Debug, "BatchEditing.RotatePage", String.Format("Set folder access permission for document: {0} with value: {1}", oXDocInfo.FileName, UInteger.MaxValue))
        ' This is restored in the Finally block below. Any Return between here and there still
        ' runs it.
        oXDocInfo.XDocument.SetFolderAccessPermissions(UInteger.MaxValue)

        Try
            ' Throw BeforeRotatePage event            
            InternalLog(LogLevels.Debug, "BatchEditing.RotatePage", String.Format("Raise event before rotate page for filename: {0}", oXDocInfo.FileName))
            Dim bCancel As Boolean
            ' The form-level event runs before the project script event. Either one can cancel,
            ' and a cancel from the first means the script is never called.
            RaiseEvent BeforeRotatePage(oXDocInfo, nPageIndex, eRotationType, bCancel)

            If (bCancel = True) Then
                Return False
            End If

            'raise project script event
            InternalLog(LogLevels.Debug, "BatchEditing.RotatePage", String.Format("START project script event RaiseEventBeforeRotatePage"))
            RaiseEventBeforeRotatePage(m_oProject, oXDocInfo, nPageIndex, eRotationType, m_bScriptEventsEnabled, m_bThrowScriptErrors, bCancel)
            InternalLog(LogLevels.Debug, "BatchEditing.RotatePage", String.Format("END   Project script event RaiseEventBeforeRotatePage"))
            If bCancel Then
                Return False
            End If

            InternalLog(LogLevels.Info, "BatchEditing.RotatePage", "Calling Internal rotate page")
            ' If the internal rotation reports failure, no after events fire and the document is
            ' not saved.
            If InternalRotatePage(oXDocInfo, nPageIndex, eRotationType) Then

                ' Validate
                If bValidate Then
                    InternalLog(LogLevels.Debug, "BatchEditing.RotatePage", "Raise event internal validate document")
                    InternalValidateDocument(m_oProject, oXDocInfo.XDocument)
                End If

                ' Throw AfterRotatePage event            
                InternalLog(LogLevels.Debug, "BatchEditing.RotatePage", "Raise event after rotate page")
                RaiseEvent AfterRotatePage(oXDocInfo, nPageIndex, eRotationType)

                'call the project script function "AfterRotatePage()"
                InternalLog(LogLevels.Debug, "BatchEditing.RotatePage", "START project script event: RaiseEventAfterRotatePage")
                RaiseEventAfterRotatePage(m_oProject, oXDocInfo, nPageIndex, eRotationType, m_bScriptEventsEnabled, m_bThrowScriptErrors)
                InternalLog(LogLevels.Debug, "BatchEditing.RotatePage", "END   project script event: RaiseEventAfterRotatePage")

                ' Rotating a page is simply saving the document
                InternalLog(LogLevels.Debug, "BatchEditing.RotatePage", String.Format("Save document: {0}", oXDocInfo.FileName))
                ' The save is raised only after both after-events. If a script error is thrown
                ' there, the rotated document is not saved by this method.
                RaiseEvent SaveXDocument(oXDocInfo)
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            InternalLog(LogLevels.Error, "BatchEditing.RotatePage", String.Format("Exception occurred: {0}", ex.Message))
            ' Throw without an argument keeps the original stack trace. Permissions are still
            ' restored by the Finally block.
            Throw

        Finally
            InternalLog(LogLevels.Debug, "BatchEditing.RotatePage", String.Format("Set folder access permissions with value: {0}", uiOriginalFolderPermissions))
            oXDocInfo.XDocument.SetFolderAccessPermissions(uiOriginalFolderPermissions)
        End Try

    End Function

    ''' <summary>
    ''' Inserts the image's pages at nPageIndex. It raises form-level and script events before and
    ''' after, then saves the document and the root folder.
    ''' </summary>
    Public Function AddPages(ByVal nGlobalDocIndex As Integer, ByVal sImageFilename As String, ByVal nPageIndex As Integer, Optional ByVal bValidate As Boolean = False) As Boolean
        InternalLog(LogLevels.Debug, "BatchEditing.AddPages", "START Add Pages")

        'Fetch the XDocInfo and Image Info for the document
        Dim oXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo
        Dim bMultiPage As Boolean
        Dim nPageCount As Integer
        Dim oImage As CscImage

        oXDocInfo = m_oRootXFolder.GetDocInfoByGlobalIndex(nGlobalDocIndex)
        'Validate that the filename being added is not a PDF
        Dim sImageExtension = Path.GetExtension(sImageFilename)
        ' The read-only and PDF checks come before the image-extension check, so a PDF gets the
        ' read-only message.
        If oXDocInfo.IsPageStructureReadOnly = True OrElse FileExtensions.SupportedFileExtensions.IsPdfExtension(sImageExtension) Then
            'Throw UserError
            RaiseEvent UserError(My.Resources.clsBatchEditing_lng.Error_ReadOnlyDocumentOperationNotAllowed)
            Return False
        ElseIf Not FileExtensions.SupportedFileExtensions.IsImageExtension(sImageExtension) Then
            'Throw UserError
            RaiseEvent UserError(String.Format(My.Resources.clsBatchEditing_lng.Error_NonSupportedExtensionsNotAllowed, sImageFilename))
            Return False
        End If

        'Call Project script function "AddPage"
        Dim bCancel As Boolean = False
        InternalLog(LogLevels.Debug, "BatchEditing.AddPages", "Raise event before add page")
        ' Both before-events run before the image file is opened, so a cancel leaves the file
        ' untouched and the document unchanged.
        RaiseEvent BeforeAddPage(oXDocInfo, bCancel)

        If (bCancel = True) Then
            Return False
        End If

        InternalLog(LogLevels.Debug, "BatchEditing.AddPages", "Call project script event RaiseEventBeforeAddPage")
        RaiseEventBeforeAddPage(oXDocInfo, bCancel)
        If (bCancel = True) Then
            Return False
        End If

        ' See if image file supports multipage.
        bMultiPage = False

        oImage = New CscImage
        ' Load image to check that it's valid
        Try
            InternalLog(LogLevels.Info, "BatchEditing.AddPages", "START Load image")
            ' A load failure is reported through ExceptionThrownMessage and returns False instead
            ' of throwing.
            oImage.Load(sImageFilename)
            InternalLog(LogLevels.Info, "BatchEditing.AddPages", "END   Load image")

        Catch ex As Exception
            InternalLog(LogLevels.Error, "BatchEditing.AddPages", String.Format("Exception while loading image: {0}", ex.ToString()))
            RaiseEvent ExceptionThrownMessage(ex.Message)
            Return False

        End Try
        ' See if format supports multipage.
        If oImage.SupportsMultiplePages = True Then
            ' See if image has more than one page
            InternalLog(LogLevels.Info, "BatchEditing.AddPages", "START Get page count")
            ' The page count is only queried for formats that support multiple pages. Other
            ' formats are always treated as single-page.
            nPageCount = oImage.StgFilterControl(CscImageFileFormat.CscImgFileFormatTIFFUncompressed, CscStgControlOptions.CscStgCtrlTIFFGetPageCount, sImageFilename)
            InternalLog(LogLevels.Info, "BatchEditing.AddPages", "END   Get page count")

            InternalLog(LogLevels.Debug, "BatchEditing.AddPages", String.Format("Page count: {0}", nPageCount))

            If nPageCount > 1 Then
                bMultiPage = True
            End If

        End If

        ' Validate is stummed if image contains more than one page
        If Not m_bSupportMultiPageTif And bMultiPage Then
            RaiseEvent UserError(My.Resources.clsBatchEditing_lng.Error_MultiPageTifsNotSupported)
            Return False
        End If

        ' Clear clipboard
        RaiseEvent ClearClipboard(eBatchOperation.Add, ObjectType.Page)

        ' Save access permissions, to set proper permissions
        InternalLog(LogLevels.Info, "BatchEditing.AddPages", String.Format("Get folder access permission for document: {0}", oXDocInfo.FileName))
        ' This uses the document info's permission methods, while RotatePage uses those of
        ' XDocument.
        Dim uiOriginalFolderPermissions As UInteger = oXDocInfo.GetFolderAccessPermissions
        InternalLog(LogLevels.Info, "BatchEditing.AddPages", String.Format("Set folder access permission for document: {0}", oXDocInfo.FileName))
        oXDocInfo.SetFolderAccessPermissions(UInteger.MaxValue)

        Try
            Dim nOldPageCount As Integer
            Dim nNewPageCount As Integer

            nOldPageCount = oXDocInfo.PageCount

            'call Script function "XScriptBatch.AddPageMulti"
            InternalLog(LogLevels.Info, "BatchEditing.AddPages", String.Format("START Add new page to the document [{0}], allows multi page tifs.", oXDocInfo.FileName))
            ' m_oScriptBatch has no null check here, so it must be assigned before AddPages is
            ' called.
            m_oScriptBatch.AddPageMulti(oXDocInfo, sImageFilename, CscXDocSourceFileType.cmpSFT_IMG, nPageIndex)
            InternalLog(LogLevels.Info, "BatchEditing.AddPages", String.Format("END   Add new page to the document [{0}], allows multi page tifs.", oXDocInfo.FileName))

            ' This is the number of pages the call actually inserted, which may be more than one
            ' for a multi-page image. For example, 4 pages before and 7 after gives 3. The undo
            ' loop below relies on this count.
            nNewPageCount = oXDocInfo.PageCount - nOldPageCount

            ' Only rename added image if  added at position 1
            If nPageIndex = 0 Then
                InternalRenameXDoc(oXDocInfo, eBatchOperation.Add, eInfo.PageGetsFirst)
            End If


            ' Validation runs before AfterAddPage. If that event fails and the pages are removed,
            ' the validation result is not redone.
            If bValidate Then
                ' Raise event validate the batch, or the document
                InternalLog(LogLevels.Info, "BatchEditing.AddPages", String.Format("START Internal validate document: {0}", oXDocInfo.FileName))
                InternalValidateDocument(m_oProject, oXDocInfo.XDocument)
                InternalLog(LogLevels.Info, "BatchEditing.AddPages", String.Format("END   Internal validate document: {0}", oXDocInfo.FileName))
            End If
            Try
                ' Now raise an AfterAddPage event
                InternalLog(LogLevels.Debug, "BatchEditing.AddPages", String.Format("Raise event after add page for document: {0}", oXDocInfo.FileName))
                RaiseEvent AfterAddPage(oXDocInfo, nPageIndex)

            Catch
                ' undo the changes
                ' delete the page
                InternalLog(LogLevels.Warning, "BatchEditing.AddPages", "Exception occurred, undo the operation")
                ' Each undo deletion removes the page at nPageIndex, and the next added page
                ' shifts into that slot. So repeating the delete nNewPageCount times removes the
                ' whole insert. For example, 3 pages added at index 2 are undone by deleting at
                ' index 2 three times. The exception is then rethrown to the outer handler.
                For nPageDeleted As Integer = 0 To nNewPageCount - 1
                    m_oScriptBatch.DeletePage(oXDocInfo, nPageIndex)
                Next nPageDeleted

                Throw

            End Try

            'call the project script function "AfterAddPage()"
            InternalLog(LogLevels.Debug, "BatchEditing.AddPages", "Call project script event RaiseEventAfterAddPage")
            ' A failure in the script after-event is not undone. The pages stay in the document
            ' and the exception reaches the outer handler.
            RaiseEventAfterAddPage(oXDocInfo, nPageIndex)

            ' Adding a page is simply saving the document
            InternalLog(LogLevels.Debug, "BatchEditing.AddPages", String.Format("Save document: {0}", oXDocInfo.FileName))
            ' The document is saved before the root folder, so the folder is written after the
            ' document it refers to.
            RaiseEvent SaveXDocument(oXDocInfo)

            InternalLog(LogLevels.Debug, "BatchEditing.AddPages", String.Format("Save Folder: {0}", m_oRootXFolder.FileName))
            RaiseEvent SaveRootXFolder(m_oRootXFolder)

        Catch ex As Exception
            InternalLog(LogLevels.Error, "BatchEditing.AddPages", String.Format("Exception occurred: {0}", ex.ToString()))
            Throw

        Finally
            InternalLog(LogLevels.Debug, "BatchEditing.AddPages", "Set folder access permission")
            oXDocInfo.SetFolderAccessPermissions(uiOriginalFolderPermissions)

        End Try

        InternalLog(LogLevels.Debug, "BatchEditing.AddPages", "END   Add Pages")
        Return True

    End Function

#End Region

End Class
