Imports System.IO
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

''' <summary>
''' The handlers of the control: its buttons, the grids' layout and rows, the saved benchmarks that the comparison
''' tab lists, and the events of the running benchmark, which reach the grids, the status bar and the host.
''' </summary>
Partial Public Class ctlExtractionBenchmark

#Region "Control"

    Private Sub ctlExtractionBenchmark_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        BenchLabelAText.Text = ctlExtractionBenchmark_lng.TruePositives
        BenchLabelBText.Text = ctlExtractionBenchmark_lng.TrueNegatives
        BenchLabelCText.Text = ctlExtractionBenchmark_lng.FalseNegatives
        BenchLabelDText.Text = ctlExtractionBenchmark_lng.FalsePositives
        CompLabelAText.Text = ctlExtractionBenchmark_lng.TruePositives
        CompLabelBText.Text = ctlExtractionBenchmark_lng.TrueNegatives
        CompLabelCText.Text = ctlExtractionBenchmark_lng.FalseNegatives
        CompLabelDText.Text = ctlExtractionBenchmark_lng.FalsePositives
        grpSummaryComparison.Text = ctlExtractionBenchmark_lng.Summary
        grpDetailsComparison.Text = ctlExtractionBenchmark_lng.Details
        btnCompare.Text = ctlExtractionBenchmark_lng.btnCompare
        FillBenchmarkLists()
    End Sub

    ''' <summary>F1 shows the help of the tab that is shown.</summary>
    Private Sub ctlExtractionBenchmark_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
            e.Handled = True
        End If
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        RaiseEvent BtnCloseClicked(sender, e)
    End Sub

    ''' <summary>The host starts the run with the class selected in it (Start); a folder whose files are gone is refused.</summary>
    Private Sub btnStart_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnStart.Click
        If m_cscXfolder IsNot Nothing AndAlso Not m_clsBenchmarkExt.IsXRootFolderStructureValid(m_cscXfolder) Then
            MessageBox.Show(ctlExtractionBenchmark_lng.XFolderStructureNotValid, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        RaiseEvent BenchmarkStartRequested()
    End Sub

    Private Sub BenchLabelText_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles BenchLabelAText.MouseLeave, BenchLabelBText.MouseLeave, BenchLabelCText.MouseLeave, BenchLabelDText.MouseLeave
        TimerShowTooltip.Stop()
        UltraToolTipManager.HideToolTip()
    End Sub

#End Region

#Region "Saved benchmarks"

    ''' <summary>
    ''' Saves the run under a name that the user gives (the date by default), in the folder of the benchmark option;
    ''' the comparison lists show it then.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        If String.IsNullOrEmpty(m_benchmarksSavePath) Then Exit Sub
        Dim sDate As String = DateTime.Now.ToString("s")
        Dim sName As String = InputBox(ctlExtractionBenchmark_lng.Benchmark, m_IOEM.MsgBoxTitle, sDate.Replace(":", "-"))
        If sName.Trim().Length = 0 Then Exit Sub
        Try
            Directory.CreateDirectory(m_benchmarksSavePath)
            m_clsBenchmarkExt.SetBenchmarkCustomValues(sName.Trim(), String.Empty, False, sDate)
            m_clsBenchmarkExt.SaveXML(Path.Combine(m_benchmarksSavePath, sName.Trim() & ".xml"))
        Catch ex As Exception
            MessageBox.Show(ex.Message, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        btnSave.Enabled = False
        FillBenchmarkLists()
        RaiseEvent BenchmarkSaved()
    End Sub

    ''' <summary>Writes the run to a file that the user chooses.</summary>
    Private Sub btnExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExport.Click
        SaveFileDialog.Filter = ctlExtractionBenchmark_lng.SaveFileFilter
        If SaveFileDialog.ShowDialog() <> DialogResult.OK Then Exit Sub
        m_clsBenchmarkExt.SaveXML(SaveFileDialog.FileName)
    End Sub

    ''' <summary>Both lists hold the benchmarks saved in the folder of the benchmark option (the file is the item's value).</summary>
    Private Sub FillBenchmarkLists()
        For Each cbo As Infragistics.Win.UltraWinEditors.UltraComboEditor In New Infragistics.Win.UltraWinEditors.UltraComboEditor() {cboSelectBenchmark1, cboSelectBenchmark2}
            cbo.Items.Clear()
            If Not String.IsNullOrEmpty(m_benchmarksSavePath) AndAlso Directory.Exists(m_benchmarksSavePath) Then
                For Each sFile As String In Directory.GetFiles(m_benchmarksSavePath, clsBenchmarkCommon.BenchmarkFilePattern)
                    cbo.Items.Add(sFile, Path.GetFileNameWithoutExtension(sFile))
                Next
            End If
        Next
        ShowBenchmark(Nothing, txtDateBenchmark1, txtCommentBenchmark1, btnDeleteBenchmark1)
        ShowBenchmark(Nothing, txtDateBenchmark2, txtCommentBenchmark2, btnDeleteBenchmark2)
        chkIsMasterBenchmark1.Checked = False
        m_Benchmark1 = Nothing
        m_Benchmark2 = Nothing
        UpdateCompareButton()
    End Sub

    ''' <summary>Loads the benchmark of the list's selected file; Nothing where none is selected or it can't be read.</summary>
    Private Function LoadSelectedBenchmark(ByVal cbo As Infragistics.Win.UltraWinEditors.UltraComboEditor) As clsBenchmarkExtraction
        If cbo.SelectedItem Is Nothing Then Return Nothing
        Dim oBenchmark As New clsBenchmarkExtraction
        Try
            oBenchmark.LoadXML(CStr(cbo.SelectedItem.DataValue))
        Catch ex As Exception
            MessageBox.Show(ctlExtractionBenchmark_lng.MESSAGE_ErrorLoadingBenchmark & " " & ex.Message, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try
        Return oBenchmark
    End Function

    Private Sub ShowBenchmark(ByVal oBenchmark As clsBenchmarkExtraction, ByVal txtDate As TextBox, ByVal txtComment As TextBox, ByVal btnDelete As Button)
        txtDate.Text = If(oBenchmark Is Nothing, String.Empty, oBenchmark.CreatedDate)
        txtComment.Text = If(oBenchmark Is Nothing, String.Empty, oBenchmark.Comment)
        btnDelete.Enabled = oBenchmark IsNot Nothing
    End Sub

    Private Sub UpdateCompareButton()
        btnCompare.Enabled = cboSelectBenchmark1.SelectedItem IsNot Nothing OrElse cboSelectBenchmark2.SelectedItem IsNot Nothing
    End Sub

    Private Sub cboSelectBenchmark1_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboSelectBenchmark1.SelectionChanged
        m_Benchmark1 = LoadSelectedBenchmark(cboSelectBenchmark1)
        ShowBenchmark(m_Benchmark1, txtDateBenchmark1, txtCommentBenchmark1, btnDeleteBenchmark1)
        chkIsMasterBenchmark1.Checked = m_Benchmark1 IsNot Nothing AndAlso m_Benchmark1.IsMaster
        chkIsMasterBenchmark1.Enabled = m_Benchmark1 IsNot Nothing
        UpdateCompareButton()
    End Sub

    ''' <summary>A text typed in the first list that names no saved benchmark leaves nothing selected.</summary>
    Private Sub cboSelectBenchmark1_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboSelectBenchmark1.ValueChanged
        If cboSelectBenchmark1.SelectedItem Is Nothing AndAlso m_Benchmark1 IsNot Nothing Then
            m_Benchmark1 = Nothing
            ShowBenchmark(Nothing, txtDateBenchmark1, txtCommentBenchmark1, btnDeleteBenchmark1)
            chkIsMasterBenchmark1.Checked = False
        End If
        UpdateCompareButton()
    End Sub

    Private Sub cboSelectBenchmark2_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboSelectBenchmark2.SelectionChanged
        m_Benchmark2 = LoadSelectedBenchmark(cboSelectBenchmark2)
        ShowBenchmark(m_Benchmark2, txtDateBenchmark2, txtCommentBenchmark2, btnDeleteBenchmark2)
        UpdateCompareButton()
    End Sub

    ''' <summary>The first benchmark is marked (or no longer) as the master one, in its file.</summary>
    Private Sub chkIsMasterBenchmark1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles chkIsMasterBenchmark1.Click
        If m_Benchmark1 Is Nothing OrElse cboSelectBenchmark1.SelectedItem Is Nothing Then Exit Sub
        m_Benchmark1.IsMaster = chkIsMasterBenchmark1.Checked
        m_Benchmark1.SaveXML(CStr(cboSelectBenchmark1.SelectedItem.DataValue))
    End Sub

    Private Sub btnDeleteBenchmark1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDeleteBenchmark1.Click
        DeleteBenchmark(cboSelectBenchmark1)
    End Sub

    Private Sub btnDeleteBenchmark2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDeleteBenchmark2.Click
        DeleteBenchmark(cboSelectBenchmark2)
    End Sub

    ''' <summary>Deletes the file of the list's selected benchmark and its screenshot (.jpg) beside it.</summary>
    Private Sub DeleteBenchmark(ByVal cbo As Infragistics.Win.UltraWinEditors.UltraComboEditor)
        If cbo.SelectedItem Is Nothing Then Exit Sub
        Dim sFile As String = CStr(cbo.SelectedItem.DataValue)
        File.Delete(sFile)
        File.Delete(Path.ChangeExtension(sFile, ".jpg"))
        FillBenchmarkLists()
        RaiseEvent BenchmarkDeleted()
    End Sub

    ''' <summary>Compares the two selected benchmarks, or shows the one selected.</summary>
    Private Sub btnCompare_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCompare.Click
        If m_Benchmark1 IsNot Nothing AndAlso m_Benchmark2 IsNot Nothing Then
            GridSumCompDataSource = clsBenchmarkExtraction.GetSumCompGridDt(m_Benchmark1, m_Benchmark2)
            GridFieldsCompDataSource = clsBenchmarkExtraction.GetFieldsCompGridDt(m_Benchmark1, m_Benchmark2)
        Else
            Dim oBenchmark As clsBenchmarkExtraction = If(m_Benchmark1, m_Benchmark2)
            If oBenchmark Is Nothing Then Exit Sub
            GridSumCompDataSource = clsBenchmarkExtraction.GetSumCompGridDtBySpecificBenchmark(oBenchmark)
            GridFieldsCompDataSource = clsBenchmarkExtraction.GetFieldsCompGridDtBySpecificBenchmark(oBenchmark)
        End If
        PerformGridAutoResize(gridSumComp)
        PerformGridAutoResize(gridFieldsComp)
    End Sub

#End Region

#Region "Grids"

    Private Sub GridFields_InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs) Handles GridFields.InitializeLayout
        InitFieldsGrid(e)
        InitFieldsGridHeaderColors(sender, e)
    End Sub

    Private Sub GridFields_InitializeRow(ByVal sender As Object, ByVal e As InitializeRowEventArgs) Handles GridFields.InitializeRow
        InitFieldsRow(e)
    End Sub

    Private Sub GridSum_InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs) Handles GridSum.InitializeLayout
        InitSumGrid(e)
    End Sub

    Private Sub GridSum_InitializeRow(ByVal sender As Object, ByVal e As InitializeRowEventArgs) Handles GridSum.InitializeRow
        InitSumRow(e)
    End Sub

    ''' <summary>The compared summary: read only, the category column and All Fields fixed, field cells as formatted text.</summary>
    Private Sub gridSumComp_InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs) Handles gridSumComp.InitializeLayout
        If m_bInitializedSumCompGrid Then Exit Sub
        e.Layout.Override.AllowUpdate = DefaultableBoolean.False
        e.Layout.UseFixedHeaders = True
        e.Layout.Bands(0).Columns(0).Header.Caption = String.Empty
        e.Layout.Bands(0).Columns(0).Header.Fixed = True
        e.Layout.Bands(0).Columns(1).Header.Caption = ctlExtractionBenchmark_lng.CompareAllFields
        e.Layout.Bands(0).Columns(1).Header.ToolTipText = ctlExtractionBenchmark_lng.CompareAllFieldsTooltip
        e.Layout.Bands(0).Columns(1).Header.Fixed = True
        For Each col As UltraGridColumn In e.Layout.Bands(0).Columns
            If col.Index > 0 Then
                col.CellDisplayStyle = CellDisplayStyle.FormattedText
                col.EditorComponent = FormatFieldCellsEditor
                If col.Index > 1 Then col.Header.ToolTipText = ctlExtractionBenchmark_lng.CompareFieldSummaryTooltip
            End If
        Next
        m_bInitializedSumCompGrid = True
    End Sub

    ''' <summary>Rows 0 to 3 are the categories A to D as in the summary grid; the fifth (missing) is hidden.</summary>
    Private Sub gridSumComp_InitializeRow(ByVal sender As Object, ByVal e As InitializeRowEventArgs) Handles gridSumComp.InitializeRow
        Dim oColors() As Color = {m_LightGreen, m_LightSkyBlue, m_LightYellow, m_LightRed}
        Dim sTips() As String = {ctlExtractionBenchmark_lng.CompareTruePositivesSummaryTooltip, ctlExtractionBenchmark_lng.CompareTrueNegativesSummaryTooltip, _
                                 ctlExtractionBenchmark_lng.CompareFalseNegativesSummaryTooltip, ctlExtractionBenchmark_lng.CompareFalsePositivesSummaryTooltip}
        If e.Row.Index < 4 Then
            e.Row.Cells(0).Value = CType(e.Row.Index, SummaryRow).ToString()
            e.Row.Cells(0).Appearance.TextHAlign = HAlign.Center
            e.Row.Cells(0).Appearance.BackColor = oColors(e.Row.Index)
            e.Row.Cells(0).ToolTipText = sTips(e.Row.Index)
        Else
            e.Row.Hidden = True
        End If
    End Sub

    ''' <summary>The compared documents: read only, the file name, class and rates fixed, field cells as formatted text.</summary>
    Private Sub gridFieldsComp_InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs) Handles gridFieldsComp.InitializeLayout
        If m_bInitializedFieldsCompGrid Then Exit Sub
        e.Layout.Override.AllowUpdate = DefaultableBoolean.False
        e.Layout.Override.CellClickAction = CellClickAction.RowSelect
        e.Layout.UseFixedHeaders = True
        Dim sTips() As String = {ctlExtractionBenchmark_lng.CompareFilenameToolTip, ctlExtractionBenchmark_lng.CompareClassToolTip, _
                                 ctlExtractionBenchmark_lng.CompareTruePositivesPerDocTooltip, ctlExtractionBenchmark_lng.CompareTrueNegativesPerDocTooltip, _
                                 ctlExtractionBenchmark_lng.CompareFalseNegativesPerDocTooltip, ctlExtractionBenchmark_lng.CompareFalsePositivesPerDocTooltip}
        Dim oColors() As Color = {m_LightGreen, m_LightSkyBlue, m_LightYellow, m_LightRed}
        e.Layout.Bands(0).Columns(0).Header.Caption = ctlExtractionBenchmark_lng.CompareFilename
        e.Layout.Bands(0).Columns(1).Header.Caption = ctlExtractionBenchmark_lng.CompareBenchmarkClass
        For Each col As UltraGridColumn In e.Layout.Bands(0).Columns
            col.CellDisplayStyle = CellDisplayStyle.FormattedText
            col.EditorComponent = FormatFieldCellsEditor
            If col.Index < 6 Then
                col.Header.Fixed = True
                col.Header.ToolTipText = sTips(col.Index)
                If col.Index > 1 Then col.Header.Appearance.BackColor = oColors(col.Index - 2)
            Else
                col.Header.ToolTipText = ctlExtractionBenchmark_lng.CompareHeaderToolTip
            End If
        Next
        m_bInitializedFieldsCompGrid = True
    End Sub

    ''' <summary>The file name shows without its folder (the tooltip keeps the path); empty field cells say why.</summary>
    Private Sub gridFieldsComp_InitializeRow(ByVal sender As Object, ByVal e As InitializeRowEventArgs) Handles gridFieldsComp.InitializeRow
        Dim sName As String = e.Row.Cells(0).Text
        If sName.Length > 0 Then
            e.Row.Cells(0).ToolTipText = sName
            e.Row.Cells(0).Value = Path.GetFileName(sName)
        End If
        For Each oCell As UltraGridCell In e.Row.Cells
            If oCell.Column.Index > 5 Then FillFieldsEmptyCellTooltip(sender, oCell)
        Next
    End Sub

    ''' <summary>The header button of the summary grid sorts it back in its default order.</summary>
    Private Sub m_gridSumColumnHeaderButton_HeaderButtonClicked(ByVal sender As Object, ByVal e As EventArgs) Handles m_gridSumColumnHeaderButton.HeaderButtonClicked
        RestoreSumGridToDefault(sender)
    End Sub

#End Region

#Region "The running benchmark"

    Private Sub m_clsBenchmarkExt_AddGridsFieldColumn(ByVal colName As String) Handles m_clsBenchmarkExt.AddGridsFieldColumn
        AddGridFieldsColumn(colName)
    End Sub

    ''' <summary>Each document's results reach the fields grid as soon as they are there.</summary>
    Private Sub m_clsBenchmarkExt_RefreshFieldsGrid(ByVal currentDocIndex As Integer) Handles m_clsBenchmarkExt.RefreshFieldsGrid
        GridFields.Enabled = True
        GridFields.DataBind()
        GridFields.Rows.Refresh(RefreshRow.FireInitializeRow)
    End Sub

    ''' <summary>The summary is bound again after each document, so that it shows the running figures.</summary>
    Private Sub m_clsBenchmarkExt_RefreshSumGrid(ByVal currentDocIndex As Integer) Handles m_clsBenchmarkExt.RefreshSumGrid
        GridSum.Enabled = True
        GridSumDataSource = m_clsBenchmarkExt.BenchmarkSummaries
    End Sub

    Private Sub m_clsBenchmarkExt_BenchmarkFinished() Handles m_clsBenchmarkExt.BenchmarkFinished
        PerformGridAutoResize(GridSum)
    End Sub

    ''' <summary>The run stops where the documents' files are no longer all there (the list was changed outside).</summary>
    Private Sub m_clsBenchmarkExt_CheckFileListValidity(ByVal currentDocIndex As Integer, ByRef isListValid As Boolean) Handles m_clsBenchmarkExt.CheckFileListValidity
        If currentDocIndex = 0 AndAlso Not m_clsBenchmarkExt.IsXRootFolderStructureValid(m_cscXfolder) Then
            MessageBox.Show(ctlExtractionBenchmark_lng.XFolderStructureNotValid, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            isListValid = False
        End If
    End Sub

    Private Sub m_clsBenchmarkExt_DocumentExtractionRequested(ByVal extractionClass As Galtarix.Cascade.Project.CscClass, ByVal xDocument As Galtarix.Cascade.XDoc.CscXDocument) Handles m_clsBenchmarkExt.DocumentExtractionRequested
        RaiseEvent DocumentExtractionRequested(extractionClass, xDocument)
    End Sub

    Private Sub m_clsBenchmarkExt_UpdateProgressBar(ByVal currentDocIndex As Integer) Handles m_clsBenchmarkExt.UpdateProgressBar
        RaiseEvent UpdateProgressBar(currentDocIndex)
    End Sub

    ''' <summary>The status text (the count of processed documents at the end) shows in the status bar and goes to the host.</summary>
    Private Sub m_clsBenchmarkExt_UpdateProgressLabel(ByVal text As String) Handles m_clsBenchmarkExt.UpdateProgressLabel
        _statusText = text
        lbl_ElapsedTime.Text = text
        RaiseEvent UpdateProgressLabel(text)
    End Sub

    Private Sub m_clsBenchmarkExt_UpdateClassLabel(ByVal text As String) Handles m_clsBenchmarkExt.UpdateClassLabel
        lbl_ElapsedTime.Text = text
    End Sub

#End Region

End Class
