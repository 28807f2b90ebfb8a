Imports System.Collections.Generic
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Galtarix.Shared
Imports System.Reflection


Partial Public Class ctlExtractionBenchmark
    Inherits UserControl

#Region " Protected Members"

#Region "GridFields Management"

    ''' <summary>
    ''' Adds a column to the GridFields grid, if not already in grid
    ''' Applies a specific style to this column
    ''' </summary>
    ''' <param name="columnName">Name of the column to add</param>
    Private Sub AddGridFieldsColumn(ByVal columnName As String)
        ' Add the field column to GridFields if it's not yet there
        Dim col As UltraGridColumn = AddGridColumn(GridFields, columnName)
        If col IsNot Nothing Then
            col.Header.ToolTipText = ctlExtractionBenchmark_lng.HeaderToolTip
            ' Apply to all added columns a specific style
            col.CellDisplayStyle = Infragistics.Win.UltraWinGrid.CellDisplayStyle.FormattedText
            ' set text formatting (mainly to render fields devided into rectangle rows)
            col.EditorComponent = FormatFieldCellsEditor
        End If
    End Sub

    ''' <summary>
    ''' Switches grid sort mode (by Status to / from by Text) and sorts the grid
    ''' </summary>
    ''' <param name="sender">Object that triggered event</param>
    Private Sub SwitchFieldsGridSortMode(ByVal sender As Object)

        ' DirectCast throws if the sender is not an UltraGrid. Any grid other than GridFields is
        ' ignored.
        If DirectCast(sender, UltraGrid) Is GridFields Then

            If m_clsBenchmarkExt.CurrentSortFieldsMode = clsBenchmarkExtraction.SortFieldsMode.STATUS Then ' switch to sort by text

                m_clsBenchmarkExt.CurrentSortFieldsMode = clsBenchmarkExtraction.SortFieldsMode.TEXT
                Me.grpDetails.Text = ctlExtractionBenchmark_lng.DetailsSortByTextMode

            ElseIf m_clsBenchmarkExt.CurrentSortFieldsMode = clsBenchmarkExtraction.SortFieldsMode.TEXT Then ' switch to sort by status

                m_clsBenchmarkExt.CurrentSortFieldsMode = clsBenchmarkExtraction.SortFieldsMode.STATUS
                Me.grpDetails.Text = ctlExtractionBenchmark_lng.DetailsSortByStatusMode

            End If

            ' When no column is sorted, a mode switch only changes the stored mode and the group
            ' title. The new mode takes effect the next time a field column is sorted.
            If DirectCast(sender, UltraGrid).DisplayLayout.Bands(0).SortedColumns.Count > 0 Then

                'apply custom sort comparer on single selected column
                ApplyColumnCustomComparer(DirectCast(sender, UltraGrid), DirectCast(sender, UltraGrid).DisplayLayout.Bands(0).SortedColumns(0))

                'refresh sorting
                RefreshSorting(DirectCast(sender, UltraGrid))

            End If

        End If

    End Sub

    Private Sub ApplyColumnCustomComparer(ByVal grid As UltraGrid, ByVal sortedColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn)

        Dim gridFieldsSortedColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn = Nothing

        ' Visible positions 0 to 5 are the six fixed leading columns (file name, benchmark class,
        ' and A to D, as in CancelSwapFixedColumn). Only field columns after them get a custom
        ' comparer; sorting on a leading column is left to the grid's default comparison.
        If sortedColumn.Header.VisiblePosition <> 0 AndAlso sortedColumn.Header.VisiblePosition <> 1 AndAlso
             sortedColumn.Header.VisiblePosition <> 2 AndAlso sortedColumn.Header.VisiblePosition <> 3 AndAlso
             sortedColumn.Header.VisiblePosition <> 4 AndAlso sortedColumn.Header.VisiblePosition <> 5 Then

            gridFieldsSortedColumn = sortedColumn

            If m_clsBenchmarkExt.CurrentSortFieldsMode = clsBenchmarkExtraction.SortFieldsMode.STATUS Then

                ' The comparer is created only when none is set, so repeated switches to STATUS
                ' don't replace it. Switching to TEXT clears it, so the next switch back to STATUS
                ' creates a fresh one.
                If gridFieldsSortedColumn.SortComparer Is Nothing Then
                    gridFieldsSortedColumn.SortComparer = New clsBenchmarkExtraction.CustomComparerBySingleValue()
                    sortedColumn.SortComparer = New clsBenchmarkExtraction.CustomComparerBySingleValue()
                End If

            ElseIf m_clsBenchmarkExt.CurrentSortFieldsMode = clsBenchmarkExtraction.SortFieldsMode.TEXT Then

                ' With no SortComparer, the grid falls back to its own comparison of the cell
                ' values, which gives the sort by text.
                gridFieldsSortedColumn.SortComparer = Nothing
                sortedColumn.SortComparer = Nothing

            End If

        End If

    End Sub

    Private Sub RefreshSorting(ByVal grid As UltraGrid)

        ' Same exclusion of the six leading columns as ApplyColumnCustomComparer: only a sorted
        ' field column is re-sorted after a mode switch.
        If grid.DisplayLayout.Bands(0).SortedColumns.Count > 0 AndAlso
            grid.DisplayLayout.Bands(0).SortedColumns(0).Header.VisiblePosition <> 0 AndAlso
            grid.DisplayLayout.Bands(0).SortedColumns(0).Header.VisiblePosition <> 1 AndAlso
            grid.DisplayLayout.Bands(0).SortedColumns(0).Header.VisiblePosition <> 2 AndAlso
            grid.DisplayLayout.Bands(0).SortedColumns(0).Header.VisiblePosition <> 3 AndAlso
            grid.DisplayLayout.Bands(0).SortedColumns(0).Header.VisiblePosition <> 4 AndAlso
            grid.DisplayLayout.Bands(0).SortedColumns(0).Header.VisiblePosition <> 5 Then

            ' Re-sorting is forced here because replacing the SortComparer alone leaves the
            ' existing row order in place.
            grid.DisplayLayout.Bands(0).SortedColumns.RefreshSort(True)
            grid.Refresh()

        End If

    End Sub

    ''' <summary>
    ''' Fills fields grid cell tooltip according to its value
    ''' Fills salutations grid cell tooltip according to its value
    ''' </summary>
    ''' <param name="sender">Object that triggered event</param>
    ''' <param name="currentCell">Current cell</param>
    Private Sub FillFieldsEmptyCellTooltip(ByVal sender As Object, ByRef currentCell As UltraGridCell)

        Dim columnName As String = String.Empty
        Dim rowName As String = String.Empty

        If DirectCast(sender, UltraGrid).Equals(GridFields) Then

            ' In GridFields, a value of Nothing marks a field the benchmark class lacks. DBNull
            ' does not match here; it is the marker used by gridFieldsComp below.
            If currentCell IsNot Nothing AndAlso currentCell.Value Is Nothing Then

                columnName = DirectCast(sender, UltraGrid).Rows(currentCell.Row.Index).Cells(currentCell.Column.Index).Column.Header.Caption
                ' need to retrieve corresponding row name (as row name may be shifted)
                rowName = DirectCast(sender, UltraGrid).Rows(currentCell.Row.Index).Cells(1).Text
                ' set the cell tooltip to advise ABBYY Class does not have the field
                currentCell.ToolTipText = String.Format(ctlExtractionBenchmark_lng.ClassDoesNotHaveFieldTooltip, columnName, rowName)

            End If


        End If

        If DirectCast(sender, UltraGrid).Equals(Me.gridFieldsComp) Then

            ' The comparison grid marks a missing field with DBNull, not Nothing.
            If currentCell IsNot Nothing AndAlso currentCell.Value Is DBNull.Value Then

                currentCell.ToolTipText = ctlExtractionBenchmark_lng.CompareFieldNotExist

            End If


        End If

    End Sub

#End Region

#Region "Viewer Management"
    ''' <summary>
    ''' Raise the document selected Event
    ''' </summary>
    Private Sub SelectTestDocument()

        ' Both values come from the active row of GridFields. When there is no active row, or it
        ' is not bound to a BenchmarkDocument, both are 0. Handlers cannot tell that apart from a
        ' document whose index or ID really is 0.
        RaiseEvent DocumentSelected(GetSelectedDocIndex(), GetSelectedDocID())

    End Sub

    ''' <summary>
    ''' Raise the display document Event
    ''' </summary>
    Private Sub DisplayDocInViewer()
        ' Uses the same active-row lookup as SelectTestDocument, with the same 0 fallback.
        RaiseEvent DisplayDocumentViewer(GetSelectedDocIndex(), GetSelectedDocID())
    End Sub

    ''' <summary>
    ''' Returns the index of the selected document in the test grid
    ''' </summary>
    ''' <returns>index of selected document</returns>
    Private Function GetSelectedDocIndex() As Integer
        ' 0 is returned when nothing usable is selected.
        Dim nSelectedDoc As Integer = 0

        If GridFields.ActiveRow IsNot Nothing Then

            Dim Doc As clsBenchmarkExtraction.BenchmarkDocument = TryCast(GridFields.ActiveRow.ListObject, clsBenchmarkExtraction.BenchmarkDocument)

            If Doc IsNot Nothing Then
                nSelectedDoc = Doc.DocIndex
            End If

        End If


        Return nSelectedDoc
    End Function

    ''' <summary>
    ''' Returns the ID of the selected document in the test grid
    ''' </summary>
    ''' <returns>ID of selected document</returns>
    Private Function GetSelectedDocID() As Integer
        Dim nSelectedDoc As Integer = 0

        If GridFields.ActiveRow IsNot Nothing Then

            Dim Doc As clsBenchmarkExtraction.BenchmarkDocument = TryCast(GridFields.ActiveRow.ListObject, clsBenchmarkExtraction.BenchmarkDocument)

            If Doc IsNot Nothing Then
                nSelectedDoc = Doc.DocID
            End If

        End If

        Return nSelectedDoc
    End Function

#End Region

    ''' <summary>
    ''' Cancels columns re-ordering (so that the fixed leading columns cannot be swapped)
    ''' </summary>
    ''' <param name="e">Original event arguments</param>
    Private Sub CancelSwapFixedColumn(ByVal e As BeforeColPosChangedEventArgs)
        ' stop if any fixed leading column is moved out of its position
        If DirectCast(e.ColumnHeaders(0), HeaderBase).Column.Key = FILE_NAME_COLUMN_KEY AndAlso e.ColumnHeaders(0).VisiblePosition <> 0 Or _
            DirectCast(e.ColumnHeaders(0), HeaderBase).Column.Key = BENCHMARK_CLASS_COLUMN_KEY AndAlso e.ColumnHeaders(0).VisiblePosition <> 1 Or _
            DirectCast(e.ColumnHeaders(0), HeaderBase).Column.Key = A_COLUMN_KEY AndAlso e.ColumnHeaders(0).VisiblePosition <> 2 Or _
            DirectCast(e.ColumnHeaders(0), HeaderBase).Column.Key = B_COLUMN_KEY AndAlso e.ColumnHeaders(0).VisiblePosition <> 3 Or _
            DirectCast(e.ColumnHeaders(0), HeaderBase).Column.Key = C_COLUMN_KEY AndAlso e.ColumnHeaders(0).VisiblePosition <> 4 Or _
            DirectCast(e.ColumnHeaders(0), HeaderBase).Column.Key = D_COLUMN_KEY AndAlso e.ColumnHeaders(0).VisiblePosition <> 5 Then
            ' AndAlso binds tighter than Or, so each key/position pair is tested on its own. The
            ' move is cancelled when any of the six leading columns would leave its own position.
            ' Only the first header of the moved set is checked.
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Handles row selector header button at grid FieldsGrid
    ''' </summary>
    ''' <param name="sender">Object that triggered the event</param>
    ''' <param name="e">Original event arguments</param>
    Private Sub GridFieldsRowSelectorHeaderButtonClicked(ByVal sender As Object, ByVal e As EventArgs) Handles m_gridFieldsRowSelectorHeaderButton.RowSelectorHeaderButtonClicked

        ' The row selector header button toggles the detail grid between sort by status and sort
        ' by text.
        SwitchFieldsGridSortMode(sender)

    End Sub

#Region "Summary Grid Management"

    ''' <summary>
    ''' Sets GridSum data source
    ''' </summary>
    Private WriteOnly Property GridSumDataSource() As Object
        Set(ByVal value As Object)
            '10-Apr-08 XD-3736

            'This flag gets set to true in the Initialize even
            'Very important, otherwise some very strange behavior occurs!!
            m_bInitializedSumGrid = False

            ' The initialised flag has just been reset, so the rebind below lets InitSumGrid run
            ' again and rebuild the columns for the current sort mode.
            GridSum.SuspendLayout()
            ' The sort handlers pass back the same BenchmarkSummaries list after sorting it in
            ' place. Clearing the source first means the assignment below is a change of source
            ' rather than a repeat of the current one.
            GridSum.DataSource = Nothing
            GridSum.DataSource = value
            GridSum.DataBind()
            GridSum.ResumeLayout()
        End Set
    End Property

    ''' <summary>
    ''' Pre-initializes GridSum
    ''' </summary>
    ''' <param name="e">Original event arguments</param>
    Private Sub InitSumGrid(ByVal e As InitializeLayoutEventArgs)

        'If grid already initialized, stops processing
        If m_bInitializedSumGrid Then
            ' The columns added below are unbound. Running this twice on one binding would try to
            ' add them again, so the flag limits it to once per GridSumDataSource assignment.
            Return
        End If

        ' Let the column headers remain stationary, but allow the grid to scroll
        e.Layout.UseFixedHeaders = True

        ' Keep it read only
        e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]

        ' Set the selection styles
        e.Layout.Override.SelectTypeCol = SelectType.None
        e.Layout.Override.SelectTypeRow = SelectType.None
        ' Single cell selection with CellSelect is what lets a click on a category cell in the
        ' first column reach SetSummarySortMode.
        e.Layout.Override.SelectTypeCell = SelectType.[Single]
        e.Layout.Override.CellClickAction = CellClickAction.CellSelect
        e.Layout.Override.HeaderClickAction = HeaderClickAction.[Select]

        ' 27-Jul-07 XD-3004
        ' Show the indicator on a fixed header to indicate
        ' that part of the header is fixed
        e.Layout.Bands(0).Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button

        ' 29-Jun-11 XD-9832
        ' remove grid borders
        e.Layout.Appearance.BorderColor = System.Drawing.Color.Black
        e.Layout.Appearance.BorderColor2 = System.Drawing.Color.Black
        e.Layout.Appearance.BorderColor3DBase = System.Drawing.Color.Black

        ' Provides an orange-start type color for the highlight color.
        e.Layout.Override.SelectedCellAppearance.BackColor = System.Drawing.Color.FromArgb(251, 230, 148)
        e.Layout.Override.SelectedCellAppearance.BackColor2 = System.Drawing.Color.FromArgb(238, 149, 21)

        ' Makes the highlight appear like the other tools behavior.
        e.Layout.Override.SelectedCellAppearance.BackGradientStyle = GradientStyle.Vertical

        e.Layout.Override.TipStyleCell = TipStyle.Hide
        e.Layout.Override.TipStyleHeader = TipStyle.Hide

        ' Allows cells to behave like buttons (look on hover, on click)
        e.Layout.Override.ButtonStyle = CType(11, UIElementButtonStyle)

        ' The hand cursor marks the cells as clickable, since a click in the category column
        ' changes the summary sort.
        e.Layout.Override.CellAppearance.Cursor = Cursors.Hand

        ' Add the unbound Lock Detail column if needed
        Dim column As UltraGridColumn = e.Layout.Bands(0).Columns.Add()
        ' InitSumRow writes to Cells(0) and Cells(1) by index, and SetSummarySortMode reacts only
        ' to column index 0. This column and the AllFields one are expected to take those two
        ' places, so keep them first.
        column.Key = "C1"
        column.Header.Caption = String.Empty
        column.DataType = GetType(String)
        ' A width of 19 leaves room for the drop-down button only; the category text is centred on
        ' it by InitSumRow.
        column.Width = 19
        column.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        column.CellClickAction = CellClickAction.CellSelect
        ' set button style to present a button with a down arrow
        column.Style = CType(8, Infragistics.Win.UltraWinGrid.ColumnStyle)
        column.CellButtonAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.UseAlphaLevel
        ' Fixed headers keep the category and All Fields columns in view while the field columns
        ' scroll horizontally.
        column.Header.Fixed = True

        ' Add the unbound Details column
        column = e.Layout.Bands(0).Columns.Add()
        ' The key is the localised AllFields text. A summary field with exactly that name would be
        ' treated as already present by AddGridColumn and get no column of its own.
        column.Key = ctlExtractionBenchmark_lng.AllFields
        column.Header.Caption = ctlExtractionBenchmark_lng.AllFields
        column.Header.ToolTipText = ctlExtractionBenchmark_lng.AllFieldsTooltip

        column.Header.Appearance.TextTrimming = CType(8, TextTrimming)
        column.DataType = GetType(String)
        column.Header.Fixed = True

        ' set the default summary fields
        If m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.DEF Then

            ' check that summary is not missing
            If m_clsBenchmarkExt.MissingSummary IsNot Nothing Then

                ' In DEF mode the field columns follow the order of MissingSummary. The sort
                ' branches below never match DEF.
                For Each summaryField As clsBenchmarkExtraction.BenchmarkSummary.SummaryField In m_clsBenchmarkExt.MissingSummary.SummaryFields

                    AddGridSumColumn(summaryField.Name)

                Next

            End If

        End If

        ' In DEF mode this adds no columns. In a sort mode it adds the columns in the order of
        ' that category's list, which SetSummarySortMode has just sorted. MissingSummary is not
        ' used in that case.
        SortSummaryGrid()

        'Apply the ColumnHeaderButton to the Summary grid.
        SetGridColumnHeaderButton(GridSum)

        'Fix the column separator issue in Grid Summary.
        SetSumColumnSeparators(GridSum)

        'Flag to indicate that the grid is initialized and ready for further operations
        m_bInitializedSumGrid = True

    End Sub

    ' Set new properties to ColumnHeaderCheckBoxButton object and apply the GUI to the Grid
    Private Sub SetGridColumnHeaderButton(ByVal grid As UltraGrid)

        ' The sort button goes on column 0, the category column whose cell clicks drive the
        ' summary sort.
        Me.m_gridSumColumnHeaderButton.AddButtonToSpecificColumn(0)

        ' Assign Image to "m_gridSumColumnHeaderButton"
        Me.m_gridSumColumnHeaderButton.BackgroundImage = My.Resources.SortData

        ' apply the ColumnHeaderButton.
        grid.CreationFilter = Me.m_gridSumColumnHeaderButton

    End Sub

    Private Sub SetSumColumnSeparators(ByVal grid As UltraGrid)
        ' Fix separator
        ' Create a column separator
        Dim oColumnSeparator As clsBenchmarkExtraction.GridColumnSeparator = New clsBenchmarkExtraction.GridColumnSeparator()
        ' add separator
        oColumnSeparator.AddSeparatorToSpecificColumn(0)
        ' Apply it
        grid.DrawFilter = oColumnSeparator
    End Sub

    Private Sub InitSumRow(ByVal e As InitializeRowEventArgs)

        ' Rows without a bound object get neither values nor styling.
        If e.Row.ListObject Is Nothing Then
            Exit Sub
        End If

        'Exit sub if adding/removing columns
        If m_addingColumns Then
            ' AddGridColumn sets this flag only while it adds a column. Rows initialised during
            ' that time are skipped and filled on a later initialisation.
            Exit Sub
        End If

        Dim summaryRow As clsBenchmarkExtraction.BenchmarkSummary = TryCast(e.Row.ListObject, clsBenchmarkExtraction.BenchmarkSummary)

        ' A summary with no fields keeps its percentage cells empty, but it still gets the
        ' category styling below.
        If summaryRow.SummaryFields.Count > 0 Then

            ' The "0.00%" format multiplies by 100, for example 0.8567 becomes "85.67%".
            ' AllPercentage is therefore expected as a fraction, not a percentage.
            e.Row.Cells(1).Value = summaryRow.AllPercentage.ToString("0.00%")
            e.Row.Cells(1).Tag = summaryRow.Name

            For Each summaryField As clsBenchmarkExtraction.BenchmarkSummary.SummaryField In summaryRow.SummaryFields

                ' Cells are addressed by field name, so each summary field needs a column with
                ' that key. Columns are added by InitSumGrid from MissingSummary or from the
                ' sorted category list.
                e.Row.Cells(summaryField.Name).Value = summaryField.Percentage.ToString("0.00%")
                ' The Tag carries the summary row's name with every percentage cell, including the
                ' All Fields one.
                e.Row.Cells(summaryField.Name).Tag = summaryRow.Name

            Next

        End If

        ' 06-Oct-08 (XD-4481)
        ' Mimic the look of Validation Statistics
        e.Row.Cells(0).Appearance.TextHAlign = Infragistics.Win.HAlign.Center
        e.Row.Cells(0).Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

        ' Row order is fixed: rows 0 to 3 are categories A to D, shown with the true positives,
        ' true negatives, false negatives and false positives tooltips. SetSummarySortMode relies
        ' on the same index mapping, so both must change together.
        If e.Row.Index = 0 Then

            e.Row.Cells(0).Value = ctlExtractionBenchmark.SummaryRow.A.ToString()
            e.Row.Cells(0).Appearance.ForeColor = Color.Black
            e.Row.Cells(0).ToolTipText = ctlExtractionBenchmark_lng.TruePositivesSummaryTooltip
            e.Row.Cells(0).ButtonAppearance.BackColor = m_LightGreen

        ElseIf e.Row.Index = 1 Then
            e.Row.Cells(0).Value = ctlExtractionBenchmark.SummaryRow.B.ToString()
            e.Row.Cells(0).Appearance.ForeColor = Color.Black
            e.Row.Cells(0).ButtonAppearance.BackColor = m_LightSkyBlue
            e.Row.Cells(0).ToolTipText = ctlExtractionBenchmark_lng.TrueNegativesSummaryTooltip

        ElseIf e.Row.Index = 2 Then
            e.Row.Cells(0).Value = ctlExtractionBenchmark.SummaryRow.C.ToString()
            e.Row.Cells(0).Appearance.ForeColor = Color.Black
            e.Row.Cells(0).ButtonAppearance.BackColor = m_LightYellow
            e.Row.Cells(0).ToolTipText = ctlExtractionBenchmark_lng.FalseNegativesSummaryTooltip

        ElseIf e.Row.Index = 3 Then
            e.Row.Cells(0).Value = ctlExtractionBenchmark.SummaryRow.D.ToString()
            e.Row.Cells(0).Appearance.ForeColor = Color.Black
            e.Row.Cells(0).ButtonAppearance.BackColor = m_LightRed
            e.Row.Cells(0).ToolTipText = ctlExtractionBenchmark_lng.FalsePositivesSummaryTooltip

        ElseIf e.Row.Index = 4 Then

            ' The fifth summary row is hidden. Rows after it get no category styling.
            e.Row.Hidden = True

        End If

    End Sub

    ''' <summary>
    ''' Adds a column to the GridSum grid, if not already in grid
    ''' </summary>
    ''' <param name="columnName">Name of the column to add</param>
    Private Sub AddGridSumColumn(ByVal columnName As String)

        Dim col As UltraGridColumn = AddGridColumn(GridSum, columnName)
        If col IsNot Nothing Then
            col.Header.ToolTipText = ctlExtractionBenchmark_lng.FieldSummaryTooltip
        End If

    End Sub

    ''' <summary>
    ''' Adds a column to a specified grid, if not already in grid
    ''' </summary>
    ''' <param name="grid">Grid to modify</param>
    ''' <param name="columnName">Name of the column to add</param>
    ''' <returns>Column that has been added to the grid, or Nothing if it already exists</returns>
    Private Function AddGridColumn(ByVal grid As UltraGrid, ByVal columnName As String) As UltraGridColumn

        Dim col As UltraGridColumn = Nothing

        ' Adding is idempotent. An existing column is left untouched and Nothing is returned, so
        ' callers skip their styling for it.
        If Not grid.DisplayLayout.Bands(0).Columns.Exists(columnName) Then

            ' This flag makes InitSumRow skip rows initialised while the column is added, before
            ' its key is set.
            m_addingColumns = True

            col = grid.DisplayLayout.Bands(0).Columns.Add()
            col.Key = columnName
            col.Header.Caption = columnName
            col.Header.Appearance.TextTrimming = CType(8, TextTrimming)
            ' Columns are string-typed because the percentages are written as formatted text, not
            ' numbers.
            col.DataType = GetType(String)

            m_addingColumns = False

        End If

        Return col

    End Function

    ''' <summary>
    ''' Sorts the summary grid according to criteria
    ''' </summary>
    Private Sub SortSummaryGrid()

        ' Then sort fields lists according to criteria
        ' True positives
        If m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.TRUE_POSITIVES_ASC Or m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.TRUE_POSITIVES_DESC Then
            ' This adds columns but does not sort. Column order comes from the list order set in
            ' SetSummarySortMode, and a column already present keeps its place.
            If m_clsBenchmarkExt.TruePositivesSummary IsNot Nothing Then
                For Each summaryField As clsBenchmarkExtraction.BenchmarkSummary.SummaryField In m_clsBenchmarkExt.TruePositivesSummary.SummaryFields
                    ' check that field does not already exist
                    AddGridSumColumn(summaryField.Name)

                Next
            End If
        End If

        ' True negatives
        If m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.TRUE_NEGATIVES_ASC Or m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.TRUE_NEGATIVES_DESC Then
            If m_clsBenchmarkExt.TrueNegativesSummary IsNot Nothing Then
                For Each summaryField As clsBenchmarkExtraction.BenchmarkSummary.SummaryField In m_clsBenchmarkExt.TrueNegativesSummary.SummaryFields
                    ' check that field does not already exist
                    AddGridSumColumn(summaryField.Name)

                Next
            End If
        End If

        ' False negatives
        If m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.FALSE_NEGATIVES_ASC Or m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.FALSE_NEGATIVES_DESC Then
            If m_clsBenchmarkExt.FalseNegativesSummary IsNot Nothing Then
                For Each summaryField As clsBenchmarkExtraction.BenchmarkSummary.SummaryField In m_clsBenchmarkExt.FalseNegativesSummary.SummaryFields
                    ' check that field does not already exist
                    AddGridSumColumn(summaryField.Name)

                Next
            End If
        End If

        ' False positives
        If m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.FALSE_POSITIVES_ASC Or m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.FALSE_POSITIVES_DESC Then
            If m_clsBenchmarkExt.FalsePositivesSummary IsNot Nothing Then
                For Each summaryField As clsBenchmarkExtraction.BenchmarkSummary.SummaryField In m_clsBenchmarkExt.FalsePositivesSummary.SummaryFields
                    ' check that field does not already exist
                    AddGridSumColumn(summaryField.Name)

                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Only clicks in column 0 sort; the row index picks the category. If that category is
    ''' currently ascending it becomes descending. Any other mode, including DEF or another
    ''' category's sort, becomes ascending, so the first click on a category always sorts ascending.
    ''' </summary>
    Private Sub SetSummarySortMode(ByVal e As CellEventArgs)
        'only determine status-based sort if sort not applied from grid header
        If e.Cell.Column.Index = 0 Then

            ' True positives
            If e.Cell.Row.Index = 0 Then
                ' If this category's summary is Nothing, the mode stays unchanged but the grid is
                ' still rebound below.
                If m_clsBenchmarkExt.TruePositivesSummary IsNot Nothing Then
                    ' Apply sort mode if the sort mode is Asc
                    If m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.TRUE_POSITIVES_ASC Then
                        'Sort using the New Comparison Method in the Field sort class
                        m_clsBenchmarkExt.TruePositivesSummary.SummaryFields.Sort(AddressOf clsBenchmarkExtraction.BenchmarkSummary.SummaryField.SortByPercentageDesc)
                        ' For example, repeated clicks on row 0 alternate TRUE_POSITIVES_ASC and
                        ' TRUE_POSITIVES_DESC.
                        m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.TRUE_POSITIVES_DESC
                        Me.grpSummary.Text = String.Format(ctlExtractionBenchmark_lng.DescSortByXApplied, SummaryRow.A.ToString())

                    Else
                        'Sort using the New Comparison Method in the Field sort class
                        m_clsBenchmarkExt.TruePositivesSummary.SummaryFields.Sort(AddressOf clsBenchmarkExtraction.BenchmarkSummary.SummaryField.SortByPercentageAsc)
                        m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.TRUE_POSITIVES_ASC
                        Me.grpSummary.Text = String.Format(ctlExtractionBenchmark_lng.AscSortByXApplied, SummaryRow.A.ToString())

                    End If
                End If

            ElseIf e.Cell.Row.Index = 1 Then
                ' true negatives
                If m_clsBenchmarkExt.TrueNegativesSummary IsNot Nothing Then
                    ' Apply sort mode if the sort mode is Asc
                    If m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.TRUE_NEGATIVES_ASC Then
                        'Sort using the New Comparison Method in the Field sort class
                        m_clsBenchmarkExt.TrueNegativesSummary.SummaryFields.Sort(AddressOf clsBenchmarkExtraction.BenchmarkSummary.SummaryField.SortByPercentageDesc)
                        m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.TRUE_NEGATIVES_DESC
                        Me.grpSummary.Text = String.Format(ctlExtractionBenchmark_lng.DescSortByXApplied, SummaryRow.B.ToString())

                    Else
                        'Sort using the New Comparison Method in the Field sort class
                        m_clsBenchmarkExt.TrueNegativesSummary.SummaryFields.Sort(AddressOf clsBenchmarkExtraction.BenchmarkSummary.SummaryField.SortByPercentageAsc)
                        m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.TRUE_NEGATIVES_ASC
                        Me.grpSummary.Text = String.Format(ctlExtractionBenchmark_lng.AscSortByXApplied, SummaryRow.B.ToString())

                    End If
                End If

            ElseIf e.Cell.Row.Index = 2 Then
                ' False negatives
                If m_clsBenchmarkExt.FalseNegativesSummary IsNot Nothing Then
                    ' Apply sort mode if the sort mode is Asc
                    If m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.FALSE_NEGATIVES_ASC Then
                        'Sort using the New Comparison Method in the Field sort class
                        m_clsBenchmarkExt.FalseNegativesSummary.SummaryFields.Sort(AddressOf clsBenchmarkExtraction.BenchmarkSummary.SummaryField.SortByPercentageDesc)
                        m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.FALSE_NEGATIVES_DESC
                        Me.grpSummary.Text = String.Format(ctlExtractionBenchmark_lng.DescSortByXApplied, SummaryRow.C.ToString())

                    Else
                        'Sort using the New Comparison Method in the Field sort class
                        m_clsBenchmarkExt.FalseNegativesSummary.SummaryFields.Sort(AddressOf clsBenchmarkExtraction.BenchmarkSummary.SummaryField.SortByPercentageAsc)
                        m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.FALSE_NEGATIVES_ASC
                        Me.grpSummary.Text = String.Format(ctlExtractionBenchmark_lng.AscSortByXApplied, SummaryRow.C.ToString())

                    End If
                End If

            ElseIf e.Cell.Row.Index = 3 Then
                'False positives
                If m_clsBenchmarkExt.FalsePositivesSummary IsNot Nothing Then
                    ' Apply sort mode if the sort mode is Asc
                    If m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.FALSE_POSITIVES_ASC Then
                        'Sort using the New Comparison Method in the Field sort class
                        m_clsBenchmarkExt.FalsePositivesSummary.SummaryFields.Sort(AddressOf clsBenchmarkExtraction.BenchmarkSummary.SummaryField.SortByPercentageDesc)
                        m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.FALSE_POSITIVES_DESC
                        Me.grpSummary.Text = String.Format(ctlExtractionBenchmark_lng.DescSortByXApplied, SummaryRow.D.ToString())

                    Else
                        'Sort using the New Comparison Method in the Field sort class
                        m_clsBenchmarkExt.FalsePositivesSummary.SummaryFields.Sort(AddressOf clsBenchmarkExtraction.BenchmarkSummary.SummaryField.SortByPercentageAsc)
                        m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.FALSE_POSITIVES_ASC
                        Me.grpSummary.Text = String.Format(ctlExtractionBenchmark_lng.AscSortByXApplied, SummaryRow.D.ToString())

                    End If
                End If

            End If

            ' Hide the selection list if it happens to be in use
            RaiseEvent HideSelectionList()

            ' Refresh the SummaryGrid and restore the Grid function
            GridSumDataSource = m_clsBenchmarkExt.BenchmarkSummaries

            'Fit the columns to the grid after sorting in certain order.
            PerformGridAutoResize(GridSum)

        End If

    End Sub

    ''' <summary>
    ''' Switches summary grid sort back to default mode (and sorts the grid)
    ''' </summary>
    ''' <param name="sender">Object that triggered event</param>
    Private Sub RestoreSumGridToDefault(ByVal sender As Object)

        If DirectCast(sender, UltraGrid) Is GridSum Then
            ' DEF makes InitSumGrid lay out the field columns in MissingSummary order on the
            ' rebind below.
            m_clsBenchmarkExt.CurrentSortSummaryMode = clsBenchmarkExtraction.SortSummaryMode.DEF
            grpSummary.Text = ctlExtractionBenchmark_lng.SortedByDefault

            ' Refresh the SummaryGrid and restore the Grid function
            GridSumDataSource = m_clsBenchmarkExt.BenchmarkSummaries

            'Fit the columns to the grid after sorting in certain order.
            PerformGridAutoResize(GridSum)
        End If


    End Sub

#End Region

#End Region
End Class
