' Builds the DataTables behind the benchmark comparison grids and holds the in-memory model of an
' extraction benchmark: documents with per-field results, and named summaries with per-field
' counts and rates. The Get…CompGridDt functions either merge two benchmarks or list one. Merging
' pairs documents and summaries by name and renders differences as HTML cell text, while listing
' one benchmark gives plain percentages. Every table starts from an Init… call and gains field
' columns through AddCompareGridDtColumn as field names turn up. Nested helpers add header
' buttons, column separators and a Tag-based cell comparer, and the benchmark is saved and loaded
' as XML through one shared XmlSerializer.
Imports System.Data
Imports System.Text
Imports System.Xml.Serialization
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinDataSource
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinChart

Partial Public Class clsBenchmarkExtraction

    ''' <summary>
    ''' Returns summary with name and extraction class
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function AddSummary(ByVal name As String) As clsBenchmarkExtraction.BenchmarkSummary
        ' Appends without checking for an existing summary of the same name; callers look one up
        ' with GetSummary first, because GetSummary returns only the first match and a duplicate
        ' would never be read back.
        Dim summary As New BenchmarkSummary
        summary.Name = name
        Me.BenchmarkSummaries.Add(summary)
        Return summary
    End Function

    ''' <summary>
    ''' Returns summary for specified name
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function GetSummary(ByVal name As String) As clsBenchmarkExtraction.BenchmarkSummary
        ' Linear search by exact name; summaries are named after ResultType member names, so
        ' "ResultMissing" finds the Missing summary. Returns Nothing while no summary of that name
        ' exists, for example before the first document was benchmarked.
        For Each sum As BenchmarkSummary In Me.BenchmarkSummaries
            If sum.Name = name Then
                Return sum
            End If
        Next

        Return Nothing
    End Function

    Friend Function AddDocument(ByVal name As String, ByVal docIndex As Integer, ByVal docID As Integer, ByVal className As String) As clsBenchmarkExtraction.BenchmarkDocument
        ' Stores a new entry even if a document of that name exists already; GetDocument, which
        ' the compare tables use to pair documents across benchmarks, will then only ever see the
        ' first one. The four rates stay 0 until BenchmarkDocument.Update runs.
        Dim document As New BenchmarkDocument
        document.Name = name
        document.DocIndex = docIndex
        document.DocID = docID
        document.className = className
        BenchmarkDocuments.Add(document)
        Return document
    End Function

    Friend Function GetDocument(ByVal name As String) As clsBenchmarkExtraction.BenchmarkDocument
        ' Matches the stored Name with the = operator. Nothing means the document is not in this
        ' benchmark, which the compare code treats as present on one side only.
        For Each doc As BenchmarkDocument In Me.BenchmarkDocuments
            If doc.Name = name Then
                Return doc
            End If
        Next

        Return Nothing
    End Function



#Region "Compare two Extraction Benchmarks"

    ''' <summary>
    ''' Fills the all fields grid during the compare operation.
    ''' </summary>
    ''' <param name="benchmark1"></param>
    ''' <param name="benchmark2"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetFieldsCompGridDt(ByVal benchmark1 As clsBenchmarkExtraction, ByVal benchmark2 As clsBenchmarkExtraction) As DataTable
        ' Builds the merged table in two passes: one row per benchmark2 document, then the
        ' remaining columns and rows from benchmark1. For a paired document, columns 1 to 5 and
        ' every shared field hold benchmark2's value with benchmark1's value or the delta in gray
        ' brackets. A benchmark1-only document is appended at the end. If either benchmark is
        ' Nothing the table has only its six fixed columns and no rows.
        Dim dt As DataTable = Nothing
        Dim dr As DataRow = Nothing
        Dim currentDocOp1 As BenchmarkDocument = Nothing
        Dim currentDocOp2 As BenchmarkDocument = Nothing
        Dim currentFieldOp1 As clsBenchmarkExtraction.BenchmarkDocument.DocumentField = Nothing
        Dim currentFieldOp2 As clsBenchmarkExtraction.BenchmarkDocument.DocumentField = Nothing

        InitFieldsCompDataTable(dt)


        If (Not benchmark1 Is Nothing) AndAlso (Not benchmark2 Is Nothing) Then
            'fill the datatable rows directly
            For Each currentDocOp2 In benchmark2.BenchmarkDocuments

                ' Nothing here means the document exists only in benchmark2; its row then keeps
                ' DBNull in every column but the file name.
                currentDocOp1 = benchmark1.GetDocument(currentDocOp2.Name)
                dr = dt.NewRow()

                dr.Item(0) = currentDocOp2.Name

                If (Not currentDocOp1 Is Nothing) Then
                    ' Columns are addressed by position 1 to 5, which relies on
                    ' InitFieldsCompDataTable having added the class column and the four rate
                    ' columns in exactly that order.
                    dr.Item(1) = GetFormattedTextCellValue(currentDocOp1.className, currentDocOp2.className)
                    dr.Item(2) = GetFormattedNumberCellValue(currentDocOp1.TruePositives, currentDocOp2.TruePositives)
                    dr.Item(3) = GetFormattedNumberCellValue(currentDocOp1.TrueNegatives, currentDocOp2.TrueNegatives)
                    dr.Item(4) = GetFormattedNumberCellValue(currentDocOp1.FalseNegatives, currentDocOp2.FalseNegatives)
                    dr.Item(5) = GetFormattedNumberCellValue(currentDocOp1.FalsePositives, currentDocOp2.FalsePositives)

                    For Each currentFieldOp2 In currentDocOp2.DocumentFields
                        ' The column is added before the field lookup so that a field only
                        ' benchmark2 has still gets a column; its cell in this row stays DBNull.
                        AddCompareGridDtColumn(dt, currentFieldOp2.Name)
                        currentFieldOp1 = currentDocOp1.GetField(currentFieldOp2.Name)

                        If (Not currentFieldOp1 Is Nothing) Then
                            ' Field cells compare extracted text only. Example: old "1200" and new
                            ' "1250" give "1250" followed by a gray "[1200]", both HTML-encoded.
                            dr.Item(currentFieldOp2.Name) = GetFormattedTextCellValue(currentFieldOp1.ExtractedText, currentFieldOp2.ExtractedText)
                        End If
                    Next

                End If
                dt.Rows.Add(dr)
            Next

            'fill the datatable columns and rows directly
            For Each currentDocOp1 In benchmark1.BenchmarkDocuments
                ' Runs after all benchmark2 rows exist, so documents found in both benchmarks are
                ' not added twice; only unmatched benchmark1 documents get a new row below.
                currentDocOp2 = benchmark2.GetDocument(currentDocOp1.Name)

                ' Fill the table with all existing columns so that not existing data can be handled in GUI
                ' Otherwise the sorting function fails with reason of a missing column
                For Each currentFieldOp1 In currentDocOp1.DocumentFields
                    AddCompareGridDtColumn(dt, currentFieldOp1.Name)
                Next
                If currentDocOp2 Is Nothing Then
                    dr = dt.NewRow()

                    dr.Item(0) = currentDocOp1.Name
                    ' Unlike the paired rows, the class name goes in as plain text without HTML
                    ' encoding or the empty-value sign, and the rate and field cells stay DBNull.
                    dr.Item(1) = currentDocOp1.className

                    dt.Rows.Add(dr)
                End If
            Next
        End If

        Return dt
    End Function

    ''' <summary>
    ''' Fills the all fields grid.
    ''' </summary>
    ''' <param name="benchmark"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetFieldsCompGridDtBySpecificBenchmark(ByVal benchmark As clsBenchmarkExtraction) As DataTable
        ' Lists one benchmark without comparison: one row per document in stored order. Rates are
        ' formatted with "0.00%", which multiplies by 100, so 0.75 becomes "75.00%". Field texts
        ' are not HTML-encoded.
        Dim dt As DataTable = Nothing
        Dim dr As DataRow = Nothing
        Dim currentDoc As BenchmarkDocument = Nothing
        Dim currentField As BenchmarkDocument.DocumentField = Nothing

        InitFieldsCompDataTable(dt)

        If (Not benchmark Is Nothing) Then

            'fill the datatable columns and rows directly
            For Each currentDoc In benchmark.BenchmarkDocuments
                dr = dt.NewRow()
                dr.Item(0) = currentDoc.Name
                dr.Item(1) = currentDoc.className
                dr.Item(2) = currentDoc.TruePositives.ToString("0.00%")
                dr.Item(3) = currentDoc.TrueNegatives.ToString("0.00%")
                dr.Item(4) = currentDoc.FalseNegatives.ToString("0.00%")
                dr.Item(5) = currentDoc.FalsePositives.ToString("0.00%")

                For Each currentField In currentDoc.DocumentFields
                    AddCompareGridDtColumn(dt, currentField.Name)
                    ' ExtractedText must not be Nothing, since its Length is read. An empty text
                    ' is shown as EMPTY_VALUE_SIGN so it differs from a DBNull cell. IIf returns
                    ' Object, which the String column accepts.
                    dr.Item(currentField.Name) = IIf(currentField.ExtractedText.Length > 0, _
                        currentField.ExtractedText, EMPTY_VALUE_SIGN)
                Next
                dt.Rows.Add(dr)
            Next

        End If

        Return dt
    End Function

    ''' <summary>
    ''' Creates the header layout for Field grid
    ''' </summary>
    ''' <param name="dtFieldsComparison"></param>
    ''' <remarks></remarks>
    Private Shared Sub InitFieldsCompDataTable(ByRef dtFieldsComparison As DataTable)
        Dim dc As DataColumn

        ' The table is created here and handed back through the ByRef parameter, so callers pass
        ' an unassigned variable and any table it referred to before is dropped.
        dtFieldsComparison = New DataTable("TableFieldsComp")

        'Creates "Filename" header
        dc = New DataColumn(clsBenchmarkExtraction_lng.Filename)
        dtFieldsComparison.Columns.Add(dc)

        'Creates "Class" header
        dc = New DataColumn(clsBenchmarkExtraction_lng.BenchmarkClass)
        dtFieldsComparison.Columns.Add(dc)

        'Add the TP,TN,FN,FP columns
        dc = New DataColumn(ctlExtractionBenchmark.FieldsColumns.A.ToString)
        ' The fill methods write the rates by index 2 to 5 in the order TruePositives,
        ' TrueNegatives, FalseNegatives, FalsePositives, so these four Add calls must keep their
        ' order and stay after the file name and class columns.
        dtFieldsComparison.Columns.Add(dc)
        dc = New DataColumn(ctlExtractionBenchmark.FieldsColumns.B.ToString)
        dtFieldsComparison.Columns.Add(dc)
        dc = New DataColumn(ctlExtractionBenchmark.FieldsColumns.C.ToString)
        dtFieldsComparison.Columns.Add(dc)
        dc = New DataColumn(ctlExtractionBenchmark.FieldsColumns.D.ToString)
        dtFieldsComparison.Columns.Add(dc)

    End Sub

    ''' <summary>
    ''' This function returns a string for a table cell with format "value2 [difference]", the difference in gray font, if both values are different
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetFormattedNumberCellValue(ByVal benchmark1Value As Single, ByVal benchmark2Value As Single) As String
        ' Equal values come back as plain "0.00%" text; only when they differ are both the value
        ' and the difference HTML-encoded and the difference appended in gray. Example with "." as
        ' decimal separator: benchmark1 0.75 and benchmark2 0.80 give 80&#46;00&#37; followed by a
        ' gray [5&#46;00&#37;]. A drop shows a leading minus, while a rise has no plus sign.
        Dim returnText As String = String.Empty
        Dim textHelperValue As String = String.Empty

        returnText = benchmark2Value.ToString("0.00%")
        ' Single.Equals is exact, so values that differ only beyond the two shown decimals still
        ' get a bracket: 0.5 against 0.50001 shows "[0.00%]".
        If Not benchmark2Value.Equals(benchmark1Value) Then
            textHelperValue = HTMLEncodeSpecialChars((benchmark2Value - benchmark1Value).ToString("0.00%"))

            ' Only this branch encodes, because only this branch wraps the value in markup.
            returnText = HTMLEncodeSpecialChars(returnText)
            returnText = returnText & "<font color=""DimGray"">" & " &nbsp; " & "<b>[</b>" & textHelperValue & "<b>]</b></font>"
        End If
        Return returnText
    End Function

    ''' <summary>
    ''' This function returns a string for a table cell with format "value2 [value1]", the bracketed value in gray font, if both values are different
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetFormattedTextCellValue(ByVal benchmark1Value As String, ByVal benchmark2Value As String) As String
        ' Both inputs become EMPTY_VALUE_SIGN when empty before the comparison. So "" against ""
        ' returns a plain "-/-", and benchmark1 "" against benchmark2 "abc" shows "abc" with a
        ' gray encoded "[-/-]". String.Equals compares ordinally and case-sensitively, so "ABC"
        ' against "abc" counts as a difference. Neither argument may be Nothing, since Length is
        ' read first.
        Dim returnText As String = String.Empty

        benchmark2Value = CType(IIf(benchmark2Value.Length > 0, benchmark2Value, EMPTY_VALUE_SIGN), String)
        benchmark1Value = CType(IIf(benchmark1Value.Length > 0, benchmark1Value, EMPTY_VALUE_SIGN), String)

        If Not benchmark2Value.Equals(benchmark1Value) Then
            benchmark2Value = HTMLEncodeSpecialChars(benchmark2Value)
            benchmark1Value = HTMLEncodeSpecialChars(benchmark1Value)
            returnText = benchmark2Value & "<font color=""DimGray"">" & " &nbsp; " & "<b>[</b>" & benchmark1Value & "<b>]</b></font>"
        Else
            returnText = benchmark2Value
        End If

        Return returnText
    End Function

    ''' <summary>
    ''' Fills the Summary Operations grid rows.
    ''' </summary>
    ''' <param name="benchmark1"></param>
    ''' <param name="benchmark2"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetSumCompGridDt(ByVal benchmark1 As clsBenchmarkExtraction, ByVal benchmark2 As clsBenchmarkExtraction) As DataTable
        ' A summary missing from benchmark1 gets a row without compared values. Rows follow
        ' benchmark2's summary order.
        Dim dt As DataTable = Nothing
        ' Each row fills the All-fields cell at index 1 and one cell per summary field, comparing
        ' Percentage values through GetFormattedNumberCellValue. A field missing on the benchmark1
        ' side leaves its cell DBNull.
        Dim dr As DataRow = Nothing
        Dim currentSummaryOp1 As BenchmarkSummary = Nothing
        Dim currentSummaryOp2 As BenchmarkSummary = Nothing
        Dim currentSummaryFieldOp1 As BenchmarkSummary.SummaryField = Nothing
        Dim currentSummaryFieldOp2 As BenchmarkSummary.SummaryField = Nothing

        '#######initialize table and its columns

        InitSumCompDataTable(dt)

        If (Not benchmark1 Is Nothing) AndAlso (Not benchmark2 Is Nothing) Then
            'fill the datatable rows directly
            For Each currentSummaryOp2 In benchmark2.BenchmarkSummaries
                currentSummaryOp1 = benchmark1.GetSummary(currentSummaryOp2.Name)
                dr = dt.NewRow()

                If (Not currentSummaryOp1 Is Nothing) Then
                    dr.Item(1) = GetFormattedNumberCellValue(currentSummaryOp1.AllPercentage, currentSummaryOp2.AllPercentage)
                End If

                For Each currentSummaryFieldOp2 In currentSummaryOp2.SummaryFields
                    AddCompareGridDtColumn(dt, currentSummaryFieldOp2.Name)
                    ' The variable must be reset to Nothing when benchmark1 lacks the summary;
                    ' otherwise the field found for the previous summary would be compared against
                    ' this one.
                    If (Not currentSummaryOp1 Is Nothing) Then currentSummaryFieldOp1 = currentSummaryOp1.GetField(currentSummaryFieldOp2.Name) Else currentSummaryFieldOp1 = Nothing

                    If (Not currentSummaryFieldOp1 Is Nothing) Then
                        dr.Item(currentSummaryFieldOp2.Name) = GetFormattedNumberCellValue(currentSummaryFieldOp1.Percentage, currentSummaryFieldOp2.Percentage)
                    End If
                Next

                dt.Rows.Add(dr)
            Next

            ' Adds columns for fields that only benchmark1 knows, so the table covers the fields
            ' of both benchmarks. No rows are added for summaries that exist only in benchmark1.
            For Each currentSummaryOp1 In benchmark1.BenchmarkSummaries
                For Each currentSummaryFieldOp1 In currentSummaryOp1.SummaryFields
                    AddCompareGridDtColumn(dt, currentSummaryFieldOp1.Name)
                Next
            Next

        End If

        Return dt
    End Function

    ''' <summary>
    ''' Fills the Summary Operations grid rows.
    ''' </summary>
    ''' <param name="benchmark"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetSumCompGridDtBySpecificBenchmark(ByVal benchmark As clsBenchmarkExtraction) As DataTable
        ' One row per summary in stored order, with AllPercentage and each field's Percentage as
        ' "0.00%" text (0.125 becomes "12.50%"). There is no comparison and no HTML encoding.
        Dim dt As DataTable = Nothing
        Dim dr As DataRow = Nothing
        Dim currentSummary As BenchmarkSummary = Nothing
        Dim currentSummaryField As BenchmarkSummary.SummaryField = Nothing

        '#######initialize table and its columns

        InitSumCompDataTable(dt)

        If (Not benchmark Is Nothing) Then
            'fill the datatable rows directly
            For Each currentSummary In benchmark.BenchmarkSummaries
                dr = dt.NewRow()

                dr.Item(1) = currentSummary.AllPercentage.ToString("0.00%")

                For Each currentSummaryField In currentSummary.SummaryFields
                    AddCompareGridDtColumn(dt, currentSummaryField.Name)
                    dr.Item(currentSummaryField.Name) = currentSummaryField.Percentage.ToString("0.00%")
                Next
                dt.Rows.Add(dr)
            Next
        End If

        Return dt
    End Function

    ''' <summary>
    ''' Add column with given name including header and tag to the grid of Fields Operation or Summary Operation
    ''' </summary>
    ''' <param name="dtComparison">Datatable where column shall be added</param>
    ''' <param name="columnName">Column name to be added</param>
    ''' <remarks></remarks>
    Private Shared Sub AddCompareGridDtColumn(ByRef dtComparison As DataTable, ByVal columnName As String)
        ' Idempotent: a name already present, for example from an earlier document, is left alone,
        ' so a field shared by many documents yields one column. DataColumn(name) defaults to
        ' String, so formatted and plain text fit the same column.
        Dim dc As DataColumn

        If Not dtComparison.Columns.Contains(columnName) Then
            dc = New DataColumn(columnName)
            dtComparison.Columns.Add(dc)
        End If
    End Sub

    Private Shared Sub InitSumCompDataTable(ByRef dtSummaryComparison As DataTable)
        Dim dc As DataColumn

        ' Returns a new table through ByRef with two fixed columns. The fill methods write the
        ' overall percentage at index 1, so the All-fields column must stay second.
        dtSummaryComparison = New DataTable("TableSummaryComp")

        'Create "C1" header
        dc = New DataColumn("C1")
        dtSummaryComparison.Columns.Add(dc)

        'Create "All Fields" header
        dc = New DataColumn(clsBenchmarkExtraction_lng.AllFields)


        dtSummaryComparison.Columns.Add(dc)

    End Sub

#End Region


#Region "Child classes"

    ''' <summary>
    ''' Class for summary grid
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> Public Class BenchmarkSummary

        ''' <summary>
        ''' One entry per field name, created by AddSummaryField the first time that field is seen.
        ''' XmlSerializer writes the entries as child elements, while the fields marked XmlAttribute
        ''' below become attributes.
        ''' </summary>
        Public SummaryFields As New List(Of SummaryField)

        <System.Xml.Serialization.XmlAttribute()> _
        Public Name As String
        ''' <summary>
        ''' Share of this outcome among all non-missing field results so far, as a fraction (0.75
        ''' for 75%). CalculateSummary sets it from AllCount.
        ''' </summary>
        <System.Xml.Serialization.XmlAttribute()> _
        Public AllPercentage As Single
        ''' <summary>
        ''' Number of field results with this summary's outcome across all benchmarked documents,
        ''' raised by IncrementSummaryCounters.
        ''' </summary>
        <System.Xml.Serialization.XmlAttribute()> _
        Public AllCount As Integer

        ''' <summary>
        ''' XmlSerializer needs a public parameterless constructor to recreate summaries on load.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Does not check for an existing entry; AddSummaryField guards against duplicates before
        ''' calling it.
        ''' </summary>
        Friend Function AddField(ByVal name As String) As SummaryField
            Dim entry As New SummaryField
            entry.Name = name
            SummaryFields.Add(entry)
            Return entry
        End Function

        Friend Function GetField(ByVal name As String) As SummaryField
            For Each f As SummaryField In SummaryFields
                If f.Name = name Then
                    Return f
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Class to store field information for summary grid.
        ''' </summary>
        ''' <remarks></remarks>
        Public Class SummaryField

            <System.Xml.Serialization.XmlAttribute()> _
            Public Name As String
            ''' <summary>
            ''' Count divided by the documents that have this field, less those where it was
            ''' missing. For example, 6 of 8 gives 0.75. It has no XmlAttribute, so it is written as
            ''' a child element.
            ''' </summary>
            Public Percentage As Single
            ''' <summary>
            ''' Number of documents in which this field had the summary's outcome.
            ''' </summary>
            Public Count As Integer

            Public Sub New()
            End Sub

            ''' <summary>
            ''' Comparison for List.Sort: 0.2 against 0.5 returns a negative number, putting 0.2
            ''' first.
            ''' </summary>
            Friend Shared Function SortByPercentageAsc(ByVal item1 As SummaryField, ByVal item2 As SummaryField) As Integer
                Return item1.Percentage.CompareTo(item2.Percentage)
            End Function

            ''' <summary>
            ''' The arguments are swapped relative to SortByPercentageAsc, so 0.2 against 0.5
            ''' returns a positive number and 0.5 comes first.
            ''' </summary>
            Friend Shared Function SortByPercentageDesc(ByVal item1 As SummaryField, ByVal item2 As SummaryField) As Integer
                Return item2.Percentage.CompareTo(item1.Percentage)
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Class to store document information for fields grid
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> Public Class BenchmarkDocument

        ''' <summary>
        ''' One entry per field of the document's extraction class, in class field order, added by
        ''' CalculateFieldPerDocument.
        ''' </summary>
        Public DocumentFields As New List(Of DocumentField)

        <System.Xml.Serialization.XmlAttribute()> _
        Public Name As String
        <System.Xml.Serialization.XmlAttribute()> _
        Public className As String
        ''' <summary>
        ''' The four rates are fractions of the document's non-missing fields and stay 0 until
        ''' Update runs. A document whose fields are all missing keeps 0 in all four.
        ''' </summary>
        <System.Xml.Serialization.XmlAttribute()> _
        Public TruePositives As Single
        <System.Xml.Serialization.XmlAttribute()> _
        Public FalsePositives As Single
        <System.Xml.Serialization.XmlAttribute()> _
        Public TrueNegatives As Single
        <System.Xml.Serialization.XmlAttribute()> _
        Public FalseNegatives As Single
        ''' <summary>
        ''' Friend, so XmlSerializer skips it, and a benchmark read back by LoadXML has DocIndex 0
        ''' in every document. During a run it holds the document's global index in the folder.
        ''' </summary>
        <NonSerialized()> _
        Friend DocIndex As Integer
        <NonSerialized()> _
        Public DocID As Integer

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Appends one field result with the texts as given. Confidence and locator threshold
        ''' arrive already formatted as percent strings. Duplicate names are not checked.
        ''' </summary>
        Friend Sub AddField(ByVal _name As String, ByVal _originalText As String, ByVal _extractedText As String, ByVal _extractedConfidence As String, ByVal _locatorThreshold As String, ByVal _resType As ResultType)
            Dim entry As New DocumentField
            entry.Name = _name
            entry.OriginalText = _originalText
            entry.ExtractedText = _extractedText
            entry.ExtractedConfidence = _extractedConfidence
            entry.LocatorThreshold = _locatorThreshold
            entry.ResType = _resType
            DocumentFields.Add(entry)

        End Sub

        ''' <summary>
        ''' Returns the first field with that exact name, or Nothing. GetFieldsCompGridDt relies on
        ''' Nothing to leave a cell empty.
        ''' </summary>
        Friend Function GetField(ByVal name As String) As DocumentField
            For Each f As DocumentField In DocumentFields
                If f.Name = name Then
                    Return f
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Overwrites all four rates at once. The parameter order (TP, FP, TN, FN) differs from the
        ''' column order of the grid tables.
        ''' </summary>
        Friend Sub Update(ByVal _truePositives As Single, ByVal _falsePositives As Single, ByVal _trueNegatives As Single, ByVal _falseNegatives As Single)
            TruePositives = _truePositives
            FalsePositives = _falsePositives
            TrueNegatives = _trueNegatives
            FalseNegatives = _falseNegatives
        End Sub

        Public Class DocumentField

            <System.Xml.Serialization.XmlAttribute()> _
            Public Name As String
            Public OriginalText As String
            Public ExtractedText As String
            Public ExtractedConfidence As String
            Public LocatorThreshold As String
            ''' <summary>
            ''' The outcome this field got in this document, including ResultMissing.
            ''' </summary>
            Public ResType As ResultType

            Public Sub New()

            End Sub
        End Class

    End Class

    ''' <summary>
    ''' Header button that is shown in the column headers of a grid
    ''' </summary>
    ''' <remarks></remarks>
    Friend Class ColumnHeaderButton
        Inherits HeaderButton

        ''' <summary>
        ''' Raised after a click with the owning UltraGrid as sender and Nothing as EventArgs.
        ''' </summary>
        Public Event HeaderButtonClicked(ByVal sender As Object, ByVal e As EventArgs)

        ''' <summary>
        ''' Column indexes that get a button; while the list is empty, every column header gets one.
        ''' </summary>
        Private m_colIndexList As New List(Of Integer)

        Friend Sub AddButtonToSpecificColumn(ByVal colIndex As Integer)
            m_colIndexList.Add(colIndex)
        End Sub

        Friend Overrides Sub AfterCreateChildElements(ByVal parent As UIElement)
            If Not TypeOf parent Is HeaderUIElement Then Return
            ' With the list {2, 3}, the header of column 4 returns here without a button; with an
            ' empty list every column header goes on to the base.
            If m_colIndexList.Count > 0 AndAlso Not m_colIndexList.Contains(CType(parent, HeaderUIElement).Header.Column.Index) Then Return
            MyBase.AfterCreateChildElements(parent)
        End Sub

        Friend Overrides Sub ButtonUIElement_ElementClick(ByVal sender As Object, ByVal e As UIElementEventArgs)
            ' The base call must come first, because it stores the clicked element in
            ' HeaderButtonElement, which the next lines walk up from to reach the header and then
            ' the grid.
            MyBase.ButtonUIElement_ElementClick(sender, e)
            Dim headerElement As HeaderUIElement = CType(HeaderButtonElement.GetAncestor(GetType(HeaderUIElement)), HeaderUIElement)
            Dim gridElement As UltraGridUIElement = CType(headerElement.GetAncestor(GetType(UltraGridUIElement)), UltraGridUIElement)
            Dim grid As UltraGrid = CType(gridElement.GetContext(GetType(UltraGrid)), UltraGrid)
            RaiseEvent HeaderButtonClicked(grid, Nothing)
        End Sub
    End Class

    ''' <summary>
    ''' Header button that is shown in the row selector header of a grid
    ''' </summary>
    ''' <remarks></remarks>
    Friend Class RowSelectorHeaderButton
        Inherits HeaderButton

        Public Event RowSelectorHeaderButtonClicked(ByVal sender As Object, ByVal e As EventArgs)

        Public Sub New()
        End Sub

        Friend Overrides Sub AfterCreateChildElements(ByVal parent As UIElement)
            ' Only the row selector header passes, so column headers and all other elements get no
            ' button.
            If Not TypeOf parent Is RowSelectorHeaderUIElement Then Return
            MyBase.AfterCreateChildElements(parent)
        End Sub

        Friend Overrides Sub ButtonUIElement_ElementClick(ByVal sender As Object, ByVal e As UIElementEventArgs)
            ' As in ColumnHeaderButton, the base call stores the clicked element before the walk
            ' up to the grid.
            MyBase.ButtonUIElement_ElementClick(sender, e)
            Dim headerElement As RowSelectorHeaderUIElement = CType(HeaderButtonElement.GetAncestor(GetType(RowSelectorHeaderUIElement)), RowSelectorHeaderUIElement)
            Dim gridElement As UltraGridUIElement = CType(headerElement.GetAncestor(GetType(UltraGridUIElement)), UltraGridUIElement)
            Dim grid As UltraGrid = CType(gridElement.GetContext(GetType(UltraGrid)), UltraGrid)
            RaiseEvent RowSelectorHeaderButtonClicked(grid, Nothing)
        End Sub
    End Class

    ''' <summary>
    ''' Creation filter that places a button with a background image into a grid header
    ''' </summary>
    ''' <remarks></remarks>
    Friend Class HeaderButton
        Implements IUIElementCreationFilter

        ''' <summary>
        ''' The button element last clicked, set by ButtonUIElement_ElementClick; it is Nothing
        ''' until the first click.
        ''' </summary>
        Private m_headerButtonElement As ButtonUIElement = Nothing
        Private m_backgroundImage As Bitmap = Nothing
        ''' <summary>
        ''' One appearance shared by every button this filter places, built lazily on the first
        ''' pass.
        ''' </summary>
        Private m_buttonAppearance As Infragistics.Win.Appearance = Nothing

        Friend ReadOnly Property HeaderButtonElement() As ButtonUIElement
            Get
                Return m_headerButtonElement
            End Get
        End Property

        Friend WriteOnly Property BackgroundImage() As Bitmap
            Set(ByVal value As Bitmap)
                m_backgroundImage = value
                ' Clearing the cached appearance forces the next AfterCreateChildElements pass to
                ' build one from the new image.
                m_buttonAppearance = Nothing
            End Set
        End Property

        Friend Overridable Sub AfterCreateChildElements(ByVal parent As UIElement) Implements IUIElementCreationFilter.AfterCreateChildElements
            Dim buttonElement As ButtonUIElement
            Dim buttonAppearance As Infragistics.Win.Appearance = m_buttonAppearance
            ' BackgroundImage must be set before the grid creates its elements, since it is
            ' copied into a new Bitmap on the first pass after it is set.
            If buttonAppearance Is Nothing Then
                buttonAppearance = New Infragistics.Win.Appearance
                buttonAppearance.ImageBackground = New Bitmap(m_backgroundImage)
                buttonAppearance.ImageBackgroundStyle = ImageBackgroundStyle.Stretched
                buttonAppearance.Cursor = Cursors.Hand
                m_buttonAppearance = buttonAppearance
            End If

            ' Reuses a button element already under this header from an earlier layout pass, so
            ' repeated passes do not stack buttons. The button is then stretched over the whole
            ' area inside the header border.
            buttonElement = CType(parent.GetDescendant(GetType(ButtonUIElement)), ButtonUIElement)
            If buttonElement Is Nothing Then
                buttonElement = New ButtonUIElement(parent)
            End If
            parent.ChildElements.Add(buttonElement)
            buttonElement.Rect = parent.RectInsideBorders
            buttonElement.Appearance = buttonAppearance
            ' Removing before adding keeps exactly one click handler on a reused element;
            ' otherwise each layout pass would add one more and a single click would fire several
            ' times.
            RemoveHandler buttonElement.ElementClick, AddressOf ButtonUIElement_ElementClick
            AddHandler buttonElement.ElementClick, AddressOf ButtonUIElement_ElementClick
        End Sub

        Private Function BeforeCreateChildElements(ByVal parent As UIElement) As Boolean Implements IUIElementCreationFilter.BeforeCreateChildElements
            ' False lets the grid create its default child elements, after which
            ' AfterCreateChildElements adds the button on top.
            Return False
        End Function

        Friend Overridable Sub ButtonUIElement_ElementClick(ByVal sender As Object, ByVal e As UIElementEventArgs)
            ' Overriding members call this first so the clicked element is known before they raise
            ' their events.
            m_headerButtonElement = CType(e.Element, ButtonUIElement)
        End Sub
    End Class

    ''' <summary>
    ''' Draw filter that draws a separator line on the right side of grid cells and headers
    ''' </summary>
    ''' <remarks></remarks>
    Friend Class GridColumnSeparator
        Implements IUIElementDrawFilter

        ''' <summary>
        ''' Column indexes that get a separator line; while the list is empty, every column does.
        ''' </summary>
        Private m_colIndexList As New List(Of Integer)

        Friend Sub AddSeparatorToSpecificColumn(ByVal colIndex As Integer)
            m_colIndexList.Add(colIndex)
        End Sub

        Private Function DrawElement(ByVal phase As DrawPhase, ByRef drawParams As UIElementDrawParams) As Boolean Implements IUIElementDrawFilter.DrawElement
            Select Case phase
                Case DrawPhase.BeforeDrawBorders
                    ' True suppresses the default border drawing for every cell and header, listed
                    ' or not, because GetPhasesToFilter requests this phase for all of them.
                    Return True
                Case DrawPhase.AfterDrawElement
                    If TypeOf drawParams.Element Is CellUIElement Then
                        Dim cellElement As CellUIElement = CType(drawParams.Element, CellUIElement)
                        If m_colIndexList.Count > 0 AndAlso Not m_colIndexList.Contains(cellElement.Cell.Column.Index) Then Return False
                        ' Draws a raised border on the right side of the element's own rectangle
                        ' only; returning True marks the phase as handled.
                        drawParams.DrawBorders(UIElementBorderStyle.Raised, Border3DSide.Right, cellElement.Rect)
                        Return True
                    End If
                    If TypeOf drawParams.Element Is HeaderUIElement Then
                        Dim headerElement As HeaderUIElement = CType(drawParams.Element, HeaderUIElement)
                        If m_colIndexList.Count > 0 AndAlso Not m_colIndexList.Contains(headerElement.Header.Column.Index) Then Return False
                        drawParams.DrawBorders(UIElementBorderStyle.Raised, Border3DSide.Right, headerElement.Rect)
                        Return True
                    End If
            End Select
            Return False
        End Function

        Private Function GetPhasesToFilter(ByRef drawParams As UIElementDrawParams) As DrawPhase Implements IUIElementDrawFilter.GetPhasesToFilter
            ' Only cells and headers take part, and every other element draws unchanged.
            If TypeOf drawParams.Element Is CellUIElement Or TypeOf drawParams.Element Is HeaderUIElement Then
                Return DrawPhase.BeforeDrawBorders Or DrawPhase.AfterDrawElement
            Else
                Return DrawPhase.None
            End If
        End Function
    End Class

    ''' <summary>
    ''' Compares two grid cells by the Single value stored in their Tag
    ''' </summary>
    ''' <remarks></remarks>
    Friend Class CustomComparerBySingleValue
        Implements System.Collections.IComparer

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Orders grid cells by the Single stored in their Tag, so a sort can follow a number while
        ''' the cell shows formatted text. A cell without a Tag counts as ResultType.ResultNotExist
        ''' (5). A Tag of 0.3 against a missing Tag returns negative, so untagged cells sort after
        ''' any Tag below 5. A Tag must hold something CSng can convert.
        ''' </summary>
        Private Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim cell1 As UltraGridCell = CType(x, UltraGridCell)
            Dim cell2 As UltraGridCell = CType(y, UltraGridCell)
            Dim value1 As Single = CSng(IIf(cell1.Tag IsNot Nothing, CSng(cell1.Tag), ResultType.ResultNotExist))
            Dim value2 As Single = CSng(IIf(cell2.Tag IsNot Nothing, CSng(cell2.Tag), ResultType.ResultNotExist))
            Return value1.CompareTo(value2)
        End Function
    End Class

#End Region


    Sub SetBenchmarkCustomValues(ByVal _name As String, ByVal _comment As String, ByVal _isMaster As Boolean, ByVal _createdDate As String)
        ' These four members are the XML attributes of the benchmark root, so the values set here
        ' are what SaveXML writes. CreatedDate is kept as the given string without parsing.
        Name = _name
        CreatedDate = _createdDate
        Comment = _comment
        IsMaster = _isMaster
    End Sub

    ''' <summary>
    ''' Encodes special characters (for example all UTF-8 chars) as HTML entities
    ''' </summary>
    ''' <param name="text">string, which contains any non-ASCII characters</param>
    ''' <returns>String where all non-ASCII chars have been replaced with HTML entities</returns>
    ''' <remarks></remarks>
    Friend Shared Function HTMLEncodeSpecialChars(ByVal text As String) As String

        ' Every character that is not a letter or digit is encoded, including space, "." and
        ' "%". For example, "80.00%" becomes "80&#46;00&#37;". Encoding is per UTF-16 unit, so
        ' a character outside the BMP becomes two entities. Nothing gives an empty string.
        Dim sb As New StringBuilder()
        If Not text Is Nothing Then
            For Each c As Char In text
                If (Not (Char.IsLetterOrDigit(c))) Then
                    ' AscW gives the UTF-16 code unit, written in decimal, so a space becomes
                    ' &#32;.
                    sb.Append(String.Format("&#{0};", AscW(c)))
                Else
                    sb.Append(c)
                End If
            Next
        End If
        Return sb.ToString()

    End Function

    ''' <summary>
    ''' Returns the path where the Benchmark file shall be saved
    ''' Path is like ProjectPath\Benchmarks\Extraction\(selected option)
    ''' </summary>
    ''' <param name="path"></param>
    ''' <remarks></remarks>
    Sub SetBenchmarksPath(ByRef path As String)
        ' The result comes back through the ByRef argument and is empty when there is no project
        ' or its file name is empty. Example: project file Work\Invoices\main.prj with
        ' ExtractionAllClasses gives Work\Invoices\Benchmarks\Extraction\AllClasses.
        If m_Project Is Nothing OrElse m_Project.FileName = "" Then
            path = String.Empty
            Return
        End If

        path = System.IO.Path.Combine("Benchmarks", "Extraction")
        path = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(m_Project.FileName), path)

        ' Any other option leaves the path at the Benchmarks\Extraction folder.
        Select Case m_currectBenchmarkOption
            Case clsBenchmarkCommon.BenchmarkType.ExtractionOnlySelectedClass
                path = System.IO.Path.Combine(path, "SelectedClassOnly")
            Case clsBenchmarkCommon.BenchmarkType.ExtractionClassAndSubclasses
                path = System.IO.Path.Combine(path, "ClassAndSubclasses")
            Case clsBenchmarkCommon.BenchmarkType.ExtractionAllClasses
                path = System.IO.Path.Combine(path, "AllClasses")
        End Select

    End Sub


    'cached serializer for the extraction benchmark
    Private Shared m_SerializerCached As XmlSerializer = Nothing
    ''' <summary>
    ''' Created once and shared by all instances. XmlSerializer reuses its generated code only for
    ''' the constructor that takes a type alone, and this overload with an XmlRootAttribute would
    ''' generate it again on each construction. The "Benchmark" root name must stay as it is for
    ''' files saved earlier to load.
    ''' </summary>
    Private Function GetSerializer() As XmlSerializer
        If IsNothing(m_SerializerCached) Then
            m_SerializerCached = New XmlSerializer(GetType(clsBenchmarkExtraction), New XmlRootAttribute("Benchmark"))
        End If

        Return m_SerializerCached
    End Function

    ''' <summary>
    ''' Performs a loading of an extraction benchmark
    ''' </summary>
    ''' <param name="fileName"></param>
    ''' <remarks></remarks>
    Sub LoadXML(ByVal fileName As String)
        ' Reads the whole file into a temporary instance and copies the persisted members over
        ' only after that succeeds, so a failing file leaves this instance unchanged. The stream
        ' is closed in Finally either way.
        Dim xmlStream As System.IO.FileStream
        Dim tempBenchmark As clsBenchmarkExtraction

        Try
            xmlStream = New System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
        Catch ex As Exception
            Throw ex
        End Try

        Try
            tempBenchmark = New clsBenchmarkExtraction
            tempBenchmark = CType(GetSerializer.Deserialize(xmlStream), Galtarix.ProjectBuilder.clsBenchmarkExtraction)

        Catch ex As Exception
            Throw ex
        Finally
            xmlStream.Close()
        End Try

        CreatedDate = tempBenchmark.CreatedDate
        Name = tempBenchmark.Name
        Comment = tempBenchmark.Comment
        IsMaster = tempBenchmark.IsMaster

        ' The loaded lists replace any documents and summaries already held instead of being
        ' merged. Sort modes, project and selected class keep their current values.
        BenchmarkDocuments = tempBenchmark.BenchmarkDocuments
        BenchmarkSummaries = tempBenchmark.BenchmarkSummaries

    End Sub

    ''' <summary>
    ''' Performs a saving of given extraction benchmark
    ''' </summary>
    ''' <param name="fileName"></param>
    ''' <remarks></remarks>
    Sub SaveXML(ByVal fileName As String)
        ' Creates or overwrites the file as indented UTF-8 with the root from GetSerializer. The
        ' writer is closed in Finally, so the file handle is released even when serialization
        ' fails partway and leaves a partial file.
        Dim xmlWriter As Xml.XmlTextWriter

        Try
            xmlWriter = New Xml.XmlTextWriter(fileName, System.Text.Encoding.UTF8)
            xmlWriter.Formatting = Xml.Formatting.Indented 'just for better human readability
        Catch ex As Exception
            Throw ex
        End Try

        Try
            GetSerializer.Serialize(xmlWriter, Me)
        Catch ex As Exception
            Throw ex
        Finally
            xmlWriter.Close()
        End Try
    End Sub

End Class
