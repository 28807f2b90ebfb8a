Imports System.IO
Imports Galtarix.Capture.BatchData
Imports Galtarix.Capture.BatchData.Interfaces
Imports Galtarix.Capture.BatchDef
Imports Galtarix.Capture.Mailroom.Common
Imports Galtarix.Capture.SDK.CustomModule
Imports Galtarix.Capture.SDK.Data
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Mailroom.Common
Imports Galtarix.Mailroom.Licensing
Imports Galtarix.Mailroom.Logger
Imports Galtarix.Reporting.Integration
Imports ReportingModule = Galtarix.Mailroom.Reporting.Session.Module

Namespace Galtarix.Capture.Mailroom.BatchData
Partial Public Class MailroomBatch
    Inherits ACBatch

    ''' <summary>
    ''' Custom storage string holding the next validation instance, written when a validation module saves the
    ''' root folder.
    ''' </summary>
    Public Const CSS_NextValidationStep As String = "TM.BatchNextValidationStep"

    Private ReadOnly m_licenseProvider As ILicenseProvider
    Private ReadOnly m_oReportingSession As ReportingModule
    Private ReadOnly m_ModuleType As eModuleType
    Private ReadOnly m_bIsModuleServer As Boolean
    Private ReadOnly m_bIsWeb As Boolean
    Private m_Project As CscProject
    Private m_bPartialBatchRelease As Boolean
    Private m_bXFolderReInitialized As Boolean

    Public Event Log As LogEventHandler

    ''' <summary>
    ''' The mailroom batch over the host's open batch: its structure (folders, documents, pages) is read at once
    ''' as mailroom objects; the XDoc root folder follows with InitializeRootFolder or ReloadRootFolder. The
    ''' servers and the knowledge-base module run unattended; the others are a user's modules.
    ''' </summary>
    Public Sub New(ByVal licenseProvider As ILicenseProvider, ByVal batch As IBatch, ByVal moduleType As eModuleType, ByVal isWeb As Boolean, ByVal reportingSession As ReportingModule)
        MyBase.New(batch)
        m_licenseProvider = licenseProvider
        m_ModuleType = moduleType
        m_bIsWeb = isWeb
        m_oReportingSession = reportingSession
        m_bIsModuleServer = moduleType = eModuleType.Server1 OrElse moduleType = eModuleType.Server2 OrElse moduleType = eModuleType.KBModule
        m_oACBatchMapping = New ACBatchMapping(ACBatchSetup)
        InitBatchStructure(m_oACBatchMapping.CSS_ExposeUniqueID)
        ' The batch's modules are read with its structure.
        m_bPartialBatchRelease = PartialBatchRelease(BatchElement.AttributeValue(ATTRIBVAL_ModuleID))
    End Sub

    ''' <summary>
    ''' Lets go of the root folder and of the pages' host elements; the batch is not used afterwards.
    ''' </summary>
    Public Sub Dispose()
        For i As Integer = 1 To TotalACDocumentCount
            Dim oDoc As ACDocument = GetIndexedACDocument(i)
            For nPage As Integer = 1 To oDoc.PageCount
                CType(oDoc.Page(nPage), MailroomPage).Dispose()
            Next
        Next
        m_oXRootFolder = Nothing
        m_Project = Nothing
    End Sub

    Friend Sub InternalLog(ByVal eType As LogLevels, ByVal strFunction As String, ByVal strError As String, ByVal bShowOnUi As Boolean)
        RaiseEvent Log(eType, strFunction, strError, bShowOnUi)
    End Sub

#Region "Properties"

    Public ReadOnly Property BatchMapping() As ACBatchMapping
        Get
            Return m_oACBatchMapping
        End Get
    End Property

    Public ReadOnly Property CascadeProject() As CscProject
        Get
            Return m_Project
        End Get
    End Property

    ''' <summary>
    ''' The project of the batch's module: the batch mapping is read against it.
    ''' </summary>
    Public Sub InitProject(ByVal oProject As CscProject)
        m_Project = oProject
        m_oACBatchMapping.InitializeMapping(oProject, True)
    End Sub

    Public Property PartialBatchReleaseResolved() As Boolean
        Get
            Return m_bPartialBatchRelease
        End Get
        Set(ByVal Value As Boolean)
            m_bPartialBatchRelease = Value
        End Set
    End Property

    ''' <summary>
    ''' Reporting follows the batch's own identity: a batch that the host gave a GUID (and its documents and
    ''' pages theirs) is reported, and documents are matched by their GUIDs.
    ''' </summary>
    Public ReadOnly Property UseReportingForBatch() As Boolean
        Get
            Return Not String.IsNullOrEmpty(BatchGUID)
        End Get
    End Property

    ''' <summary>
    ''' True when InitializeRootFolder built the root folder anew instead of loading it.
    ''' </summary>
    Public ReadOnly Property XFolderReInitialized() As Boolean
        Get
            Return m_bXFolderReInitialized
        End Get
    End Property

    Public Property IsValid() As Boolean
        Get
            Return GetCSSValue("TM.Valid") = "1"
        End Get
        Set(ByVal value As Boolean)
            SetCSSValue("TM.Valid", If(value, "1", "0"))
        End Set
    End Property

    Public Property IsVerified() As Boolean
        Get
            Return GetCSSValue("TM.Verified") = "1"
        End Get
        Set(ByVal value As Boolean)
            SetCSSValue("TM.Verified", If(value, "1", "0"))
        End Set
    End Property

#End Region

#Region "Structure"

    Public Overrides Function InternalCreateDocument(ByVal oDocumentElement As IACDataElement, ByVal nInternalIndex As Integer, ByVal oACBatch As ACBatch) As ACDocument
        Return New MailroomDocument(oDocumentElement, nInternalIndex, Nothing, CType(oACBatch, MailroomBatch))
    End Function

    Public Overrides Function InternalCreateFolder(ByVal oFolderElement As IACDataElement, ByVal nInternalIndex As Integer, ByVal oACBatch As ACBatch) As ACFolder
        Return New MailroomFolder(oFolderElement, nInternalIndex, CType(oACBatch, MailroomBatch), Nothing)
    End Function

    Public Overrides Function InternalCreatePage(ByVal oPageElement As IACDataElement, ByVal nPageNumber As Integer) As ACPage
        Return New MailroomPage(oPageElement, nPageNumber, Me, Nothing)
    End Function

    ''' <summary>
    ''' The XDoc file name that belongs to an image file: its extension replaced by "xdc".
    ''' </summary>
    Public Shared Function GetXDocFilename(ByVal Filename As String) As String
        Return Filename.Remove(Filename.Length - 3, 3) & "xdc"
    End Function

    Private Sub SetNewRootFolder(ByVal oXRootFolder As CscXFolder)
        m_oXRootFolder = oXRootFolder
    End Sub

    ''' <summary>
    ''' The first document not deleted whose GUID is the given one.
    ''' </summary>
    Public Function GetMailroomDocByGUID(ByVal sGUID As String) As MailroomDocument
        For i As Integer = 1 To TotalACDocumentCount
            Dim doc As MailroomDocument = CType(GetIndexedACDocument(i), MailroomDocument)
            If Not doc.IsDeleted AndAlso doc.GUID = sGUID Then
                Return doc
            End If
        Next
        Return Nothing
    End Function

    Public Function GetMailroomFolderByGUID(ByVal sGUID As String) As MailroomFolder
        For i As Integer = 1 To TotalACFolderCount
            Dim fld As MailroomFolder = CType(GetIndexedACFolder(i), MailroomFolder)
            If Not fld.IsDeleted AndAlso fld.GUID = sGUID Then
                Return fld
            End If
        Next
        Return Nothing
    End Function

    Private Function GetXFolderByGUID(ByVal sGUID As String, ByVal oRootFolder As CscXFolder) As CscXFolder
        For i As Integer = 0 To oRootFolder.GetTotalFolderCount - 1
            Dim fld As CscXFolder = oRootFolder.GetFolderByGlobalIndex(i)
            If fld.XValues.Item("__FLDGUID") = sGUID Then
                Return fld
            End If
        Next
        Return Nothing
    End Function

    Private Function GetXDocInfoByGUID(ByVal oXRootFolder As CscXFolder, ByVal sGUID As String) As CscXDocInfo
        For i As Integer = 0 To oXRootFolder.GetTotalDocumentCount - 1
            Dim di As CscXDocInfo = oXRootFolder.GetDocInfoByGlobalIndex(i)
            If di.XValues.Item("__DOCGUID") = sGUID Then
                Return di
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The document (not deleted) holding a page of this image file, case ignored; nPageIndex is the page's
    ''' 1-based index in it, or -1 with Nothing.
    ''' </summary>
    Public Function GetMailDocByImageFilename(ByVal sImageFilename As String, ByRef nPageIndex As Integer) As MailroomDocument
        For nIndex As Integer = 1 To TotalACDocumentCount
            Dim oACDoc As MailroomDocument = CType(GetIndexedACDocument(nIndex), MailroomDocument)
            If Not oACDoc.IsDeleted Then
                For nPage As Integer = 1 To oACDoc.PageCount
                    If oACDoc.Page(nPage).ImageFilename.ToLower() = sImageFilename.ToLower() Then
                        nPageIndex = nPage
                        Return oACDoc
                    End If
                Next
            End If
        Next
        nPageIndex = -1
        Return Nothing
    End Function

    Public Function GetLoosePageByImageFilename(ByVal sImageFilename As String) As MailroomPage
        For nIndex As Integer = 1 To ACPageCount
            Dim oPage As MailroomPage = CType(ACLoosePage(nIndex), MailroomPage)
            If oPage.ImageFilename.ToLower() = sImageFilename.ToLower() Then
                Return oPage
            End If
        Next
        Return Nothing
    End Function

#End Region

#Region "Root folder"

    ''' <summary>
    ''' Loads the batch's root folder (Folder.xfd in the batch's image folder) and pairs its documents and
    ''' folders with the batch's, in order. A user's module needs the file; a server builds a new, empty root
    ''' folder where there is none.
    ''' </summary>
    Public Function InitializeRootFolder(ByRef ErrorMessage As String) As Boolean
        ' A server lists the documents it processes first (see MailroomBatch.Server.vb).
        If m_bIsModuleServer AndAlso m_oDocsToProcess Is Nothing Then Return InitializeRootFolder(ErrorMessage, False)
        m_bXFolderReInitialized = False
        Dim sFolderFile As String = Path.Combine(BatchImagePath, "Folder.xfd")
        Try
            If File.Exists(sFolderFile) Then
                m_oXRootFolder = HighAvailability.TryFileOperation(Of CscXFolder)(
                    Function()
                        Dim oResult As New CscXFolderClass()
                        CType(oResult, ICscXFolder).Load(sFolderFile)
                        Return oResult
                    End Function)
                ' Rejection flags are written anew from the batch.
                For i As Integer = 0 To m_oXRootFolder.GetTotalDocumentCount - 1
                    DeleteXValuesWithPrefix(m_oXRootFolder.GetDocInfoByGlobalIndex(i).XValues, "AC_REJECTED_")
                Next
                MapFolder(Nothing, m_oXRootFolder)
            ElseIf Not m_bIsModuleServer Then
                ErrorMessage = String.Format("The batch's root folder {0} is not present.", sFolderFile)
                Return False
            Else
                m_oXRootFolder = New CscXFolderClass()
                m_oXRootFolder.FileName = sFolderFile
                m_bXFolderReInitialized = True
            End If
            CopyACBatchProperties(m_oXRootFolder)
        Catch ex As Exception
            ErrorMessage = ex.Message
            Return False
        End Try

        If m_bIsModuleServer OrElse m_bIsWeb OrElse m_bXFolderReInitialized Then
            SaveXRootFolder(m_oXRootFolder)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Pairs a folder of the batch (Nothing: the batch itself) with an XFolder: documents and subfolders by
    ''' position, each document's fields, form type, custom storage strings and rejections copied to its
    ''' XValues.
    ''' </summary>
    Private Sub MapFolder(ByVal oMailFolder As MailroomFolder, ByVal oXFolder As CscXFolder)
        Dim nDocs As Integer = If(oMailFolder Is Nothing, ACDocumentCount, oMailFolder.ACDocumentCount)
        Dim nFolders As Integer = If(oMailFolder Is Nothing, ACFolderCount, oMailFolder.ACFolderCount)
        If oMailFolder IsNot Nothing Then
            oMailFolder.XFolder = oXFolder
            If oXFolder.XValues.ItemExists("__FLDGUID") Then
                oMailFolder.GUID = oXFolder.XValues.Item("__FLDGUID")
            Else
                oXFolder.XValues.Set("__FLDGUID", oMailFolder.InitGUID())
            End If
        End If
        For i As Integer = 1 To Math.Min(nDocs, oXFolder.DocInfos.Count)
            Dim oMailDoc As MailroomDocument = CType(If(oMailFolder Is Nothing, GetACDocument(i), oMailFolder.GetDocumentByIndex(i)), MailroomDocument)
            Dim oXDocInfo As CscXDocInfo = oXFolder.DocInfos.ItemByIndex(i - 1)
            oMailDoc.InitXDocInfo(oXDocInfo, oXDocInfo.XValues.Item("__DOCGUID"))
            oMailDoc.CopyDocumentFieldsToXValues(oXDocInfo.XValues)
            oMailDoc.CopyFormTypeToXValue(oXDocInfo.XValues)
            If oMailDoc.IsRejected Then
                oXDocInfo.XValues.Set("AC_REJECTED_DOCUMENT", "1")
                oXDocInfo.XValues.Set("AC_REJECTED_DOCUMENT_NOTE", oMailDoc.RejectNote)
            End If
            For nPage As Integer = 1 To oMailDoc.PageCount
                If oMailDoc.Page(nPage).IsRejected Then
                    oXDocInfo.XValues.Set("AC_REJECTED_PAGE" & nPage.ToString, "1")
                    oXDocInfo.XValues.Set("AC_REJECTED_PAGE_NOTE" & nPage.ToString, oMailDoc.Page(nPage).RejectNote)
                End If
            Next
        Next
        For i As Integer = 1 To Math.Min(nFolders, oXFolder.Folders.Count)
            Dim oChild As ACFolder = If(oMailFolder Is Nothing, GetACFolder(i), oMailFolder.GetFolderByIndex(i))
            MapFolder(CType(oChild, MailroomFolder), oXFolder.Folders.ItemByIndex(i - 1))
        Next
    End Sub

    Private Sub CopyACBatchProperties(ByVal oRootFolder As CscXFolder)
        oRootFolder.XValues.Set("AC_BATCH_NAME", Name)
        oRootFolder.XValues.Set("AC_BATCH_CLASS_NAME", BatchClassName)
        oRootFolder.XValues.Set("AC_BATCH_PRIORITY", Priority.ToString)
        oRootFolder.XValues.Set("AC_IMAGE_DIRECTORY", ImageDirectory)
        oRootFolder.XValues.Set("AC_EXTERNAL_BATCHID", ExternalBatchID.ToString)
        oRootFolder.XValues.Set("AC_BATCH_GUID", BatchGUID)
    End Sub

    Private Shared Sub DeleteXValuesWithPrefix(ByVal oXValues As ICscXValues, ByVal sPrefix As String)
        For i As Integer = oXValues.Count - 1 To 0 Step -1
            Dim sKey As String = CType(oXValues.ItemByIndex(i), ICscXValue).Key
            If sKey.StartsWith(sPrefix) Then oXValues.Delete(sKey)
        Next
    End Sub

    ''' <summary>
    ''' Saves the root folder to its file (a folder without a file name is not written); a validation module
    ''' also notes the next validation instance.
    ''' </summary>
    Public Sub SaveXRootFolder(ByVal oXRootFolder As CscXFolder)
        If oXRootFolder Is Nothing Then
            Exit Sub
        End If
        If oXRootFolder.FileName.Length <> 0 Then
            HighAvailability.TryFileOperation(Sub() oXRootFolder.Save())
        End If
        If m_ModuleType = eModuleType.Validation Then
            SetCSSValue(CSS_NextValidationStep, (oXRootFolder.NextValidationInstance + 1).ToString)
        End If
    End Sub

    ''' <summary>
    ''' The batch's display text from the template of the root folder's level; True when it changed.
    ''' </summary>
    Public Function SetDisplayText() As Boolean
        Dim templates As SortedList(Of String, String) = BatchMapping.GetDisplayTextTemplatesPerFolder()
        Dim sDisplayName As String = ""
        If templates.ContainsKey(m_oXRootFolder.Level.ToString) Then
            sDisplayName = DisplayText.GetDisplayTextForFolder(templates(m_oXRootFolder.Level.ToString), m_oXRootFolder)
        End If
        If m_oXRootFolder.Displayname <> sDisplayName Then
            m_oXRootFolder.Displayname = sDisplayName
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' The batch fields and the folders' fields take the text and validity of the mapped XFolder fields, with
    ''' the flags of the batch and of each folder; folders only when their XFolder changed, unless forced.
    ''' </summary>
    Public Sub SynchronizeXFolderFieldDataToKC(ByVal bForceUpdate As Boolean)
        For Each oBatchField As ACBatchField In ACBatchFields.Values
            If BatchMapping.BatchFieldMappings.ContainsKey(oBatchField.Name.ToLower) Then
                Dim sXFieldName As String = BatchMapping.BatchFieldMappings.Item(oBatchField.Name.ToLower).XFolderFieldName
                If Len(sXFieldName) > 0 Then
                    Dim XField As CscXFolderField = XRootFolder.Fields.ItemByName(sXFieldName)
                    oBatchField.Value = XField.Text
                    oBatchField.Valid = XField.Valid
                End If
            End If
        Next
        IsValid = m_oXRootFolder.Valid
        IsVerified = m_oXRootFolder.Verified
        SetDisplayText()

        For iFolder As Integer = 1 To TotalACFolderCount
            Dim oFolder As MailroomFolder = CType(GetIndexedACFolder(iFolder), MailroomFolder)
            If oFolder.IsDeleted OrElse Not (oFolder.XFolder.Modified OrElse bForceUpdate) Then Continue For
            Dim oFields = oFolder.GetFields
            For jj As Integer = 0 To oFields.Count - 1
                Dim sName As String = oFields.Values.Item(jj).Name.ToLower
                If oFolder.FolderMapping.FieldMappings.ContainsKey(sName) Then
                    Dim sXFieldName As String = oFolder.FolderMapping.FieldMappings.Item(sName).XFolderFieldName
                    If Len(sXFieldName) > 0 Then
                        oFields.Values.Item(jj).Value = oFolder.XFolder.Fields.ItemByName(sXFieldName).Text
                        oFields.Values.Item(jj).Valid = oFolder.XFolder.Fields.ItemByName(sXFieldName).Valid
                    End If
                End If
            Next
            oFolder.SetDisplayText()
            ' Folder values "AC_CSS_name" that must be synchronized go back to its custom storage strings.
            For n As Integer = 0 To oFolder.XFolder.XValues.Count - 1
                Dim oValue As ICscXValue = CType(oFolder.XFolder.XValues.ItemByIndex(n), ICscXValue)
                If oValue.MustSynchronize AndAlso oValue.Key.StartsWith("AC_CSS_") Then
                    oFolder.SetCssValue(oValue.Key.Substring("AC_CSS_".Length), oValue.Value, modXML.GetUseUTF7Encoding())
                End If
            Next
            oFolder.IsValid = oFolder.XFolder.Valid
            oFolder.IsVerified = oFolder.XFolder.Verified
        Next
    End Sub

    ''' <summary>
    ''' After a script restructured the batch (batch open, auto-foldering): the project may validate the batch,
    ''' the root folder and its documents are saved and the changes go back to the host's batch.
    ''' </summary>
    Public Sub AfterBatchRestructuring(ByVal oModifiedInfo As ModifiedInfo)
        If oModifiedInfo Is Nothing OrElse Not oModifiedInfo.IsSomethingModified Then
            Return
        End If
        If m_Project IsNot Nothing AndAlso m_Project.ValidateAfterBatchRestructuring Then
            m_Project.ValidateBatch(m_oXRootFolder)
        End If
        Dim sError As String = String.Empty
        modMain.SaveBatch(m_oXRootFolder, True, True, sError)
        SynchronizeXRootFolderToKCBatch(oModifiedInfo, True, False)
    End Sub

#End Region

#Region "Reporting"

    Private Sub ReportDocumentReject(ByVal oMailDoc As MailroomDocument, ByVal sNote As String, ByVal bChildRootFolder As Boolean)
        If m_oReportingSession IsNot Nothing Then m_oReportingSession.RejectDocument(oMailDoc.XDocInfo.GUID, sNote, bChildRootFolder)
    End Sub

    Private Sub ReportDocumentUnreject(ByVal oMailDoc As MailroomDocument, ByVal bChildRootFolder As Boolean)
        If m_oReportingSession IsNot Nothing Then m_oReportingSession.UnrejectDocument(oMailDoc.XDocInfo.GUID, bChildRootFolder)
    End Sub

    ''' <summary>
    ''' nPage is the page's 0-based index in the XDoc.
    ''' </summary>
    Private Sub ReportPageReject(ByVal oMailDoc As MailroomDocument, ByVal nPage As Integer, ByVal sNote As String, ByVal bChildRootFolder As Boolean)
        If m_oReportingSession IsNot Nothing Then m_oReportingSession.RejectPage(oMailDoc.XDocInfo.GUID, oMailDoc.XDocInfo.PageGUID(nPage), sNote, bChildRootFolder)
    End Sub

    Private Sub ReportPageUnreject(ByVal oMailDoc As MailroomDocument, ByVal nPage As Integer, ByVal bChildRootFolder As Boolean)
        If m_oReportingSession IsNot Nothing Then m_oReportingSession.UnrejectPage(oMailDoc.XDocInfo.GUID, oMailDoc.XDocInfo.PageGUID(nPage), bChildRootFolder)
    End Sub

    ''' <summary>
    ''' The batch as reporting describes it.
    ''' </summary>
    Public Function CreateBatchInfo() As IBatchInfo
        Dim info As IBatchInfo = New BatchInfo(BatchGUID, BatchClassName, Name)
        info.Description = Description
        info.Priority = Priority
        Return info
    End Function

#End Region

#Region "Checks"

    ''' <summary>
    ''' Electronic documents (pages that are no TIFF images) are supported as PDF files only; the message names
    ''' the others.
    ''' </summary>
    Public Function CheckForSupportedEDocuments(ByRef ErrorMessage As String) As Boolean
        Dim unsupported As New List(Of String)
        For i As Integer = 1 To TotalACDocumentCount
            Dim oDoc As ACDocument = GetIndexedACDocument(i)
            For nPage As Integer = 1 To oDoc.PageCount
                If oDoc.Page(nPage).IsEDocument AndAlso Not oDoc.Page(nPage).OriginalImageFilename.ToUpper.EndsWith(".PDF") Then
                    unsupported.Add(Path.GetFileName(oDoc.Page(nPage).OriginalImageFilename))
                End If
            Next
        Next
        If unsupported.Count = 0 Then
            Return True
        End If
        ErrorMessage = "Unsupported electronic documents: " & String.Join(", ", unsupported)
        Return False
    End Function

    ''' <summary>
    ''' A PDF may only be the single page of its document, and PDF and TIFF pages do not mix in one document;
    ''' a loose electronic page must be a PDF. Every document that breaks a rule is rejected with the message.
    ''' </summary>
    Public Function Check_eDocuments(ByRef ErrorMessage As String) As Boolean
        Dim bRet As Boolean = True
        For i As Integer = TotalACDocumentCount To 1 Step -1
            Dim oMailDoc As MailroomDocument = CType(GetIndexedACDocument(i), MailroomDocument)
            Dim bHasTif As Boolean = False
            Dim bHasPdf As Boolean = False
            For iPage As Integer = 1 To oMailDoc.PageCount
                Dim sError As String = Nothing
                If oMailDoc.Page(iPage).IsEDocument Then
                    If Not oMailDoc.Page(iPage).OriginalImageFilename.ToUpper.EndsWith(".PDF") Then
                        sError = "The batch holds an unsupported electronic document."
                    ElseIf bHasTif Then
                        sError = "A document holds PDF and TIFF pages."
                    ElseIf oMailDoc.PageCount > 1 Then
                        sError = "A PDF document must be the only page of its document."
                    End If
                    bHasPdf = True
                Else
                    bHasTif = True
                    If bHasPdf Then sError = "A document holds PDF and TIFF pages."
                End If
                If sError IsNot Nothing Then
                    ErrorMessage = sError
                    oMailDoc.Reject(sError)
                    bRet = False
                    Exit For
                End If
            Next
        Next
        For i As Integer = ACPageCount To 1 Step -1
            Dim oPage As MailroomPage = CType(ACLoosePage(i), MailroomPage)
            If oPage.IsEDocument AndAlso Not oPage.OriginalImageFilename.ToUpper.EndsWith(".PDF") Then
                ErrorMessage = "The batch holds an unsupported electronic document."
                oPage.Reject(ErrorMessage)
                bRet = False
            End If
        Next
        Return bRet
    End Function

    ''' <summary>
    ''' An XDoc of an electronic document (read-only page structure) must stand for exactly one PDF page, any
    ''' other XDoc for image pages only: a page replaced against this is refused, the document rejected.
    ''' </summary>
    Public Function Check_TIF_PDF_Replaces(ByVal productName As String, ByRef sErrorMessage As String) As Boolean
        For i As Integer = TotalACDocumentCount To 1 Step -1
            Dim oMailDoc As MailroomDocument = CType(GetIndexedACDocument(i), MailroomDocument)
            If oMailDoc.IsDeleted OrElse oMailDoc.XDocInfo Is Nothing Then Continue For
            Dim bInvalid As Boolean
            If oMailDoc.XDocInfo.IsPageStructureReadOnly Then
                bInvalid = oMailDoc.PageCount > 1 OrElse Not oMailDoc.Page(1).IsEDocument
            Else
                bInvalid = Enumerable.Range(1, oMailDoc.PageCount).Any(Function(p) oMailDoc.Page(p).IsEDocument)
            End If
            If bInvalid Then
                oMailDoc.Reject(String.Format("A page of this document was replaced by another kind of file than {0} accepts.", productName))
                sErrorMessage = String.Format("The batch holds a document whose pages were replaced by another kind of file than {0} accepts.", productName)
                Return False
            End If
        Next
        Return True
    End Function

#End Region

#Region "Close, suspend, reject"

    ''' <summary>
    ''' Brings the XDoc changes into the host's batch (not on servers or the web, which did so already) and
    ''' saves the root folder. Failures are logged; closing goes on.
    ''' </summary>
    Private Sub PrepareClose(ByVal oModifiedInfo As ModifiedInfo, ByVal sFunction As String)
        Try
            If Not m_bIsModuleServer AndAlso Not m_bIsWeb Then
                SynchronizeXRootFolderToKCBatch(If(oModifiedInfo, New ModifiedInfo()), False, False)
            End If
            SaveXRootFolder(m_oXRootFolder)
        Catch ex As Exception
            InternalLog(LogLevels.Info, sFunction, ex.Message, False)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the batch to the next module; with documents (or pages) rejected, and no partial batch release,
    ''' the batch goes to the exception queue instead and rejected is set. A batch without documents left is
    ''' deleted.
    ''' </summary>
    Public Sub CloseBatch(ByVal oBatchManager As IBatchManager, ByVal oModifiedInfo As ModifiedInfo, ByRef rejected As Boolean)
        PrepareClose(oModifiedInfo, "MailroomBatch.CloseBatch")
        If TotalACDocumentCountNotDeleted = 0 Then
            oBatchManager.BatchDelete()
            Return
        End If
        rejected = Not PartialBatchReleaseResolved AndAlso Enumerable.Range(1, TotalACDocumentCount).
            Select(Function(i) GetIndexedACDocument(i)).Any(Function(d) Not d.IsDeleted AndAlso (d.IsRejected OrElse d.HasRejectedPages))
        oBatchManager.BatchClose(PartialBatchReleaseResolved, If(rejected, DorvolinDbState.DB_ERROR, DorvolinDbState.DB_READY), 0, "")
    End Sub

    ''' <summary>
    ''' Suspends the batch: it stays in this module's queue.
    ''' </summary>
    Public Sub SuspendBatch(ByVal oBatchManager As IBatchManager, ByVal oModifiedInfo As ModifiedInfo)
        PrepareClose(oModifiedInfo, "MailroomBatch.SuspendBatch")
        oBatchManager.BatchClose(PartialBatchReleaseResolved, DorvolinDbState.DB_SUSPENDED, 0, "")
    End Sub

    ''' <summary>
    ''' Rejects the batch to the exception queue with the note.
    ''' </summary>
    Public Sub RejectBatch(ByVal oBatchManager As IBatchManager, ByVal oModifiedInfo As ModifiedInfo, ByVal sNote As String)
        PrepareClose(oModifiedInfo, "MailroomBatch.RejectBatch")
        oBatchManager.BatchClose(PartialBatchReleaseResolved, DorvolinDbState.DS_REJECTED, 0, sNote)
    End Sub

    ''' <summary>
    ''' Rejects a batch that could not be opened (no mailroom batch or root folder to save).
    ''' </summary>
    Public Shared Sub RejectBatchErrorCase(ByVal oBatchManager As IBatchManager, ByVal bPartialBatchRelease As Boolean, ByVal sNote As String)
        oBatchManager.BatchClose(bPartialBatchRelease, DorvolinDbState.DS_REJECTED, 0, sNote)
    End Sub

#End Region

End Class
End Namespace
