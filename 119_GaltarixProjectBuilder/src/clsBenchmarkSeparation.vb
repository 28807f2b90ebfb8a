' Benchmarks a project's page separation and classification against a golden set of documents.
' MergeAll joins the golden documents into one document. Separate runs the project's separation on
' it and cuts the result into a folder at pages flagged SplitPage, and ClassifyDocuments
' classifies each result document. ProcessBenchmark then pairs each result page with the golden
' page that has the same running page number, and records document and page verdicts in the nested
' statistics classes. The grids and progress bar are driven through events, and FillBenchmarkPages
' and FillBenchmarkDocuments replay stored verdicts into the grid. The pairing holds only if the
' golden list given to ProcessBenchmark has the same order and page counts as the list that was
' merged.
Option Explicit On

Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade
Imports Galtarix.ProjectBuilder.clsBenchmarkSeparation.clsStatisticsData
Imports Galtarix.Transformation
Imports Galtarix.Transformation.Interfaces
Imports Galtarix.ProjectBuilder.clsBenchmarkSeparation.clsStatisticsData.clsDocumentStatistics


''' <summary>
''' Holds one statistics store and an optional project, and reports everything through the events
''' below. The benchmark and replay passes end by raising ProcessFinished, except when
''' ProcessBenchmark returns early on missing or empty input.
''' </summary>
Public Class clsBenchmarkSeparation

#Region "Public Class"

    ''' <summary>
    ''' Created once per instance and filled by UpdateStatistics; nothing in this class clears it,
    ''' so statistics from several ProcessBenchmark calls on one instance accumulate in the same
    ''' document list.
    ''' </summary>
    Private ReadOnly _clsStatisticsData As New clsStatisticsData
    ''' <summary>
    ''' Stays Nothing after the parameterless constructor. Separate checks for that and returns
    ''' Nothing, but ClassifyDocument uses the project directly, and GetPageClass does too whenever
    ''' it falls back to a class ID.
    ''' </summary>
    Private ReadOnly _project As Cascade.Project.CscProject

    ''' <summary>
    '''     The constructors allow the Classify and Separate engine to be used
    '''     with or without a project. Classification and separation need the
    '''     project passed into the constructor.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Use this overload before calling Separate, ClassifyDocuments, ClassifyDocument or
    ''' GetPageClass, since each of them works through the project.
    ''' </summary>
    Public Sub New(ByVal project As Cascade.Project.CscProject)
        _project = project
    End Sub

    ''' <summary>
    ''' Carries the running page number plus result and golden document and page indices.
    ''' parentPageIndex is ByRef, so a handler's write is kept in the caller's local and passed on
    ''' to the next raise of the same pass.
    ''' </summary>
    Public Event RefreshResultGrid(ByVal pageNr As Integer, ByVal resXDocInfo As ICscXDocInfo, ByVal goldenXDocInfo As ICscXDocInfo, ByVal resDocIndex As Integer, ByVal resPageIndex As Integer, ByVal goldenDocIndex As Integer, ByVal goldenPageIndex As Integer, ByRef parentPageIndex As Integer)

    Public Event RefreshStatisticsGrids()

    ''' <summary>
    ''' pos is a percentage: ClassifyDocuments reports from 20 upward toward 90, and
    ''' ProcessBenchmark from 90 upward toward 100.
    ''' </summary>
    Public Event UpdateProgressBar(ByVal pos As Integer)

    ''' <summary>
    ''' Raised once per replayed page by FillBenchmarkPages, and once per replayed document by
    ''' FillBenchmarkDocuments.
    ''' </summary>
    Public Event IncrementProgressBar()

    Public Event ProcessFinished()

#End Region

    ''' <summary>
    ''' Main function with calls other helper functions to fill in the statistics data, showing results in Result Grid
    ''' This function shall be called from test harness or project builder
    ''' </summary>
    ''' <param name="oResultXFolder">result folder that comes from separation</param>
    ''' <param name="goldenXDocInfosFromMemory">golden list after separation according to benchmark settings</param>
    '''
    Public Sub ProcessBenchmark(ByVal oResultXFolder As CscXFolder,
                                ByVal goldenXDocInfosFromMemory As List(Of ICscXDocInfo))
        ' Returning here raises no event at all, not even ProcessFinished, so a host waiting on
        ' that event gets no signal for missing input.
        If oResultXFolder Is Nothing Or goldenXDocInfosFromMemory Is Nothing Then
            Return
        End If
        ' An empty result folder or empty golden list also ends the pass silently, before any
        ' statistics are recorded.
        If oResultXFolder.DocInfos.Count = 0 Or goldenXDocInfosFromMemory.Count = 0 Then
            Return
        End If
        Dim j As Integer
        ' Shared across every RefreshResultGrid raise of this pass because it is passed ByRef;
        ' this method itself never changes it.
        Dim parentPageIndex As Integer = 0

        ' One-based running page number across all result documents. It lines up with the
        ' numbering from GetDocPagePairListFromDocInfoList because MergeAll appends golden pages
        ' in list order and SeparateDocuments keeps that page order.
        Dim pageNr As Integer = 1
        Dim docPagePairList As List(Of clsDocumentPagePair) = Me.GetDocPagePairListFromDocInfoList(goldenXDocInfosFromMemory)
        Dim targetDocPair As clsDocumentPagePair = Nothing

        For i As Integer = 0 To oResultXFolder.DocInfos.Count - 1
            ' Maps document position into the 90 and up progress band, e.g. with 4 result
            ' documents, i = 2 gives 90 + 20 / 4 = 95.
            Dim percentageProgress As Integer = CInt((90 + ((10 * i) / oResultXFolder.DocInfos.Count)))
            RaiseEvent UpdateProgressBar(percentageProgress)

            For j = 0 To oResultXFolder.DocInfos(i).XDocument.CDoc.Pages.Count - 1
                ' A linear search per page. It yields Nothing when the result holds more pages
                ' than the golden list; such a page gets no statistics and no grid row, but pageNr
                ' still advances.
                targetDocPair = docPagePairList.Find(Function(x As clsDocumentPagePair) x.PageNumber = pageNr)

                If Not targetDocPair Is Nothing Then
                    ' The golden document is picked by the pair's DocumentIndex, so both the
                    ' statistics and the grid row compare against the golden page with the same
                    ' running number.
                    UpdateStatistics(oResultXFolder.DocInfos(i).XDocument, goldenXDocInfosFromMemory(targetDocPair.DocumentIndex), i, j, targetDocPair.DocumentIndex, targetDocPair.PageIndex, pageNr)
                    RaiseEvent RefreshResultGrid(pageNr, oResultXFolder.DocInfos(i), goldenXDocInfosFromMemory(targetDocPair.DocumentIndex), i, j, targetDocPair.DocumentIndex, targetDocPair.PageIndex, parentPageIndex)
                End If

                ' UpdateData rescans every recorded document and page, so it runs only on page 1
                ' and on pages 20, 40, 60 and so on.
                If pageNr = 1 OrElse pageNr Mod 20 = 0 Then
                    UpdateData()
                End If

                pageNr = pageNr + 1
            Next
        Next

        ' Covers the pages recorded after the last multiple of 20, so the final totals include
        ' every page.
        UpdateData()
        RaiseEvent ProcessFinished()
    End Sub

    ''' <summary>
    ''' Counts are recomputed before the event is raised, so RefreshStatisticsGrids handlers read
    ''' totals that include every page recorded so far.
    ''' </summary>
    Private Sub UpdateData()
        UpdateStatisticsCounts()
        RaiseEvent RefreshStatisticsGrids()
    End Sub

    ''' <summary>
    ''' Replays stored page verdicts into the result grid in list order. Each item's result and
    ''' golden indices must still be valid for the folder and golden list that produced them, or the
    ''' indexers throw.
    ''' </summary>
    Public Sub FillBenchmarkPages(ByVal pagesList As List(Of clsStatisticsData.clsDocumentStatistics.clsPageStatistics),
                                  ByVal oResultXFolder As CscXFolder,
                                  ByVal goldenXDocInfos As List(Of ICscXDocInfo))
        Dim parentPageIndex As Integer = 0
        For Each item As clsStatisticsData.clsDocumentStatistics.clsPageStatistics In pagesList
            RaiseEvent IncrementProgressBar()
            ' The result document comes from the page's own ResultDocIndex, unlike
            ' FillBenchmarkDocuments, which takes it from the owning document.
            RaiseEvent RefreshResultGrid(item.PageNumber, oResultXFolder.DocInfos(item.ResultDocIndex), goldenXDocInfos(item.GoldenDocIndex), item.ResultDocIndex, item.ResPageIndex, item.GoldenDocIndex, item.GoldenPageIndex, parentPageIndex)
        Next
        RaiseEvent ProcessFinished()
    End Sub

    ''' <summary>
    ''' Replays whole documents, advancing the progress bar once per document rather than once per
    ''' page, then raises a grid row for each of its recorded pages.
    ''' </summary>
    Public Sub FillBenchmarkDocuments(ByVal docsList As List(Of clsStatisticsData.clsDocumentStatistics),
                                      ByVal oResultXFolder As CscXFolder,
                                      ByVal goldenXDocInfos As List(Of ICscXDocInfo))
        Dim parentPageIndex As Integer = 0
        For Each item As clsStatisticsData.clsDocumentStatistics In docsList
            RaiseEvent IncrementProgressBar()

            For Each page As clsStatisticsData.clsDocumentStatistics.clsPageStatistics In item.DocumentPageList
                RaiseEvent RefreshResultGrid(page.PageNumber, oResultXFolder.DocInfos(item.ResDocumentIndex), goldenXDocInfos(page.GoldenDocIndex), item.ResDocumentIndex, page.ResPageIndex, page.GoldenDocIndex, page.GoldenPageIndex, parentPageIndex)
            Next
        Next

        RaiseEvent ProcessFinished()
    End Sub

    ''' <summary>
    ''' joins all docs to send them in one CscXDocument to process XDoc by Cascade
    ''' </summary>
    '''<remarks> 
    ''' All the pages are added for every document. 
    ''' The pages are added to the final document to the end of page list.
    ''' The last parameter is to bypass the check of adding document splits every time the document is added.
    ''' All document splits are removed even manually inserted. This happens because the document classname is same for all the pages. 
    ''' Before starting separation all the doc splits are removed.
    ''' So from result doc (after separation) it is not possible to have the original separation. </remarks>
    ''' <param name="goldenXDocInfosFromMemory"></param>
    ''' <returns>a new doc with all pages in one doc ready for separation</returns>
    Public Function MergeAll(ByVal goldenXDocInfosFromMemory As List(Of ICscXDocInfo)) As CscXDocument
        ' Starts from an empty document; every golden page is appended to it, so its page order is
        ' the golden list order.
        Dim oXDoc As CscXDocument = New CscXDocumentClass()
        For Each goldenXDocInfo As ICscXDocInfo In goldenXDocInfosFromMemory
            Dim gxDoc As CscXDocument = goldenXDocInfo.XDocument
            ' Inserting at the current page count appends. For example, golden documents of 2 and
            ' 3 pages are inserted at positions 0 and 2, giving 5 pages. PageCount pages are
            ' copied from page 0, the same count GetDocPagePairListFromDocInfoList numbers.
            oXDoc.InsertPages(gxDoc, oXDoc.CDoc.Pages.Count, 0, goldenXDocInfo.PageCount, True)
            ' Each golden document is released as soon as its pages are in the merged document, so
            ' only the merged document keeps page images loaded during the loop.
            gxDoc.CDoc.UnloadImages()
            goldenXDocInfo.UnloadDocument()
            gxDoc = Nothing
        Next
        Return oXDoc
    End Function

    ''' <summary>
    ''' calls Cascade Separation component
    ''' </summary>
    ''' <param name="docInfosToSeparate">docs to be separated</param>
    ''' <returns></returns>
    Public Function Separate(ByVal docInfosToSeparate As List(Of ICscXDocInfo)) As CscXFolder

        ' Without a project there is no merge and no separation; golden documents stay loaded and
        ' the caller gets Nothing instead of a folder.
        If _project Is Nothing Then
            Return Nothing
        End If
        Dim oXDoc As CscXDocument = Me.MergeAll(docInfosToSeparate)
        Try
            ' SeparateDocuments below cuts the merged document wherever a page's SplitPage flag is
            ' set after this call.
            _project.SeparatePages(oXDoc)
        Catch ex As Exception
            ' Any separation failure reaches the caller; the merged document's images are then not
            ' unloaded.
            Throw ex
        End Try

        oXDoc.CDoc.UnloadImages()
        ' The returned folder's documents are in merged page order, which ProcessBenchmark relies
        ' on for its running page number.
        Dim folder As CscXFolder = SeparateDocuments(oXDoc)
        Return folder
    End Function

    ''' <summary>
    ''' Classify docs one by one
    ''' </summary>
    ''' <param name="oXFolder">the folder containing docs to be classified</param>
    Public Sub ClassifyDocuments(ByVal oXFolder As CscXFolder)
        ' Maps document position into the 20 and up progress band, e.g. 7 documents and i = 3 give
        ' 20 + 210 / 7 = 50.
        For i As Integer = 0 To oXFolder.DocInfos.Count - 1
            Dim percentageProgress As Integer = CInt((20 + ((70 * i) / oXFolder.DocInfos.Count)))
            RaiseEvent UpdateProgressBar(percentageProgress)

            ' Each document's images are unloaded right after its classification, before the next
            ' one is loaded.
            ClassifyDocument(oXFolder.DocInfos(i).XDocument)
            oXFolder.DocInfos(i).XDocument.CDoc.UnloadImages()
        Next
    End Sub

    ''' <summary>
    ''' The page number counter. keeps track of page index in all pages of all docs.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class clsDocumentPagePair
        ''' <summary>
        ''' Zero-based page index inside the golden document named by m_DocIndex.
        ''' </summary>
        Private m_PageIndex As Integer
        ''' <summary>
        ''' One-based running page number across the whole golden list; ProcessBenchmark matches
        ''' result pages on this value.
        ''' </summary>
        Private m_PageNumber As Integer
        ''' <summary>
        ''' Zero-based position of the golden document in the list passed to
        ''' GetDocPagePairListFromDocInfoList.
        ''' </summary>
        Private m_DocIndex As Integer
        Private m_PageParentIndex As Integer

        ''' <summary>
        ''' pageParentIndex defaults to -1, and GetDocPagePairListFromDocInfoList never passes it,
        ''' so its pairs always carry -1.
        ''' </summary>
        Public Sub New(ByVal docIndex As Integer, ByVal pageIndex As Integer, ByVal pageNumber As Integer, Optional ByVal pageParentIndex As Integer = -1)
            m_DocIndex = docIndex
            m_PageIndex = pageIndex
            m_PageNumber = pageNumber
            m_PageParentIndex = pageParentIndex
        End Sub

        Public ReadOnly Property PageIndex() As Integer
            Get
                Return m_PageIndex
            End Get
        End Property

        Public ReadOnly Property PageNumber() As Integer
            Get
                Return m_PageNumber
            End Get
        End Property

        Public ReadOnly Property DocumentIndex() As Integer
            Get
                Return m_DocIndex
            End Get
        End Property

        Public ReadOnly Property PageParentIndex() As Integer
            Get
                Return m_PageParentIndex
            End Get
        End Property
    End Class

    ''' <summary>
    ''' List of pages accumulated with doc index and page number added in increasing order.
    ''' </summary>
    ''' <param name="goldenXDocInfosFromMemory">golden documents list</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDocPagePairListFromDocInfoList(ByVal goldenXDocInfosFromMemory As List(Of ICscXDocInfo)) As List(Of clsDocumentPagePair)
        ' Numbers golden pages in list order. For example, documents with 2 and 3 pages give (doc
        ' 0, page 0, nr 1), (0, 1, 2), (1, 0, 3), (1, 1, 4), (1, 2, 5). An empty golden list gives
        ' an empty result.
        Dim docPairList As New List(Of clsDocumentPagePair)
        Dim pageNr As Integer = 1
        Dim j As Integer

        For i As Integer = 0 To goldenXDocInfosFromMemory.Count - 1
            ' Uses the document info's PageCount, the same count MergeAll copies, so the numbers
            ' match page positions in the merged document.
            For j = 0 To goldenXDocInfosFromMemory(i).PageCount - 1
                docPairList.Add(New clsDocumentPagePair(i, j, pageNr))
                pageNr = pageNr + 1
            Next
        Next
        Return docPairList
    End Function

    ''' <summary>
    ''' A golden entry that also implements IDocument supplies its own Classname; otherwise the
    ''' class is read from the loaded XDocument.
    ''' </summary>
    Private Function GetGoldenExtractionClass(ByVal goldXDocInfo As ICscXDocInfo) As String
        Dim goldExtrClass As String = ""
        Dim iDoc As IDocument = TryCast(goldXDocInfo, Galtarix.Transformation.Interfaces.IDocument)
        If iDoc IsNot Nothing Then
            goldExtrClass = iDoc.Classname
        Else
            goldExtrClass = goldXDocInfo.XDocument.ExtractionClass
        End If
        Return goldExtrClass
    End Function

    ''' <summary>
    ''' Same choice as the class lookup: an IDocument's own page list wins over the XDocument's page
    ''' count.
    ''' </summary>
    Public Function GetGoldenPageCount(ByVal goldXDocInfo As ICscXDocInfo) As Integer
        Dim goldPageCount As Integer = 0
        Dim iDoc As IDocument = TryCast(goldXDocInfo, Galtarix.Transformation.Interfaces.IDocument)
        If iDoc IsNot Nothing Then
            goldPageCount = iDoc.Pages.Count
        Else
            goldPageCount = goldXDocInfo.XDocument.CDoc.Pages.Count
        End If
        Return goldPageCount
    End Function

    ''' <summary>
    ''' update internal statistics data
    ''' </summary>
    ''' <param name="resXDoc">result xdoc from separation (processed xdoc)</param>
    ''' <param name="goldXDocInfo">golden xdoc from memory</param>
    ''' <param name="resDocIndex">index of result doc</param>
    ''' <param name="resPageIndex">index of result page from result folder</param>
    ''' <param name="goldenDocIndex">index of golden doc from memory list</param>
    ''' <param name="goldenPageIndex">index of golden page from memory doc</param>
    ''' <param name="pageNr">page index in the whole batch (from all docs counted)</param>
    Public Sub UpdateStatistics(ByVal resXDoc As CscXDocument,
                                ByVal goldXDocInfo As ICscXDocInfo,
                                ByVal resDocIndex As Integer,
                                ByVal resPageIndex As Integer,
                                ByVal goldenDocIndex As Integer,
                                ByVal goldenPageIndex As Integer,
                                ByVal pageNr As Integer)

        ' Locals for one page; the status locals below start at Correct and change only when a
        ' check below finds an error.
        Dim resExtrClass As String = String.Empty
        Dim goldenExtrClass As String = String.Empty
        Dim tooltipDescription As String = String.Empty

        Dim docClassificationStatus As eDocumentClassificationStatus = eDocumentClassificationStatus.Correct
        Dim docSeparationStatus As eDocumentSeparationStatus = eDocumentSeparationStatus.Correct
        Dim paSepStatus As ePageSeparationStatus = ePageSeparationStatus.Correct
        ' pageSeparationStatus is what is stored and counted, while paSepStatus feeds only the
        ' tooltip; they differ only for continuation pages of an incorrect document.
        Dim pageSeparationStatus As ePageSeparationStatus = ePageSeparationStatus.Correct

        ' Nothing means this is the first page of this result document seen by the store, which is
        ' when its classification is judged.
        Dim docInStatistics As clsStatisticsData.clsDocumentStatistics = _clsStatisticsData.GetDocument(resDocIndex)

        ' Classification is judged once per result document. For its later pages the local status
        ' keeps its Correct default, so those pages' tooltips carry no classification text, and
        ' the Rejected test below does not exclude them.
        If (docInStatistics Is Nothing) Then
            'Add document
            '************************************************************************
            '  [GOLDEN]              [RESULT]                 ICON    SAMPLE_TEXT
            '************************************************************************
            '  Class1 Page 1         Class1 Page 1              ✓         -
            '  Class1 Page 2         Class1 Page 2              ✓         -
            '  Class1 Page 3         Class1 Page 3             ✗-C        Classification Error: The classes do not match. The golden class is Class1, found class is Class2.
            '  Class2 Page 1         Class2 Page 1              ✓         -
            'Class3/Reject Page 1    Class2 Page 1             ✗-C        Classification Error: The classes do not match. The golden class is Class3/Reject, found class is Class2.
            '  Class1 Page 1         Class1 Page 1*             ✓         -
            '  Class2 Page 1*        Class1 Page 3             ✗-D        Document Split Error: There is an additional split in the document.
            If resXDoc.ExtractionClass <> String.Empty Then
                ' Case-insensitive, so "invoice" and "Invoice" count as a match; an empty result
                ' class is treated as Rejected rather than compared.
                If String.Compare(resXDoc.ExtractionClass, Me.GetGoldenExtractionClass(goldXDocInfo), True) <> 0 Then
                    docClassificationStatus = eDocumentClassificationStatus.Incorrect
                End If
            Else
                docClassificationStatus = eDocumentClassificationStatus.Rejected
            End If

            ' Only reached when the lookup found nothing, so each result document index gets
            ' exactly one entry.
            docInStatistics = _clsStatisticsData.AddDocument(resDocIndex, docClassificationStatus)

        End If

        ' Judged only on a result document's first page and never for a rejected one. It is an
        ' additional split when the result document starts inside a golden document, or when both
        ' start together but the golden one is longer. For example, a golden document of 3 pages
        ' matched against a 2-page result gives 3 > 2.
        If (resPageIndex = 0 AndAlso docClassificationStatus <> eDocumentClassificationStatus.Rejected AndAlso _
           ((goldenPageIndex = 0 AndAlso Me.GetGoldenPageCount(goldXDocInfo) > resXDoc.CDoc.Pages.Count) Or goldenPageIndex > 0)) Then
            docInStatistics.DocSeparationStatus = eDocumentSeparationStatus.AdditionalSplit
            docSeparationStatus = eDocumentSeparationStatus.AdditionalSplit
        ElseIf (resPageIndex = 0 AndAlso goldenPageIndex = 0 AndAlso Me.GetGoldenPageCount(goldXDocInfo) < resXDoc.CDoc.Pages.Count AndAlso docClassificationStatus <> eDocumentClassificationStatus.Rejected) Then
            docInStatistics.DocSeparationStatus = eDocumentSeparationStatus.MissedSplit
            docSeparationStatus = eDocumentSeparationStatus.MissedSplit
        End If

        ' The result starts a new document on a page where the golden set continues one, so this
        ' page carries an extra split.
        If (resPageIndex = 0 AndAlso goldenPageIndex > 0) Then
            pageSeparationStatus = ePageSeparationStatus.AdditionalSplit
            paSepStatus = pageSeparationStatus
        ElseIf (resPageIndex > 0 AndAlso goldenPageIndex = 0) Then
            pageSeparationStatus = ePageSeparationStatus.MissedSplit
            paSepStatus = pageSeparationStatus
        ElseIf resPageIndex > 0 AndAlso goldenPageIndex > 0 AndAlso Not docInStatistics.DocumentCorrect() Then
            pageSeparationStatus = ePageSeparationStatus.Correct
            paSepStatus = ePageSeparationStatus.PartOfAnIncorrectDocument
        ElseIf resPageIndex = 0 AndAlso goldenPageIndex = 0 Then
            pageSeparationStatus = ePageSeparationStatus.Correct
            paSepStatus = pageSeparationStatus
        End If

        ' The tooltip merges the document and page verdicts for this page, and is stored with the
        ' page so GetErrorDescription can return it later.
        tooltipDescription = GetTooltipDescription(docClassificationStatus, docSeparationStatus, paSepStatus)
        docInStatistics.AddPage(resDocIndex, goldenDocIndex, resPageIndex, goldenPageIndex, pageNr, pageSeparationStatus, tooltipDescription)

    End Sub

    ''' <summary>
    ''' Call this before reading the count properties; they are snapshots and do not track
    ''' AddDocument or AddPage on their own.
    ''' </summary>
    Public Sub UpdateStatisticsCounts()
        _clsStatisticsData.UpdateDocumentCounts()
        _clsStatisticsData.UpdatePageCounts()
    End Sub

    ''' <summary>
    ''' Falls back to the unclassified label when there is neither a classification string nor a
    ''' positive class ID.
    ''' </summary>
    Public Function GetPageClass(ByVal xDoc As CscXDocument, ByVal PageIndex As Integer) As String
        Dim PageClassName As String = clsBenchmarkSeparation_lng.CLASS_unclassified
        'Resulted pages don't have Classname property anymore.
        'GetClassID returns 0 in scalability case so we have to check PageClassificationResult
        If xDoc.CDoc.Pages(PageIndex).PageClassificationResult IsNot Nothing AndAlso xDoc.CDoc.Pages(PageIndex).PageClassificationResult <> String.Empty Then
            PageClassName = xDoc.CDoc.Pages(PageIndex).PageClassificationResult
            Return PageClassName
        End If
        Dim pageClassID As Integer = Me.GetClassID(PageIndex, xDoc)
        If pageClassID > 0 Then
            ' Needs the project, since the ID is resolved through the project's class list.
            PageClassName = _project.ClassByID(pageClassID).Name
        End If
        Return PageClassName
    End Function

    ''' <summary>
    ''' Calls project classification for the input document 
    ''' </summary>
    ''' <param name="docToClassifiy">input document for benchmarking</param>
    Public Sub ClassifyDocument(ByVal docToClassifiy As CscXDocument)
        ' Precondition: the instance was built with a project, because _project is used without a
        ' check.
        _project.ClassifyXDoc(docToClassifiy)
    End Sub

    ''' <summary>
    ''' </summary>
    ''' <param name="docClassStatus">document classification status</param>
    ''' <param name="docSeparationStatus">document separation status</param>
    ''' <param name="pageSeparationStatus">page separation status</param>
    ''' <returns>return description for tooltips of error icons in Statistics Grids</returns>
    Private Function GetTooltipDescription(ByVal docClassStatus As eDocumentClassificationStatus, ByVal docSeparationStatus As eDocumentSeparationStatus, ByVal pageSeparationStatus As ePageSeparationStatus) As String
        ' Joins up to three parts with line breaks. For example, Incorrect, AdditionalSplit and a
        ' Correct page give the incorrect-class text, a CrLf, then the additional-split text. All
        ' Correct gives an empty string.
        Dim tooltipDescription As String = String.Empty

        If docClassStatus = eDocumentClassificationStatus.Incorrect Then
            tooltipDescription = clsBenchmarkSeparation_lng.ClassErrorIncorrect
        ElseIf docClassStatus = eDocumentClassificationStatus.Rejected Then
            tooltipDescription = clsBenchmarkSeparation_lng.ClassErrorRejected
        End If

        ' A break goes in only when text already exists and the next part adds text; every
        ' non-Correct document separation status appends one of the two messages.
        If Not (docSeparationStatus = eDocumentSeparationStatus.Correct) And (tooltipDescription.Length > 0) Then
            tooltipDescription = tooltipDescription & vbCrLf
        End If
        If docSeparationStatus = eDocumentSeparationStatus.AdditionalSplit Then
            tooltipDescription = tooltipDescription & clsBenchmarkSeparation_lng.DocSepErrorAdditionalSplit
        ElseIf docSeparationStatus = eDocumentSeparationStatus.MissedSplit Then
            tooltipDescription = tooltipDescription & clsBenchmarkSeparation_lng.DocSepErrorMissedSplit
        End If

        ' The same rule as above: a break goes in only when earlier text exists and the page
        ' status is not Correct, since every such status appends a message.
        If Not (pageSeparationStatus = ePageSeparationStatus.Correct) And (tooltipDescription.Length > 0) Then
            tooltipDescription = tooltipDescription & vbCrLf
        End If
        If pageSeparationStatus = ePageSeparationStatus.AdditionalSplit Then
            tooltipDescription = tooltipDescription & clsBenchmarkSeparation_lng.PageSepErrorAdditionalSplit
        ElseIf pageSeparationStatus = ePageSeparationStatus.MissedSplit Then
            tooltipDescription = tooltipDescription & clsBenchmarkSeparation_lng.PageSepErrorMissedSplit
        ElseIf pageSeparationStatus = ePageSeparationStatus.PartOfAnIncorrectDocument Then
            tooltipDescription = tooltipDescription & clsBenchmarkSeparation_lng.PageSepErrorPartOfIncorrectDoc
        End If

        Return tooltipDescription
    End Function

    ''' <summary>
    ''' pageNr is used as a zero-based page index; callers such as GetPageClass pass a page index.
    ''' </summary>
    Private Function GetClassID(ByVal pageNr As Integer, ByVal xDoc As CscXDocument) As Integer
        Dim PageClassID As Integer
        Try
            ' The CDoc page result is taken only when its first final class ID is positive;
            ' otherwise the check falls through to the representation pages.
            If Not xDoc.CDoc.Pages(pageNr).ClassificationResult Is Nothing _
            AndAlso xDoc.CDoc.Pages(pageNr).ClassificationResult.FinalClassId(0) > 0 Then
                PageClassID = xDoc.CDoc.Pages(pageNr).ClassificationResult.FinalClassId(0)
                Return PageClassID
            End If
            ' This path returns the representation page's first final ID as is, even when it is 0,
            ' and 0 is also returned when there are no representations.
            If xDoc.Representations.Count > 0 AndAlso _
            Not xDoc.Pages(pageNr).ClassificationResult Is Nothing Then
                'For scalabilty:
                PageClassID = xDoc.Pages(pageNr).ClassificationResult.FinalClassId(0)
            Else
                PageClassID = 0
            End If
        Catch ex As Exception
            'Pages don't have ClassID property anymore with CdocConnector
            PageClassID = 0
        End Try
        Return PageClassID
    End Function

    ''' <summary>
    ''' Puts Default Page doc folder to CscXFolder object 
    ''' with each document separated
    ''' </summary>
    ''' <param name="xDoc">Document with pages to separate</param>
    ''' <returns>Folder with DocInfos containing separated documents</returns>
    Private Function SeparateDocuments(ByVal xDoc As CscXDocument) As CscXFolder
        ' Cuts the pages into documents that each begin at a SplitPage page. For example, 5 pages
        ' flagged at 0 and 3 give documents of pages 0-2 and 3-4. The input needs at least one
        ' page: with none, pageNumList(0) throws ArgumentOutOfRangeException.
        Dim folder As New CscXFolder
        Dim pageNumList As New List(Of Integer)
        For i As Integer = 0 To xDoc.CDoc.Pages.Count - 1
            If xDoc.CDoc.Pages(i).SplitPage Then
                Dim newXDoc As CscXDocument
                ' A flagged page closes the pages collected so far into a document and starts a
                ' new buffer; a flag on the very first page simply starts the first buffer.
                If pageNumList.Count > 0 Then
                    newXDoc = New CscXDocumentClass()
                    ' The buffer always holds consecutive page indices, so its first index plus
                    ' its count describe the whole range.
                    newXDoc.CopyPages(xDoc, pageNumList(0), pageNumList.Count)
                    folder.DocInfos.AddByXDoc(newXDoc)
                    pageNumList.Clear()
                    pageNumList.Add(i)
                Else
                    pageNumList.Add(i)
                End If
            Else
                pageNumList.Add(i)
            End If
        Next
        'Add last document
        Dim lastDoc As CscXDocument = New CscXDocumentClass()
        lastDoc.CopyPages(xDoc, pageNumList(0), pageNumList.Count)
        folder.DocInfos.AddByXDoc(lastDoc)
        Return folder
    End Function

#Region "statistics data access"
    ''' <summary>
    ''' Precondition: docIndex was recorded by UpdateStatistics; otherwise GetDocument returns
    ''' Nothing and this throws NullReferenceException.
    ''' </summary>
    Public Function IsDocumentCorrect(ByVal docIndex As Integer) As Boolean
        Return _clsStatisticsData.GetDocument(docIndex).DocumentCorrect
    End Function

    ''' <summary>
    ''' pageIndex is matched against the page's result page index within that result document, and
    ''' the first match wins.
    ''' </summary>
    Public Function GetErrorDescription(ByVal docIndex As Integer, ByVal pageIndex As Integer) As String
        Return _clsStatisticsData.GetDocument(docIndex).GetPage(pageIndex).ErrorDescription
    End Function

    ''' <summary>
    ''' Returns the live store, so callers see later updates and can change the lists it hands out.
    ''' </summary>
    Public ReadOnly Property StatisticsData() As clsStatisticsData
        Get
            Return _clsStatisticsData
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Keeps a document verdict for each result document, each document's page verdicts, and total
    ''' counts that are refreshed only by the update methods.
    ''' </summary>
    Public Class clsStatisticsData

#Region "statistics status enums"
        ''' <summary>
        ''' Values start at 1, so a zero-valued status never matches a member.
        ''' </summary>
        Public Enum eDocumentClassificationStatus
            Correct = 1
            Incorrect = 2
            Rejected = 3
        End Enum

        Public Enum eDocumentSeparationStatus
            Correct = 1
            MissedSplit = 2
            AdditionalSplit = 3
        End Enum

        ''' <summary>
        ''' UpdateStatistics stores only Correct, AdditionalSplit or MissedSplit;
        ''' PartOfAnIncorrectDocument appears only in tooltip text.
        ''' </summary>
        Public Enum ePageSeparationStatus
            Correct = 1
            PartOfAnIncorrectDocument = 2
            AdditionalSplit = 3
            MissedSplit = 4
        End Enum

#End Region

        ' variables below store statistics info and its accesor functions
        ' the key variable which holds the overall result of the benchmark
        Public m_documentsList As New List(Of clsDocumentStatistics)

        ' totals variables - keep statistics info in order to display in grids
        ' total documents
        Private m_TotalDocumentsCount As Integer = 0
        ''' <summary>
        ''' Written only by UpdateDocumentCounts or by the public setters, so they go stale between
        ''' updates.
        ''' </summary>
        Private m_CorrectDocumentsCount As Integer = 0
        Private m_IncorrectDocumentsCount As Integer = 0
        Private m_AddSplitsDocCount As Integer = 0
        Private m_MissedSplitsDocCount As Integer = 0
        Private m_IncorrectClassificationCount As Integer = 0
        Private m_RejectedDocumentsCount As Integer = 0

        ' total pages
        Private m_TotalPagesCount As Integer = 0
        ''' <summary>
        ''' Written only by UpdatePageCounts or by the setters; pages of incorrect documents count
        ''' among the correct pages.
        ''' </summary>
        Private m_CorrectPagesCount As Integer = 0
        Private m_AddSplitsPageCount As Integer = 0
        Private m_MissedSplitsPageCount As Integer = 0


#Region "documents statistics"
        ''' <summary>
        ''' Exposes the same list object as the public m_documentsList field.
        ''' </summary>
        Public ReadOnly Property GetDocumentsList() As List(Of clsDocumentStatistics)
            Get
                Return m_documentsList
            End Get
        End Property

        Public Property TotalDocumentsCount() As Integer
            Get
                Return m_TotalDocumentsCount
            End Get
            Set(ByVal Value As Integer)
                m_TotalDocumentsCount = Value
            End Set
        End Property

        Public Property CorrectDocumentsCount() As Integer
            Get
                Return m_CorrectDocumentsCount
            End Get
            Set(ByVal Value As Integer)
                m_CorrectDocumentsCount = Value
            End Set
        End Property

        Public Property IncorrectDocumentsCount() As Integer
            Get
                Return m_IncorrectDocumentsCount
            End Get
            Set(ByVal Value As Integer)
                m_IncorrectDocumentsCount = Value
            End Set
        End Property

        Public Property AdditionalSplitsDocCount() As Integer
            Get
                Return m_AddSplitsDocCount
            End Get
            Set(ByVal Value As Integer)
                m_AddSplitsDocCount = Value
            End Set
        End Property

        Public Property MissedSplitsDocCount() As Integer
            Get
                Return m_MissedSplitsDocCount
            End Get
            Set(ByVal Value As Integer)
                m_MissedSplitsDocCount = Value
            End Set
        End Property

        Public Property IncorrectClassificationCount() As Integer
            Get
                Return m_IncorrectClassificationCount
            End Get
            Set(ByVal Value As Integer)
                m_IncorrectClassificationCount = Value
            End Set
        End Property

        Public Property RejectedDocumentsCount() As Integer
            Get
                Return m_RejectedDocumentsCount
            End Get
            Set(ByVal Value As Integer)
                m_RejectedDocumentsCount = Value
            End Set
        End Property

        Public Property TotalPagesCount() As Integer
            Get
                Return m_TotalPagesCount
            End Get
            Set(ByVal Value As Integer)
                m_TotalPagesCount = Value
            End Set
        End Property

        Public Property CorrectPagesCount() As Integer
            Get
                Return m_CorrectPagesCount
            End Get
            Set(ByVal Value As Integer)
                m_CorrectPagesCount = Value
            End Set
        End Property

        Public Property AdditionalSplitsPageCount() As Integer
            Get
                Return m_AddSplitsPageCount
            End Get
            Set(ByVal Value As Integer)
                m_AddSplitsPageCount = Value
            End Set
        End Property

        Public Property MissedSplitsPageCount() As Integer
            Get
                Return m_MissedSplitsPageCount
            End Get
            Set(ByVal Value As Integer)
                m_MissedSplitsPageCount = Value
            End Set
        End Property

        ''' <summary>
        ''' No duplicate check; UpdateStatistics calls this only after GetDocument returns Nothing
        ''' for the index.
        ''' </summary>
        Public Function AddDocument(ByVal resDocIndex As Integer, ByVal classStatus As eDocumentClassificationStatus) As clsDocumentStatistics
            Dim newDoc As New clsDocumentStatistics(resDocIndex, classStatus)
            m_documentsList.Add(newDoc)
            Return newDoc
        End Function

        Public Function GetDocument(ByVal documentIndex As Integer) As clsDocumentStatistics
            ' Returns the first document with that result index, or Nothing.
            Return m_documentsList.Find(Function(ByVal x As clsDocumentStatistics) x.ResDocumentIndex = documentIndex)
        End Function

        Public Function GetSeparatedDocumentsList(ByVal sepStatus As eDocumentSeparationStatus) As List(Of clsDocumentStatistics)
            ' Rejected documents are left out even if a split status was set, so they are never
            ' counted as split errors.
            Return m_documentsList.FindAll(Function(ByVal x As clsDocumentStatistics) x.DocSeparationStatus = sepStatus AndAlso x.DocClassificationStatus <> eDocumentClassificationStatus.Rejected) 'CQ-1205 
        End Function

        Public Function GetCorrectDocumentsList() As List(Of clsDocumentStatistics)
            ' Correct means both the classification and the separation verdicts are Correct.
            Return m_documentsList.FindAll(Function(x) x.DocSeparationStatus = eDocumentSeparationStatus.Correct And x.DocClassificationStatus = eDocumentClassificationStatus.Correct)
        End Function

        Public Function GetIncorrectDocumentsList() As List(Of clsDocumentStatistics)
            ' Together with the correct and rejected lists this splits the documents without
            ' overlap: class Correct goes here only with a split error, class Incorrect always
            ' goes here, and class Rejected never does.
            Return m_documentsList.FindAll(Function(x) (((x.DocSeparationStatus = eDocumentSeparationStatus.AdditionalSplit) Or (x.DocSeparationStatus = eDocumentSeparationStatus.MissedSplit)) And Not (x.DocClassificationStatus = eDocumentClassificationStatus.Rejected)) Or (x.DocClassificationStatus = eDocumentClassificationStatus.Incorrect))
        End Function

        Public Function GetClassificationDocsList(ByVal classStatus As eDocumentClassificationStatus) As List(Of clsDocumentStatistics)
            ' An exact match on the classification status alone, ignoring separation.
            Return m_documentsList.FindAll(Function(ByVal x As clsDocumentStatistics) x.DocClassificationStatus = classStatus)
        End Function

        Public Function GetSeparatedDocsCount(ByVal sepStatus As eDocumentSeparationStatus) As Integer
            Return Me.GetSeparatedDocumentsList(sepStatus).Count
        End Function

        Public Function GetCorrectDocumentsCount() As Integer
            Return Me.GetCorrectDocumentsList().Count
        End Function

        Public Function GetIncorrectDocumentsCount() As Integer
            Return Me.GetIncorrectDocumentsList().Count
        End Function

        Public Function GetClassificationDocsCount(ByVal classStatus As eDocumentClassificationStatus) As Integer
            Return Me.GetClassificationDocsList(classStatus).Count
        End Function

#End Region

#Region "pages statistics"
        ''' <summary>
        ''' FindAll is used only for its predicate, which appends each page; the lists FindAll
        ''' returns are discarded. The result keeps document order, then page order.
        ''' </summary>
        Public Function GetPagesList() As List(Of clsDocumentStatistics.clsPageStatistics)
            Dim pagesList As New List(Of clsDocumentStatistics.clsPageStatistics)

            m_documentsList.ForEach(Sub(ByVal x As clsDocumentStatistics) _
                                                x.DocumentPageList.FindAll(Function(ByVal y As clsDocumentStatistics.clsPageStatistics) AddSpecificPageToList(y, pagesList)))
            Return pagesList
        End Function

        Public Function GetSeparatedPagesList(ByVal sepStatus As ePageSeparationStatus) As List(Of clsDocumentStatistics.clsPageStatistics)
            Dim pagesList As New List(Of clsDocumentStatistics.clsPageStatistics)

            ' The same side-effect pattern, where the predicate appends only pages whose stored
            ' status matches sepStatus.
            m_documentsList.ForEach(Sub(ByVal x As clsDocumentStatistics) _
                                                x.DocumentPageList.FindAll(Function(ByVal y As clsDocumentStatistics.clsPageStatistics) AddPageToListBySepStatus(y, pagesList, sepStatus)))
            Return pagesList
        End Function

        ''' <summary>
        ''' Returns True only when the page matched and was appended, so the discarded FindAll
        ''' result would hold exactly the appended pages.
        ''' </summary>
        Private Function AddPageToListBySepStatus(ByVal x As clsStatisticsData.clsDocumentStatistics.clsPageStatistics, ByRef pageList As List(Of clsDocumentStatistics.clsPageStatistics), ByVal sepStatus As ePageSeparationStatus) As Boolean
            If (x.PageSeparationStatus = sepStatus) Then
                Return AddSpecificPageToList(x, pageList)
            End If
            Return False
        End Function

        ''' <summary>
        ''' Always appends and returns True; the list is a reference, so the append reaches the
        ''' caller's list regardless of ByRef.
        ''' </summary>
        Private Function AddSpecificPageToList(ByVal x As clsDocumentStatistics.clsPageStatistics, ByRef pageList As List(Of clsDocumentStatistics.clsPageStatistics)) As Boolean
            pageList.Add(x)
            Return True
        End Function

        Public Function GetSeparatedPagesCount(ByVal sepStatus As ePageSeparationStatus) As Integer
            Return Me.GetSeparatedPagesList(sepStatus).Count
        End Function
#End Region

#Region "update statistics"

        ''' <summary>
        ''' Because the correct, incorrect and rejected lists do not overlap, the total equals the
        ''' number of recorded documents.
        ''' </summary>
        Public Sub UpdateDocumentCounts()
            m_CorrectDocumentsCount = Me.GetCorrectDocumentsCount()
            m_IncorrectDocumentsCount = Me.GetIncorrectDocumentsCount()
            m_AddSplitsDocCount = Me.GetSeparatedDocsCount(eDocumentSeparationStatus.AdditionalSplit)
            m_MissedSplitsDocCount = Me.GetSeparatedDocsCount(eDocumentSeparationStatus.MissedSplit)
            m_IncorrectClassificationCount = Me.GetClassificationDocsCount(eDocumentClassificationStatus.Incorrect)
            m_RejectedDocumentsCount = Me.GetClassificationDocsCount(eDocumentClassificationStatus.Rejected)
            m_TotalDocumentsCount = (m_CorrectDocumentsCount + m_IncorrectDocumentsCount + m_RejectedDocumentsCount)
        End Sub

        ''' <summary>
        ''' Every stored page status is Correct, AdditionalSplit or MissedSplit, so the sum equals
        ''' the number of recorded pages.
        ''' </summary>
        Public Sub UpdatePageCounts()
            m_CorrectPagesCount = Me.GetSeparatedPagesCount(ePageSeparationStatus.Correct)
            m_AddSplitsPageCount = Me.GetSeparatedPagesCount(ePageSeparationStatus.AdditionalSplit)
            m_MissedSplitsPageCount = Me.GetSeparatedPagesCount(ePageSeparationStatus.MissedSplit)
            m_TotalPagesCount = (m_CorrectPagesCount + m_AddSplitsPageCount + m_MissedSplitsPageCount)
        End Sub

#End Region

        Public Class clsDocumentStatistics

            ''' <summary>
            ''' Index of the result document in the separated folder; lookups by GetDocument use it
            ''' as the key.
            ''' </summary>
            Private m_resDocIndex As Integer
            ''' <summary>
            ''' Fixed by the constructor and read-only afterwards, so a document's classification
            ''' verdict never changes once recorded.
            ''' </summary>
            Private m_classStatus As eDocumentClassificationStatus = eDocumentClassificationStatus.Correct
            ''' <summary>
            ''' Stays Correct unless UpdateStatistics marks a split error on the document's first
            ''' page.
            ''' </summary>
            Private m_docSeparationStatus As eDocumentSeparationStatus = eDocumentSeparationStatus.Correct
            ''' <summary>
            ''' Pages are appended in the order ProcessBenchmark visits them, which is result page
            ''' order.
            ''' </summary>
            Private m_pagesList As New List(Of clsDocumentStatistics.clsPageStatistics)

            Public Sub New(ByVal resDocIndex As Integer, ByVal classStatus As eDocumentClassificationStatus)
                m_resDocIndex = resDocIndex
                m_classStatus = classStatus
            End Sub

            Public ReadOnly Property ResDocumentIndex() As Integer
                Get
                    Return m_resDocIndex
                End Get
            End Property

            Public ReadOnly Property DocClassificationStatus() As eDocumentClassificationStatus
                Get
                    Return m_classStatus
                End Get
            End Property

            ''' <summary>
            ''' Settable so UpdateStatistics can record a split error after the document is created.
            ''' </summary>
            Public Property DocSeparationStatus() As eDocumentSeparationStatus
                Get
                    Return m_docSeparationStatus
                End Get
                Set(ByVal Value As eDocumentSeparationStatus)
                    m_docSeparationStatus = Value
                End Set
            End Property

            ''' <summary>
            ''' The live list: changes made through it change this document's recorded pages.
            ''' </summary>
            Public ReadOnly Property DocumentPageList() As List(Of clsDocumentStatistics.clsPageStatistics)
                Get
                    Return m_pagesList
                End Get
            End Property

            ''' <summary>
            ''' If document classification status is correct and if docsplit status is correct then doc is correct.
            ''' </summary>
            ''' <returns></returns>
            Public ReadOnly Property DocumentCorrect() As Boolean
                Get
                    ' The verdict that decides whether later pages of this document get the
                    ' PartOfAnIncorrectDocument tooltip.
                    Return (m_classStatus = eDocumentClassificationStatus.Correct AndAlso m_docSeparationStatus = eDocumentSeparationStatus.Correct)
                End Get
            End Property

            ''' <summary>
            ''' No duplicate check: a second call for the same result page adds another entry.
            ''' </summary>
            Public Sub AddPage(ByVal resDocIndex As Integer, ByVal goldenDocIndex As Integer, ByVal resPageIndex As Integer, ByVal goldenPageIndex As Integer, ByVal pageNr As Integer, ByVal sepStatus As ePageSeparationStatus, ByVal errorDescription As String)
                Dim newPage As New clsPageStatistics(resDocIndex, goldenDocIndex, resPageIndex, goldenPageIndex, pageNr, sepStatus, errorDescription)
                m_pagesList.Add(newPage)
            End Sub

            Public Function GetPage(ByVal pageIndex As Integer) As clsPageStatistics
                ' Matches on the result page index and returns the first such page, or Nothing.
                Return m_pagesList.Find(Function(ByVal x As clsPageStatistics) x.ResPageIndex = pageIndex)
            End Function

            ''' <summary>
            ''' contains statistics info regarding pages comparison
            ''' </summary>
            Public Class clsPageStatistics

                ''' <summary>
                ''' All fields are set only by the constructor, so a recorded page verdict cannot
                ''' change afterwards.
                ''' </summary>
                Private m_resDocIndex As Integer
                Private m_goldenDocIndex As Integer
                Private m_resPageIndex As Integer
                Private m_goldenPageIndex As Integer
                Private m_pageNr As Integer
                ''' <summary>
                ''' The stored status counted by UpdatePageCounts; it stays Correct for continuation
                ''' pages of incorrect documents.
                ''' </summary>
                Private m_pageSeparationStatus As ePageSeparationStatus = ePageSeparationStatus.Correct
                Private m_errorDescription As String = String.Empty

                Public Sub New(ByVal resDocIndex As Integer, ByVal goldenDocIndex As Integer, ByVal resPageIndex As Integer, ByVal goldenPageIndex As Integer, ByVal pageNr As Integer, ByVal sepStatus As ePageSeparationStatus, ByVal errorDescription As String)
                    m_resDocIndex = resDocIndex
                    m_goldenDocIndex = goldenDocIndex
                    m_resPageIndex = resPageIndex
                    m_goldenPageIndex = goldenPageIndex
                    m_pageNr = pageNr
                    m_pageSeparationStatus = sepStatus
                    m_errorDescription = errorDescription
                End Sub

                Public ReadOnly Property ResultDocIndex() As Integer
                    Get
                        Return m_resDocIndex
                    End Get
                End Property

                Public ReadOnly Property GoldenDocIndex() As Integer
                    Get
                        Return m_goldenDocIndex
                    End Get
                End Property

                Public ReadOnly Property ResPageIndex() As Integer
                    Get
                        Return m_resPageIndex
                    End Get
                End Property

                Public ReadOnly Property GoldenPageIndex() As Integer
                    Get
                        Return m_goldenPageIndex
                    End Get
                End Property

                Public ReadOnly Property PageNumber() As Integer
                    Get
                        Return m_pageNr
                    End Get
                End Property

                Public ReadOnly Property PageSeparationStatus() As ePageSeparationStatus
                    Get
                        Return m_pageSeparationStatus
                    End Get
                End Property

                Public ReadOnly Property ErrorDescription() As String
                    Get
                        Return m_errorDescription
                    End Get
                End Property
            End Class
        End Class
    End Class
End Class
