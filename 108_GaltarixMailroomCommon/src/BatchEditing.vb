Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc

'/// <summary>
'/// This class contains objects and methods for accessing the scripting
'/// object model.
'/// </summary>
Partial Public Class BatchEditing
    Implements IDisposable

    ''' <summary>
    ''' Starts False and becomes True once Deinit has completed, which turns any further Dispose
    ''' call into a no-op.
    ''' </summary>
    Private _disposed As Boolean = False

    '/// <summary>
    '/// Dispose of an instance of this class.  Don't call directly: should
    '/// only be called by Dispose()
    '/// </summary>
    '/// <param name="disposing"></param>
    Private Sub Dispose(disposing As Boolean)
        ' This early return lets Dispose be called more than once. After a completed dispose,
        ' every further call stops here and Deinit is not repeated.
        If _disposed Then
            Return
        End If

        ' Deinit runs before the flag is set, so if Deinit throws, _disposed stays False and a
        ' later Dispose call runs Deinit again rather than returning early.
        Me.Deinit()

        ' The dispose is marked complete only after Deinit has finished without an exception.
        _disposed = True
    End Sub

    '/// <summary>
    '/// Dispose of an instance of this class
    '/// </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Passes True because this is the explicit call from user code rather than a call from
        ' a finalizer.
        Dispose(True)
        ' This line is reached only when Deinit returned normally. It tells the runtime that
        ' no finalizer needs to run for this instance. If Deinit throws, this line is skipped
        ' and the object stays eligible for finalization.
        GC.SuppressFinalize(Me)

    End Sub

    '/// <summary>
    '/// The underlying CscProject.
    '/// </summary>
    Private m_oProject As CscProject
    '/// <summary>
    '/// The underlying CscXFolder.
    '/// </summary>
    Private m_oRootXFolder As CscXFolder
    '/// <summary>
    '/// The underlying CscScriptBatch.
    '/// </summary>
    Private m_oScriptBatch As CscScriptBatch

    '/// <summary>
    '/// Ties this object to the project and the batch's root folder: the edits go through the
    '/// project's CscScriptBatch, so that the batch's script file records them.
    '/// </summary>
    Public Sub Init(ByVal oProject As CscProject, ByVal oRootXFolder As CscXFolder)
        m_oProject = oProject
        m_oRootXFolder = oRootXFolder
        m_oScriptBatch = oProject.ScriptBatch
    End Sub

    '/// <summary>
    '/// Releases the project, the root folder and the script batch; Dispose calls it.
    '/// </summary>
    Public Sub Deinit()
        m_oScriptBatch = Nothing
        m_oRootXFolder = Nothing
        m_oProject = Nothing
    End Sub

    '/// <summary>
    '/// Returns the CscScriptBatch that owns this BatchEditing object.
    '/// </summary>
    Public ReadOnly Property ScriptBatch() As CscScriptBatch
        Get
            ' Returns the field as stored, with no check, so callers receive Nothing until the
            ' field has been assigned.
            Return m_oScriptBatch
        End Get
    End Property

    '/// <summary>
    '/// Indicates whether or not the script should throw exceptions.
    '/// </summary>
    Private m_bThrowScriptErrors As Boolean = True
    ''' <summary>
    ''' Defaults to True. Setting it only stores the flag and raises no event, so it matters
    ''' only where other code reads it.
    ''' </summary>
    Public Property ThrowScriptErrors As Boolean
        Get
            Return m_bThrowScriptErrors
        End Get
        Set(value As Boolean)
            m_bThrowScriptErrors = value
        End Set
    End Property

    '/// <summary>
    '/// Returns true if rotations should be applied to the page images, false
    '/// if rotations should simply be recorded in the script file.
    '/// </summary>
    Public ReadOnly Property RotateImagesOnDisk() As Boolean
        Get
            ' The value is read through the ICscProject interface on every call, so it follows
            ' the current project setting rather than a cached copy. If m_oProject is Nothing,
            ' the member access throws a NullReferenceException. If the project object does
            ' not implement ICscProject, the cast throws an InvalidCastException.
            Return CType(m_oProject, ICscProject).RotationOnDisk
        End Get
    End Property

    '/// <summary>
    '/// Turn on/off the calling of any scripts during Add/Get Document/Folder operations
    '/// </summary>
    Private m_bScriptEventsEnabled As Boolean = True
    ''' <summary>
    ''' Defaults to True. Setting it only stores the flag, so a change takes effect the next
    ''' time the flag is read.
    ''' </summary>
    Public Property ScriptEventsEnabled As Boolean
        Get
            Return m_bScriptEventsEnabled
        End Get
        Set(value As Boolean)
            m_bScriptEventsEnabled = value
        End Set
    End Property

    '/// <summary>
    '/// Sets/Gets flag which indicate if multipage tiffs are supported
    '/// </summary>
    Private m_bSupportMultiPageTif As Boolean = True
    ''' <summary>
    ''' Defaults to True. The setter accepts any value at any time, with no validation and no
    ''' notification.
    ''' </summary>
    Public Property SupportMultiPageTif As Boolean
        Get
            Return m_bSupportMultiPageTif
        End Get
        Set(value As Boolean)
            m_bSupportMultiPageTif = value
        End Set
    End Property

    '///////////////////////////////////////////////////////////////////////////
    ' Page event declarations
    '///////////////////////////////////////////////////////////////////////////

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="AfterAddPage"/>
    Public Event BeforeAddPage As BeforeAddPageEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="BeforeAddPage"/>
    Public Event AfterAddPage As AfterAddPageEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="AfterRotatePage"/>
    Public Event BeforeRotatePage As BeforeRotatePageEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="BeforeRotatePage"/>
    Public Event AfterRotatePage As AfterRotatePageEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="AfterDeletePage"/>
    Public Event BeforeDeletePage As BeforeDeletePageEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="BeforeDeletePage"/>
    Public Event AfterDeletePage As AfterDeletePageEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="AfterMovePage"/>
    Public Event BeforeMovePage As BeforeMovePageEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="BeforeMovePage"/>
    Public Event AfterMovePage As AfterMovePageEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="AfterCopyPage"/>
    Public Event BeforeCopyPage As BeforeCopyPageEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="BeforeCopyPage"/>
    Public Event AfterCopyPage As AfterCopyPageEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="AfterCopyPageToNewDocument"/>
    Public Event BeforeCopyPageToNewDocument As BeforeCopyPageToNewDocumentEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="BeforeCopyPageToNewDocument"/>
    Public Event AfterCopyPageToNewDocument As AfterCopyPageToNewDocumentEventHandler

    '///////////////////////////////////////////////////////////////////////////
    ' Document event declarations
    '///////////////////////////////////////////////////////////////////////////

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="AfterDeleteDocument"/>
    Public Event BeforeDeleteDocument As BeforeDeleteDocumentEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="BeforeDeleteDocument"/>
    Public Event AfterDeleteDocument As AfterDeleteDocumentEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="AfterClassChanged"/>
    Public Event BeforeClassChanged As BeforeClassChangedEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="BeforeClassChanged"/>
    Public Event AfterClassChanged As AfterClassChangedEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="AfterClassConfirmed"/>
    Public Event BeforeClassConfirmed As BeforeClassConfirmedEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="BeforeClassConfirmed"/>
    Public Event AfterClassConfirmed As AfterClassConfirmedEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="AfterCopyDocument"/>
    Public Event BeforeCopyDocument As BeforeCopyDocumentEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="BeforeCopyDocument"/>
    Public Event AfterCopyDocument As AfterCopyDocumentEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="AfterAddDocument"/>
    Public Event BeforeAddDocument As BeforeAddDocumentEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="BeforeAddDocument"/>
    Public Event AfterAddDocument As AfterAddDocumentEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="AfterSplitDocument"/>
    Public Event BeforeSplitDocument As BeforeSplitDocumentEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="BeforeSplitDocument"/>
    Public Event AfterSplitDocument As AfterSplitDocumentEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="AfterMoveDocument"/>
    Public Event BeforeMoveDocument As BeforeMoveDocumentEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="BeforeMoveDocument"/>
    Public Event AfterMoveDocument As AfterMoveDocumentEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="AfterMergeDocument"/>
    Public Event BeforeMergeDocument As BeforeMergeDocumentEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="BeforeMergeDocument"/>
    Public Event AfterMergeDocument As AfterMergeDocumentEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="AfterCreateDocument"/>
    Public Event BeforeCreateDocument As BeforeCreateDocumentEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="AfterCreateDocument"/>
    Public Event BeforeCreateDocumentMovingPage As BeforeCreateDocumentMovingPageEventHandler

    '///////////////////////////////////////////////////////////////////////////
    ' Folder event declarations
    '///////////////////////////////////////////////////////////////////////////

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="AfterDeleteFolder"/>
    Public Event BeforeDeleteFolder As BeforeDeleteFolderEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="BeforeDeleteFolder"/>
    Public Event AfterDeleteFolder As AfterDeleteFolderEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="AfterMergeFolder"/>
    Public Event BeforeMergeFolder As BeforeMergeFolderEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="BeforeMergeFolder"/>
    Public Event AfterMergeFolder As AfterMergeFolderEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="AfterMoveFolder"/>
    Public Event BeforeMoveFolder As BeforeMoveFolderEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="BeforeMoveFolder"/>
    Public Event AfterMoveFolder As AfterMoveFolderEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="AfterSplitFolder"/>
    Public Event BeforeSplitFolder As BeforeSplitFolderEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="BeforeSplitFolder"/>
    Public Event AfterSplitFolder As AfterSplitFolderEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="AfterCreateFolder"/>
    Public Event BeforeCreateFolder As BeforeCreateFolderEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="AfterCreateFolder"/>
    Public Event BeforeCreateFolderMovingDocument As BeforeCreateFolderMovingDocumentEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    '/// <seealso cref="BeforeCreateFolder"/>
    '/// <seealso cref="BeforeDeleteFolder"/>
    '/// <seealso cref="BeforeMergeFolder"/>
    '/// <seealso cref="BeforeMoveFolder"/>
    Public Event AfterCreateFolder As AfterCreateFolderEventHandler

    '///////////////////////////////////////////////////////////////////////////
    ' Other event declarations
    '///////////////////////////////////////////////////////////////////////////

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    Public Event AfterCreateDocument As AfterCreateDocumentEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    Public Event QueryUnloadXDocument As QueryUnloadXDocumentEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    Public Event ExceptionThrownMessage As ExceptionThrownMessageEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    Public Event UserInformation As UserInformationEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    Public Event UserError As UserErrorEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    Public Event UserQuestion As UserQuestionEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    Public Event DeleteXDocument As DeleteXDocumentEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    Public Event BeforeRemoveXDocInfo As BeforeRemoveXDocInfoEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    Public Event CreatingNewXDocument As CreatingNewXDocumentEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    Public Event RenameXDocument As RenameXDocumentEventHandler

    '/// <summary>
    '/// Declares the conditions under which the corresponding event will be sent.
    '/// </summary>
    Public Event SaveXDocument As SaveXDocumentEventHandler

#Region "Clipboard Variables"
    ' Clipboard copy and cut operetions store the information which will be used in paste operation.
    ' Objects which subject to paste are kept in these variables.

    '/// <summary>
    '/// Clipboard action (either a copy or a cut action.)
    '/// </summary>
    Private m_eClipboardAction As eClipboardAction = eClipboardAction.None
    '/// <summary>
    '/// Clipboard object type
    '/// </summary>
    Private m_eClipboardObjectType As ObjectType
    '/// <summary>
    '/// Clipboard object (document or page)
    '/// </summary>
    Private m_oClipboardObject As Object

#End Region

End Class
