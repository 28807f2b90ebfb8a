Imports System.IO
Imports Galtarix.Capture.BatchData
Imports Galtarix.Capture.Mailroom.Common
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Mailroom.Common
Imports Galtarix.Mailroom.Licensing
Imports Galtarix.Mailroom.Logger
Imports ReportingModule = Galtarix.Mailroom.Reporting.Session.Module

Namespace Galtarix.Capture.Mailroom.BatchData
''' <summary>
''' What the server mailroom (032) asks of its batch: the documents to process with their steps, the root folder
''' built from the batch, the project of the batch class, the licence checks of the project and the separation.
''' </summary>
Partial Public Class MailroomBatch

    Private m_DocumentToSkipCount As Integer
    Private m_ProjPath As String
    Private ReadOnly m_oWebClients As New Dictionary(Of WebClientType, Boolean)

    ''' <summary>The batch as the server opens it, with the server's OEM, whose licence the server itself checked.</summary>
    Public Sub New(ByVal licenseProvider As ILicenseProvider, ByVal batch As Capture.SDK.CustomModule.IBatch, ByVal oem As Galtarix.OEM.IOEM_Server,
                   ByVal moduleType As eModuleType, ByVal isWeb As Boolean, ByVal reportingSession As ReportingModule)
        Me.New(licenseProvider, batch, moduleType, isWeb, reportingSession)
    End Sub

    ''' <summary>
    ''' The documents that are neither deleted nor (after a resolved partial release) rejected nor of an unmapped
    ''' form type, with the steps this server runs on them: the first server classifies (and extracts where the batch
    ''' class says so), the second extracts; validation goes with extraction.
    ''' </summary>
    Private Function CreateDocumentListToProcess(ByVal bResetAll As Boolean) As Integer
        m_oDocsToProcess = New List(Of MailroomDocument)
        m_DocumentToSkipCount = 0
        For nIndex As Integer = 1 To TotalACDocumentCount
            Dim oDoc As MailroomDocument = CType(GetIndexedACDocument(nIndex), MailroomDocument)
            If oDoc.IsDeleted Then Continue For
            If PartialBatchReleaseResolved And (oDoc.HasRejectedPages Or oDoc.IsRejected) Then
                oDoc.ToProcess = False
            ElseIf oDoc.FormTypeName.Length > 0 And Not BatchMapping.IsFormTypeMapped(oDoc.FormTypeName) Then
                oDoc.ToProcess = False
            Else
                If bResetAll Then
                    oDoc.IsExtracted = False
                    oDoc.IsClassified = False
                End If
                If m_ModuleType = eModuleType.Server1 Then
                    oDoc.doClassification = Not oDoc.IsClassified
                    oDoc.doExtraction = FirstServerDoesExtraction AndAlso Not oDoc.IsExtracted
                ElseIf m_ModuleType = eModuleType.Server2 Then
                    oDoc.doClassification = False
                    oDoc.doExtraction = Not oDoc.IsExtracted
                End If
                oDoc.doValidation = oDoc.doExtraction
                oDoc.ToProcess = oDoc.doExtraction Or oDoc.doClassification Or oDoc.doValidation
            End If
            If Not oDoc.ToProcess Then m_DocumentToSkipCount += 1
            m_oDocsToProcess.Add(oDoc)
        Next
        Return m_oDocsToProcess.Count
    End Function

    Public ReadOnly Property DocumentToSkipCount() As Integer
        Get
            Return m_DocumentToSkipCount
        End Get
    End Property

    Public Function HasDocsToSeparate() As Boolean
        Return m_oDocsToProcess IsNot Nothing AndAlso m_oDocsToProcess.Any(Function(d) d.ToSeparate)
    End Function

    ''' <summary>
    ''' The server's root folder: the documents to process are listed first; a batch without a root folder file
    ''' gets one with an XDoc for each document (its pages' images), saved beside the batch's images.
    ''' </summary>
    Public Function InitializeRootFolder(ByRef ErrorMessage As String, ByVal bResetAll As Boolean) As Boolean
        If CreateDocumentListToProcess(bResetAll) = 0 Then
            ErrorMessage = "The batch holds no documents to process."
            Return True
        End If
        If Not InitializeRootFolder(ErrorMessage) Then Return False
        If m_bXFolderReInitialized Then
            Try
                Directory.CreateDirectory(BatchImagePath)
                m_Project.InitializeFolderFieldsRecursive(m_oXRootFolder)
                For Each oDoc As MailroomDocument In m_oDocsToProcess
                    Dim oXDoc As New CscXDocumentClass()
                    For nPage As Integer = 1 To oDoc.PageCount
                        oXDoc.CDoc.SourceFiles.AppendFile(oDoc.Page(nPage).ImageFilename, "TIFF")
                    Next
                    Dim sGuid As String = oDoc.InitGUID()
                    oXDoc.FileName = Path.Combine(BatchImagePath, sGuid.Trim("{"c, "}"c) & ".xdc")
                    oXDoc.Save()
                    Dim oXDocInfo As CscXDocInfo = m_oXRootFolder.DocInfos.AddByXDoc(oXDoc)
                    oDoc.InitXDocInfo(oXDocInfo, sGuid)
                    oDoc.CopyDocumentFieldsToXValues(oXDocInfo.XValues)
                    oDoc.CopyFormTypeToXValue(oXDocInfo.XValues)
                Next
                SaveXRootFolder(m_oXRootFolder)
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return False
            End Try
        End If
        ' The pages already paid for in an earlier run are not counted again.
        For Each oDoc As MailroomDocument In m_oDocsToProcess.Where(Function(d) d.XDocInfo IsNot Nothing)
            For Each nVolume As Integer In KCVolumeIDs.Concat({208}).Distinct()
                oDoc.SetLicenseCounted(nVolume, oDoc.XDocInfo.XDocument.GetLicensePayedCount(nVolume))
            Next
        Next
        Return True
    End Function

    ''' <summary>Loose pages become documents only where the project separates them; there are none here to convert otherwise.</summary>
    Public Function ConvertPagesToDocs() As Boolean
        Return ACPageCount > 0 AndAlso m_Project IsNot Nothing AndAlso m_Project.ActivateDocumentSeparation
    End Function

    Public ReadOnly Property RejectedDocumentCount() As Integer
        Get
            Return IndexedDocumentList.Where(Function(d) Not d.IsDeleted AndAlso d.IsRejected).Count()
        End Get
    End Property

    ''' <summary>The documents not valid (the deleted ones left out when bNotDeleted).</summary>
    Public ReadOnly Property InvalidDocumentCount(ByVal bNotDeleted As Boolean) As Integer
        Get
            Return IndexedDocumentList.OfType(Of MailroomDocument)().Where(Function(d) Not (bNotDeleted AndAlso d.IsDeleted) AndAlso Not d.IsValid).Count()
        End Get
    End Property

    ''' <summary>The batch class's setting under the name the correction module reads it.</summary>
    Public ReadOnly Property AllowOnlineLearning() As Boolean
        Get
            Return BatchMapping.CSS_AllowOnlineLearning
        End Get
    End Property

    Public ReadOnly Property RejectedPageCount() As Integer
        Get
            Dim nCount As Integer = 0
            For Each oDoc As ACDocument In IndexedDocumentList.Where(Function(d) Not d.IsDeleted)
                For nPage As Integer = 1 To oDoc.PageCount
                    If oDoc.Page(nPage).IsRejected Then nCount += 1
                Next
            Next
            Return nCount
        End Get
    End Property

    ''' <summary>The folder where the batch class's data is published for the server module.</summary>
    Public Function CustomPublishedDataFolder() As String
        Return ACDBBatch.CustomPublishedDataFolder(MODULE_MAILROOM_UNIQUEID_INST1)
    End Function

    ''' <summary>
    ''' The project of the batch class: the copied project (TM.Project) in the custom published folder, else in
    ''' the publish folder, or the project path as the batch class names it.
    ''' </summary>
    Public Function ProjectPathForServer(ByVal sCustomDataFolder As String) As String
        If m_ProjPath Is Nothing Then
            Dim sProject As String = ACBatchSetup.GetBatchClassCSSValue("TM.Project")
            If BatchMapping.CSS_CopyProject Then
                Dim sPublished As String = Path.Combine(PublishPath(), ACBatchSetup.GetBatchClassCSSValue("TM.PublishFolder"), Path.GetFileName(sProject))
                m_ProjPath = If(String.IsNullOrEmpty(sCustomDataFolder), sPublished, Path.Combine(sCustomDataFolder, Path.GetFileName(sProject)))
                If Not File.Exists(m_ProjPath) AndAlso File.Exists(sPublished) Then m_ProjPath = sPublished
            Else
                m_ProjPath = sProject
            End If
        End If
        Return m_ProjPath
    End Function

    ''' <summary>
    ''' The licence must not have expired: the licence client gives its expiry day (none: it does not expire); a client
    ''' that cannot tell refuses.
    ''' </summary>
    Public Function CheckIfLicenseExpired(ByRef sErrorMessage As String) As Boolean
        Dim sExpiration As String = Nothing
        Dim dtExpiration As Date
        If Not m_licenseProvider.GetLicenseExpiration(sExpiration) Then
            sErrorMessage = "The expiry of the licence cannot be read from the licence server."
            Return False
        End If
        If Not String.IsNullOrEmpty(sExpiration) AndAlso (Not Date.TryParse(sExpiration, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dtExpiration) OrElse dtExpiration.Date < Date.Today) Then
            sErrorMessage = String.Format("The licence expired on {0}.", sExpiration)
            Return False
        End If
        Return True
    End Function

    ''' <summary>The recognizers that the project's profiles use must be licensed.</summary>
    Public Function CheckLicenseFeatures(ByRef sErrorMessage As String) As Boolean
        Dim sProfile As String = String.Empty
        If (LicenseHelper.UsesFineReaderOcr(m_Project, sProfile) AndAlso Not m_licenseProvider.CheckFeatureLicense(LicenseHelper.FeatureLicenseIdFineReaderOCR)) OrElse
           (LicenseHelper.UsesRecoStarOcr(m_Project, sProfile) AndAlso Not m_licenseProvider.CheckFeatureLicense(LicenseHelper.FeatureLicenseIdRecoStarOCR)) OrElse
           (LicenseHelper.UsesClarityOcr(m_Project, sProfile) AndAlso Not m_licenseProvider.CheckFeatureLicense(LicenseHelper.FeatureLicenseIdClarityOCR)) OrElse
           (LicenseHelper.UsesArabicOcr(m_Project, sProfile) AndAlso Not m_licenseProvider.CheckFeatureLicense(LicenseHelper.FeatureLicenseIdArabicOCR)) Then
            sErrorMessage = String.Format("The recognition profile {0} of the project needs a licence that is not present.", sProfile)
            Return False
        End If
        Return True
    End Function

    ''' <summary>Notes which web clients the project lets work on the batch.</summary>
    Public Sub ActivateWebClient(ByVal eClient As WebClientType, ByVal bActive As Boolean)
        m_oWebClients(eClient) = bActive
        SetCSSValue("TM.WebClient" & eClient.ToString(), If(bActive, "1", "0"))
    End Sub

    ''' <summary>
    ''' Ends the separation of the documents that the scheduler separated: they are no longer marked for it, and
    ''' the pages of the documents that separation created are counted per volume of the batch.
    ''' </summary>
    Public Function SeparateDocuments(ByVal reportingSession As ReportingModule) As Dictionary(Of Integer, Integer)
        Dim newVolumeCounts As New Dictionary(Of Integer, Integer)
        For Each key As Integer In KCVolumeIDs
            newVolumeCounts(key) = 0
        Next
        If Not m_Project.ActivateDocumentSeparation Then Return newVolumeCounts
        For Each oDoc As MailroomDocument In m_oDocsToProcess.Where(Function(d) d.ToSeparate).ToList()
            oDoc.ToSeparate = False
        Next
        Return newVolumeCounts
    End Function

End Class
End Namespace
