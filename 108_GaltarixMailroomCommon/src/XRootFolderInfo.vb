' Records which kinds of change happened in a root XFolder and can mark the changed items.
' Initialize stores the folder and the options, then resets the flags. Each private handler method
' sets flags on an owned ModifiedInfo; when the matching option is on, it also writes a "1" XValue
' marker on the affected document or folder. The created-XDocument handler can rename the new file
' so its name is unique. ModifiedInfo hands callers a copy of the flags, Clear drops the folder
' but keeps the flags, and the handlers and Reset raise the Log event at Debug level.
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Cascade.XDoc
Imports System.IO
Imports Galtarix.Transformation.Shared

Imports KCLogLevel = Galtarix.Mailroom.Logger.LogLevels

''' <summary>
''' Root XFolder Information class
''' </summary>
Public Class XRootFolderInfo

#Region "Event definitions"

   ''' <summary>
   ''' Raised for each internal log message; if nothing subscribes, raising it does nothing.
   ''' </summary>
   Public Event Log(ByVal eType As KCLogLevel, ByVal sFunction As String, ByVal sErrorMessage As String)

#End Region

#Region "Custom event helpers"

   Private Sub InternalLog(ByVal logLevel As KCLogLevel, ByVal functionName As String, ByVal logMessage As String)
      RaiseEvent Log(logLevel, functionName, logMessage)
   End Sub

#End Region

#Region "Member variables"

   ''' <summary>
   ''' Set by Initialize and cleared by Clear. The marker-writing and renaming handlers use it, so
   ''' Initialize must have run before they are called.
   ''' </summary>
   Private m_oRootXFolder As CscXFolder

   ''' <summary>
   ''' These four options are stored by Initialize. Each one gates a marker write or a rename in one
   ''' handler, while the ModifiedInfo flags are set whatever the options say.
   ''' </summary>
   Private m_bMarkDocumentsClassChanged As Boolean

   Private m_bMarkDocumentsModified As Boolean

   Private m_bMarkFoldersModified As Boolean

   Private m_bTrackXDocumentCreatedEvent As Boolean

   ''' <summary>
   ''' Created once in the constructor and afterwards only reset, never replaced, so the collected
   ''' flags survive Clear.
   ''' </summary>
   Private m_oModifiedInfo As ModifiedInfo

#End Region

#Region "Constants"
   '--------------------
   'XValues
   '--------------------
   Public Const XVALUE_KTMFieldsChanged As String = "KTM.FieldsChanged"
   ''' <summary>
   ''' Written with the value "1" on a document's XValues when its class changes and marking is on.
   ''' The FieldsChanged key above is written the same way on documents and on folders.
   ''' </summary>
   Public Const XVALUE_KTMClassChanged As String = "KTM.ClassChanged"
#End Region

#Region "Constructors"

   Public Sub New()
      Me.m_oModifiedInfo = New ModifiedInfo
   End Sub

#End Region

#Region "Properties and functions"

   ''' <summary>
   ''' These properties return the options passed to Initialize, not what has changed; the change
   ''' flags come from ModifiedInfo.
   ''' </summary>
   Public ReadOnly Property MarkDocumentsClassChanged As Boolean
      Get
         Return Me.m_bMarkDocumentsClassChanged
      End Get
   End Property

   Public ReadOnly Property MarkDocumentFieldsModified As Boolean
      Get
         Return Me.m_bMarkDocumentsModified
      End Get
   End Property

   Public ReadOnly Property MarkFolderFieldsModified As Boolean
      Get

         Return Me.m_bMarkFoldersModified

      End Get
   End Property

   Public ReadOnly Property TrackXDocumentCreatedEvent As Boolean
      Get

         Return Me.m_bTrackXDocumentCreatedEvent

      End Get
   End Property

   ''' <summary>
   ''' Clears only the collected change flags; the folder reference and the options stay as they
   ''' are.
   ''' </summary>
   Public Sub Reset()
      InternalLog(KCLogLevel.Debug, "XRootFolderInfo.Reset", "Reset the internal tracking flags")
      Me.m_oModifiedInfo.Reset()
   End Sub

   ''' <summary>
   ''' Starts tracking the modifications of a root folder, with the options for the markers written on changed
   ''' documents and folders and for unique names of created XDocuments.
   ''' </summary>
   Public Sub Initialize(ByVal oRootXFolder As CscXFolder, ByVal bMarkDocumentsClassChanged As Boolean,
                         ByVal bMarkDocumentsModified As Boolean, ByVal bMarkFoldersModified As Boolean,
                         ByVal bTrackXDocumentCreatedEvent As Boolean)
      Me.m_oRootXFolder = oRootXFolder
      Me.m_bMarkDocumentsClassChanged = bMarkDocumentsClassChanged
      Me.m_bMarkDocumentsModified = bMarkDocumentsModified
      Me.m_bMarkFoldersModified = bMarkFoldersModified
      Me.m_bTrackXDocumentCreatedEvent = bTrackXDocumentCreatedEvent
      ' Reset runs last, so flags collected for a previous folder are discarded when tracking
      ' starts on a new one.
      Reset()
   End Sub

   ''' <summary>
   ''' Stops tracking; the collected flags stay readable.
   ''' </summary>
   Public Sub Clear()
      ' Only the folder reference is dropped, so ModifiedInfo still reports what happened.
      ' Handlers that write markers or rename files need the folder, so Initialize must run again
      ' before they are used.
      Me.m_oRootXFolder = Nothing
   End Sub

   Public ReadOnly Property ModifiedInfo As ModifiedInfo
      Get
         ' Builds a new ModifiedInfo from the five current flag values, so the caller gets a
         ' snapshot rather than the tracked instance.
         Return New ModifiedInfo(
                                 Me.m_oModifiedInfo.BatchStructureModified,
                                 Me.m_oModifiedInfo.FolderFieldsModified,
                                 Me.m_oModifiedInfo.DocumentsStructureModified,
                                 Me.m_oModifiedInfo.DocumentFieldsModified,
                                 Me.m_oModifiedInfo.DocumentClassChanged
                                )
      End Get
   End Property

#End Region


#Region "Event handlers"

   ''' <summary>
   ''' Documents structure modified flags are set
   ''' </summary>
   Private Sub oRootXFolder_DocumentAdded(ByVal GlobalFolderIndex As Integer, ByVal DocumentIndex As Integer)
      InternalLog(
                          KCLogLevel.Debug,
                          "XRootFolderInfo.oRootXFolder_DocumentAdded",
                          "Setting flags for folder modification")

      Me.m_oModifiedInfo.SetBatchStructureModified()
      Me.m_oModifiedInfo.SetDocumentStructureModified()
   End Sub

   ''' <summary>
   ''' Class of one document was changed. The class modified flag is set to signalize this.
   ''' </summary>
   Private Sub oRootXFolder_DocumentClassChanged(ByVal GlobalDocumentIndex As Integer)
      InternalLog(
                          KCLogLevel.Debug,
                          "XRootFolderInfo.oRootXFolder_DocumentClassChanged",
                          "Setting flag for document changed")
      ' The class-changed flag is set first and whatever the marking option says; only the XValue
      ' marker depends on the option.
      Me.m_oModifiedInfo.SetDocumentClassChanged()
      If Me.m_bMarkDocumentsClassChanged Then
         InternalLog(
                          KCLogLevel.Debug,
                          "XRootFolderInfo.oRootXFolder_DocumentClassChanged",
              String.Format("Get document information by global index: {0}", GlobalDocumentIndex))
         ' The marker goes on the XValues of the document's info, which is looked up through the
         ' root folder by the global index received.
         DirectCast(CType(Me.m_oRootXFolder.GetDocInfoByGlobalIndex(GlobalDocumentIndex), CscXDocInfo).XValues,
                                ICscXValues).Set(XVALUE_KTMClassChanged, "1")
      End If
   End Sub

   ''' <summary>
   ''' Document's fields modified flags are set
   ''' </summary>
   Private Sub oRootXFolder_DocumentFieldTextChanged(ByVal GlobalDocumentIndex As Integer, ByVal FieldIndex As Integer)
      InternalLog(
          KCLogLevel.Debug,
          "XRootFolderInfo.oRootXFolder_DocumentFieldTextChanged",
          "Set documents fields modified flag")
      Me.m_oModifiedInfo.SetDocumentFieldsModified()
      If Me.m_bMarkDocumentsModified Then
         InternalLog(
             KCLogLevel.Debug,
             "XRootFolderInfo.oRootXFolder_DocumentFieldTextChanged",
                 String.Format("Get document information by global index: {0}", GlobalDocumentIndex))
         ' Same lookup as for class changes but with the FieldsChanged key; the fields flag has
         ' already been set above, whether or not marking is on.
         DirectCast(CType(Me.m_oRootXFolder.GetDocInfoByGlobalIndex(GlobalDocumentIndex), CscXDocInfo).XValues,
                                ICscXValues).Set(XVALUE_KTMFieldsChanged, "1")
      End If
   End Sub

   ''' <summary>
   ''' Batch structure modified flag is set.
   ''' </summary>
   Private Sub oRootXFolder_DocumentMoved(ByVal GlobalFolderIndex As Integer, ByVal OldIndex As Integer, ByVal NewIndex As Integer)
      ' Moving a document sets only the batch structure flag, not the document structure flag.
      InternalLog(
                          KCLogLevel.Debug,
                          "XRootFolderInfo.oRootXFolder_DocumentMoved",
                          "Set batch structure modified flag")
      Me.m_oModifiedInfo.SetBatchStructureModified()
   End Sub

   ''' <summary>
   ''' Document structure modified flag is set
   ''' </summary>
   Private Sub oRootXFolder_DocumentPageStructureChanged(ByVal DocumentIndex As Integer)
      InternalLog(
                          KCLogLevel.Debug,
                          "XRootFolderInfo.oRootXFolder_DocumentPageStructureChanged",
                          "Set document structure modified flag")
      ' A page change inside a document sets only the document structure flag and leaves the batch
      ' structure flag alone.
      Me.m_oModifiedInfo.SetDocumentStructureModified()
   End Sub

   ''' <summary>
   ''' Document structure and batch structure modified flags are set
   ''' </summary>
   Private Sub oRootXFolder_DocumentRemoved(ByVal GlobalFolderIndex As Integer, ByVal DocumentIndex As Integer)
      InternalLog(
                          KCLogLevel.Debug,
                          "XRootFolderInfo.oRootXFolder_DocumentRemoved",
                          "Set flags for document modification")
      Me.m_oModifiedInfo.SetDocumentStructureModified()
      Me.m_oModifiedInfo.SetBatchStructureModified()
   End Sub

   ''' <summary>
   ''' Batch structure modified flag is set.
   ''' </summary>
   Private Sub oRootXFolder_FolderAdded(ByVal GlobalParentFolderIndex As Integer, ByVal GlobalFolderIndex As Integer)
      InternalLog(
                          KCLogLevel.Debug,
                          "XRootFolderInfo.oRootXFolder_FolderAdded",
                          "Set batch structure modified flag")
      ' Adding, moving and removing folders all set only the batch structure flag.
      Me.m_oModifiedInfo.SetBatchStructureModified()
   End Sub

   ''' <summary>
   ''' Folder fields modified flags are set
   ''' </summary>
   Private Sub oRootXFolder_FolderFieldTextChanged(ByVal GlobalFolderIndex As Integer, ByVal FieldIndex As Integer)
      InternalLog(
                          KCLogLevel.Debug,
                          "XRootFolderInfo.oRootXFolder_FolderFieldTextChanged",
                          "Set folders modified flag")
      Me.m_oModifiedInfo.SetFoldersModified()
      If Me.m_bMarkFoldersModified Then
         InternalLog(
                          KCLogLevel.Debug,
                          "XRootFolderInfo.oRootXFolder_FolderFieldTextChanged",
                          String.Format("Get document information by global index: {0}", GlobalFolderIndex))
         ' Unlike the document handlers, this puts the marker on the folder object itself, which
         ' is found by its global folder index.
         DirectCast(
             CType(Me.m_oRootXFolder.GetFolderByGlobalIndex(GlobalFolderIndex), CscXFolder).XValues, ICscXValues).Set(
                XVALUE_KTMFieldsChanged, "1")
      End If
   End Sub

   ''' <summary>
   ''' Batch structure modified flag is set.
   ''' </summary>
   Private Sub oRootXFolder_FolderMoved(
            ByVal GlobalParentFolderIndex As Integer,
            ByVal OldIndex As Integer,
            ByVal NewIndex As Integer)
      InternalLog(
                          KCLogLevel.Debug,
                          "XRootFolderInfo.oRootXFolder_FolderMoved",
                          "Set batch structure modified flag")
      Me.m_oModifiedInfo.SetBatchStructureModified()
   End Sub

   ''' <summary>
   ''' Batch structure modified flag is set.
   ''' </summary>
   Private Sub oRootXFolder_FolderRemoved(
            ByVal GlobalParentFolderIndex As Integer, ByVal FolderIndex As Integer
            )
      InternalLog(
                          KCLogLevel.Debug,
                          "XRootFolderInfo.oRootXFolder_FolderRemoved",
                          "Set batch structure modified flag")
      Me.m_oModifiedInfo.SetBatchStructureModified()
   End Sub

   ''' <summary>
   ''' Creates unique file name (if necessary) for newly created XDocument
   ''' </summary>
   Private Sub oRootXFolder_XDocumentCreated(ByRef FileName As String)
      ' FileName is ByRef, so replacing it here changes the name the raiser gets back; with
      ' tracking off it comes back unchanged.
      If Me.m_bTrackXDocumentCreatedEvent Then
         FileName = CreateUniqueFilenameByXFolder(FileName, Me.m_oRootXFolder)
         InternalLog(
                     KCLogLevel.Debug,
                     "XRootFolderInfo.oRootXFolder_XDocumentCreated",
                     String.Format("Created unique file name: {0}", FileName))
      End If
   End Sub

#End Region

#Region "Helper functions"

   ''' <summary>
   ''' Checks if file exists in the filesystem or if an object with this name exists in the XFolder.
   ''' If a file/object with the same name exists, returns unique file name.
   ''' </summary>
   ''' <param name="Filename">Name to check</param>
   ''' <param name="XRootFolder">XFolder object</param>
   ''' <returns>Unique file name if the original is not unique or original file name otherwise</returns>
   Private Shared Function CreateUniqueFilenameByXFolder(
            ByVal Filename As String,
            ByVal XRootFolder As CscXFolder) As String
      ' A name is free only if no file with that name exists on disk and the root folder does not
      ' contain it; each candidate below gets both checks.
      If Not File.Exists(Filename) AndAlso Not XRootFolder.Contains(Filename) Then
         Return Filename
      End If

      ' Try tmp filename
      Dim DirectoryName As String =
                   Path.GetDirectoryName(Filename) &
                   Path.DirectorySeparatorChar &
                   Path.GetFileNameWithoutExtension(Filename)

      ' For folder\scan.tif the candidates are folder\scan_tmp, then folder\scan_tmp_0,
      ' folder\scan_tmp_1 and so on. Each one takes the default XDocument extension in place of
      ' the original extension.
      DirectoryName &= "_tmp"
      Dim NewFilename = DirectoryName & FileExtensions.FileExtension.XDocument.Default
      If Not File.Exists(NewFilename) AndAlso Not XRootFolder.Contains(NewFilename) Then
         Return NewFilename
      End If

      ' The counter has no upper limit, and the loop stops at the first candidate that passes both
      ' checks.
      Dim iCounter As Integer = 0
      Do
         NewFilename = DirectoryName & "_" & iCounter.ToString & FileExtensions.FileExtension.XDocument.Default
         iCounter += 1
      Loop While (File.Exists(NewFilename) OrElse XRootFolder.Contains(NewFilename))
      Return NewFilename
   End Function

#End Region

End Class
