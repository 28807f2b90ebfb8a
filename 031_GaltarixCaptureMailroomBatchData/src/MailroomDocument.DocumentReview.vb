Imports System.IO
Imports Galtarix.Capture.BatchData
Imports Galtarix.Capture.BatchDef
Imports Galtarix.Capture.Mailroom.Common
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Mailroom.Common

Namespace Galtarix.Capture.Mailroom.BatchData

    ''' <summary>
    ''' What document review (037) asks of a document: whether its XDoc still matches its pages, the XDoc repaired or
    ''' created again from the pages, and its custom storage strings copied to the XDoc (joined from the older copy, 077).
    ''' </summary>
    Partial Public Class MailroomDocument

        ''' <summary>How the XDoc differs from the document's pages: the first difference found.</summary>
        Public Enum eDocChangeState
            eNotModified
            ''' <summary>The XDoc cannot be loaded.</summary>
            eNew
            ePagesAdded
            ePagesDeleted
            ePagesChanged
            ePageModificationDateChanged
            eFormTypeChanged
            ' The names under which verification (040) reads them.
            NO_XDOC = eNew
            PAGES_ADDED = ePagesAdded
            PAGES_DELETED = ePagesDeleted
            PAGES_CHANGED = ePagesChanged
            PAGES_MODIFICATIONDATE_CHANGED = ePageModificationDateChanged
        End Enum

        Private m_eDocChangeState As eDocChangeState

        Public ReadOnly Property DocChangeState() As eDocChangeState
            Get
                Return m_eDocChangeState
            End Get
        End Property

        ''' <summary>The XDoc file name that belongs to the first page's image; empty without pages.</summary>
        Public ReadOnly Property DefaultXDocFilename() As String
            Get
                If PageCount = 0 Then Return ""
                Return MailroomBatch.GetXDocFilename(Page(1).OriginalImageFilename)
            End Get
        End Property

        ''' <summary>
        ''' True when the XDoc (the document's own, or the file given) still matches the document: on False the change
        ''' state gives the first difference, checked in this order: the XDoc not loaded, the page count, the pages'
        ''' file names, their time stamps, the form type. The XDoc loaded is handed back.
        ''' </summary>
        Public Function CheckXDocConsistency(ByVal sXDocFilename As String, ByRef oXDoc As CscXDocument) As Boolean
            Try
                If Len(sXDocFilename) = 0 Then
                    oXDoc = HAFileOperations.HA_LoadXDocFromXDocInfo(m_oXDocInfo)
                Else
                    oXDoc = New CscXDocument()
                    oXDoc.Load(sXDocFilename)
                End If
            Catch ex As Exception
                oXDoc = Nothing
            End Try
            If oXDoc Is Nothing Then
                m_eDocChangeState = eDocChangeState.eNew
                Return False
            End If

            Dim nPageCount As Integer
            ' A read-only page structure is one e-document, whose pages are the PDF's; otherwise an e-document page
            ' cannot be checked.
            If oXDoc.CDoc.ReadOnly Then
                If Not Page(1).IsEDocument Then Return False
                Dim oEDoc As New Cascade.Image.PDFDocument.CscPDFDocumentClass()
                oEDoc.Load(Page(1).ImageFilename)
                nPageCount = oEDoc.GetPageCount()
            Else
                For p As Integer = 1 To PageCount
                    If Page(p).IsEDocument Then Return False
                Next
                nPageCount = PageCount
            End If

            If oXDoc.CDoc.Pages.Count <> nPageCount Then
                m_eDocChangeState = If(oXDoc.CDoc.Pages.Count < nPageCount, eDocChangeState.ePagesAdded, eDocChangeState.ePagesDeleted)
                Return False
            End If
            For n As Integer = 1 To PageCount
                ' Folder and name must match.
                Dim sdFile As New FileInfo(oXDoc.CDoc.Pages.ItemByIndex(n - 1).SourceFileName)
                Dim acFile As New FileInfo(Page(n).ImageFilename)
                If String.Compare(sdFile.Directory.Name, acFile.Directory.Name, True) <> 0 OrElse String.Compare(sdFile.Name, acFile.Name, True) <> 0 Then
                    m_eDocChangeState = eDocChangeState.ePagesChanged
                    Return False
                End If
            Next
            If oXDoc.CDoc.FileTimeModified Then
                m_eDocChangeState = eDocChangeState.ePageModificationDateChanged
                Return False
            End If
            ' The extraction class must map to the form type last saved.
            If Len(oXDoc.ExtractionClass) > 0 Then
                Dim mapping As ACResultMapping = m_oMailroomBatch.BatchMapping.GetResultMappingByExtractionClass(oXDoc.ExtractionClass)
                If mapping Is Nothing OrElse mapping.FormTypeName <> m_SavedFormTypeName Then
                    m_eDocChangeState = eDocChangeState.eFormTypeChanged
                    Return False
                End If
            ElseIf Len(m_SavedFormTypeName) > 0 Then
                m_eDocChangeState = eDocChangeState.eFormTypeChanged
                Return False
            End If
            m_eDocChangeState = eDocChangeState.eNotModified
            Return True
        End Function

        ''' <summary>
        ''' Brings the XDoc's pages back in step with the document's pages (an e-document's source file again; else
        ''' pages whose image is gone deleted, missing ones inserted, the others moved into place; all pages again when
        ''' their files changed) and saves it to the default file name. Annotations on pages that remain are kept.
        ''' </summary>
        Public Sub RepairXDoc()
            Dim xDoc As CscXDocument = m_oXDocInfo.XDocument
            Dim access As UInteger = xDoc.GetFolderAccessPermissions()
            Try
                xDoc.SetFolderAccessPermissions(UInteger.MaxValue)
                Dim cleanAnnotations As New List(Of CscXDocAnnotation)
                If m_oXDocInfo.IsPageStructureReadOnly OrElse xDoc.CDoc.FileTimeModified Then
                    For n As Integer = 0 To xDoc.Annotations.Count - 1
                        cleanAnnotations.Add(xDoc.Annotations.ItemByIndex(n))
                    Next
                End If
                If m_oXDocInfo.IsPageStructureReadOnly Then
                    xDoc.Annotations.Clear()
                    xDoc.CDoc.UnloadImages()
                    xDoc.CDoc.SourceFiles.Clear()
                    For n As Integer = xDoc.Representations.Count - 1 To 0 Step -1
                        xDoc.Representations.Remove(n)
                    Next
                    xDoc.CDoc.SourceFiles.AppendFile(Page(1).ImageFilename, "PDF")
                    m_oXDocInfo.ReplaceXDoc(xDoc)
                Else
                    If xDoc.CDoc.FileTimeModified Then xDoc.DeletePages(0, xDoc.Pages.Count)
                    For n As Integer = m_oXDocInfo.PageCount - 1 To 0 Step -1
                        Dim nXDocPage As Integer = n
                        If Not Enumerable.Range(1, PageCount).Any(Function(p) String.Compare(Page(p).ImageFilename, m_oXDocInfo.ImageFilename(nXDocPage), True) = 0) Then
                            xDoc.DeletePages(n, 1)
                        End If
                    Next
                    ' Afterwards XDoc page p-1 holds page p.
                    For p As Integer = 1 To PageCount
                        Dim foundAt As Integer = -1
                        For n As Integer = 0 To m_oXDocInfo.PageCount - 1
                            If String.Compare(Page(p).ImageFilename, m_oXDocInfo.ImageFilename(n), True) = 0 Then
                                foundAt = n
                                Exit For
                            End If
                        Next
                        If foundAt = -1 Then
                            xDoc.InsertPage(Page(p).ImageFilename, "TIFF", p - 1, 0)
                        ElseIf p - 1 <> foundAt Then
                            xDoc.MovePage(foundAt, p - 1)
                        End If
                    Next
                End If
                ' Annotations deleted with their pages are added again where their page still stands.
                For Each oAnnotation As CscXDocAnnotation In cleanAnnotations
                    If oAnnotation.PageIndex < xDoc.Pages.Count Then xDoc.Annotations.Add(oAnnotation)
                Next
                HAFileOperations.HA_SaveXDocToFile(XDocInfo, DefaultXDocFilename)
            Finally
                xDoc.SetFolderAccessPermissions(access)
            End Try
        End Sub

        ''' <summary>
        ''' A new XDoc of the document's pages (PDF pages as PDF, the others as TIFF; text from a PDF where the batch
        ''' imports PDFs), under the given file name, saved when asked; Nothing for a document without pages.
        ''' </summary>
        Public Function CreateXDoc(ByVal sXDocFilename As String, ByVal bSaveToDisk As Boolean) As CscXDocument
            If PageCount = 0 Then Return Nothing
            Dim oXDoc As New CscXDocument()
            Dim access As UInteger = oXDoc.GetFolderAccessPermissions()
            Try
                oXDoc.SetFolderAccessPermissions(UInteger.MaxValue)
                oXDoc.FileName = sXDocFilename
                Dim bImportPDF As Boolean = False
                For n As Integer = 1 To PageCount
                    Dim extension As String = Page(n).DataElement.AttributeValue("Extension")
                    If Len(extension) > 0 AndAlso extension.ToUpper() = "PDF" Then
                        oXDoc.CDoc.SourceFiles.AppendFile(Page(n).ImageFilename, "PDF")
                        bImportPDF = True
                    Else
                        oXDoc.CDoc.SourceFiles.AppendFile(Page(n).ImageFilename, "TIFF")
                    End If
                    oXDoc.CDoc.UnloadImages()
                Next
                If bImportPDF AndAlso m_oMailroomBatch.ImportPDF Then
                    Dim oProfiles = m_oMailroomBatch.CascadeProject.RecogProfiles
                    oXDoc.Representations.CreateFromPDF(CType(oProfiles.ItemByID(oProfiles.DefaultProfileIdPr), Galtarix.Memphis.FR.IMpsPageRecogProfile).GetWordSeparators)
                End If
                If bSaveToDisk Then HAFileOperations.HA_SaveXDocToFile(oXDoc)
            Finally
                oXDoc.SetFolderAccessPermissions(access)
            End Try
            Return oXDoc
        End Function

        ''' <summary>
        ''' The document's custom storage strings as XValues "AC_CSS_name", its pages' as "AC_CSS_PAGEn_name" (n from 1);
        ''' the module's own "TM." strings are left out, and the earlier "AC_CSS_" XValues are removed first.
        ''' </summary>
        Public Sub CopyDocumentCSSToXValues(ByVal oXValues As ICscXValues)
            DeleteXValuesWithPrefix(oXValues, "AC_CSS_")
            Dim sKey As String = ""
            Dim sValue As String = ""
            For n As Integer = 1 To GetCssCount()
                GetCssByIndex(n, sKey, sValue, modXML.GetUseUTF7Encoding())
                If Not sKey.StartsWith("TM.") Then oXValues.Set("AC_CSS_" & sKey, sValue)
            Next
            For nPage As Integer = 1 To PageCount
                For n As Integer = 1 To Page(nPage).GetCSSCount()
                    Page(nPage).GetCssByIndex(n, sKey, sValue, modXML.GetUseUTF7Encoding())
                    If Not sKey.StartsWith("TM.") Then oXValues.Set(String.Format("AC_CSS_PAGE{0}_{1}", nPage, sKey), sValue)
                Next
            Next
        End Sub

    End Class

End Namespace
