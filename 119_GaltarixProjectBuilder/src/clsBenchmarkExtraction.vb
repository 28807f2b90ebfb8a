' Runs an extraction benchmark over every document of a folder, comparing the value stored in each
' field with the value a fresh extraction produces. PerformBenchmark loads each document twice,
' once with its stored values as reference and once as the copy to extract. FillExtractedFileName
' picks the class and records the document node, and the DocumentExtractionRequested handler
' extracts. CalculateFieldPerDocument then fills a BenchmarkDocument and the five outcome
' summaries, and CalculateFieldsSummary recomputes their percentages. The UI is driven only
' through events, and CancelPerformBenchmark is checked between documents.
Imports System.Xml
Imports System.Xml.Serialization
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinDataSource
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinChart

Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.OEM
Imports Galtarix.Shared
Imports Galtarix.Transformation.Shared
Imports Galtarix.TransConf.Repository.Interface

<Serializable()> Partial Public Class clsBenchmarkExtraction

    Public Event BenchmarkFinished()
    Public Event UpdateProgressBar(ByVal currentDocIndex As Integer)
    Public Event UpdateProgressLabel(ByVal text As String)
    Public Event UpdateClassLabel(ByVal text As String)
    ''' <summary>
    ''' Raised with the flag set to True; a handler sets it to False to stop the run before the
    ''' current document.
    ''' </summary>
    Public Event CheckFileListValidity(ByVal currentDocIndex As Integer, ByRef isListValid As Boolean)
    Public Event AddGridsFieldColumn(ByVal colName As String)
    Public Event RefreshFieldsGrid(ByVal currentDocIndex As Integer)
    Public Event RefreshSumGrid(ByVal currentDocIndex As Integer)
    ''' <summary>
    ''' The extraction itself happens in the handler, which must fill the passed XDocument before
    ''' returning. With no subscriber nothing is extracted, and the fields are compared against the
    ''' unextracted document.
    ''' </summary>
    Public Event DocumentExtractionRequested(ByVal extractionClass As CscClass, ByVal xDocument As Galtarix.Cascade.XDoc.CscXDocument)

    ''' <summary>
    ''' Both lists are public so XmlSerializer writes them. They grow during a run and are replaced
    ''' as a whole by LoadXML.
    ''' </summary>
    Public BenchmarkSummaries As New List(Of BenchmarkSummary)
    Public BenchmarkDocuments As New List(Of BenchmarkDocument)
    ''' <summary>
    ''' Shown in grid cells in place of an empty text, so an empty value differs from a cell without
    ''' data.
    ''' </summary>
    Friend Const EMPTY_VALUE_SIGN As String = "-/-"
    ''' <summary>
    ''' Field name mapped to the number of documents benchmarked so far whose extraction class has
    ''' that field, counted whether or not the document contained it. It is reset at the start of
    ''' each run and is the base of the per-field denominator in CalculateSummary.
    ''' </summary>
    Private m_fieldDocumentsCount As SortedList = Nothing 'counts documents per field
    Private m_currectBenchmarkOption As clsBenchmarkCommon.BenchmarkType = clsBenchmarkCommon.BenchmarkType.ExtractionOnlySelectedClass
    Private m_Project As CscProject = Nothing
    Private m_SelectedClassName As String
    ''' <summary>
    ''' Checked at the top of each document iteration. Because the loop calls Application.DoEvents,
    ''' a UI click can set it mid-run, and the document in progress still finishes.
    ''' </summary>
    Private m_bCancel As Boolean = False
    Private m_ProcessedDocsCount As Integer = 0
    Private m_SortSummaryMode As clsBenchmarkExtraction.SortSummaryMode = SortSummaryMode.DEF
    Private m_SortFieldsMode As clsBenchmarkExtraction.SortFieldsMode = SortFieldsMode.TEXT

    ''' <summary>
    ''' File name mapped to the document node of each document FillExtractedFileName could resolve;
    ''' rebuilt at the start of each run.
    ''' </summary>
    Private m_AllDocNodeList As Dictionary(Of String, CscDocNode)


    ''' <summary>
    ''' Outcome of an extraction failure for the current document. None lets summaries be
    ''' recomputed, ContinueExtraction skips that step, and CancelExtraction ends the run after
    ''' cleanup.
    ''' </summary>
    Private Enum ExtractionErrorResult
        None = 1
        ContinueExtraction
        CancelExtraction
    End Enum

    ''' <summary>
    ''' Member names double as summary names through ToString ("ResultFalsePositives"), and
    ''' IncrementSummaryCounters matches on that string. Renaming a member therefore changes
    ''' counting and how saved XML files pair up. ResultNotExist is the fallback value in
    ''' CustomComparerBySingleValue.
    ''' </summary>
    Public Enum ResultType
        ResultTruePositives = 0
        ResultTrueNegatives = 1
        ResultFalseNegatives = 2
        ResultFalsePositives = 3
        ResultMissing = 4
        ResultNotExist = 5
    End Enum

    Public Enum SortFieldsMode
        TEXT = 1
        STATUS = 2
    End Enum

    Friend Enum SortSummaryMode
        DEF = 1
        TRUE_POSITIVES_ASC = 2
        TRUE_POSITIVES_DESC = 3
        TRUE_NEGATIVES_ASC = 4
        TRUE_NEGATIVES_DESC = 5
        FALSE_NEGATIVES_ASC = 6
        FALSE_NEGATIVES_DESC = 7
        FALSE_POSITIVES_ASC = 8
        FALSE_POSITIVES_DESC = 9
    End Enum

    ''' <summary>
    ''' Read only by KeepClassname.
    ''' </summary>
    Private _projectType As ProjectType
    Private m_extractionErrorResult As ExtractionErrorResult = ExtractionErrorResult.None

    <System.Xml.Serialization.XmlAttribute()> _
    Public Name As String
    <System.Xml.Serialization.XmlAttribute()> _
    Public CreatedDate As String
    <System.Xml.Serialization.XmlAttribute()> _
    Public Comment As String
    <System.Xml.Serialization.XmlAttribute()> _
    Public IsMaster As Boolean

    ''' <summary>
    ''' XmlSerializer needs this public parameterless constructor. An instance made this way has no
    ''' project, so SetBenchmarksPath yields an empty path.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal currectBenchmarkOption As clsBenchmarkCommon.BenchmarkType, _
                   ByVal project As CscProject, ByVal selectedClassName As String, _
                   ByVal projectType As ProjectType)
        _projectType = projectType
        m_currectBenchmarkOption = currectBenchmarkOption
        m_Project = project
        m_SelectedClassName = selectedClassName
    End Sub

    Public Sub New(ByVal currectBenchmarkOption As clsBenchmarkCommon.BenchmarkType, _
           ByVal project As CscProject, ByVal selectedClassName As String)
        ' Passes Nothing, the type's default value, as the project type.
        Me.New(currectBenchmarkOption, project, selectedClassName, Nothing)
    End Sub

    ''' <summary>
    ''' This property tells if the CancelPerformBenchmark method has been called by the user.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CancelPerformBenchmark() As Boolean
        Get
            Return m_bCancel
        End Get
        Set(ByVal value As Boolean)
            m_bCancel = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the number of processed documents.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend ReadOnly Property ProcessedDocsCount() As Integer
        Get
            ' docCount minus the skipped documents, set only when PerformBenchmark reaches its
            ' end.
            Return m_ProcessedDocsCount
        End Get
    End Property

    ''' <summary>
    ''' Returns the CurrentSortSummaryMode data
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property CurrentSortSummaryMode() As SortSummaryMode
        Get
            Return m_SortSummaryMode
        End Get
        Set(ByVal value As SortSummaryMode)
            m_SortSummaryMode = value
        End Set
    End Property

    Public Property CurrentSortFieldsMode() As SortFieldsMode
        Get
            Return m_SortFieldsMode
        End Get
        Set(ByVal value As SortFieldsMode)
            m_SortFieldsMode = value
        End Set
    End Property

    ''' <summary>
    ''' Returns summary with name TruePositives
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend ReadOnly Property TruePositivesSummary() As BenchmarkSummary
        Get
            ' These summary properties return Nothing until the first benchmarked document has
            ' created the summaries. After LoadXML they return whatever summaries the file
            ' contained.
            Return Me.GetSummary(clsBenchmarkExtraction.ResultType.ResultTruePositives.ToString)
        End Get
    End Property

    ''' <summary>
    ''' Returns summary with name TruNegatives
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend ReadOnly Property TrueNegativesSummary() As BenchmarkSummary
        Get
            Return Me.GetSummary(clsBenchmarkExtraction.ResultType.ResultTrueNegatives.ToString)
        End Get
    End Property

    ''' <summary>
    ''' Returns summary with name FalsNegatives
    ''' </summary>
    ''' <value></value>
    Friend ReadOnly Property FalseNegativesSummary() As BenchmarkSummary
        Get
            Return Me.GetSummary(clsBenchmarkExtraction.ResultType.ResultFalseNegatives.ToString)
        End Get
    End Property

    ''' <summary>
    ''' Returns summary with name FalsePositives
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend ReadOnly Property FalsePositivesSummary() As BenchmarkSummary
        Get
            Return Me.GetSummary(clsBenchmarkExtraction.ResultType.ResultFalsePositives.ToString)
        End Get
    End Property

    ''' <summary>
    ''' Returns summary with name Missing
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend ReadOnly Property MissingSummary() As BenchmarkSummary
        Get
            Return Me.GetSummary(clsBenchmarkExtraction.ResultType.ResultMissing.ToString)
        End Get
    End Property

    Friend Property AllDocNodeList() As Dictionary(Of String, CscDocNode)
        Get
            Return m_AllDocNodeList
        End Get
        Set(ByVal value As Dictionary(Of String, CscDocNode))
            m_AllDocNodeList = value
        End Set
    End Property

    '##ModelId=49ED87580264
    Private Function KeepClassname() As Boolean
        ' When True, the class name stored in the document is used instead of the one
        ' classification yields.
        If (_projectType = ProjectType.CascadeArchitect) Then Return True

        Return False
    End Function

    '##ModelId=49ED87410232
    Public Sub PerformBenchmark(ByVal oXRootFolder As CscXFolder, ByVal docCount As Integer)
        ' Documents are processed one at a time in global index order. The loop runs over
        ' GetTotalDocumentCount, while docCount only feeds the final label and ProcessedDocsCount.
        Dim oXDocInfo As ICscXDocInfo
        Dim lSize As Integer
        Dim oXDocOld As Galtarix.Cascade.XDoc.CscXDocument = Nothing
        Dim oXDocNew As Galtarix.Cascade.XDoc.CscXDocument = Nothing
        Dim tempFieldSummarySum As Integer '# all found fields from every file for extraction class and subclasses
        Dim oDocNode As CscDocNode = Nothing
        Dim docSkippedCounter As Integer = 0
        Dim currentClass As CscClass = Nothing
        Dim extractionClassName As String = String.Empty

        Try
            If oXRootFolder Is Nothing Then
                Return
            End If

            Application.DoEvents()

            ' Counters and the node list start empty on every run, but BenchmarkDocuments and
            ' BenchmarkSummaries are left as they are, so a second run on the same instance adds
            ' to the first run's results.
            m_fieldDocumentsCount = New SortedList()
            m_AllDocNodeList = New Dictionary(Of String, CscDocNode)
            Dim docIndex As Integer

            For docIndex = 0 To oXRootFolder.GetTotalDocumentCount - 1
                Dim changesLost As Boolean

                'User clicked cancel
                If m_bCancel Then
                    Exit For
                End If

                'ask if user wants to proceed with benchmark;
                'Currently, this is only for Universal Recognition Sandbox projects
                changesLost = True
                RaiseEvent CheckFileListValidity(docIndex, changesLost)
                If changesLost = False Then
                    Exit For
                End If

                'Get the XDocInfo object from the DocIndex
                oXDocInfo = oXRootFolder.GetDocInfoByGlobalIndex(docIndex)


                'allow only cxd files
                Dim currentExtension As String = System.IO.Path.GetExtension(oXDocInfo.FileName)
                ' Only XDocument files are benchmarked. Any other file just advances the progress
                ' bar and is not counted as skipped.
                If FileExtensions.FileExtension.XDocument.Contains(currentExtension) Then

                    RaiseEvent UpdateProgressLabel(String.Format(clsBenchmarkExtraction_lng.ProcessingDocument, docIndex + 1, oXRootFolder.GetTotalDocumentCount))

                    Try
                        ' Unloading before each load makes the DeleteFieldsOnLoad setting in
                        ' effect decide what is read. The first load, with it False, gives
                        ' oXDocOld, the reference compared against, and the stored ExtractionClass
                        ' is read at that point. The second load, with it True, gives oXDocNew,
                        ' the copy passed to extraction.
                        oXDocInfo.UnloadDocument()

                        oXDocInfo.DeleteFieldsOnLoad = False
                        oXDocOld = oXDocInfo.XDocument

                        extractionClassName = String.Empty

                        ' keep extraction class in case of Cascade projects
                        If KeepClassname() Then
                            extractionClassName = oXDocInfo.ExtractionClass
                        End If

                        oXDocInfo.UnloadDocument()
                        oXDocInfo.DeleteFieldsOnLoad = True

                        oXDocInfo.ReloadXValuesFromXDoc()
                        oXDocNew = oXDocInfo.XDocument
                    Catch ex As Exception
                        Throw ex
                    End Try

                    Dim extractionRequired As Boolean
                    ' Returns through the ByRef name the class to extract with, and reports
                    ' whether this document is benchmarked at all. It also records the document
                    ' node.
                    extractionRequired = FillExtractedFileName(extractionClassName, oXDocInfo)

                    If extractionRequired Then
                        ' FillExtractedFileName returns False for class names the project lacks,
                        ' except in selected-class mode, where the selected name is used as given.
                        currentClass = m_Project.ClassByName(extractionClassName)
                        lSize = currentClass.Fields.Count

                        Try
                            m_extractionErrorResult = ExtractionErrorResult.None
                            ' tempFieldSummarySum is carried across documents, so it grows to the
                            ' total number of non-missing field results in the run.
                            CalculateFieldPerDocument(oXDocInfo.FileName, currentClass, oXDocOld, oXDocNew, docIndex, oXDocInfo.ExternalID, tempFieldSummarySum)
                        Catch ex As ApplicationException
                            ' Only ApplicationException is caught here, which is how
                            ' CalculateFieldPerDocument reports a failed extraction. Yes skips
                            ' this document and continues, and No ends the run once this document
                            ' is cleaned up. Any other exception ends the run through the outer
                            ' handler.
                            If MessageBox.Show(String.Format(clsBenchmarkExtraction_lng.ExtractionFailed, ex.Message), _
                                    m_IOEM.MsgBoxTitle, _
                                    MessageBoxButtons.YesNo, _
                                    MessageBoxIcon.Exclamation) = DialogResult.Yes Then

                                docSkippedCounter += 1

                                m_extractionErrorResult = ExtractionErrorResult.ContinueExtraction
                            Else
                                m_extractionErrorResult = ExtractionErrorResult.CancelExtraction
                            End If

                        End Try

                        If m_extractionErrorResult = ExtractionErrorResult.None Then
                            ' Percentages are recomputed after every document, so the summary grid
                            ' shows running values; a skipped or failed document leaves them
                            ' unchanged.
                            CalculateFieldsSummary(currentClass, tempFieldSummarySum, docIndex)
                        End If
                    Else
                        docSkippedCounter += 1
                    End If
                End If

                RaiseEvent UpdateProgressBar(docIndex + 1)
                Application.DoEvents()


                'unload images in case they were loaded
                If (Not oXDocOld Is Nothing) Then oXDocOld.CDoc.UnloadImages()
                If (Not oXDocNew Is Nothing) Then oXDocNew.CDoc.UnloadImages()

                oXDocOld = Nothing
                oXDocNew = Nothing


                oXDocInfo.UnloadDocument()

                ' it is necessary to release memory of every subobject which was loaded for testrail 159877
                System.GC.Collect()
                System.GC.WaitForPendingFinalizers()

                If m_extractionErrorResult = ExtractionErrorResult.CancelExtraction Then
                    ' Returning here skips the final labels and BenchmarkFinished, and
                    ' ProcessedDocsCount keeps its previous value.
                    Return
                End If
            Next

            ' After a completed For loop docIndex is one past the last index, that is, the
            ' document total; after Exit For it is the index where the run stopped. Example: 10
            ' documents with a stop seen at index 4 give ProcessedDocuments2 with 4 and 10.
            If docIndex = docCount Then
                If docSkippedCounter = 0 Then
                    RaiseEvent UpdateProgressLabel(String.Format(clsBenchmarkExtraction_lng.ProcessedDocuments1, docCount))
                Else
                    RaiseEvent UpdateProgressLabel(String.Format(clsBenchmarkExtraction_lng.ProcessedDocumentsAndSkipped1, docCount, docSkippedCounter))
                End If
            Else
                RaiseEvent UpdateProgressLabel(String.Format(clsBenchmarkExtraction_lng.ProcessedDocuments2, docIndex, docCount))
            End If

            ' Skipped documents are those not benchmarked: protected, unclassified, outside the
            ' class selection, or failed and continued.
            m_ProcessedDocsCount = docCount - docSkippedCounter

            RaiseEvent BenchmarkFinished()

        Catch ex As Exception
            Throw ex
        End Try

        ' it is necessary to release memory of every subobject which was loaded for testrail 159877
        System.GC.Collect()
    End Sub

    ''' <summary>
    ''' Checks if all the files entered in XDocInfo exist. 
    ''' </summary>
    ''' <param name="oXRootFolder"></param>
    ''' <returns></returns>
    ''' <remarks>The method makes sense when we come across some List view project (UR2.3 and above).
    ''' Here the user has the option to select the XRootFolder and then replace some individual documents.
    ''' This confuses the application.
    ''' </remarks>
    Friend Function IsXRootFolderStructureValid(ByVal oXRootFolder As CscXFolder) As Boolean
        ' Stops at the first index whose document info is missing or whose file no longer exists
        ' on disk. An empty folder counts as valid.
        Dim docIndex As Integer
        Dim oXDoc As ICscXDocInfo
        For docIndex = 0 To oXRootFolder.GetTotalDocumentCount - 1
            oXDoc = oXRootFolder.GetDocInfoByGlobalIndex(docIndex)

            If oXDoc Is Nothing OrElse System.IO.File.Exists(oXDoc.FileName) = False Then
                Return False
            End If
        Next
        Return True
    End Function

    '##ModelId=49ED872C00DA
    Private Sub CalculateFieldPerDocument(ByVal Filename As String, _
                                          ByVal extractionClass As CscClass, _
                                          ByVal XDocOld As Galtarix.Cascade.XDoc.CscXDocument, _
                                          ByVal XDocNew As Galtarix.Cascade.XDoc.CscXDocument, _
                                          ByVal XDocInfoIndex As Integer, _
                                          ByVal XDocInfoID As Integer, _
                                          ByRef CountFieldSum As Integer)

        ' Compares every field of the extraction class between the stored and the extracted
        ' version. It stores a BenchmarkDocument with one entry per class field plus the four
        ' rates, updates the five summaries and m_fieldDocumentsCount, and adds this document's
        ' non-missing results to CountFieldSum.
        Dim i As Integer
        Dim CountTruePositives As Integer
        Dim CountFalsePositives As Integer
        Dim CountTrueNegatives As Integer
        Dim CountFalseNegatives As Integer
        Dim CountMissingFields As Integer

        Dim oField As CscFieldDef
        Dim oCollFieldOld As Galtarix.Cascade.XDoc.CscXDocField = Nothing
        Dim oCollFieldNew As Galtarix.Cascade.XDoc.CscXDocField = Nothing
        Dim FieldOldValue As String = String.Empty
        Dim FieldNewValue As String = String.Empty
        Dim FieldNewConfidence As String = String.Empty
        Dim FieldNewLocatorThreshold As String = String.Empty

        Dim OldValueFieldExists As Boolean
        Dim NewValueFieldExists As Boolean
        Dim resType As ResultType
        Dim oBenchDocument As BenchmarkDocument
        Dim oSummFieldEntry As BenchmarkSummary.SummaryField = Nothing

        '#7970: use union instead of incrementing count
        Dim oSummTruePositives As BenchmarkSummary = Me.GetSummary(ResultType.ResultTruePositives.ToString)
        ' The five summaries are created on the first document and reused afterwards, so their
        ' counts accumulate over the run.
        If oSummTruePositives Is Nothing Then oSummTruePositives = Me.AddSummary(ResultType.ResultTruePositives.ToString)
        Dim oSummTrueNegatives As BenchmarkSummary = Me.GetSummary(ResultType.ResultTrueNegatives.ToString)
        If oSummTrueNegatives Is Nothing Then oSummTrueNegatives = Me.AddSummary(ResultType.ResultTrueNegatives.ToString)
        Dim oSummFalseNegatives As BenchmarkSummary = Me.GetSummary(ResultType.ResultFalseNegatives.ToString)
        If oSummFalseNegatives Is Nothing Then oSummFalseNegatives = Me.AddSummary(ResultType.ResultFalseNegatives.ToString)
        Dim oSummFalsePositives As BenchmarkSummary = Me.GetSummary(ResultType.ResultFalsePositives.ToString)
        If oSummFalsePositives Is Nothing Then oSummFalsePositives = Me.AddSummary(ResultType.ResultFalsePositives.ToString)
        Dim oSummMissingFields As BenchmarkSummary = Me.GetSummary(ResultType.ResultMissing.ToString)
        If oSummMissingFields Is Nothing Then oSummMissingFields = Me.AddSummary(ResultType.ResultMissing.ToString)

        RaiseEvent UpdateClassLabel(String.Format(clsBenchmarkExtraction_lng.PerformingBenchmarkForClass, extractionClass.Name))

        Dim oClass As CscClass
        Dim FieldCount As Integer
        oClass = extractionClass
        FieldCount = oClass.Fields.Count

        ' Looks for the first class field present in the stored document. After the loop i equals
        ' FieldCount when none was found, and also when the class has no fields; extraction is
        ' then skipped and every field ends up Missing.
        For i = 0 To FieldCount - 1

            oField = oClass.Fields.Item(i)
            If XDocOld.Fields.Exists(oField.Name) Then
                Exit For
            End If
        Next

        'perform the extraction only if at least one field of the class exists in the file
        If i <> FieldCount Then
            Try
                ExtractDocument(XDocNew, oClass)
            Catch ex As Exception
                ' Any extraction error becomes an ApplicationException carrying its message, the
                ' one type PerformBenchmark turns into the skip-or-cancel prompt. Because this
                ' happens before AddDocument, a failed document gets no entry, though the
                ' summaries already exist.
                Throw New ApplicationException(ex.Message)
            End Try
        End If


        'add a new document entry and set the fields array size
        oBenchDocument = New BenchmarkDocument
        oBenchDocument = Me.AddDocument(Filename, XDocInfoIndex, XDocInfoID, oClass.Name)

        For i = 0 To FieldCount - 1
            oField = oClass.Fields.Item(i)

            'Test if FIELD exists in OLD
            If XDocOld.Fields.Exists(oField.Name) Then
                oCollFieldOld = XDocOld.Fields.ItemByName(oField.Name)
                FieldOldValue = oCollFieldOld.Text
                OldValueFieldExists = True
            Else
                FieldOldValue = String.Empty
                OldValueFieldExists = False
            End If

            'Test if FIELD exists in NEW
            If XDocNew.Fields.Exists(oField.Name) Then
                oCollFieldNew = XDocNew.Fields.ItemByName(oField.Name)
                FieldNewValue = oCollFieldNew.Text
                ' FormatPercent with 2 decimals turns 0.875 into text such as "87.50%". These
                ' strings are stored as they are and never parsed back.
                FieldNewConfidence = FormatPercent(oCollFieldNew.Confidence, 2)
                ' The threshold comes from the project's class definition rather than the
                ' document, so it is the same for every document of that class.
                FieldNewLocatorThreshold = FormatPercent(m_Project.ClassByName(oClass.Name).Fields.ItemByName(oField.Name).LocatorThreshold, 2)
                NewValueFieldExists = True
            Else
                FieldNewValue = String.Empty
                FieldNewConfidence = String.Empty
                FieldNewLocatorThreshold = String.Empty
                NewValueFieldExists = False
            End If

            ' When both versions have the field: Valid with the same text is TruePositives, Valid
            ' with a different text is FalsePositives, not Valid with the same text is
            ' TrueNegatives, and not Valid with a different text is FalseNegatives. A field absent
            ' from either version is ResultMissing.
            If (NewValueFieldExists = True And OldValueFieldExists = True) Then
                If (oCollFieldNew.Valid = True) Then
                    If (oCollFieldOld.Text = oCollFieldNew.Text) Then
                        'old field value = new field value // extraction OK
                        resType = ResultType.ResultTruePositives
                        CountTruePositives += 1
                    Else
                        'old field value <> new field value // error in classification
                        resType = ResultType.ResultFalsePositives
                        CountFalsePositives += 1
                    End If
                Else
                    'old field value = new field value // field validation = false
                    If (oCollFieldOld.Text = oCollFieldNew.Text) Then
                        resType = ResultType.ResultTrueNegatives
                        CountTrueNegatives += 1
                    Else
                        resType = ResultType.ResultFalseNegatives
                        CountFalseNegatives += 1
                    End If
                End If
            Else
                resType = ResultType.ResultMissing
                CountMissingFields += 1
            End If

            'add new field to BenchmarkDocument object
            oBenchDocument.AddField(oField.Name, FieldOldValue, FieldNewValue, FieldNewConfidence, FieldNewLocatorThreshold, resType)

            'calculate summary conting
            oSummFieldEntry = Me.AddSummaryField(oSummTruePositives, oField.Name)
            Me.IncrementSummaryCounters(oSummTruePositives, oSummFieldEntry, resType)

            oSummFieldEntry = Me.AddSummaryField(oSummTrueNegatives, oField.Name)
            Me.IncrementSummaryCounters(oSummTrueNegatives, oSummFieldEntry, resType)

            oSummFieldEntry = Me.AddSummaryField(oSummFalseNegatives, oField.Name)
            Me.IncrementSummaryCounters(oSummFalseNegatives, oSummFieldEntry, resType)

            oSummFieldEntry = Me.AddSummaryField(oSummFalsePositives, oField.Name)
            Me.IncrementSummaryCounters(oSummFalsePositives, oSummFieldEntry, resType)

            oSummFieldEntry = Me.AddSummaryField(oSummMissingFields, oField.Name)
            Me.IncrementSummaryCounters(oSummMissingFields, oSummFieldEntry, resType)

            'add field to the grids
            RaiseEvent AddGridsFieldColumn(oField.Name)

            'save the fields per document count
            If (m_fieldDocumentsCount.ContainsKey(oField.Name)) Then
                m_fieldDocumentsCount(oField.Name) = CInt(m_fieldDocumentsCount(oField.Name)) + 1
            Else
                m_fieldDocumentsCount.Add(oField.Name, 1)
            End If
        Next

        ' The rates use the non-missing fields as denominator, and / on Integers gives a Double.
        ' Example: 5 fields with 1 missing, 3 true positives and 1 false negative give TP 0.75, FN
        ' 0.25, FP and TN 0, and add 4 to CountFieldSum. With every field missing the rates stay 0
        ' and nothing is added.
        If (FieldCount - CountMissingFields) > 0 Then
            oBenchDocument.Update(CSng(CountTruePositives / (FieldCount - CountMissingFields)), _
                                    CSng(CountFalsePositives / (FieldCount - CountMissingFields)), _
                                    CSng(CountTrueNegatives / (FieldCount - CountMissingFields)), _
                                    CSng(CountFalseNegatives / (FieldCount - CountMissingFields)))

            CountFieldSum += (CountTruePositives + CountTrueNegatives + CountFalseNegatives + CountFalsePositives)
        End If

        RaiseEvent RefreshFieldsGrid(XDocInfoIndex)

    End Sub

    '##ModelId=49ED881300D8
    Private Sub CalculateFieldsSummary(ByVal extractionClass As CscClass, ByVal CountFieldSum As Integer, ByVal XDocInfoIndex As Integer)
        'fill the sum grid lines
        Dim oBenchmarkSummary As BenchmarkSummary = Nothing
        ' Recomputes percentages only for the fields of the given class, so fields of other
        ' classes keep the values from the last document of their class. Nothing is done while
        ' CountFieldSum is 0, which avoids dividing by zero.
        Dim FieldCount As Integer

        FieldCount = extractionClass.Fields.Count
        If CountFieldSum > 0 Then
            oBenchmarkSummary = Me.GetSummary(ResultType.ResultTruePositives.ToString)
            Call CalculateSummary(extractionClass, oBenchmarkSummary, CountFieldSum, FieldCount)


            oBenchmarkSummary = Me.GetSummary(ResultType.ResultTrueNegatives.ToString)
            Call CalculateSummary(extractionClass, oBenchmarkSummary, CountFieldSum, FieldCount)

            oBenchmarkSummary = Me.GetSummary(ResultType.ResultFalseNegatives.ToString)
            Call CalculateSummary(extractionClass, oBenchmarkSummary, CountFieldSum, FieldCount)

            oBenchmarkSummary = Me.GetSummary(ResultType.ResultFalsePositives.ToString)
            Call CalculateSummary(extractionClass, oBenchmarkSummary, CountFieldSum, FieldCount)

        End If
        RaiseEvent RefreshSumGrid(XDocInfoIndex)
    End Sub

    ''' <summary>
    ''' Fill extractionClassName and docNode using the oXDocInfo data
    ''' </summary>
    ''' <param name="extractionClassName"></param>
    ''' <param name="oXDocInfo"></param>
    ''' <returns>False if the state of the project must not be modified</returns>
    ''' <remarks></remarks>
    Private Function FillExtractedFileName(ByRef extractionClassName As String, ByVal oXDocInfo As ICscXDocInfo) As Boolean
        ' Protected documents are never benchmarked. In selected-class mode the selected name is
        ' used without classification. Otherwise the class comes from the stored name or from
        ' classification, must exist in the project, and in class-and-subclasses mode must be the
        ' selected class or below it. The node is recorded whenever it resolves, unless an early
        ' False return came first.
        Dim extractionRequired As Boolean = True

        'even if the file is protected, we'll have ExtractionClass
        If oXDocInfo.XDocument.IsProtected Then
            Return False
        End If
        Dim oXDocNode As ICscXDocNode = GetXDocNode(oXDocInfo)
        If m_currectBenchmarkOption = clsBenchmarkCommon.BenchmarkType.ExtractionOnlySelectedClass Then
            extractionClassName = m_SelectedClassName
        Else
            If KeepClassname() And String.IsNullOrEmpty(extractionClassName) Then
                Return False
            End If

            ' And evaluates both operands, so the document is classified even when KeepClassname
            ' is True, though the result is then not used.
            If Not ClassifyDocument(m_Project, oXDocNode) And Not KeepClassname() Then
                extractionRequired = False
            Else
                If Not KeepClassname() Then
                    ' The class chosen by classification is read back from the classified XDoc.
                    extractionClassName = oXDocNode.XDoc.ExtractionClass
                End If
                If m_Project.ClassByName(extractionClassName) Is Nothing Then
                    Return False
                End If

                If m_currectBenchmarkOption = clsBenchmarkCommon.BenchmarkType.ExtractionClassAndSubclasses Then
                    If Not Me.IsClassifiedAsParentOrSubClass(m_Project, extractionClassName) Then
                        extractionRequired = False
                    End If
                End If
            End If
        End If

        If Not oXDocNode Is Nothing Then
            ' The document info is converted again here rather than reusing the node behind
            ' oXDocNode, and its LongTag receives the external ID.
            Dim DocNode As CscDocNode = GetDocNode(m_Project, oXDocInfo)
            DocNode.LongTag = oXDocInfo.ExternalID
            AddNodeToDocumentList(DocNode, oXDocNode.FileName)
        End If

        Return extractionRequired
    End Function

    ''' <summary>
    ''' AllPercentage is this summary's count over all non-missing results of the run, so AllCount
    ''' 30 with CountFieldSum 40 gives 0.75. Each field's Percentage divides its Count by the
    ''' documents having the field minus those where it was Missing. For example, a field seen in 10
    ''' documents, missing in 2, with 6 true positives gives 0.75.
    ''' </summary>
    Private Sub CalculateSummary(ByVal extractionClass As CscClass, ByVal benchmarkSummary As BenchmarkSummary, ByVal CountFieldSum As Integer, ByVal CountField As Integer)
        If (Not benchmarkSummary Is Nothing) Then
            Dim CountFields As Integer
            Dim summaryFieldEntry As BenchmarkSummary.SummaryField

            ' if n>CountFieldSum and FalsePositive != 0
            Dim tempAllPercentage As Single = benchmarkSummary.AllCount / CountFieldSum
            benchmarkSummary.AllPercentage = tempAllPercentage

            Dim j As Integer
            Dim tempMissingFieldsCount As Integer
            Dim missingSummary As BenchmarkSummary
            Dim missingSummaryField As BenchmarkSummary.SummaryField
            For j = 0 To CountField - 1

                tempMissingFieldsCount = 0
                missingSummary = Me.GetSummary(ResultType.ResultMissing.ToString)

                If (Not missingSummary Is Nothing) Then
                    missingSummaryField = missingSummary.GetField(extractionClass.Fields.Item(j).Name)
                    If (Not missingSummaryField Is Nothing) Then
                        tempMissingFieldsCount = missingSummaryField.Count
                    End If
                End If

                ' Fields with no counted documents, or with only missing results, fail the test
                ' below and keep their previous Percentage.
                CountFields = CInt(m_fieldDocumentsCount(extractionClass.Fields.Item(j).Name))

                ' if n - CountMissingFields >CountFieldSum and FalseSummaryMissingField != 0
                ' or CountFields = 0
                If (CountFields - tempMissingFieldsCount) > 0 Then
                    summaryFieldEntry = benchmarkSummary.GetField(extractionClass.Fields.Item(j).Name)
                    If Not summaryFieldEntry Is Nothing Then
                        Dim tempPercentage As Single = summaryFieldEntry.Count / (CountFields - tempMissingFieldsCount)
                        summaryFieldEntry.Percentage = tempPercentage
                    End If
                End If
            Next

        End If
    End Sub

    Private Function AddSummaryField( _
        ByVal summaryItem As BenchmarkSummary, _
        ByVal fieldName As String) As BenchmarkSummary.SummaryField

        ' Get-or-create, so a field name appears once per summary however many documents contain
        ' it.
        Dim entry As BenchmarkSummary.SummaryField = summaryItem.GetField(fieldName)

        If entry Is Nothing Then
            entry = summaryItem.AddField(fieldName)
        End If

        Return entry
    End Function

    Private Sub IncrementSummaryCounters( _
        ByVal summaryItem As BenchmarkSummary, _
        ByVal summaryField As BenchmarkSummary.SummaryField, _
        ByVal result As ResultType)
        ' Counts by name: the summary named "ResultFalsePositives" reacts only to
        ' ResultFalsePositives, so the five calls per field raise exactly one Count and one
        ' AllCount.
        If summaryItem.Name.ToString.Equals(result.ToString) Then
            summaryField.Count += 1
            summaryItem.AllCount += 1
        End If
    End Sub

    Private Sub ExtractDocument(ByRef XDocNew As Galtarix.Cascade.XDoc.CscXDocument, ByVal extClass As CscClass)
        ' Returns once the handlers return; an exception thrown in a handler propagates to
        ' CalculateFieldPerDocument.
        RaiseEvent DocumentExtractionRequested(extClass, XDocNew)
    End Sub

    Private Function ClassifyDocument(ByVal project As CscProject, ByVal XDocNode As ICscXDocNode) As Boolean
        ' True only when the project's classification produced at least one final class. A missing
        ' node or XDoc gives False, and any exception is turned into False.
        Dim classifiedClass As CscClass = Nothing
        Dim classificationResult As Boolean = False

        Try
            If Not XDocNode Is Nothing Then
                Dim xdoc As Galtarix.Cascade.XDoc.CscXDocument = XDocNode.XDoc
                If Not xdoc Is Nothing Then
                    project.ClassifyXDoc(xdoc)
                    If Not xdoc.ClassificationResult Is Nothing Then
                        If xdoc.ClassificationResult.FinalClassCount > 0 Then
                            classificationResult = True
                        End If
                    End If
                End If
            End If
            Return classificationResult
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub AddNodeToDocumentList(ByVal DocNode As CscDocNode, ByVal fileName As String)
        If Not DocNode Is Nothing Then
            ' A second document with the same file name makes Dictionary.Add throw, which ends the
            ' run through PerformBenchmark's outer handler.
            m_AllDocNodeList.Add(fileName, DocNode)
        End If

    End Sub

    Private Function GetXDocNode(ByVal oXDocInfo As ICscXDocInfo) As CscXDocNode
        ' Goes through the document node and asks for its "XDoc" representation. Any failure in
        ' the conversion or the cast gives Nothing, and FillExtractedFileName then records no
        ' node.
        Dim xDocNode As CscXDocNode = Nothing

        Try
            Dim docNode As CscDocNode = GetDocNode(m_Project, oXDocInfo)
            If Not docNode Is Nothing Then
                xDocNode = DirectCast(docNode.GetRepresentation("XDoc"), CscXDocNode)
            End If
            Return xDocNode

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Private Function GetDocNode(ByVal project As CscProject, ByVal oXDocInfo As ICscXDocInfo) As CscDocNode
        ' Any exception from the conversion becomes Nothing.
        Dim docNode As CscDocNode = Nothing

        Try
            docNode = modHelpers.ConvertXDocInfo2DocNode(project, oXDocInfo)

            Return docNode
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Private Function IsClassifiedAsParentOrSubClass(ByVal project As CscProject, ByVal extractionClassName As String) As Boolean
        ' Walks up the ParentClass chain and returns True on reaching the selected class. Example:
        ' selected A, document class C whose parent is B, whose parent is A, returns True after
        ' two steps. Reaching a root without a match, or any exception, gives False.
        Try
            Dim extractionClass As CscClass = Nothing

            If extractionClassName.Equals(m_SelectedClassName) Then
                Return True
            End If

            extractionClass = project.ClassByName(extractionClassName).ParentClass

            If extractionClass Is Nothing Then
                Return False
            End If

            Return IsClassifiedAsParentOrSubClass(project, extractionClass.Name)

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Appends the names of the given classes and all their subclasses, sorted alphabetically and separated by ";"
    ''' </summary>
    ''' <param name="subClasses"></param>
    ''' <param name="classesString"></param>
    ''' <remarks></remarks>
    Friend Sub FillClassesString(ByVal subClasses As CscClasses, ByRef classesString As String)
        ' Works depth-first, so each class name is followed by all its descendants before the next
        ' sibling, with siblings sorted at every level. Example: siblings B and A, with A having
        ' subclass A2, append "A;A2;B". classesString must not be Nothing, since its Length is
        ' read.
        Dim i As Integer
        Dim oClass As CscClass
        Dim sortedClasses As New ArrayList
        Dim classCount As Integer = subClasses.Count
        Dim j As Integer

        ' The class collection is indexed from 1 to Count, so it is copied into a zero-based
        ' ArrayList for sorting.
        For j = 1 To classCount
            sortedClasses.Add(subClasses(j))
        Next
        sortedClasses.Sort(New clsBenchmarkCommon.SortCscClassesAlphabetically())

        For i = 0 To sortedClasses.Count - 1
            oClass = CType(sortedClasses(i), CscClass)
            If classesString.Length > 0 Then
                classesString = classesString & ";" & oClass.Name
            Else
                classesString = oClass.Name
            End If
            FillClassesString(oClass.SubClasses, classesString)
        Next
    End Sub

End Class
