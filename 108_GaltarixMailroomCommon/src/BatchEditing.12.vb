Option Strict Off
Option Explicit On

Imports Galtarix.Cascade.XDoc

Imports Galtarix.Mailroom.Logger

Partial Public Class BatchEditing
    Implements IDisposable

#Region "Data Members"

    'the root folder

#End Region

#Region "Events"

    '''<summary>
    '''AfterAddDocumentEventHandler: Event is raised after a document has been added.
    '''Parameters:
    '''  pXDocInfo: The added document.
    '''</summary>
    Public Delegate Sub AfterAddDocumentEventHandler(ByVal pXDocInfo As CscXDocInfo)

    '''<summary>
    '''AfterAddPageEventHandler: Event is raised after a page has been added.
    '''Parameters:
    '''  pXDocInfo: The added page.
    '''  pageIndex: The index of the added page.
    '''</summary>
    Public Delegate Sub AfterAddPageEventHandler(ByVal pXDocInfo As CscXDocInfo, ByVal pageIndex As Integer)

    '''<summary>
    '''AfterClassChangedEventHandler: Event is raised when the the period of grace 
    '''  for class changes has expired.
    '''Parameters:
    '''  pXDocInfo: The XDocInfo object.
    '''  oldClassName: The original class name.
    '''</summary>
    Public Delegate Sub AfterClassChangedEventHandler(ByVal pXDocInfo As CscXDocInfo, ByVal oldClassName As String)

    '''<summary>
    '''AfterClassConfirmedEventHandler: Event is raised when a document confirms its class.
    '''Parameters:
    '''  pXDocInfo: The XDocInfo object.
    '''</summary>
    Public Delegate Sub AfterClassConfirmedEventHandler(ByVal pXDocInfo As CscXDocInfo)

    '''<summary>
    '''AfterCopyDocumentyEventHandler: Event is raised after a document is copied.
    '''Parameters:
    '''  pNewXDocInfo: The new XDocInfo object.
    '''  pSrcXDocInfo: The source XDocInfo object.
    '''</summary>
    Public Delegate Sub AfterCopyDocumentEventHandler(ByVal pNewXDocInfo As CscXDocInfo, ByVal pSrcXDocInfo As CscXDocInfo)

    '''<summary>
    '''AfterCopyPageEventHandler: Event is raised after a page has been copied.
    '''Parameters:
    '''  pTargetXDocInfo: The XDocInfo object for the target document.
    '''  targetPageIndex: The index in the target XDocInfo for the new page location.
    '''  pSrcXDocInfo: The XDocInfo of the source page.
    '''  srcPageIndex: The index of the page in the source XDocInfo to be copied.
    '''</summary>
    Public Delegate Sub AfterCopyPageEventHandler(ByVal pTargetXDocInfo As CscXDocInfo, ByVal targetPageIndex As Integer, ByVal pSrcXDocInfo As CscXDocInfo, ByVal srcPageIndex As Integer)

    ''' <summary>
    ''' Raised after a single page was copied into a new document. The source comes first and the
    ''' new document last, unlike AfterCopyPageEventHandler, which puts the target first.
    ''' </summary>
    Public Delegate Sub AfterCopyPageToNewDocumentEventHandler(ByVal srcXDocInfo As CscXDocInfo, ByVal srcPageIndex As Integer, ByVal pNewXDocInfo As CscXDocInfo)


    '''<summary>
    '''AfterCreateDocumentEventHandler: Event is raised after a new document has been created.
    '''Parameters:
    '''  pNewXDocInfo: The new XDocInfo object.
    '''</summary>
    Public Delegate Sub AfterCreateDocumentEventHandler(ByVal pNewXDocInfo As CscXDocInfo)

    '''<summary>
    '''AfterCreateFolderEventHandler: Event is raised after a new folder has been created.
    '''Parameters:
    '''  pNewXFolder: The new XFolder object.
    '''</summary>
    Public Delegate Sub AfterCreateFolderEventHandler(ByVal pNewXFolder As CscXFolder)

    '''<summary>
    '''AfterDeleteDocumentEventHandler: Event is raised after a document is deleted.
    '''Parameters:
    '''  pParentXFolder: The parent XFolder object of the document.
    '''  deletedDocumentIndex: The index of the deleted doc in the parent XFolder.
    '''</summary>
    Public Delegate Sub AfterDeleteDocumentEventHandler(ByVal pParentXFolder As CscXFolder, ByVal deletedDocumentIndex As Integer)

    '''<summary>
    '''AfterDeleteFolderEventHandler: Event is raised after a folder is deleted.
    '''Parameters:
    '''  pParentXFolder: The parent XFolder object of the deleted folder.
    '''  deletedFolderIndex: The index of the deleted folder in the parent XFolder.
    '''</summary>
    Public Delegate Sub AfterDeleteFolderEventHandler(ByVal pParentXFolder As CscXFolder, ByVal deletedFolderIndex As Integer)

    '''<summary>
    '''AfterDeletePageEventHandler: Event is raised after a page has been deleted.
    '''Parameters:
    '''  pXDocInfo: The XDocInfo object for the deleted page.
    '''  deletedPageIndex: The original index of the page in the XDocInfo object.
    '''</summary>
    Public Delegate Sub AfterDeletePageEventHandler(ByVal pXDocInfo As CscXDocInfo, ByVal deletedPageIndex As Integer)

    ''' <summary>
    ''' Receives the document that resulted from a merge, together with a page index in it.
    ''' </summary>
    Public Delegate Sub AfterMergeDocumentEventHandler(ByVal pMergedXDocInfo As CscXDocInfo, ByVal mergedPageIndex As Integer)

    ''' <summary>
    ''' Receives the folder that resulted from a merge, together with a document index in it.
    ''' </summary>
    Public Delegate Sub AfterMergeFolderEventHandler(ByVal pMergedXFolder As CscXFolder, ByVal mergedDocumentIndex As Integer)

    '''<summary>
    '''AfterMoveDocumentEventHandler: Event is raised after a document is moved.
    '''Parameters:
    '''  pXDocInfo: The XDocInfo object for the document that was moved.
    '''  pTargetXFolder: The XFolder object where the document was moved to, or identified
    '''    to move to in a cancelable event.
    '''  targetDocIndex: The index in the target folder for the new location of the document.
    '''  pSrcXFolder: The XFolder object where the document was moved from, or identified
    '''    to move from in a cancelable event.
    '''  srcDocIndex: The index in the source folder for the document that was moved.
    '''</summary>
    Public Delegate Sub AfterMoveDocumentEventHandler(ByVal pXDocInfo As CscXDocInfo, ByVal pTargetXFolder As CscXFolder, ByVal targetDocIndex As Integer, ByVal pSrcXFolder As CscXFolder, ByVal srcDocIndex As Integer)

    '''<summary>
    '''AfterMoveFolderEventHandler: Event is raised after a folder is moved.
    '''Parameters:
    '''  pParentXFolder: The XFolder object for the folder that was moved.
    '''  pTargetParentXFolder: The XFolder object which contains a reference to the 
    '''    target index in the folder array of the folder move.
    '''  targetFolderIndex: The target index of the target folder into which the folder
    '''    was moved.
    '''  pSrcParentXFolder: The XFolder object which contains a reference to the source
    '''    index in the folder array of the folder being moved.
    '''  srcFolderIndex: The index in the source array of the folder being moved.
    '''</summary>
    Public Delegate Sub AfterMoveFolderEventHandler(ByVal pXFolder As CscXFolder, ByVal pTargetParentXFolder As CscXFolder, ByVal targetFolderIndex As Integer, ByVal pSrcParentXFolder As CscXFolder, ByVal srcFolderIndex As Integer)

    '''<summary>
    '''AfterMovePageEventHandler: Event is raised after a page has been moved.
    '''Parameters:
    '''  pTargetXDocInfo: The XDocInfo object for the page's new target location.
    '''  targetPageIndex: The index in the target XDocInfo of the new page location.
    '''  pSrcXDocInfo: The XDocInfo of the page being moved.
    '''  srcPageIndex: The index in the source XDocInfo of the page to be moved.
    '''</summary>
    Public Delegate Sub AfterMovePageEventHandler(ByVal pTargetXDocInfo As CscXDocInfo, ByVal targetPageIndex As Integer, ByVal pSrcXDocInfo As CscXDocInfo, ByVal srcPageIndex As Integer)

    '''<summary>
    '''AfterRotatePageEventHandler: Event is raised after a page has been rotated.
    '''Parameters:
    '''  pXDocInfo: The XDocInfo object for the page.
    '''  pageIndex: The index of the page in the XDocInfo object.
    '''  eRotationInfo: An enumerated RotationInfo, indicating the old and new
    '''    rotation description.
    '''</summary>
    Public Delegate Sub AfterRotatePageEventHandler(ByVal pXDocInfo As CscXDocInfo, ByVal pageIndex As Integer, ByVal eRotationInfo As CscRotationInfo)

    '''<summary>
    '''AfterSplitDocumentEventHandler: Event is raised after a document is split into two documents.
    '''Parameters:
    '''  pFirstXDocInfo: The new first XDocInfo object.
    '''  pSecondXDocInfo: The new second XDocInfo object.
    '''</summary>
    Public Delegate Sub AfterSplitDocumentEventHandler(ByVal pFirstXDocInfo As CscXDocInfo, ByVal pSecondXDocInfo As CscXDocInfo)

    '''<summary>
    '''AfterSplitFolderEventHandler: Event is raised after a folder is split into
    '''  two folders.
    '''Parameters:
    '''  pFirstXFolder: The first XFolder object.
    '''  pSecondXFolder: The second XFolder object.
    '''</summary>
    Public Delegate Sub AfterSplitFolderEventHandler(ByVal pFirstXFolder As CscXFolder, ByVal pSecondXFolder As CscXFolder)

    '''<summary>
    '''BeforeAddPageEventHandler: Cancelable event is raised before a page is added to a document.
    '''Parameters:
    '''  pXDocInfo: The XDocInfo object for the new page.
    '''  cancel: If True, cancels the action, otherwise continues.
    '''</summary>
    Public Delegate Sub BeforeAddPageEventHandler(ByVal pXDocInfo As CscXDocInfo, ByRef cancel As Boolean)

    '''<summary>
    '''BeforeAddDocumentEventHandler: Cancelable event is raised before an XDocInfo is added.
    '''Parameters:
    '''  className: The assigned class of the new XDocInfo object.
    '''  totalPageCount: The total number of pages that will reside in the new XDocInfo object.
    '''  cancel: If True, cancels the action, otherwise continues.
    '''</summary>
    Public Delegate Sub BeforeAddDocumentEventHandler(ByRef className As String, ByVal totalPageCount As Integer, ByRef cancel As Boolean)

    '''<summary>
    '''BeforeClassChangedEventHandler: Cancelable event is raised when a document class is to be changed.
    '''Parameters:
    '''  pXDocInfo: The XDocInfo object.
    '''  newClassName: The new class name.
    '''  cancel: If True, cancels the class name change.
    '''</summary>
    Public Delegate Sub BeforeClassChangedEventHandler(ByVal pXDocInfo As CscXDocInfo, ByRef newClassName As String, ByRef cancel As Boolean)

    '''<summary>
    '''BeforeClassConfirmedEventHandler: Cancelable event is raised immediately prior to 
    '''  the class being confirmed.
    '''Parameters:
    '''  pXDocInfo: The XDocInfo object.
    '''  cancel: If True, cancels the confirmation.
    '''</summary>
    Public Delegate Sub BeforeClassConfirmedEventHandler(ByVal pXDocInfo As CscXDocInfo, ByVal suggestedClassname As String, ByRef cancel As Boolean)

    '''<summary>
    '''BeforeCopyDocumentEventHandler: Cancelable event is raised before an XDocInfo is copied.
    '''Parameters:
    '''  pSrcXDocInfo: The XDocInfo object to copy.
    '''  cancel: If True, cancels the action, otherwise continues.
    '''</summary>
    Public Delegate Sub BeforeCopyDocumentEventHandler(ByVal pSrcXDocInfo As CscXDocInfo, ByRef className As String, ByRef bCancel As Boolean)

    '''<summary>
    '''BeforeCopyPageEventHandler: Cancelable event is raised before an page is copied.
    '''Parameters:
    '''  pTargetXDocInfo: The XDocInfo object for the page to be copied.
    '''  cancel: If True, cancels the action, otherwise continues.
    '''</summary>
    Public Delegate Sub BeforeCopyPageEventHandler(ByVal pTargetXDocInfo As CscXDocInfo, ByVal targetPageIndex As Integer, ByVal pSrcXDocInfo As CscXDocInfo, ByVal srcPageIndex As Integer, ByRef cancel As Boolean)

    ''' <summary>
    ''' Cancelable. Setting bCancel to True stops the page copy. The handler receives the source
    ''' page, the target folder and the document position in that folder where the new document
    ''' would go.
    ''' </summary>
    Public Delegate Sub BeforeCopyPageToNewDocumentEventHandler(ByVal srcXDocInfo As CscXDocInfo, ByVal srcPageIndex As Integer, ByVal targetXFolder As CscXFolder, ByVal toDocIndexInFolder As Integer, ByRef bCancel As Boolean)

    '''<summary>
    '''BeforeCreateDocumentEventHandler: Cancelable event is raised before an XDocInfo is created.
    '''Parameters:
    '''  pNewXDocInfo: The new XDocInfo object.
    '''  totalPageCount: The total number of pages that will reside in the new XDocInfo object.
    '''  className: The assigned class of the new XDocInfo object's current start page.
    '''  cancel: If True, cancels the action, otherwise continues.
    '''</summary>
    Public Delegate Sub BeforeCreateDocumentEventHandler(ByVal pNewXDocInfo As CscXDocInfo, ByVal totalPageCount As Integer, ByRef className As String, ByRef cancel As Boolean)

    ''' <summary>
    ''' Cancelable. It receives the new document with the page's index there, and the source
    ''' document with the page's original index. Setting cancel to True stops the action.
    ''' </summary>
    Public Delegate Sub BeforeCreateDocumentMovingPageEventHandler(ByVal pNewXDocInfo As CscXDocInfo, ByVal newPageIndex As Integer, ByVal pSrcXDocInfo As CscXDocInfo, ByVal srcPageIndex As Integer, ByRef cancel As Boolean)

    '''<summary >
    '''BeforeCreateFolderEventHandler: Cancelable event is raised before an XFolder is created.
    '''Parameters:
    '''  pNewXFolder: The new XFolder object.
    '''  totalDocumentCount: The total number of documents that will reside in the new XFolder object.
    '''  cancel: If True, cancels the action, otherwise continues.
    '''</summary >
    Public Delegate Sub BeforeCreateFolderEventHandler(ByVal pNewXFolder As CscXFolder, ByVal totalDocumentCount As Integer, ByRef cancel As Boolean)

    '''<summary>
    '''BeforeCreateFolderMovingDocumentEventHandler: Cancelable event is raised before 
    '''a new XFolder is created, and a document of the folder is moved.
    '''Parameters:
    '''  pXDocInfo: The XDocInfo object of the document which will be moved.
    '''  pTargetXFolder: The XFolder object which contains the document that is to be moved.
    '''  targetDocIndex: The index within the source XFolder of the document to be moved.
    '''  pSrcXFolder: The XFolder object which contains the resultant XFolder
    '''    from the document to be moved.
    '''  srcDocIndex: The index within the source XFolder of the the resultant XFolder
    '''    created as a result of the move.
    '''  cancel: If True, cancels the action, otherwise continues.
    '''</summary>
    Public Delegate Sub BeforeCreateFolderMovingDocumentEventHandler(ByVal pXDocInfo As CscXDocInfo, ByVal pTargetXFolder As CscXFolder, ByVal targetDocIndex As Integer, ByVal pSrcXFolder As CscXFolder, ByVal srcDocIndex As Integer, ByRef cancel As Boolean)

    '''<summary>
    '''BeforeDeleteDocumentEventHandler: Cancelable event is raised before a document is deleted.
    '''Parameters:
    '''  pXDocInfo: The parent XFolder object of the doc to be deleted.
    '''  cancel: If True, cancels the action, otherwise continues.
    '''</summary>
    Public Delegate Sub BeforeDeleteDocumentEventHandler(ByVal pXDocInfo As CscXDocInfo, ByRef cancel As Boolean)

    '''<summary>
    '''BeforeDeleteFolderEventHandler: Cancelable event is raised before a folder is deleted.
    '''Parameters:
    '''  pParentXFolder: The parent XFolder object of the folder to be deleted.
    '''  cancel: If True, cancels the action, otherwise continues.
    '''</summary>
    Public Delegate Sub BeforeDeleteFolderEventHandler(ByVal pXFolder As CscXFolder, ByRef cancel As Boolean)

    '''<summary>
    '''BeforeDeletePageEventHandler: Cancelable event is raised before a page is deleted.
    '''Parameters:
    '''  pXDocInfo: The XDocInfo object for the page to be deleted.
    '''  pageIndex: The index of the page to be deleted.
    '''  cancel: If True, cancels the action, otherwise continues.
    '''</summary>
    Public Delegate Sub BeforeDeletePageEventHandler(ByVal pXDocInfo As CscXDocInfo, ByVal pageIndex As Integer, ByRef cancel As Boolean)

    '''<summary>
    '''BeforeMergeDocumentEventHandler: Cancelable event is raised before Documents Merge.
    '''Parameters:
    '''  pFirstXDocInfo: The target CscXDocInfo object.
    '''  pSecondXDocInfo: The source CscXDocInfo object.
    '''  cancel: If True, cancels the action, otherwise continues.
    '''</summary>
    Public Delegate Sub BeforeMergeDocumentEventHandler(ByVal pFirstXDocInfo As CscXDocInfo, ByVal pSecondXDocInfo As CscXDocInfo, ByRef cancel As Boolean)

    '''<summary>
    '''BeforeMergeFolderEventHandler: Cancelable event is raised before Folders Merge.
    '''Parameters:
    '''  pFirstXFolder: The target CscXFolder object.
    '''  pSecondXFolder: The source CscXFolder object.
    '''  cancel: If True, cancels the action, otherwise continues.
    '''</summary>
    Public Delegate Sub BeforeMergeFolderEventHandler(ByVal pFirstXFolder As CscXFolder, ByVal pSecondXFolder As CscXFolder, ByRef cancel As Boolean)

    '''<summary>
    '''BeforeMoveDocumentEventHandler: Cancelable event is raised before a document is moved.
    '''Parameters:
    '''  pXDocInfo: The XDocInfo object of the document to be moved.
    '''  pTargetXFolder: The XFolder object of the folder to which the doc is to be moved.
    '''  targetDocIndex: The target index in the target folder for the doc to be moved.
    '''  pSrcXFolder: The XFolder object of the folder where the doc is to be moved from.
    '''  srcDocIndex: The index of the source folder where the document is to be moved from.
    '''  cancel: If True, cancels the action, otherwise continues.
    '''</summary>
    Public Delegate Sub BeforeMoveDocumentEventHandler(ByVal pXDocInfo As CscXDocInfo, ByVal pTargetXFolder As CscXFolder, ByVal targetDocIndex As Integer, ByVal pSrcXFolder As CscXFolder, ByVal srcDocIndex As Integer, ByRef cancel As Boolean)

    '''<summary>
    '''BeforeMoveFolderEventHandler: Cancelable event is raised before a folder is moved.
    '''Parameters:
    '''  pXFolder: The XFolder object of the folder to be moved.
    '''  pTargetParentXFolder: The XFolder object of the folder to which the folder is to be moved.
    '''  targetFolderIndex: The target index in the target folder for the folder to be moved.
    '''  pSrcParentXFolder: The XFolder object of the folder from which the folder is to be moved.
    '''  srcFolderIndex: The index of the source folder from which the folder is to be moved.
    '''  cancel: If True, cancels the action, otherwise continues.
    '''</summary>
    Public Delegate Sub BeforeMoveFolderEventHandler(ByVal pXFolder As CscXFolder, ByVal pTargetParentXFolder As CscXFolder, ByVal targetFolderIndex As Integer, ByVal pSrcParentXFolder As CscXFolder, ByVal srcFolderIndex As Integer, ByRef cancel As Boolean)

    '''<summary>
    '''BeforeMovePageEventHandler: Cancelable event is raised before a page is moved.
    '''Parameters:
    '''  pTargetXDocInfo: The XDocInfo object to which the page is to be moved.
    '''  targetPageIndex: The target index in the target document to which the page
    '''    is to be moved.
    '''  pSrcXDocInfo: The XDocInfo object containing the page to be moved.
    '''  srcPageIndex: The page index in the source XDocInfo containing the page
    '''   to be moved.
    '''  cancel: If True, cancels the action, otherwise continues.
    '''</summary>
    Public Delegate Sub BeforeMovePageEventHandler(ByVal pTargetXDocInfo As CscXDocInfo, ByVal targetPageIndex As Integer, ByVal pSrcXDocInfo As CscXDocInfo, ByVal srcPageIndex As Integer, ByRef cancel As Boolean)

    ''' <summary>
    ''' Has no cancel parameter, so a handler is only told about the removal and cannot prevent it.
    ''' </summary>
    Public Delegate Sub BeforeRemoveXDocInfoEventHandler(ByVal oXDocInfo As CscXDocInfo)

    '''<summary>
    '''BeforeRotatePageEventHandler: Cancelable event is raised before a page is rotated.
    '''Parameters:
    '''  pXDocInfo: The XDocInfo object containing the page to be rotated.
    '''  pageIndex: The page index of the page to be rotated in the XDocInfo object.
    '''  eRotationInfo: An enumerated RotationInfo, indicating the old and new
    '''    rotation description.
    '''  cancel: If True, cancels the action, otherwise continues.
    '''</summary>
    Public Delegate Sub BeforeRotatePageEventHandler(ByVal pXDocInfo As CscXDocInfo, ByVal pageIndex As Integer, ByVal eRotationInfo As CscRotationInfo, ByRef cancel As Boolean)

    '''<summary>
    '''BeforeSplitDocumentEventHandler: Cancelable event is raised before an XDocInfo is split.
    '''Parameters:
    '''  pSrcXDocInfo: The XDocInfo object to split.
    '''  pageIndex: The specified page index in document to where the split occurs.
    '''  className: The class to assign to the new XDocInfo object's current start page.
    '''  cancel: If True, cancels the action, otherwise continues.
    '''</summary>
    Public Delegate Sub BeforeSplitDocumentEventHandler(ByVal pSrcXDocInfo As CscXDocInfo, ByVal pageIndex As Integer, ByRef className As String, ByRef cancel As Boolean)

    '''<summary>
    '''BeforeSplitFolderEventHandler: Cancelable event is raised before an XFolder is
    '''  split into two folders.
    '''Parameters:
    '''  pSrcXFolder: The XFolder object to split.
    '''  documentIndex: The document index of the XFolder to where the split occurs.
    '''  cancel: If True, cancels the action, otherwise continues.
    '''</summary>
    Public Delegate Sub BeforeSplitFolderEventHandler(ByVal pSrcXFolder As CscXFolder, ByVal documentIndex As Integer, ByRef cancel As Boolean)

#End Region

#Region "Clipboard Support"

    '''<summary>
    '''ClearClipboardEventHandler : Informs the client application to clear the clipboad
    ''' to remove stale entries.
    '''Parameters:
    '''  batchOperation: An enumerated eBatchOperation.
    '''  eObjectType: An enumerated ObjectType.
    '''</summary>
    Public Delegate Sub ClearClipboardEventHandler(ByVal batchOperation As eBatchOperation, ByVal eObjectType As ObjectType)

#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Forwards the after-copy notification to the capture project's scripts. Two settings govern
    ''' it. With script events disabled, it only logs a debug line and returns. A failure inside the
    ''' call is always logged, and it reaches the caller only when m_bThrowScriptErrors is set.
    ''' </summary>
    Private Sub RaiseEventAfterCopyDocument(ByVal pNewXDocInfo As CscXDocInfo, ByVal pSrcXDocInfo As CscXDocInfo)
        ' This check comes before any use of m_oProject, so disabled script events never touch the
        ' project.
        If (Not m_bScriptEventsEnabled) Then
            InternalLog(LogLevels.DEBUG, "BatchEditing.RaiseEventAfterCopyDocument", String.Format("Returning from RaiseEventAfterCopyDocument as there are no script events"))
            Return
        End If
        InternalLog(LogLevels.DEBUG, "BatchEditing.RaiseEventAfterCopyDocument", String.Format("START Raise event after copy document"))

        ' Any exception from the project call is caught here. This includes one raised by a script
        ' and one from a missing project reference. All of them get the same
        ' log-then-maybe-rethrow handling.
        Try
            m_oProject.RaiseEventAfterCopyDocument(pNewXDocInfo, pSrcXDocInfo)
        Catch e As Exception
            ' Script failures are logged at MM_INFORMATION rather than an error level. A listener
            ' filtering on errors alone will not see them.
            InternalLog(LogLevels.Info, "BatchEditing.RaiseEventAfterCopyDocument", String.Format("Error Message: {0}", e.Message))
            ' When this is False, the exception is swallowed after logging and the copy counts as
            ' complete for the caller.
            If (m_bThrowScriptErrors) Then
                Throw e
            End If
        End Try
        ' This END entry is written only when no exception left the Try block. A START without a
        ' matching END in the log marks a rethrown script error.
        InternalLog(LogLevels.DEBUG, "BatchEditing.RaiseEventAfterCopyDocument", String.Format("END   Raise event after copy document"))
    End Sub

    ''' <summary>
    ''' Gives a newly added folder its script fields. The folder is looked up by its global index
    ''' within the root folder. The global parent index is not used. Without a project nothing is
    ''' looked up and nothing is logged.
    ''' </summary>
    Private Sub m_oXRootFolder_FolderAdded(ByVal globalParentFolderIndex As Integer, ByVal globalFolderIndex As Integer)
        If (m_oProject IsNot Nothing) Then

            ' The lookup goes through m_oRootXFolder, so the global index must be counted within
            ' that root.
            Dim folder As CscXFolder = m_oRootXFolder.GetFolderByGlobalIndex(globalFolderIndex)
            ' The START/END pair brackets the recursive field setup, so the time between them
            ' covers the folder and everything under it.
            InternalLog(LogLevels.DEBUG, "BatchEditing.m_oXRootFolder_FolderAdded", String.Format("START InitializeFolderFieldsRecursive"))
            'add script properties to folder
            m_oProject.InitializeFolderFieldsRecursive(folder)
            InternalLog(LogLevels.DEBUG, "BatchEditing.m_oXRootFolder_FolderAdded", String.Format("END   InitializeFolderFieldsRecursive"))
        End If

    End Sub
#End Region

#Region "Local support"

    ''' <summary>
    ''' Each value other than None and All is a distinct bit, so types can be combined. For example,
    ''' Folder Or Document = 6 and Document Or Page = 12. All is &amp;HFF (255), which sets all
    ''' eight low bits and so includes every type above.
    ''' </summary>
    Public Enum ObjectType
        None = 0
        Batch = 1
        Folder = 2
        Document = 4
        Page = 8
        ''' <summary>A document that is still being processed (the designer lists the selected ones apart).</summary>
        DocumentInProgress = 16
        All = &HFF
        ' The names under which verification (040) reads the batch tree's selection.
        OBJECT_Document = Document
        OBJECT_Page = Page
    End Enum

    ''' <summary>
    ''' Values run in sequence and are not bits, so exactly one applies at a time. It is passed with
    ''' DeleteXDocumentEventHandler to say which kind of edit caused the deletion.
    ''' </summary>
    Public Enum eInfo
        Folder = 0
        Document = 1
        DocumentNoMorePages = 2
        Page = 3
        PageInDocument = 4
        PageOutOfDocument = 5
        PageWasFirst = 6
        PageGetsFirst = 7
    End Enum

    ''' <summary>
    ''' Sequential values, one per edit kind. The clipboard-clear and delete-XDocument notifications
    ''' carry one of these.
    ''' </summary>
    Public Enum eBatchOperation
        Copy = 0
        Move = 1
        Split = 2
        Merge = 3
        Delete = 4
        Add = 5
        Create = 6
        Rotate = 7
    End Enum

    ''' <summary>
    ''' Specify Clipboard action
    ''' </summary>
    Public Enum eClipboardAction
        ''' <summary>
        ''' None means nothing is held on the clipboard.
        ''' </summary>
        None = 0
        Cut = 1
        Copy = 2
    End Enum


#Region "Support events"

    ''' <summary>
    ''' Handed the root folder so the client can persist the whole batch structure.
    ''' </summary>
    Public Delegate Sub SaveRootXFolderEventHandler(ByVal oRootXFolder As CscXFolder)

    ''' <summary>
    ''' Handed a single document so the client can persist just that document.
    ''' </summary>
    Public Delegate Sub SaveXDocumentEventHandler(ByVal oXDocInfo As CscXDocInfo)

    ''' <summary>
    ''' The file name is passed as a string rather than an XDocInfo. The operation and info values
    ''' say which edit caused the deletion.
    ''' </summary>
    Public Delegate Sub DeleteXDocumentEventHandler(ByVal sXDCFilename As String, ByVal operation As eBatchOperation, ByVal info As eInfo)

    'request a user name for new XDocument
    Public Delegate Sub CreatingNewXDocumentEventHandler(ByRef sFilename As String)

    ''' <summary>
    ''' sNewFilename is ByRef, so the handler supplies or changes the name to use.
    ''' </summary>
    Public Delegate Sub RenameXDocumentEventHandler(ByVal oXDocInfo As CscXDocInfo, ByRef sNewFilename As String)

    ''' <summary>
    ''' Raised when about to close an XDocument
    ''' </summary>
    Public Delegate Sub QueryUnloadXDocumentEventHandler(ByRef bCanceled As Boolean, ByVal oXDocInfo As CscXDocInfo)

    ' Event can be used to provide client application the ability to
    ' display an error message in a standard message box, instead of executing
    ' a message box in the low-level library.
    Public Delegate Sub ExceptionThrownMessageEventHandler(ByVal sMessage As String)

    ''' <summary>
    ''' Passes a message for the client to show as information.
    ''' </summary>
    Public Delegate Sub UserInformationEventHandler(ByVal sMessage As String)

    ''' <summary>
    ''' Passes a message for the client to show as an error.
    ''' </summary>
    Public Delegate Sub UserErrorEventHandler(ByVal sMessage As String)

    ''' <summary>
    ''' bCancelAction is ByRef. The handler sets it to True to stop the action the question refers
    ''' to.
    ''' </summary>
    Public Delegate Sub UserQuestionEventHandler(ByVal sQuestion As String, ByRef bCancelAction As Boolean)

    ''' <summary>
    ''' Same signature as InternalLog, which raises the Log event with its arguments unchanged.
    ''' </summary>
    Public Delegate Sub LogEventHandler(ByVal eType As LogLevels, ByVal sFunction As String, ByVal sErrorMessage As String)
#End Region

    ''' <summary>
    ''' All logging in this class goes through here. When no handler is attached to Log, RaiseEvent
    ''' does nothing and the messages are dropped without error.
    ''' </summary>
    Private Sub InternalLog(ByVal logLevel As LogLevels, ByVal functionName As String, ByVal logMessage As String)
        RaiseEvent Log(logLevel, functionName, logMessage)
    End Sub

#End Region

End Class
