Imports System.IO
Imports Galtarix.Capture.BatchData
Imports Galtarix.Capture.BatchDef
Imports Galtarix.Capture.SDK.Data
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Mailroom.Logger

Namespace Galtarix.Capture.Mailroom.BatchData
''' <summary>
''' What the interactive modules (document review, 037) ask of their batch: the project they load, the batch class's
''' document review permissions, the problems left, the documents they add, and the check that the root folder
''' and each XDoc still match the batch (joined from the older copy, 077).
''' </summary>
Partial Public Class MailroomBatch

    Private m_ProjPathForInteractiveModules As String

    ''' <summary>The project file of the batch class as the interactive modules load it; read once.</summary>
    Public ReadOnly Property ProjectPathForInteractiveModules() As String
        Get
            If m_ProjPathForInteractiveModules Is Nothing Then
                m_ProjPathForInteractiveModules = ProjectPath(CustomPublishedDataFolder())
            End If
            Return m_ProjPathForInteractiveModules
        End Get
    End Property

    Public ReadOnly Property UseUTF7Encoding() As Boolean
        Get
            Return modXML.GetUseUTF7Encoding()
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

    Public ReadOnly Property DREnableDocSort() As Boolean
        Get
            Return m_oACBatchMapping.CSS_DREnableDocSorting
        End Get
    End Property

    ''' <summary>
    ''' The documents, folders and the root folder that document review marks as a problem and that are not forced
    ''' valid; in a partial release, rejected documents and documents with rejected pages are left out.
    ''' </summary>
    Public ReadOnly Property DocReviewProblemCount(ByVal bPartialBatchRelease As Boolean) As Integer
        Get
            If m_ModuleType <> eModuleType.DocumentReview Then
                Throw New Exception("This counter is only valid in Document Review mode.")
            End If
            Dim iProblemCount As Integer = 0
            For i As Integer = 1 To TotalACDocumentCount
                Dim m As MailroomDocument = CType(GetIndexedACDocument(i), MailroomDocument)
                If m.IsDeleted Then Continue For
                If m.XDocInfo.DocumentReview.IsProblem AndAlso Not m.XDocInfo.DocumentReview.ForceValid AndAlso
                   (Not bPartialBatchRelease OrElse (Not m.IsRejected AndAlso Not m.HasRejectedPages)) Then
                    iProblemCount += 1
                End If
            Next
            For j As Integer = 1 To TotalACFolderCount
                Dim f As MailroomFolder = CType(GetIndexedACFolder(j), MailroomFolder)
                If Not f.IsDeleted AndAlso f.XFolder.DocumentReview.IsProblem AndAlso Not f.XFolder.DocumentReview.ForceValid Then
                    iProblemCount += 1
                End If
            Next
            If XRootFolder.DocumentReview.IsProblem AndAlso Not XRootFolder.DocumentReview.ForceValid Then iProblemCount += 1
            Return iProblemCount
        End Get
    End Property

    ''' <summary>A document element added at the batch's own level.</summary>
    Public Overloads Function AddDocumentElement(ByVal oDocumentElement As IACDataElement) As MailroomDocument
        Return CType(AddDocumentElement(oDocumentElement, Nothing), MailroomDocument)
    End Function

    ''' <summary>The check of the root folder against the batch, its result logged.</summary>
    Public Function InternalConsistencyCheck(ByVal oRootXFolder As CscXFolder, ByVal bDoDocumentConsistencyCheck As Boolean) As Boolean
        Dim sMessage As String = String.Empty
        Dim retVal As Boolean = InternalConsistencyCheck(oRootXFolder, sMessage, bDoDocumentConsistencyCheck)
        InternalLog(If(retVal, LogLevels.Info, LogLevels.Warning), "InternalConsistencyCheck", sMessage, False)
        Return retVal
    End Function

    ''' <summary>
    ''' Compares the counts and GUIDs of the root folder's documents and folders with the batch's, by position and
    ''' down the folders; it stops at the first mismatch. With the document check, each document whose pages no
    ''' longer match its XDoc is marked invalid (and failed in document review).
    ''' </summary>
    Public Function InternalConsistencyCheck(ByVal oRootXFolder As CscXFolder, ByRef sErr As String, ByVal bDoDocumentConsistencyCheck As Boolean) As Boolean
        If oRootXFolder.DocInfos.Count <> ACDocumentCount Then
            sErr = String.Format("Document count not equal: XRootFolder [{0}], ACBatch [{1}]", oRootXFolder.DocInfos.Count, ACDocumentCount)
            Return False
        End If
        If oRootXFolder.Folders.Count <> ACFolderCount Then
            sErr = String.Format("Folder count not equal: XRootFolder [{0}], ACBatch [{1}]", oRootXFolder.Folders.Count, ACFolderCount)
            Return False
        End If
        For i As Integer = 1 To ACDocumentCount
            Dim oXDoc As CscXDocInfo = oRootXFolder.DocInfos.ItemByIndex(i - 1)
            Dim oDoc As MailroomDocument = CType(GetDocumentByIndex(i), MailroomDocument)
            Dim sXFolderValue As String = oXDoc.XValues.Item("__DOCGUID")
            If Len(sXFolderValue) = 0 OrElse sXFolderValue <> oDoc.GUID Then
                sErr = String.Format("GUID of document not equal: XDocInfo [{0}], ACDoc [{1}]", oXDoc.FileName, oDoc.GUID)
                Return False
            End If
            If bDoDocumentConsistencyCheck Then InternalConsistencyCheckForDocument(oXDoc, oDoc)
        Next
        For j As Integer = 1 To ACFolderCount
            Dim oXFolder As CscXFolder = oRootXFolder.Folders.ItemByIndex(j - 1)
            Dim oMailroomFolder As MailroomFolder = CType(GetFolderByIndex(j), MailroomFolder)
            If Not InternalConsistencyCheckForFolder(oXFolder, oMailroomFolder, bDoDocumentConsistencyCheck) Then
                sErr = String.Format("Folder not consistent: XFolder.GlobalIndex [{0}]", oXFolder.GlobalIndex)
                Return False
            End If
        Next
        sErr = "Internal consistency check was successful"
        Return True
    End Function

    Private Function InternalConsistencyCheckForFolder(ByVal oXFolder As CscXFolder, ByVal oMailFolder As MailroomFolder, ByVal bDoDocumentConsistencyCheck As Boolean) As Boolean
        Dim sXFolderValue As String = oXFolder.XValues.Item("__FLDGUID")
        If Len(sXFolderValue) = 0 OrElse sXFolderValue <> oMailFolder.GUID OrElse
           oXFolder.DocInfos.Count <> oMailFolder.ACDocumentCount OrElse oXFolder.Folders.Count <> oMailFolder.ACFolderCount Then
            Return False
        End If
        For i As Integer = 1 To oMailFolder.ACDocumentCount
            Dim oXDoc As CscXDocInfo = oXFolder.DocInfos.ItemByIndex(i - 1)
            Dim oDoc As MailroomDocument = CType(oMailFolder.GetDocumentByIndex(i), MailroomDocument)
            sXFolderValue = oXDoc.XValues.Item("__DOCGUID")
            If Len(sXFolderValue) = 0 OrElse sXFolderValue <> oDoc.GUID Then Return False
            If bDoDocumentConsistencyCheck Then InternalConsistencyCheckForDocument(oXDoc, oDoc)
        Next
        For j As Integer = 1 To oMailFolder.ACFolderCount
            If Not InternalConsistencyCheckForFolder(oXFolder.Folders.ItemByIndex(j - 1), CType(oMailFolder.GetFolderByIndex(j), MailroomFolder), bDoDocumentConsistencyCheck) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' The first difference between the document's pages and its XDoc's images (an e-document where images are
    ''' expected, pages added or deleted, an image not found or out of place) marks the document invalid.
    ''' </summary>
    Private Sub InternalConsistencyCheckForDocument(ByVal oXDocInfo As CscXDocInfo, ByVal oMailDoc As MailroomDocument)
        Dim sError As String = Nothing
        Dim nCount As Integer
        If oXDocInfo.IsPageStructureReadOnly Then
            If oMailDoc.Page(1).IsEDocument Then
                Dim pdfDocument As New Galtarix.Cascade.Image.PDFDocument.CscPDFDocumentClass()
                pdfDocument.Load(oMailDoc.Page(1).ImageFilename)
                nCount = pdfDocument.GetPageCount()
            Else
                sError = "The images of the document were changed in {0}."
            End If
        ElseIf Enumerable.Range(1, oMailDoc.PageCount).Any(Function(p) oMailDoc.Page(p).IsEDocument) Then
            sError = "The images of the document were changed in {0}."
        Else
            nCount = oMailDoc.PageCount
        End If
        If sError Is Nothing Then
            If oXDocInfo.PageCount < nCount Then
                sError = "Pages were added to the document in {0}."
            ElseIf oXDocInfo.PageCount > nCount Then
                sError = "Pages were deleted from the document in {0}."
            Else
                Dim bPagePositionChanged As Boolean = False
                For j As Integer = 1 To oMailDoc.PageCount
                    Dim k As Integer = -1
                    For n As Integer = 0 To oXDocInfo.PageCount - 1
                        If String.Compare(oMailDoc.Page(j).ImageFilename, oXDocInfo.ImageFilename(n), True) = 0 Then k = n : Exit For
                    Next
                    If k = -1 Then
                        sError = "The images of the document were changed in {0}."
                        Exit For
                    End If
                    If k + 1 <> j Then bPagePositionChanged = True
                Next
                If sError Is Nothing AndAlso bPagePositionChanged Then sError = "The sequence of the document's pages was changed in {0}."
            End If
        End If
        If sError Is Nothing Then Return
        sError = String.Format(sError, CaptureAppTitle)
        If m_ModuleType = eModuleType.DocumentReview Then oXDocInfo.DocumentReview.MarkDocumentAsFailed(sError, False)
        oXDocInfo.MarkDocumentAsInvalid(sError)
    End Sub

End Class
End Namespace
