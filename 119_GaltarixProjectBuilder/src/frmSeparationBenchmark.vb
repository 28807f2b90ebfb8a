' Runs the project's separation benchmark on the documents of the test folder and shows its
' outcome. The result list has rows for the batch, each result document and each result page, and
' two lists hold the document and page counts. Init collects the golden documents, creates
' clsBenchmarkSeparation and calls Separate, ClassifyDocuments and ProcessBenchmark in that order.
' The benchmark reports back through events that add rows, fill counts, move progress and finally
' enable saving. Choosing a count empties the result list and has the benchmark refill it with
' just that group.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Mailroom.Common.BatchEditing
Imports Galtarix.ProjectBuilder.clsBenchmarkSeparation.clsStatisticsData
Imports Infragistics.Win.UltraWinToolbars

''' <summary>
''' The separation benchmark: the documents of the test folder, each one document as it should be found (the golden
''' documents), are merged, separated and classified by the project (clsBenchmarkSeparation), and each page of the
''' result is listed against the document and page that it belongs to, with the counts of correct and wrong documents
''' and pages; a count chosen lists its documents or pages alone. A row chosen raises DocumentSelected with its golden
''' document and page (the main window selects them in its file list); a right click raises ShowContextMenuXDocument (the
''' main window shows the toolbar's Document menu). The result folder can be saved.
''' </summary>
Public Class frmSeparationBenchmark
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The indices are the 0-based golden document and page stored in the chosen row's tag; objType
    ''' tells whether that row was the batch, a document or a page.
    ''' </summary>
    Public Event DocumentSelected(ByVal docIndex As Integer, ByVal pageIndex As Integer, ByVal objType As Galtarix.Mailroom.Common.BatchEditing.ObjectType)
    ''' <summary>
    ''' Carries nothing: the listener relies on the selection made just before it is raised.
    ''' </summary>
    Public Event ShowContextMenuXDocument()

    ''' <summary>
    ''' Holds the Document menu and the SaveXFolder button; ToolClick dispatches on their keys.
    ''' </summary>
    Friend WithEvents utmToolBar As New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend ReadOnly lblProgress As New Label
    Friend ReadOnly prgProgress As New ProgressBar
    Friend ReadOnly grpResult As New GroupBox
    Friend WithEvents lvwResult As New ListView
    Friend WithEvents lvwDocuments As New ListView
    Friend WithEvents lvwPages As New ListView
    Friend ReadOnly SaveFileDialog As New SaveFileDialog

    ''' <summary>
    ''' WithEvents, so assigning a new instance in Init detaches the handlers from the previous
    ''' benchmark and attaches them to the new one.
    ''' </summary>
    Private WithEvents m_Benchmark As clsBenchmarkSeparation
    ''' <summary>
    ''' The same list goes to every benchmark call, so golden indices mean the same position in all
    ''' of them.
    ''' </summary>
    Private m_GoldenDocs As List(Of ICscXDocInfo)
    ''' <summary>
    ''' Nothing until Separate returns; while it is Nothing, the count lists and saving do nothing.
    ''' </summary>
    Private m_ResultFolder As CscXFolder
    ' False while a list of pages alone is filled: their documents get no rows.
    Private m_ListDocuments As Boolean

    Public Sub New()
        Text = FrmMainResources.frmMain_lng.TOOL_TestDocumentSeparation
        Size = New Size(800, 600)
        ShowInTaskbar = False

        ' Tools are registered with the manager by key first; the menu and the toolbar then take
        ' instances by those keys, which ToolClick matches.
        Dim documentMenu As New PopupMenuTool("Document")
        documentMenu.SharedProps.Caption = frmSeparationBenchmark_lng.nodeDocument
        Dim showDocument As New ButtonTool("Show Document")
        showDocument.SharedProps.Caption = frmSeparationBenchmark_lng.UTM_ShowDocument
        Dim saveFolder As New ButtonTool("SaveXFolder")
        saveFolder.SharedProps.Caption = frmSeparationBenchmark_lng.SaveXFolder
        utmToolBar.Tools.AddRange(New ToolBase() {documentMenu, showDocument, saveFolder})
        documentMenu.Tools.AddTool("Show Document")
        Dim toolbar As New UltraToolbar("SeparationBenchmark")
        toolbar.Tools.AddToolRange(New String() {"Document", "SaveXFolder"})
        utmToolBar.Toolbars.AddRange(New UltraToolbar() {toolbar})
        utmToolBar.DockWithinContainer = Me

        ' The result: each document and its pages, with the document and page that each should be.
        lvwResult.Dock = DockStyle.Fill
        lvwResult.View = View.Details
        lvwResult.FullRowSelect = True
        ' The chosen row stays highlighted while focus moves to the main window that shows it.
        lvwResult.HideSelection = False
        ' Single selection, because ShowDocument reads only SelectedItems(0).
        lvwResult.MultiSelect = False
        lvwResult.Columns.Add(frmSeparationBenchmark_lng.columnDocumentNumber, 160)
        lvwResult.Columns.Add(frmSeparationBenchmark_lng.columnPageCount, 80)
        lvwResult.Columns.Add(frmSeparationBenchmark_lng.columnClass, 120)
        lvwResult.Columns.Add(frmSeparationBenchmark_lng.columnDesiredResult, 200)
        lvwResult.Columns.Add(frmSeparationBenchmark_lng.columnResult, 200)
        grpResult.Dock = DockStyle.Fill
        grpResult.Text = frmSeparationBenchmark_lng.ResultGroupNameDefault
        grpResult.Controls.Add(lvwResult)

        ' The counts; the row of a count that names a group (all but the totals) lists that group's documents or pages.
        Dim statistics As New Panel
        statistics.Dock = DockStyle.Bottom
        statistics.Height = 170
        ' Seven document counts as caption, tooltip and group-name triples, with no group for the
        ' totals; this order must match the ShowCounts arguments in RefreshStatisticsGrids and the
        ' cases of lvwDocuments_SelectedIndexChanged.
        InitCounts(lvwDocuments, DockStyle.Fill,
                   frmSeparationBenchmark_lng.resDocCount, frmSeparationBenchmark_lng.ToolTipDocCount, Nothing,
                   frmSeparationBenchmark_lng.resDocCorrect, frmSeparationBenchmark_lng.ToolTipDocCorrect, frmSeparationBenchmark_lng.GBresDocCorrect,
                   frmSeparationBenchmark_lng.resDocIncorrect, frmSeparationBenchmark_lng.ToolTipDocIncorrect, frmSeparationBenchmark_lng.GBresDocIncorrect,
                   frmSeparationBenchmark_lng.resIncSplits, frmSeparationBenchmark_lng.ToolTipDocSplits, frmSeparationBenchmark_lng.GBresIncSplits,
                   frmSeparationBenchmark_lng.resIncMissed, frmSeparationBenchmark_lng.ToolTipDocMissed, frmSeparationBenchmark_lng.GBresIncMissed,
                   frmSeparationBenchmark_lng.resIncClass, frmSeparationBenchmark_lng.ToolTipDocIncorrectClass, frmSeparationBenchmark_lng.GBresIncClass,
                   frmSeparationBenchmark_lng.resDocRejected, frmSeparationBenchmark_lng.ToolTipDocRejected, frmSeparationBenchmark_lng.GBresDocRejected)
        ' Four page counts in the order used by RefreshStatisticsGrids and
        ' lvwPages_SelectedIndexChanged, docked right at the width InitCounts gives.
        InitCounts(lvwPages, DockStyle.Right,
                   frmSeparationBenchmark_lng.resPageCount, frmSeparationBenchmark_lng.ToolTipPageCount, Nothing,
                   frmSeparationBenchmark_lng.resPageCorrect, frmSeparationBenchmark_lng.ToolTipPageCorrect, frmSeparationBenchmark_lng.GBresPageCorrect,
                   frmSeparationBenchmark_lng.resPageSplits, frmSeparationBenchmark_lng.ToolTipPageSplits, frmSeparationBenchmark_lng.GBresPageSplits,
                   frmSeparationBenchmark_lng.resPageMissed, frmSeparationBenchmark_lng.ToolTipPageMissed, frmSeparationBenchmark_lng.GBresPageMissed)
        statistics.Controls.Add(lvwDocuments)
        ' Added after lvwDocuments, so it docks right first and the document counts fill the rest.
        statistics.Controls.Add(lvwPages)

        Dim progress As New GroupBox
        progress.Dock = DockStyle.Top
        progress.Height = 64
        progress.Text = frmSeparationBenchmark_lng.ProgressGroupTitle
        prgProgress.Dock = DockStyle.Top
        lblProgress.Dock = DockStyle.Top
        progress.Controls.Add(prgProgress)
        progress.Controls.Add(lblProgress)

        Dim toolbarArea As New UltraToolbarsDockArea
        toolbarArea.DockedPosition = DockedPosition.Top
        toolbarArea.Height = 28
        ' The dock area is tied to the manager so the toolbar has a place at the top of the form.
        toolbarArea.ToolbarsManager = utmToolBar

        ' Docked from the last added: the toolbar on top, the progress below it, the counts at the bottom.
        Controls.Add(grpResult)
        Controls.Add(statistics)
        Controls.Add(progress)
        Controls.Add(toolbarArea)
    End Sub

    ''' <summary>A list of counts: for each a row of its caption, its tooltip and the name of the group it lists.</summary>
    Private Shared Sub InitCounts(ByVal list As ListView, ByVal dock As DockStyle, ParamArray ByVal rows() As String)
        list.Dock = dock
        list.Width = 300
        list.View = View.Details
        list.FullRowSelect = True
        list.MultiSelect = False
        list.HeaderStyle = ColumnHeaderStyle.None
        list.ShowItemToolTips = True
        list.Columns.Add("", 200)
        list.Columns.Add("", 80)
        ' rows is read in triples, so its length must be a multiple of three: 21 strings give
        ' seven rows and 12 give four.
        For i As Integer = 0 To rows.Length - 1 Step 3
            Dim item As New ListViewItem(New String() {rows(i), ""})
            item.ToolTipText = rows(i + 1)
            ' The group name that StartListing puts into the result title; Nothing for the totals.
            item.Tag = rows(i + 2)
            list.Items.Add(item)
        Next
    End Sub

    ''' <summary>
    ''' Runs the benchmark on the documents of the test folder and shows the window: where the folder holds no
    ''' documents, or documents of text, it says so and nothing runs.
    ''' </summary>
    Friend Sub Init(ByVal CtlFileLists As ctlFileLists, ByVal Project As CscProject)
        Dim oRootFolder As CscXFolder = CtlFileLists.XRootFolder
        ' With no folder or an empty one, the window is neither shown nor changed, and the
        ' previous run's state stays.
        If oRootFolder Is Nothing OrElse oRootFolder.GetTotalDocumentCount = 0 Then
            MessageBox.Show(frmSeparationBenchmark_lng.WARNING_Folders, m_IOEM.MsgBoxTitle)
            Exit Sub
        End If

        Dim alist As List(Of ICscXDocInfo) = New List(Of ICscXDocInfo)()
        ' Documents are added in global index order, so a document's position in m_GoldenDocs
        ' equals its global index.
        For lDocIndex As Integer = 0 To oRootFolder.GetTotalDocumentCount - 1
            Dim oDocInfo As CscXDocInfo = oRootFolder.GetDocInfoByGlobalIndex(lDocIndex)
            ' A text has no pages of images to be separated, whether the folder was read from the text file or from its
            ' XDoc file: its source file is the text file.
            Dim oSourceFiles As CscCDocSourceFiles = oDocInfo.XDocument.CDoc.SourceFiles
            ' Only the first source file's extension is compared, ignoring case, so "Letter.TXT"
            ' also stops the run; a single text document refuses the whole folder.
            If oSourceFiles.Count > 0 AndAlso IO.Path.GetExtension(oSourceFiles.ItemByIndex(0).FileName).ToLower() = ".txt" Then
                MessageBox.Show(frmSeparationBenchmark_lng.WARNING_NotSupportedFiles, m_IOEM.MsgBoxTitle)
                Exit Sub
            End If
            alist.Add(DirectCast(oDocInfo, ICscXDocInfo))
        Next
        ' State is replaced only after every document has passed the check.
        m_GoldenDocs = alist
        m_Benchmark = New clsBenchmarkSeparation(Project)
        ' Cleared before the run, so the count lists and saving wait for the new result.
        m_ResultFolder = Nothing
        ' Saving stays off until ProcessFinished.
        utmToolBar.Tools("SaveXFolder").SharedProps.Enabled = False
        ' Shown before the run so progress is visible while the steps below run on this thread.
        Me.Show()

        Me.Cursor = Cursors.WaitCursor
        Try
            ' A full listing with document rows, on a progress scale of 100 that the stages below
            ' set to 0, 20 and 90.
            StartListing(Nothing, 100, True)
            ShowProgress(frmSeparationBenchmark_lng.SeparationInProgress, 0)
            ' Separate returns the result folder that the next two steps work on, so the order
            ' separate, classify, compare must be kept.
            m_ResultFolder = m_Benchmark.Separate(m_GoldenDocs)
            ShowProgress(frmSeparationBenchmark_lng.ClassificationInProgress, 20)
            m_Benchmark.ClassifyDocuments(m_ResultFolder)
            ShowProgress(frmSeparationBenchmark_lng.CalculateBenchmarkInProgress, 90)
            m_Benchmark.ProcessBenchmark(m_ResultFolder, m_GoldenDocs)
        Finally
            ' Restores the cursor even when a step throws; the exception still reaches the caller.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub ShowProgress(ByVal text As String, ByVal pos As Integer)
        lblProgress.Text = text
        prgProgress.Value = pos
        ' Repaints the label now, before the next step starts on this same thread.
        lblProgress.Refresh()
    End Sub

    ''' <summary>Empties the result list for a new listing (of a count's row, or of all) of a number of steps.</summary>
    Private Sub StartListing(ByVal countRow As ListViewItem, ByVal steps As Integer, ByVal listDocuments As Boolean)
        ' The full run and the totals rows show the default title; a group row shows the filtered
        ' title with its group name, for example GBresDocCorrect for the correct documents.
        grpResult.Text = If(countRow Is Nothing OrElse countRow.Tag Is Nothing, frmSeparationBenchmark_lng.ResultGroupNameDefault,
                            frmSeparationBenchmark_lng.ResultGroupNameFiltered & " - " & CStr(countRow.Tag))
        ' Set before refilling, because RefreshResultGrid reads it to decide whether result
        ' documents get rows.
        m_ListDocuments = listDocuments
        lvwResult.Items.Clear()
        ' Row 0 is always the batch row; ProcessFinished writes the page count into it.
        AddResultRow(frmSeparationBenchmark_lng.nodeBatch, "", "", "", "", ObjectType.Batch, 0, 0)
        prgProgress.Maximum = steps
        prgProgress.Value = 0
    End Sub

    Private Function AddResultRow(ByVal name As String, ByVal pageCount As String, ByVal className As String, ByVal desired As String, ByVal result As String,
                                  ByVal objType As ObjectType, ByVal goldenDocIndex As Integer, ByVal goldenPageIndex As Integer) As ListViewItem
        Dim item As New ListViewItem(New String() {name, pageCount, className, desired, result})
        ' The tag is {type, golden document index, golden page index}; ShowDocument and
        ' ProcessFinished read it back by those positions.
        item.Tag = New Integer() {objType, goldenDocIndex, goldenPageIndex}
        Return lvwResult.Items.Add(item)
    End Function

    Private Sub m_Benchmark_RefreshResultGrid(ByVal pageNr As Integer, ByVal resXDocInfo As ICscXDocInfo, ByVal goldenXDocInfo As ICscXDocInfo, ByVal resDocIndex As Integer, ByVal resPageIndex As Integer, ByVal goldenDocIndex As Integer, ByVal goldenPageIndex As Integer, ByRef parentPageIndex As Integer) Handles m_Benchmark.RefreshResultGrid
        Dim resXDoc As CscXDocument = resXDocInfo.XDocument
        Dim goldenDocument As String = frmSeparationBenchmark_lng.nodeDocument & " " & CStr(goldenDocIndex + 1)
        ' A result document's row comes before that of its first page.
        If m_ListDocuments AndAlso resPageIndex = 0 Then
            ' Statistics are looked up by the result document's index, not the golden one.
            Dim docStatistics As clsDocumentStatistics = m_Benchmark.StatisticsData.GetDocument(resDocIndex)
            ' Rejected takes precedence: a rejected document shows as rejected whatever
            ' DocumentCorrect says.
            Dim docResult As String = If(docStatistics.DocClassificationStatus = eDocumentClassificationStatus.Rejected, frmSeparationBenchmark_lng.resDocRejected,
                                         If(docStatistics.DocumentCorrect, frmSeparationBenchmark_lng.resDocCorrect, frmSeparationBenchmark_lng.resDocIncorrect))
            ' Indices are 0-based and shown from 1: result document 0 matched to golden document 2
            ' reads "Document 1" against "Document 3".
            AddResultRow("  " & frmSeparationBenchmark_lng.nodeDocument & " " & CStr(resDocIndex + 1), CStr(resXDoc.CDoc.Pages.Count),
                         If(resXDoc.ExtractionClass = "", frmSeparationBenchmark_lng.unclassified, resXDoc.ExtractionClass), goldenDocument, docResult,
                         ObjectType.Document, goldenDocIndex, goldenPageIndex)
        End If
        ' An empty description means the page was right; otherwise the description itself fills
        ' the result column.
        Dim errorDescription As String = m_Benchmark.GetErrorDescription(resDocIndex, resPageIndex)
        ' pageNr is shown as given, while the golden page index is shown from 1.
        AddResultRow("    " & frmSeparationBenchmark_lng.nodePage & " " & CStr(pageNr), "", m_Benchmark.GetPageClass(resXDoc, resPageIndex),
                     goldenDocument & ", " & frmSeparationBenchmark_lng.nodePage & " " & CStr(goldenPageIndex + 1),
                     If(errorDescription = "", frmSeparationBenchmark_lng.resPageCorrect, errorDescription), ObjectType.Page, goldenDocIndex, goldenPageIndex)
    End Sub

    Private Sub m_Benchmark_RefreshStatisticsGrids() Handles m_Benchmark.RefreshStatisticsGrids
        Dim oData As clsBenchmarkSeparation.clsStatisticsData = m_Benchmark.StatisticsData
        ' Seven counts in the row order of lvwDocuments; ShowCounts writes count i into row i.
        ShowCounts(lvwDocuments, oData.TotalDocumentsCount, oData.CorrectDocumentsCount, oData.IncorrectDocumentsCount, oData.AdditionalSplitsDocCount,
                   oData.MissedSplitsDocCount, oData.IncorrectClassificationCount, oData.RejectedDocumentsCount)
        ' Four counts in the row order of lvwPages.
        ShowCounts(lvwPages, oData.TotalPagesCount, oData.CorrectPagesCount, oData.AdditionalSplitsPageCount, oData.MissedSplitsPageCount)
    End Sub

    Private Shared Sub ShowCounts(ByVal list As ListView, ParamArray ByVal counts() As Integer)
        For i As Integer = 0 To counts.Length - 1
            ' More counts than rows would fail at Items(i); fewer counts leave the last rows
            ' unchanged.
            list.Items(i).SubItems(1).Text = CStr(counts(i))
        Next
    End Sub

    Private Sub m_Benchmark_UpdateProgressBar(ByVal pos As Integer) Handles m_Benchmark.UpdateProgressBar
        ' Clamped because a ProgressBar throws when Value exceeds Maximum; for example, position
        ' 120 on a scale of 100 shows 100.
        prgProgress.Value = Math.Min(pos, prgProgress.Maximum)
    End Sub

    Private Sub m_Benchmark_IncrementProgressBar() Handles m_Benchmark.IncrementProgressBar
        ' Increments past the end are ignored for the same reason.
        If prgProgress.Value < prgProgress.Maximum Then prgProgress.Value += 1
    End Sub

    Private Sub m_Benchmark_ProcessFinished() Handles m_Benchmark.ProcessFinished
        prgProgress.Value = prgProgress.Maximum
        lblProgress.Text = ""
        ' Counts the rows tagged as pages: a listing of two documents with 3 and 2 pages has 8
        ' rows, 5 of them pages, so 5 goes into the batch row.
        lvwResult.Items(0).SubItems(1).Text = CStr(lvwResult.Items.Cast(Of ListViewItem)().Count(Function(i) DirectCast(i.Tag, Integer())(0) = ObjectType.Page))
        ' Saving becomes possible only once the benchmark has finished.
        utmToolBar.Tools("SaveXFolder").SharedProps.Enabled = True
    End Sub

    Private Sub lvwDocuments_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lvwDocuments.SelectedIndexChanged
        ' Nothing is listed before a result folder exists, or when the selection is cleared.
        If lvwDocuments.SelectedIndices.Count = 0 OrElse m_ResultFolder Is Nothing Then Exit Sub
        Dim oData As clsBenchmarkSeparation.clsStatisticsData = m_Benchmark.StatisticsData
        Dim documents As List(Of clsDocumentStatistics)
        ' The row index picks the group in the order of the InitCounts call for lvwDocuments; row
        ' 6, Rejected, falls to Case Else.
        Select Case lvwDocuments.SelectedIndices(0)
            Case 0 : documents = oData.GetDocumentsList
            Case 1 : documents = oData.GetCorrectDocumentsList()
            Case 2 : documents = oData.GetIncorrectDocumentsList()
            Case 3 : documents = oData.GetSeparatedDocumentsList(eDocumentSeparationStatus.AdditionalSplit)
            Case 4 : documents = oData.GetSeparatedDocumentsList(eDocumentSeparationStatus.MissedSplit)
            Case 5 : documents = oData.GetClassificationDocsList(eDocumentClassificationStatus.Incorrect)
            Case Else : documents = oData.GetClassificationDocsList(eDocumentClassificationStatus.Rejected)
        End Select
        ' The progress scale is the number of documents in the group, and document rows are
        ' listed.
        StartListing(lvwDocuments.SelectedItems(0), documents.Count, True)
        m_Benchmark.FillBenchmarkDocuments(documents, m_ResultFolder, m_GoldenDocs)
    End Sub

    Private Sub lvwPages_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lvwPages.SelectedIndexChanged
        If lvwPages.SelectedIndices.Count = 0 OrElse m_ResultFolder Is Nothing Then Exit Sub
        Dim oData As clsBenchmarkSeparation.clsStatisticsData = m_Benchmark.StatisticsData
        Dim pages As List(Of clsDocumentStatistics.clsPageStatistics)
        Select Case lvwPages.SelectedIndices(0)
            Case 0 : pages = oData.GetPagesList()
            Case 1 : pages = oData.GetSeparatedPagesList(ePageSeparationStatus.Correct)
            Case 2 : pages = oData.GetSeparatedPagesList(ePageSeparationStatus.AdditionalSplit)
            ' Case Else is row 3, the missed splits.
            Case Else : pages = oData.GetSeparatedPagesList(ePageSeparationStatus.MissedSplit)
        End Select
        ' False, so only page rows are listed, with no document rows above them.
        StartListing(lvwPages.SelectedItems(0), pages.Count, False)
        m_Benchmark.FillBenchmarkPages(pages, m_ResultFolder, m_GoldenDocs)
    End Sub

    Private Sub lvwResult_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lvwResult.SelectedIndexChanged
        ShowDocument()
    End Sub

    ''' <summary>The golden document or page of the chosen row, to be selected in the main window.</summary>
    Private Sub ShowDocument()
        If lvwResult.SelectedItems.Count = 0 Then Exit Sub
        ' The tag holds {type, document, page}; the batch row raises document 0, page 0 with type
        ' Batch.
        Dim target() As Integer = DirectCast(lvwResult.SelectedItems(0).Tag, Integer())
        RaiseEvent DocumentSelected(target(1), target(2), CType(target(0), ObjectType))
    End Sub

    ''' <summary>A right click chooses the row under the mouse and asks for the document menu.</summary>
    Private Sub lvwResult_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lvwResult.MouseUp
        If e.Button <> MouseButtons.Right Then Exit Sub
        ' A right click on empty space selects nothing but still asks for the menu.
        Dim item As ListViewItem = lvwResult.GetItemAt(e.X, e.Y)
        ' Selecting fires SelectedIndexChanged, so DocumentSelected is raised before
        ' ShowContextMenuXDocument.
        If item IsNot Nothing Then item.Selected = True
        RaiseEvent ShowContextMenuXDocument()
    End Sub

    Private Sub utmToolBar_ToolClick(ByVal sender As Object, ByVal e As ToolClickEventArgs) Handles utmToolBar.ToolClick
        ' These keys must match those registered in the constructor.
        Select Case e.Tool.Key
            Case "Show Document"
                ShowDocument()
            Case "SaveXFolder"
                SaveResultFolder()
        End Select
    End Sub

    ''' <summary>Saves the result folder (the separated documents in it) to the file chosen.</summary>
    Private Sub SaveResultFolder()
        ' There is nothing to save until a run has produced a result.
        If m_ResultFolder Is Nothing Then Exit Sub
        SaveFileDialog.Title = frmSeparationBenchmark_lng.SaveXFolder
        SaveFileDialog.Filter = frmSeparationBenchmark_lng.SaveFileFilter
        If SaveFileDialog.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        Try
            ' The chosen name is set on the folder before Save, which writes to it.
            m_ResultFolder.FileName = SaveFileDialog.FileName
            m_ResultFolder.Save()
        Catch ex As Exception
            ' Any exception is shown with its message, and the window stays open.
            MessageBox.Show(frmSeparationBenchmark_lng.ERROR_SaveError & vbCrLf & ex.Message, frmSeparationBenchmark_lng.ERROR_Saving, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
