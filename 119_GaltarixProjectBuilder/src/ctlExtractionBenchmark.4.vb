' Fills and manages a user control that runs an extraction benchmark over the documents of a
' folder against a project's classes and shows the results in two Infragistics grids, a summary
' grid and a per-document fields grid. Init stores the folder, project, parent form and benchmark
' mode, then ResetForm builds a fresh clsBenchmarkExtraction from those fields and binds its
' summaries and documents to the grids. Start resets and then runs StartBenchmark, which checks
' its preconditions, locks the parent form and grid editing while the benchmark runs, and restores
' them afterwards. When the fields grid lays out, InitFieldsGrid adds six fixed leading columns
' once per binding, and InitFieldsRow fills each row with file, class, rate percentages and
' colour-coded field cells.
Imports Infragistics.Win
Imports Infragistics.Shared
Imports Infragistics.Win.UltraWinGrid
Imports System.Drawing.Printing
Imports System.IO
Imports System.Runtime.InteropServices
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Cascade.ImageClassifier


Partial Public Class ctlExtractionBenchmark
    Inherits System.Windows.Forms.UserControl

    Public Sub Init(ByVal xfolder As Galtarix.Cascade.XDoc.CscXFolder, ByVal Project As Galtarix.Cascade.Project.CscProject, _
                    ByVal ParentForm As IDisable, ByVal benchamrkOption As clsBenchmarkCommon.BenchmarkType, _
                    ByVal SelectedClass As Galtarix.Cascade.Project.CscClass, ByVal projectType As Galtarix.TransConf.Repository.Interface.ProjectType)
        ' Every field must be assigned before ResetForm, because ResetForm builds the benchmark
        ' object from the mode, project and project type held in these fields.
        _projectType = projectType

        m_cscXfolder = xfolder
        m_Project = Project
        m_ParentForm = ParentForm
        m_currectBenchmarkOption = benchamrkOption

        ' The title follows the benchmark mode; a mode outside these three leaves Me.Text as it
        ' was.
        If m_currectBenchmarkOption = clsBenchmarkCommon.BenchmarkType.ExtractionOnlySelectedClass Then
            Me.Text = ctlExtractionBenchmark_lng.DialogTitleOnlySelectedClass
        ElseIf m_currectBenchmarkOption = clsBenchmarkCommon.BenchmarkType.ExtractionClassAndSubclasses Then
            Me.Text = ctlExtractionBenchmark_lng.DialogTitleSelClassAndSubClasses
        ElseIf m_currectBenchmarkOption = clsBenchmarkCommon.BenchmarkType.ExtractionAllClasses Then
            Me.Text = ctlExtractionBenchmark_lng.DialogTitleAllClasses
        End If

        ' Resetting here clears the result grids, and selecting the first tab puts the control on
        ' the classes view that StartBenchmark checks when it enables export and save.
        ResetForm(SelectedClass)
        utcBenchmark.SelectedTab = utcBenchmark.Tabs(0)
    End Sub

    Public Sub Init(ByVal xfolder As Galtarix.Cascade.XDoc.CscXFolder, ByVal Project As Galtarix.Cascade.Project.CscProject, _
                    ByVal ParentForm As IDisable, ByVal benchamrkOption As clsBenchmarkCommon.BenchmarkType, _
                    ByVal SelectedClass As Galtarix.Cascade.Project.CscClass)
        ' Passes Nothing as the project type, so the benchmark object and later resets are built
        ' without one.
        Init(xfolder, Project, ParentForm, benchamrkOption, SelectedClass, Nothing)
    End Sub

    Public Sub Start(ByVal SelectedClass As Galtarix.Cascade.Project.CscClass)
        ' Each run starts from a new benchmark object, so results from an earlier run are not
        ' mixed into this one.
        ResetForm(SelectedClass)
        StartBenchmark()
    End Sub

    ''' <summary>
    ''' Visible when true; setting it moves the start, save and export buttons to make room for the
    ''' close button or to take its place.
    ''' </summary>
    Public Property AllowClose() As Boolean
        Get
            Return btnClose.Visible
        End Get
        Set(ByVal value As Boolean)
            ' Buttons move only when the value actually changes, so setting the same value twice
            ' cannot shift them twice. For example, with btnClose.Width = 75 each button moves 81
            ' pixels left when the close button is shown and 81 pixels right when it is hidden.
            If Not value = btnClose.Visible Then
                If value Then
                    btnStart.Left -= (btnClose.Width + 6)
                    btnSave.Left -= (btnClose.Width + 6)
                    btnExport.Left -= (btnClose.Width + 6)
                Else
                    btnStart.Left += (btnClose.Width + 6)
                    btnSave.Left += (btnClose.Width + 6)
                    btnExport.Left += (btnClose.Width + 6)
                End If
                btnClose.Visible = value
            End If
        End Set
    End Property

    Private Sub StartBenchmark()
        ' Three guards run before anything is locked: the project needs classes, the folder needs
        ' documents, and every mode except all-classes needs a selected class. Each guard shows an
        ' error box and returns with the UI unchanged.
        If m_Project.ClassCount = 0 Then

            MessageBox.Show(ctlExtractionBenchmark_lng.MESSAGE_NoClasses, m_IOEM.MsgBoxTitle, _
                                 MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If (m_cscXfolder.GetTotalDocumentCount() = 0) Then

            MessageBox.Show(ctlExtractionBenchmark_lng.MESSAGE_NoDocuments, m_IOEM.MsgBoxTitle, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If (m_currectBenchmarkOption <> clsBenchmarkCommon.BenchmarkType.ExtractionAllClasses) And (m_SelectedClass Is Nothing) Then
            MessageBox.Show(ctlExtractionBenchmark_lng.MESSAGE_ChooseClassForExtractionBenchmark, m_IOEM.MsgBoxTitle, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' While the benchmark runs, starting again, the second tab, the parent form and editing of
        ' the summary grid's first column are all blocked. They are released in the same places
        ' after the run.
        btnStart.Enabled = False

        utcBenchmark.Tabs(1).Enabled = False

        m_ParentForm.Disable()

        GridSum.DisplayLayout.Bands(0).Columns(0).CellActivation = Activation.NoEdit
        GridSum.DisplayLayout.Bands(0).Columns(0).Header.Enabled = False

        m_IsBenchmarkRunning = True
        ' The flag is raised only for the duration of the call, so other handlers can tell that a
        ' run is in progress. The returned integer is shown below as the elapsed time.
        Dim clockTicks As Integer = PerformBenchmark()
        m_IsBenchmarkRunning = False

        ' The status text prefix is written only for a run that was not cancelled. A cancelled run
        ' appends just the elapsed time to whatever the label already held.
        If Not ClsBenchmarkExt.CancelPerformBenchmark Then
            lbl_ElapsedTime.Text = _statusText & " - "
        End If

        lbl_ElapsedTime.Text &= String.Format(ctlExtractionBenchmark_lng.ElapsedTime, clockTicks.ToString)

        ' if user has selected the classes tab, enable the export button
        If utcBenchmark.Tabs(0).Selected Then
            ' Save and export stay disabled after a cancelled run or when the classes tab is not
            ' selected, because ResetForm disabled them and nothing else here turns them back on.
            If Not m_clsBenchmarkExt.CancelPerformBenchmark Then
                btnExport.Enabled = True
                btnSave.Enabled = True
            End If
        End If

        utcBenchmark.Tabs(1).Enabled = True
        btnStart.Enabled = True

        m_ParentForm.Enable()

        GridSum.DisplayLayout.Bands(0).Columns(0).CellActivation = Activation.AllowEdit
        GridSum.DisplayLayout.Bands(0).Columns(0).Header.Enabled = True

        ' Focus goes back to the start button so that a new run can be launched straight from the
        ' keyboard.
        btnStart.Focus()
    End Sub

    Public Sub ResetForm()
        ' The mode is forced to all classes because this overload passes no class, and every other
        ' mode would be rejected by the selected-class check in StartBenchmark.
        m_currectBenchmarkOption = clsBenchmarkCommon.BenchmarkType.ExtractionAllClasses
        ResetForm(Nothing)
    End Sub

    Private Sub ResetForm(ByVal SelectedClass As Galtarix.Cascade.Project.CscClass)
        m_SelectedClass = SelectedClass

        btnExport.Enabled = False
        btnSave.Enabled = False

        ' With no selected class the benchmark object gets an empty class name rather than
        ' Nothing.
        Dim strClassToBenchmark As String = String.Empty

        utcBenchmark.Tabs(0).Selected = True

        If Not m_SelectedClass Is Nothing Then
            strClassToBenchmark = m_SelectedClass.Name
        End If

        ' A new benchmark object replaces the old one on each reset, so results, cancel state and
        ' sort mode start fresh. The save path is also handed to a new common benchmark object.
        m_clsBenchmarkExt = New clsBenchmarkExtraction(m_currectBenchmarkOption, m_Project, strClassToBenchmark, _projectType)
        m_clsBenchmarkExt.SetBenchmarksPath(m_benchmarksSavePath)

        m_commonBenchmarkClass = New clsBenchmarkCommon(m_benchmarksSavePath)

        grpSummary.Text = ctlExtractionBenchmark_lng.SortedByDefault

        ' The details caption reflects the sort mode the new benchmark object reports. A mode
        ' other than status or text leaves the previous caption in place.
        If m_clsBenchmarkExt.CurrentSortFieldsMode = clsBenchmarkExtraction.SortFieldsMode.STATUS Then
            grpDetails.Text = ctlExtractionBenchmark_lng.DetailsSortByStatusMode
        ElseIf m_clsBenchmarkExt.CurrentSortFieldsMode = clsBenchmarkExtraction.SortFieldsMode.TEXT Then
            grpDetails.Text = ctlExtractionBenchmark_lng.DetailsSortByTextMode
        End If

        ' Both grids are rebound to the new object's lists, and a grid left with no rows is
        ' disabled.
        GridSumDataSource = m_clsBenchmarkExt.BenchmarkSummaries
        GridFieldsDataSource = m_clsBenchmarkExt.BenchmarkDocuments

        If (GridSum.Rows.Count = 0) Then
            GridSum.Enabled = False
        End If

        If (GridFields.Rows.Count = 0) Then
            GridFields.Enabled = False
        End If

        ' The sort indicator on the first fields column marks the file-name column as sorted
        ' ascending.
        GridFields.DisplayLayout.Bands(0).Columns(0).SortIndicator = SortIndicator.Ascending

        ' To reduce the comparison time cost...we need to set this property to null...
        GridSumCompDataSource = Nothing
        GridFieldsCompDataSource = Nothing

        ' The status text and elapsed-time label are cleared so that StartBenchmark builds them
        ' again from nothing.
        _statusText = String.Empty
        lbl_ElapsedTime.Text = String.Empty

    End Sub

    Private WriteOnly Property GridFieldsDataSource() As Object
        Set(ByVal value As Object)
            ' Clearing the flag lets InitFieldsGrid add its fixed columns again on the layout
            ' event that the rebinding raises. Setting the source to Nothing first forces a full
            ' rebind even when the same list object is passed again.
            m_bInitializedFieldsGrid = False
            GridFields.SuspendLayout()

            GridFields.DataSource = Nothing
            GridFields.DataSource = value

            GridFields.DataBind()
            GridFields.ResumeLayout()
        End Set
    End Property

    Private Sub InitFieldsGrid(ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs)
        ' The flag makes the column setup run once per binding. Without it, every layout event
        ' would append another set of six columns.
        If Not m_bInitializedFieldsGrid Then
            e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.CellClickAction = CellClickAction.RowSelect
            e.Layout.Override.WrapHeaderText = DefaultableBoolean.True
            ' The grid is read-only with whole-row clicks and no selection of rows, cells or
            ' columns. Fixed headers keep the leading columns in view while the field columns
            ' scroll.
            e.Layout.AutoFitStyle = AutoFitStyle.None
            e.Layout.UseFixedHeaders = True
            e.Layout.Bands(0).Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button

            e.Layout.Override.SelectTypeCol = SelectType.None
            e.Layout.Override.SelectTypeRow = SelectType.None
            e.Layout.Override.SelectTypeCell = SelectType.None

            e.Layout.Override.TipStyleCell = TipStyle.Hide
            e.Layout.Override.TipStyleHeader = TipStyle.Hide

            ' To quit the border from the grid column headers
            e.Layout.Appearance.BorderColor = Color.Black
            e.Layout.Appearance.BorderColor2 = Color.Black
            e.Layout.Appearance.BorderColor3DBase = Color.Black

            ' To eliminate the bookmarks icon by the row selector
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement

            Dim col As UltraGridColumn

            ' Columns are added in a set order that InitFieldsRow, InitFieldsGridHeaderColors and
            ' SetFieldsColumnSeparators all depend on by index: 0 file name, 1 class, then four
            ' rate columns at 2 to 5.
            col = e.Layout.Bands(0).Columns.Add
            col.Key = FILE_NAME_COLUMN_KEY
            col.Header.Caption = ctlExtractionBenchmark_lng.Filename
            col.Header.ToolTipText = ctlExtractionBenchmark_lng.FilenameToolTip
            col.Header.Appearance.TextTrimming = TextTrimming.EllipsisCharacter
            col.Width = 80
            col.DataType = GetType(String)
            col.Header.Fixed = True

            col = e.Layout.Bands(0).Columns.Add
            col.Key = BENCHMARK_CLASS_COLUMN_KEY
            col.Header.Caption = ctlExtractionBenchmark_lng.BenchmarkClass
            col.Header.Appearance.TextTrimming = TextTrimming.EllipsisCharacter
            col.Width = 80
            col.DataType = GetType(String)
            col.Header.Fixed = True
            col.Header.ToolTipText = ctlExtractionBenchmark_lng.ClassToolTip

            ' The class column is hidden when only the selected class is benchmarked.
            If m_currectBenchmarkOption = clsBenchmarkCommon.BenchmarkType.ExtractionOnlySelectedClass Then
                col.Hidden = True
            End If

            col = e.Layout.Bands(0).Columns.Add
            col.Key = A_COLUMN_KEY
            col.Header.Caption = ctlExtractionBenchmark.SummaryRow.A.ToString
            col.Header.Appearance.TextTrimming = TextTrimming.EllipsisCharacter
            col.Width = 55
            col.DataType = GetType(String)
            col.Header.Fixed = True
            col.Header.ToolTipText = ctlExtractionBenchmark_lng.TruePositivesPerDocTooltip
            ' The rate columns hold formatted percentage text, so each gets a custom sort comparer
            ' instead of plain string ordering.
            col.SortComparer = New clsBenchmarkExtraction.CustomComparerBySingleValue

            col = e.Layout.Bands(0).Columns.Add
            col.Key = B_COLUMN_KEY
            col.Header.Caption = ctlExtractionBenchmark.SummaryRow.B.ToString
            col.Header.Appearance.TextTrimming = TextTrimming.EllipsisCharacter
            col.Width = 55
            col.DataType = GetType(String)
            col.Header.Fixed = True
            col.Header.ToolTipText = ctlExtractionBenchmark_lng.TrueNegativesPerDocTooltip
            col.SortComparer = New clsBenchmarkExtraction.CustomComparerBySingleValue

            col = e.Layout.Bands(0).Columns.Add
            col.Key = C_COLUMN_KEY
            col.Header.Caption = ctlExtractionBenchmark.SummaryRow.C.ToString
            col.Header.Appearance.TextTrimming = TextTrimming.EllipsisCharacter
            col.Width = 55
            col.DataType = GetType(String)
            col.Header.Fixed = True
            col.Header.ToolTipText = ctlExtractionBenchmark_lng.FalseNegativesPerDocTooltip
            col.SortComparer = New clsBenchmarkExtraction.CustomComparerBySingleValue

            col = e.Layout.Bands(0).Columns.Add
            col.Key = D_COLUMN_KEY
            col.Header.Caption = ctlExtractionBenchmark.SummaryRow.D.ToString
            col.Header.Appearance.TextTrimming = TextTrimming.EllipsisCharacter
            col.Width = 55
            col.DataType = GetType(String)
            col.Header.Fixed = True
            col.Header.ToolTipText = ctlExtractionBenchmark_lng.FalsePositivesPerDocTooltip
            col.SortComparer = New clsBenchmarkExtraction.CustomComparerBySingleValue

            SetGridRowSelectorButton(GridFields)
            SetFieldsColumnSeparators(GridFields)

            m_bInitializedFieldsGrid = True
        End If
    End Sub

    Private Sub InitFieldsGridHeaderColors(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs)
        If sender Is GridFields Then
            ' The rate headers use the same colours as the field cells in InitFieldsRow: green for
            ' true positives (column 2), sky blue for true negatives, yellow for false negatives
            ' and red for false positives.
            e.Layout.Bands(0).Columns(2).Header.Appearance.ForeColor = Color.Black
            e.Layout.Bands(0).Columns(2).Header.Appearance.BackColor = m_LightGreen

            e.Layout.Bands(0).Columns(3).Header.Appearance.ForeColor = Color.Black
            e.Layout.Bands(0).Columns(3).Header.Appearance.BackColor = m_LightSkyBlue

            e.Layout.Bands(0).Columns(4).Header.Appearance.ForeColor = Color.Black
            e.Layout.Bands(0).Columns(4).Header.Appearance.BackColor = m_LightYellow

            e.Layout.Bands(0).Columns(5).Header.Appearance.ForeColor = Color.Black
            e.Layout.Bands(0).Columns(5).Header.Appearance.BackColor = m_LightRed
        End If
    End Sub

    Private Sub SetGridRowSelectorButton(ByVal grid As UltraGrid)
        ' The same creation filter instance is reused and given the sort image each time a grid is
        ' set up.
        Me.m_gridFieldsRowSelectorHeaderButton.BackgroundImage = My.Resources.SortData
        grid.CreationFilter = m_gridFieldsRowSelectorHeaderButton
    End Sub

    Private Sub SetFieldsColumnSeparators(ByVal grid As UltraGrid)
        Dim separatorFilter As New clsBenchmarkExtraction.GridColumnSeparator
        ' Separators are drawn after each of the six fixed leading columns, dividing them from one
        ' another and from the field columns.
        separatorFilter.AddSeparatorToSpecificColumn(0)
        separatorFilter.AddSeparatorToSpecificColumn(1)
        separatorFilter.AddSeparatorToSpecificColumn(2)
        separatorFilter.AddSeparatorToSpecificColumn(3)
        separatorFilter.AddSeparatorToSpecificColumn(4)
        separatorFilter.AddSeparatorToSpecificColumn(5)

        grid.DrawFilter = separatorFilter
    End Sub

    Private Sub InitFieldsRow(ByVal e As InitializeRowEventArgs)
        ' Rows with no bound object are skipped, and so is every row while m_addingColumns is set.
        If e.Row.ListObject Is Nothing Then
            Exit Sub
        End If

        If m_addingColumns Then
            Exit Sub
        End If

        Dim benchmarkDoc As clsBenchmarkExtraction.BenchmarkDocument = _
                 TryCast(e.Row.ListObject, clsBenchmarkExtraction.BenchmarkDocument)

        Dim strToolTipField As String = String.Empty
        Dim strEXF As String = String.Empty
        Dim strOrigTextField As String = String.Empty
        Dim strExtractedConfidence As String = String.Empty
        Dim strLocatorThreshold As String = String.Empty

        Dim safeExtractedText As String = String.Empty
        Dim safeOriginalText As String = String.Empty
        Dim strCellToolTip As String = String.Empty

        ' The cell shows only the file name, while the tooltip keeps the full path. For example, a
        ' document named folder\invoice.tif shows invoice.tif.
        Dim fi As FileInfo = New FileInfo(benchmarkDoc.Name)

        e.Row.Cells(0).Value = fi.Name
        e.Row.Cells(0).ToolTipText = benchmarkDoc.Name
        e.Row.Cells(1).Value = benchmarkDoc.className
        e.Row.Cells(1).ToolTipText = benchmarkDoc.className
        ' Value holds text such as 0.875 formatted as 87.50%, while Tag keeps the raw number
        ' behind it.
        e.Row.Cells(2).Value = benchmarkDoc.TruePositives.ToString("0.00%")
        e.Row.Cells(2).Tag = benchmarkDoc.TruePositives
        e.Row.Cells(3).Value = benchmarkDoc.TrueNegatives.ToString("0.00%")
        e.Row.Cells(3).Tag = benchmarkDoc.TrueNegatives
        e.Row.Cells(4).Value = benchmarkDoc.FalseNegatives.ToString("0.00%")
        e.Row.Cells(4).Tag = benchmarkDoc.FalseNegatives
        e.Row.Cells(5).Value = benchmarkDoc.FalsePositives.ToString("0.00%")
        e.Row.Cells(5).Tag = benchmarkDoc.FalsePositives

        Dim dDocField As clsBenchmarkExtraction.BenchmarkDocument.DocumentField

        For Each dDocField In benchmarkDoc.DocumentFields
            Dim valList As Infragistics.Win.ValueList
            valList = New Infragistics.Win.ValueList

            ' Blank or whitespace-only parts are shown as -/- so that the cell and its tooltip
            ' never show an empty value.
            If dDocField.ExtractedText.Trim.Length > 0 Then
                strEXF = dDocField.ExtractedText
            Else
                strEXF = "-/-"
            End If

            If dDocField.OriginalText.Trim.Length > 0 Then
                strOrigTextField = dDocField.OriginalText
            Else
                strOrigTextField = "-/-"
            End If

            If dDocField.ExtractedConfidence.Trim.Length > 0 Then
                strExtractedConfidence = dDocField.ExtractedConfidence
            Else
                strExtractedConfidence = "-/-"
            End If

            If dDocField.LocatorThreshold.Trim.Length > 0 Then
                strLocatorThreshold = dDocField.LocatorThreshold
            Else
                strLocatorThreshold = "-/-"
            End If

            ' The comparison uses the raw texts, not the -/- placeholders. When they differ, the
            ' cell shows the extracted text followed by the original in grey brackets, for example
            ' 12 then [13]; both texts are HTML-encoded first so their characters display as text.
            If dDocField.ExtractedText.Equals(dDocField.OriginalText) = False Then
                ' String is modified
                safeExtractedText = clsBenchmarkExtraction.HTMLEncodeSpecialChars(strEXF)
                safeOriginalText = clsBenchmarkExtraction.HTMLEncodeSpecialChars(strOrigTextField)

                ' MIDN-1424
                strToolTipField = safeExtractedText & "<font color=""DimGray"">" & " &nbsp; " & "<b>[" & "</b>" & safeOriginalText & "<b>]" & "</b></font>"
            Else
                strToolTipField = strEXF
            End If

            e.Row.Cells(dDocField.Name).Value = strToolTipField
            ' Tag stores the result type as a number alongside the display text of the cell.
            e.Row.Cells(dDocField.Name).Tag = CDbl(dDocField.ResType)

            strCellToolTip = String.Format(ctlExtractionBenchmark_lng.CellToolTip, Environment.NewLine, strEXF, strOrigTextField, strExtractedConfidence, strLocatorThreshold)
            ' For a missing field the tooltip starts with the missing-field message, then a blank
            ' line, then the usual details.
            If dDocField.ResType = clsBenchmarkExtraction.ResultType.ResultMissing Then
                strCellToolTip = ctlExtractionBenchmark_lng.FieldIsMissingInTheDocument _
                        & Environment.NewLine & Environment.NewLine & strCellToolTip
            End If

            e.Row.Cells(dDocField.Name).ToolTipText = strCellToolTip

            ' The back colour matches the header colours of the rate columns; missing fields keep
            ' the default colour.
            Select Case dDocField.ResType
                Case clsBenchmarkExtraction.ResultType.ResultTruePositives
                    e.Row.Cells(dDocField.Name).Appearance.BackColor = m_LightGreen
                Case clsBenchmarkExtraction.ResultType.ResultTrueNegatives
                    e.Row.Cells(dDocField.Name).Appearance.BackColor = m_LightSkyBlue
                Case clsBenchmarkExtraction.ResultType.ResultFalseNegatives
                    e.Row.Cells(dDocField.Name).Appearance.BackColor = m_LightYellow
                Case clsBenchmarkExtraction.ResultType.ResultFalsePositives
                    e.Row.Cells(dDocField.Name).Appearance.BackColor = m_LightRed
                Case clsBenchmarkExtraction.ResultType.ResultMissing
            End Select
        Next
    End Sub

End Class
