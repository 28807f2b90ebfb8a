' Resolves where the batch's project file lives, counts documents, pages and folders in various
' review states, finds mailroom documents and folders by GUID, exposes batch-class configuration
' flags, creates the typed document, folder and page wrappers, and turns loose pages into
' documents. Both project paths are worked out on first read and then cached in fields.
' ProjectPathForInteractiveModules calls ProjectPath when a custom data folder is given, so the
' first read of either can fix the other's cached value. The counters walk the 1-based indexed
' document list and skip deleted documents, and some of them throw unless m_ModuleType matches
' their module. ConvertPagesToDocs moves loose page elements in the batch data tree into document
' elements, and when document separation is active it flags documents with TM.MustBeSeparated.
Imports Galtarix.AC7.BatchData
Imports Galtarix.AC7.Mailroom.Common
Imports Galtarix.Cascade.Xdoc
Imports Galtarix.Cascade.Project
Imports System.IO

Partial Public Class MailroomBatch
    Inherits ACBatch

#Region "Read-Only Properties"

    ' Used in Document Review
    Private m_RejectedDocumentCount As Integer

#Region "Constants"

    ''' <summary>
    ''' strLOOSEPAGES names the element that holds pages, both under the batch root and under each
    ''' document element created in ConvertPagesToDocs; strLOOSEPAGE names each single page element
    ''' inside it.
    ''' </summary>
    Const strLOOSEPAGES As String = "Pages"
    Const strLOOSEPAGE As String = "Page"

    ''' <summary>
    ''' Cache for ProjectPath. Nothing means not yet resolved; once set it is never rebuilt, even if
    ''' a later call passes a different custom data folder.
    ''' </summary>
    Private m_ProjPath As String
    ''' <summary>
    ''' Cache for ProjectPathForInteractiveModules, with the same first-call-wins rule as
    ''' m_ProjPath.
    ''' </summary>
    Private m_ProjPathForInteractiveModules As String

    ''' <summary>
    ''' Backing fields returned unchanged by XFolderSupported and MaxFolderLevel.
    ''' </summary>
    Private m_bXFolderSupported As Boolean
    Private m_nMaxFolderLevel As Integer

#End Region


    'The path for the project in the interactive module.
    Default Public ReadOnly Property ProjectPathForInteractiveModules(ByVal sCustomDataFolder8 As String) As String
        Get
            ' The whole resolution runs only on the first read. Later reads return the cached path
            ' whatever sCustomDataFolder8 is.
            If m_ProjPathForInteractiveModules Is Nothing Then
                ' With a custom data folder, the result starts from ProjectPath. It is replaced
                ' only when that file is missing, ACIS is supported and a copy exists in the
                ' batch's own Project folder.
                If Len(sCustomDataFolder8) > 0 Then
                    m_ProjPathForInteractiveModules = ProjectPath(sCustomDataFolder8)
                    If Not File.Exists(m_ProjPathForInteractiveModules) Then
                        If Me.SupportACIS Then
                            ' An empty TM.Project value from the batch class custom storage means
                            ' no project is configured, so the error is logged and then thrown.
                            Dim strProjectExportFile As String = ACBatchSetup.GetBatchClassCSSValue("TM.Project")
                            If Len(strProjectExportFile) = 0 Then
                                RaiseEvent Log(0, "ProjectPathForInteractiveModules", My.Resources.clsMailroomBatch_lng.NoProjectAssociatedWithBatch)
                                Throw New Exception(My.Resources.clsMailroomBatch_lng.NoProjectAssociatedWithBatch)
                            End If
                            ' Without CopyProject only the file name is kept, cut after the last
                            ' backslash, e.g. "C:\Proj\A.fpr" becomes "A.fpr". If there is no
                            ' backslash, LastIndexOf gives -1, so the whole string is kept.
                            If CopyProject = False Then
                                strProjectExportFile = m_ProjPathForInteractiveModules.Substring(m_ProjPathForInteractiveModules.LastIndexOf("\") + 1)
                            End If
                            ' The batch-local copy sits under ImageDirectory, then the justified
                            ' hex form of ExternalBatchID, then "Project". It is used only if the
                            ' file really exists; otherwise the ProjectPath result stays.
                            Dim strInternalProjectPath As String = Me.ImageDirectory & "\" & JustifyFile(Hex(Me.ExternalBatchID).ToString()) & "\Project\" & strProjectExportFile
                            If File.Exists(strInternalProjectPath) Then
                                m_ProjPathForInteractiveModules = strInternalProjectPath
                            End If
                        End If
                    End If
                Else
                    ' With no custom folder there are three cases, chosen by SupportACIS and
                    ' CopyProject as the inline notes say. The paths built here are not checked
                    ' with File.Exists.
                    If Me.SupportACIS = False Then 'ACIS?No use the project in the scan and sends export module
                        If Me.CopyProject = True Then 'ACIS=FALSE:COPY=TRUE:Use exported project if it exists, otherwise alternate project file
                            ' The field briefly holds the bare TM.Project value. It then becomes
                            ' PublishPath\<TM.PublishFolder>\<TM.Project>, and
                            ' strProjectExportFile here actually carries the publish folder name.
                            m_ProjPathForInteractiveModules = ACBatchSetup.GetBatchClassCSSValue("TM.Project")
                            Dim strProjectExportFile As String = ACBatchSetup.GetBatchClassCSSValue("TM.PublishFolder")
                            If Len(strProjectExportFile) = 0 Then
                                RaiseEvent Log(0, "ProjectPathForInteractiveModules", My.Resources.clsMailroomBatch_lng.NoProjectAssociatedWithBatch)
                                Throw New Exception(My.Resources.clsMailroomBatch_lng.NoProjectAssociatedWithBatch)
                            End If
                            m_ProjPathForInteractiveModules = PublishPath() & "\" & strProjectExportFile & "\" & m_ProjPathForInteractiveModules
                        Else 'ACIS=FALSE:COPY=FALSE:Use common project.
                            m_ProjPathForInteractiveModules = ACBatchSetup.GetBatchClassCSSValue("TM.Project")
                        End If
                    Else 'ACIS=TRUE:
                        ' In the ACIS case the project is always expected inside the batch's
                        ' Project folder under ImageDirectory. With CopyProject it keeps the full
                        ' TM.Project value appended there, and without it only the file name.
                        m_ProjPathForInteractiveModules = ACBatchSetup.GetBatchClassCSSValue("TM.Project")
                        If CopyProject = False Then ' ACIS=TRUE: COPY=FALSE
                            m_ProjPathForInteractiveModules = m_ProjPathForInteractiveModules.Substring(m_ProjPathForInteractiveModules.LastIndexOf("\") + 1)
                        End If
                        m_ProjPathForInteractiveModules = Me.ImageDirectory & "\" & JustifyFile(Hex(Me.ExternalBatchID).ToString()) & "\Project\" & m_ProjPathForInteractiveModules
                    End If
                End If
            End If
            Return m_ProjPathForInteractiveModules
        End Get
    End Property

    Public ReadOnly Property ProjectPath(ByVal sCustomDataFolder8 As String) As String
        Get
            If m_ProjPath Is Nothing Then
                ' With CopyProject the project is taken from the publish location. Paths here use
                ' Path.DirectorySeparatorChar, while ProjectPathForInteractiveModules joins its
                ' paths with a literal backslash.
                If CopyProject = True Then
                    Dim strProjectExportFile As String = ACBatchSetup.GetBatchClassCSSValue("TM.Project")
                    Dim publishPathName As String
                    ' A null or empty custom folder goes straight to
                    ' PublishPath\<TM.PublishFolder>\<TM.Project>.
                    If sCustomDataFolder8 Is Nothing OrElse Len(sCustomDataFolder8) = 0 Then
                        publishPathName = ACBatchSetup.GetBatchClassCSSValue("TM.PublishFolder")
                        m_ProjPath = PublishPath() & Path.DirectorySeparatorChar & publishPathName & Path.DirectorySeparatorChar & strProjectExportFile
                    Else
                        ' The custom folder is tried first and the publish location is the
                        ' fallback only if that file exists. If neither exists, the missing
                        ' custom-folder path is cached, and the interactive-module property then
                        ' detects this with File.Exists.
                        m_ProjPath = sCustomDataFolder8 & Path.DirectorySeparatorChar & strProjectExportFile
                        If Not File.Exists(m_ProjPath) Then
                            publishPathName = ACBatchSetup.GetBatchClassCSSValue("TM.PublishFolder")
                            Dim strAlternateProjectPath As String = PublishPath() & Path.DirectorySeparatorChar & publishPathName & Path.DirectorySeparatorChar & strProjectExportFile
                            If File.Exists(strAlternateProjectPath) Then
                                m_ProjPath = strAlternateProjectPath
                            End If
                        End If
                    End If
                Else
                    ' Without CopyProject, TM.Project is used exactly as configured.
                    m_ProjPath = ACBatchSetup.GetBatchClassCSSValue("TM.Project")
                End If
            End If

            ' The TMServerProjectOverload environment variable is checked on every read, after
            ' caching. When present, it wins over the cached path without replacing it, and the
            ' key comparison is exact and case-sensitive.
            Dim envVars As IDictionary = Environment.GetEnvironmentVariables()
            For Each de As DictionaryEntry In envVars
                If de.Key.ToString() = "TMServerProjectOverload" Then
                    Return de.Value.ToString()
                End If
            Next

            Return m_ProjPath
        End Get
    End Property

    ''' <summary>
    ''' Counts rejected pages across non-deleted documents, with pages indexed from 1. Example: two
    ''' live documents with one rejected page each plus a deleted document with rejected pages gives
    ''' 2.
    ''' </summary>
    Public ReadOnly Property RejectedPageCount() As Integer
        Get
            Dim lRejectedPageCount As Integer
            Dim i As Integer
            Dim j As Integer
            Dim m As MailroomDocument
            Dim p As MailroomPage
            Dim iPageCount As Integer

            lRejectedPageCount = 0
            For i = 1 To TotalACDocumentCount
                m = GetIndexedACDocument(i)
                If m.IsDeleted() = False Then
                    iPageCount = m.PageCount()
                    For j = 1 To iPageCount
                        p = m.Page(j)
                        If p.IsRejected = True Then
                            lRejectedPageCount = lRejectedPageCount + 1
                        End If
                    Next
                End If
            Next

            Return lRejectedPageCount
        End Get
    End Property

    Public Property RejectedDocumentCount() As Integer
        ' Returns amount of documents that were rejected during DataReview
        Get
            Dim cntTotalDocument As Integer
            Dim i As Integer
            Dim m As MailroomDocument

            ' Every Get recounts and overwrites m_RejectedDocumentCount, so a value given to the
            ' setter lasts only until the next read.
            cntTotalDocument = TotalACDocumentCount
            m_RejectedDocumentCount = 0
            For i = 1 To cntTotalDocument
                m = GetIndexedACDocument(i)
                If m.IsDeleted() = False Then
                    If m.IsRejected = True Then
                        m_RejectedDocumentCount += 1
                    End If
                End If
            Next
            Return m_RejectedDocumentCount
        End Get
        Set(ByVal Value As Integer)
            m_RejectedDocumentCount = Value
        End Set
    End Property

    ''' <summary>
    ''' A document, folder or root folder counts as a problem when IsProblem is set and ForceValid
    ''' is not. The And operator evaluates both sides, so both DocumentReview flags are always read.
    ''' </summary>
    Public ReadOnly Property DocReviewProblemCount(ByVal bPartialBatchRelease As Boolean) As Integer
        Get
            If m_ModuleType <> eModuleType.ModuleTypeDocumentReview Then
                Throw New Exception("This counter is only valid in Document Review mode.")
            End If

            Dim i As Integer
            Dim j As Integer
            Dim iTotalCount As Integer
            Dim iProblemCount As Integer
            Dim m As MailroomDocument
            Dim iTotalFolderCount As Integer
            Dim f As MailroomFolder

            iProblemCount = 0
            iTotalCount = TotalACDocumentCount()
            For i = 1 To iTotalCount
                m = GetIndexedACDocument(i)
                If m.IsDeleted = False Then
                    ' On partial release, problem documents that are rejected or have rejected
                    ' pages are left out. Example: two problem documents, one of them rejected,
                    ' count 1 with partial release and 2 without.
                    If bPartialBatchRelease Then
                        If (m.XDocInfo.DocumentReview.IsProblem = True And m.XDocInfo.DocumentReview.ForceValid = False) AndAlso (m.IsRejected() = False And m.HasRejectedPages = False) Then
                            iProblemCount = iProblemCount + 1
                        End If
                    Else
                        If (m.XDocInfo.DocumentReview.IsProblem = True And m.XDocInfo.DocumentReview.ForceValid = False) Then
                            iProblemCount = iProblemCount + 1
                        End If
                    End If
                End If
            Next i
            ' Folders and the root folder are counted the same way whether or not the release is
            ' partial.
            iTotalFolderCount = TotalACFolderCount()
            For j = 1 To iTotalFolderCount
                f = GetIndexedACFolder(j)
                If f.IsDeleted = False Then
                    If (f.XFolder.DocumentReview.IsProblem = True And f.XFolder.DocumentReview.ForceValid = False) Then
                        iProblemCount = iProblemCount + 1
                    End If
                End If
            Next j

            If (XRootFolder.DocumentReview.IsProblem = True And XRootFolder.DocumentReview.ForceValid = False) Then
                iProblemCount += 1
            End If

            Return iProblemCount
        End Get
    End Property

    Public ReadOnly Property InvalidDocumentCount(ByVal bPartialBatchRelease As Boolean, ByVal InstanceID As Integer) As Integer
        Get
            If m_ModuleType <> eModuleType.ModuleTypeValidation Then
                Throw New Exception("This counter is only valid in validation mode.")
            End If

            Dim i As Integer
            Dim iTotalCount As Integer
            Dim iInvalidCount As Integer
            Dim m As MailroomDocument

            iInvalidCount = 0
            iTotalCount = TotalACDocumentCount()
            For i = 1 To iTotalCount
                m = GetIndexedACDocument(i)
                If m.IsDeleted = False Then
                    If bPartialBatchRelease Then
                        ' ValidForInstance takes a zero-based index, so InstanceID is 1-based:
                        ' instance 1 reads slot 0.
                        If m.XDocInfo.ValidForInstance(InstanceID - 1) = False AndAlso m.IsRejected() = False AndAlso m.HasRejectedPages = False Then
                            iInvalidCount = iInvalidCount + 1
                        End If
                    Else
                        ' A full release counts a document if it is invalid, rejected or has a
                        ' rejected page. Example: a valid document with one rejected page counts 1
                        ' here but 0 on partial release.
                        If m.XDocInfo.ValidForInstance(InstanceID - 1) = False Or m.IsRejected() = True Or m.HasRejectedPages = True Then
                            iInvalidCount = iInvalidCount + 1
                        End If
                    End If
                End If
            Next i

            Return iInvalidCount
        End Get
    End Property

    Public ReadOnly Property NotVerifiedDocumentCount(ByVal bPartialBatchRelease As Boolean) As Integer
        Get
            If m_ModuleType <> eModuleType.ModuleTypeVerification Then
                Throw New Exception("This counter is only valid in verification mode.")
            End If

            Dim nNotVerifiedCount As Integer = 0
            Dim totalCount As Integer = Me.TotalACDocumentCount()
            For i As Integer = 1 To totalCount
                Dim doc As MailroomDocument = DirectCast(Me.GetIndexedACDocument(i), MailroomDocument)
                ' Deleted documents are skipped before either rule is applied.
                If doc.IsDeleted Then Continue For
                If (bPartialBatchRelease) Then
                    If (doc.XDocInfo.Verified = False AndAlso doc.IsRejected() = False AndAlso doc.HasRejectedPages = False) Then
                        nNotVerifiedCount = nNotVerifiedCount + 1
                    End If
                Else
                    ' As in the validation counter, a full release also counts rejected documents
                    ' and documents with rejected pages as not verified.
                    If (doc.XDocInfo.Verified = False Or doc.IsRejected() = True Or doc.HasRejectedPages = True) Then
                        nNotVerifiedCount = nNotVerifiedCount + 1
                    End If
                End If
            Next i

            Return nNotVerifiedCount
        End Get
    End Property


    ''********************Function GetInvalidDocumentCount *************************
    ''Description:Count the number of the document which are invalid for the current batch
    ''
    ''******************************************************************************
    Public ReadOnly Property InvalidDocumentCount(ByVal bPartialBatchRelease As Boolean) As Integer
        Get
            Dim i As Integer
            Dim iTotalCount As Integer
            Dim iInvalidCount As Integer
            Dim m As MailroomDocument

            ' Uses the overall Valid flag instead of a per-instance one and has no module-type
            ' check, so it can be read in any module.
            iInvalidCount = 0

            iTotalCount = TotalACDocumentCount()
            For i = 1 To iTotalCount
                m = GetIndexedACDocument(i)
                If m.IsDeleted = False Then
                    If bPartialBatchRelease Then
                        If (m.XDocInfo.Valid = False AndAlso m.IsRejected() = False AndAlso m.HasRejectedPages = False) Then
                            iInvalidCount = iInvalidCount + 1
                        End If
                    Else
                        If (m.XDocInfo.Valid = False Or m.IsRejected() = True Or m.HasRejectedPages = True) Then
                            iInvalidCount = iInvalidCount + 1
                        End If
                    End If
                End If
            Next i

            Return iInvalidCount
        End Get
    End Property

    ' Return next invalid document
    Public Function GetNextInvalidDocument(ByVal nStartIndex As Integer) As MailroomDocument
        Dim i As Integer
        Dim doc As MailroomDocument
        With Me.IndexedDocumentList
            ' IndexedDocumentList is read with zero-based positions, unlike the 1-based
            ' GetIndexedACDocument. The first invalid document at or after nStartIndex is
            ' returned, deleted documents are not skipped, and a start past the end gives Nothing.
            For i = nStartIndex To .Count - 1
                doc = DirectCast(.Item(i), MailroomDocument)
                If (doc.XDocInfo.Valid = False) Then
                    Return doc
                End If
            Next
        End With
        Return Nothing
    End Function

    ' finds the mailroomfolder coresponding to the CscXFolder
    Public Function GetMailroomFolderByXFolder(ByVal oXFolder As CscXFolder) As MailroomFolder
        Dim sGUID As String
        ' The folder's GUID is stored in its XValues under "__FLDGUID". An unknown GUID or a
        ' deleted folder gives Nothing.
        sGUID = CStr(oXFolder.XValues.Item("__FLDGUID"))

        Return Me.GetMailroomFolderByGUID(sGUID)
    End Function

    ' Returns the XFolder corresponding to the passed GUID
    Private Function GetXFolderByGUID(ByVal sGUID As String, ByVal oRootFolder As CscXFolder) As CscXFolder
        Dim i As Integer
        ' Walks every folder of the tree by zero-based global index and returns the first whose
        ' "__FLDGUID" matches, or Nothing.
        For i = 0 To oRootFolder.GetTotalFolderCount - 1
            Dim fld As CscXFolder = oRootFolder.GetFolderByGlobalIndex(i)
            If CStr(fld.XValues.Item("__FLDGUID")) = sGUID Then
                Return fld
            End If
        Next
        Return Nothing
    End Function

    ' Returns the MailroomFolder corresponding to the passed GUID
    Public Function GetMailroomFolderByGUID(ByVal sGUID As String) As MailroomFolder
        Dim i As Integer
        ' Folder indexes start at 1 here. Deleted folders never match, so a GUID shared by a
        ' deleted folder and a live one finds the live one.
        For i = 1 To Me.TotalACFolderCount
            Dim fld As MailroomFolder = DirectCast(Me.GetIndexedACFolder(i), MailroomFolder)
            If Not fld.IsDeleted AndAlso fld.GUID = sGUID Then
                Return fld
            End If
        Next
        Return Nothing
    End Function

    ' finds the mailroomdoc coresponding to the CscXDocInfo
    Public Function GetMailroomDocByXDocInfo(ByVal oXDocInfo As CscXDocInfo) As MailroomDocument
        Dim sGUID As String
        ' Documents store their GUID under "__DOCGUID"; the lookup goes through the non-deleted
        ' mailroom documents.
        sGUID = CStr(oXDocInfo.XValues.Item("__DOCGUID"))

        Return Me.GetMailroomDocByGUID(sGUID)
    End Function

    ' Returns the XDocument corresponding to the passed GUID
    Private Function GetXDocInfoByGUID(ByVal oXRootFolder As CscXFolder, ByVal sGUID As String) As CscXDocInfo
        Dim i As Integer
        ' Zero-based walk over every document info in the tree, returning the first "__DOCGUID"
        ' match, or Nothing.
        For i = 0 To oXRootFolder.GetTotalDocumentCount - 1
            Dim di As CscXDocInfo = oXRootFolder.GetDocInfoByGlobalIndex(i)
            If CStr(di.XValues.Item("__DOCGUID")) = sGUID Then
                Return di
            End If
        Next
        Return Nothing
    End Function

    'Returns the MailroomDocument corresponding to the passed GUID
    Public Function GetMailroomDocByGUID(ByVal sGUID As String) As MailroomDocument
        Dim i As Integer
        ' 1-based scan that ignores deleted documents and returns the first live match.
        For i = 1 To Me.TotalACDocumentCount
            Dim doc As MailroomDocument = DirectCast(Me.GetIndexedACDocument(i), MailroomDocument)
            If Not doc.IsDeleted AndAlso doc.GUID = sGUID Then
                Return doc
            End If
        Next
        Return Nothing
    End Function

    ' Flag whether Batch Editing is allowed (can be read from Batch Class Configuration)
    Public ReadOnly Property AllowBatchEditing() As Boolean
        Get
            ' This flag and the other configuration getters below read through to
            ' m_oACBatchMapping on each call; nothing is cached in this class.
            Return m_oACBatchMapping.CSS_AllowBatchEditing
        End Get
    End Property

    ' Flag whether Folder functionality is supported
    ' True, if batch class has Folder enabled dimension (xfolder.dti) or Flat Project is used
    Public ReadOnly Property XFolderSupported() As Boolean
        Get
            Return m_bXFolderSupported
        End Get
    End Property

    ' Maximum supported folder hierarchy level
    ' -1: no maximum
    '  0: no subfolders allowed
    ' >0: actual max level
    ' available once XFolder has been initialized
    Public ReadOnly Property MaxFolderLevel() As Integer
        Get
            Return m_nMaxFolderLevel
        End Get
    End Property

#End Region

#Region "Additional data"

    Public ReadOnly Property AllowDelete() As Boolean
        Get
            Return m_oACBatchMapping.CSS_AllowDelete
        End Get
    End Property

    Public ReadOnly Property DRAllowDelete() As Boolean
        Get
            Return m_oACBatchMapping.CSS_DRAllowDelete
        End Get
    End Property

    Public ReadOnly Property DRAllowScripting() As Boolean
        Get
            Return m_oACBatchMapping.CSS_DRAllowScripting
        End Get
    End Property

    Public ReadOnly Property DRAllowCopyPaste() As Boolean
        Get
            Return m_oACBatchMapping.CSS_DRAllowCopyPaste
        End Get
    End Property

    Public ReadOnly Property DRAllowAnnotations() As Boolean
        Get
            Return m_oACBatchMapping.CSS_DRAllowAnnotations
        End Get
    End Property

    Public ReadOnly Property AllowAnnotations() As Boolean
        Get
            Return m_oACBatchMapping.CSS_AllowAnnotations
        End Get
    End Property

    Public ReadOnly Property VerAllowAnnotations() As Boolean
        Get
            Return m_oACBatchMapping.CSS_VerAllowAnnotations
        End Get
    End Property

    Public ReadOnly Property AllowAdd() As Boolean
        Get
            Return m_oACBatchMapping.CSS_AllowAdd
        End Get
    End Property

    Public ReadOnly Property AllowCopy() As Boolean
        Get
            Return m_oACBatchMapping.CSS_AllowCopy
        End Get
    End Property

    Public ReadOnly Property AllowAutoFoldering() As Boolean
        Get
            Return m_oACBatchMapping.CSS_AllowAutoFoldering
        End Get
    End Property

    Public ReadOnly Property AllowOnlineLearning() As Boolean
        Get
            Return m_oACBatchMapping.CSS_AllowOnlineLearning
        End Get
    End Property

    Public ReadOnly Property AllowScripting() As Boolean
        Get
            Return m_oACBatchMapping.CSS_AllowScripting
        End Get
    End Property

    ' flag, set by IMG_ReInitXFolder
    Public ReadOnly Property XFolderReInitialized() As Boolean
        Get
            Return m_bXFolderReInitialized
        End Get
    End Property

    Public ReadOnly Property VerAllowScripting() As Boolean
        Get
            Return m_oACBatchMapping.CSS_VerAllowScripting
        End Get
    End Property

    Public Overrides Function InternalCreateDocument(ByVal oDocumentElement As DBLiteOpt.ACDataElement, ByVal nInternalIndex As Integer, ByVal oACBatch As ACBatch) As ACDocument
        ' Overriding the factories makes documents, folders and pages Mailroom types, which the
        ' DirectCast calls in this class rely on.
        Dim doc As New MailroomDocument(oDocumentElement, nInternalIndex, Nothing, DirectCast(oACBatch, MailroomBatch))
        Return doc
    End Function

    Public Overrides Function InternalCreateFolder(ByVal oFolderElement As DBLiteOpt.ACDataElement, ByVal nInternalIndex As Integer, ByVal oACBatch As ACBatch) As ACFolder
        Dim fld As New MailroomFolder(oFolderElement, nInternalIndex, DirectCast(oACBatch, MailroomBatch), Nothing)
        Return fld
    End Function

    Public Overrides Function InternalCreatePage(ByVal oPageElement As DBLiteOpt.ACDataElement, ByVal nPageNumber As Integer) As ACPage
        Dim pge As New MailroomPage(oPageElement, nPageNumber, Me, Nothing)
        Return pge
    End Function

    Public Overloads Function SplitDocument(ByVal nDocIdx As Integer, ByVal nSplitPage As Integer) As MailroomDocument
        Dim oKeepingModuleDoc As MailroomDocument = DirectCast(MyBase.GetIndexedACDocument(nDocIdx), MailroomDocument)
        ' The base class splits nDocIdx at nSplitPage, and the document it returns is cast to
        ' MailroomDocument.
        Dim doc As MailroomDocument = DirectCast(MyBase.SplitDocument(nDocIdx, nSplitPage), MailroomDocument)
        Return doc
    End Function

    ' Returns id of default class if project contains one single class that is enabled
    ' for usage in Mailroom, 0 otherwise
    Private Function GetDefaultClassId() As Integer
        ' Returns the ClassID of the only class shown in keying modules, and 0 if there is none or
        ' more than one. Example: shown classes with IDs 5 and 7 return 0 as soon as 7 is reached.
        Dim defaultId As Integer = 0
        For i As Integer = 0 To m_Project.ClassCount - 1
            Dim cls As CscClass = m_Project.ClassByIndex(i)
            If cls.ShowInKeyingModules = True Then
                If defaultId = 0 Then
                    defaultId = cls.ClassID
                Else
                    Return 0
                End If
            End If
        Next i
        Return defaultId
    End Function

    ' Converts loose pages to documents.
    Public Function ConvertPagesToDocs() As Boolean

        ' Get document data
        Dim docs As DBLiteOpt.ACDataElementCollection
        Dim pages As DBLiteOpt.ACDataElementCollection
        Dim docsroot As DBLiteOpt.ACDataElement
        Dim docroot As DBLiteOpt.ACDataElement
        Dim docindex As Integer
        Dim pageindex As Integer

        ' Get the loose pages
        Dim pagesroot As DBLiteOpt.ACDataElement = Me.BatchElement.FindChildElementByName(strLOOSEPAGES)
        pages = pagesroot.FindChildElementsByName(strLOOSEPAGE)

        ' True means loose pages existed and were moved into documents. In every other case the
        ' result is False.
        If Not pages Is Nothing Then
            If pages.Count > 0 Then

                ' Get the root element for the documents
                docsroot = BatchElement.FindChildElementByName("Documents")
                ' The "Documents" container is created when missing and then fetched again,
                ' because CreateChildElement's result is not used.
                If docsroot Is Nothing Then
                    ' In some cases, the "Documents" element is missing, but there are documents in the root (mark-up splitting)
                    ' Create this missing element
                    BatchElement.CreateChildElement("Documents")
                    docsroot = BatchElement.FindChildElementByName("Documents")
                End If
                docs = docsroot.FindChildElementsByName("Document")

                ' The count is taken before any document is added, so documents from this call can
                ' be told apart from those already raised.
                Dim existingDocCount As Integer = docs.Count

                ' Until the batch carries BatchSeparated.Flag, each existing document that is not
                ' an eDoc gets TM.MustBeSeparated=1 in its PreKeying custom storage.
                If m_Project.ActivateDocumentSeparation Then
                    If Not GetBatchFlag("BatchSeparated.Flag") Then
                        docsroot = BatchElement.FindChildElementByName("Documents")
                        If docsroot Is Nothing Then
                            BatchElement.CreateChildElement("Document")
                            docsroot = BatchElement.FindChildElementByName("Documents")
                        End If
                        docs = docsroot.FindChildElementsByName("Document")
                        For docindex = 1 To docs.Count
                            docroot = docs.Item(docindex)
                            If Not IsDocument_eDoc(docroot) Then
                                modXML.SetCSSValue(docroot, CSSType.PreKeying, "TM.MustBeSeparated", "1", m_bUseUTF7EncodingForCSS)
                            End If
                        Next
                    End If

                    ' We have markup separation. Create new document(s) only if
                    ' we find a loose page that is not contained in an eDoc
                    Dim loosePagesInDoc As Boolean = False
                    Dim oDoc As DBLiteOpt.ACDataElement = Nothing
                    Dim oPages As DBLiteOpt.ACDataElement = Nothing
                    Dim page As DBLiteOpt.ACDataElement
                    ' A run of consecutive non-eDoc pages goes into one new flagged document. Each
                    ' eDoc page gets its own unflagged document and ends the run. Example: P1, P2,
                    ' eDoc E3, P4 give {P1,P2} flagged, {E3}, {P4} flagged.
                    For pageindex = 1 To pages.Count
                        page = pages.Item(pageindex)
                        If Not IsPage_eDoc(page) Then
                            If loosePagesInDoc = False Then
                                ' create a new doc element, and insert ONE pages element
                                ' all subsequent loose pages will go to this element
                                oDoc = Me.CreateDocumentElement
                                modXML.SetCSSValue(oDoc, CSSType.PreKeying, "TM.MustBeSeparated", "1", m_bUseUTF7EncodingForCSS)
                                oPages = oDoc.FindChildElementByName(strLOOSEPAGES)
                                loosePagesInDoc = True
                            End If
                            page.MoveToBack(oPages)
                        Else
                            oDoc = Me.CreateDocumentElement
                            oPages = oDoc.FindChildElementByName(strLOOSEPAGES)
                            page.MoveToBack(oPages)
                            loosePagesInDoc = False
                        End If
                    Next
                Else
                    ' no Markup separation. Create new document for every
                    ' loose page, regardless if it is part of an eDoc
                    For pageindex = 1 To pages.Count
                        ' First one empty document element is made per loose page; the loop below
                        ' then pairs each new document with one page.
                        Me.CreateDocumentElement()
                    Next

                    ' Raise only the number of documents that have just been created.
                    ' Other documents have already been raised in GotNewBatch_Event
                    docs = docsroot.FindChildElementsByName("Document")
                    ' The k-th new document gets the k-th loose page. Example: 3 existing
                    ' documents and 2 pages put page 1 into document 4 and page 2 into document 5.
                    For docindex = existingDocCount + 1 To docs.Count
                        docroot = docs.Item(docindex)
                        Dim oPagesElement As DBLiteOpt.ACDataElement = docroot.FindChildElementByName(strLOOSEPAGES)
                        Dim page As DBLiteOpt.ACDataElement = pages.Item(docindex - existingDocCount)
                        page.MoveToBack(oPagesElement)

                        ' Statistics
                        Me.IncrementDocumentsCreated(1)

                        ' Release every 20th document
                        If (docindex Mod 20 = 0) Then
                            page = Nothing
                            docroot = Nothing
                            System.GC.Collect()
                        End If
                    Next docindex

                End If
                Return True
            Else
                ' With no loose pages, existing documents are still flagged for separation when it
                ' applies, but the result stays False.
                If m_Project.ActivateDocumentSeparation Then
                    If Not GetBatchFlag("BatchSeparated.Flag") Then
                        docsroot = BatchElement.FindChildElementByName("Documents")
                        If docsroot Is Nothing Then
                            BatchElement.CreateChildElement("Documents")
                            docsroot = BatchElement.FindChildElementByName("Documents")
                        End If
                        docs = docsroot.FindChildElementsByName("Document")
                        For docindex = 1 To docs.Count
                            docroot = docs.Item(docindex)
                            If Not IsDocument_eDoc(docroot) Then
                                modXML.SetCSSValue(docroot, CSSType.PreKeying, "TM.MustBeSeparated", "1", m_bUseUTF7EncodingForCSS)
                            End If
                        Next
                    End If
                End If
                Return False
            End If
        End If

        ' Reached only when the page collection is Nothing.
        Return False
    End Function

#End Region
End Class
