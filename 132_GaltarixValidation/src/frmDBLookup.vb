' Copies the public properties into a SettingsFuzzy in ShowSearchDialog, narrows its visible
' columns and builds the grid from them, then either returns an immediate hit or shows the form
' modally. Search runs the engine query into m_Results, and ShowResults turns the window of it
' starting at m_Offset into m_Shown and the grid rows. Picked values are therefore always read
' from m_Shown by grid row index. The More button only moves m_Offset forward. m_Settings must
' exist before any search, which the TextChanged handler checks.
Option Strict On
Option Explicit On
Imports Galtarix.Cascade.Project
Imports Galtarix.Mailroom.Common.DbLookup

''' <summary>
''' The fuzzy database search for scripts: the user types a search text (the initial field values, when
''' given), and the database's best matches are listed, at most MaxDisplayResults at a time (with
''' ShowResultsByStep, More shows the next ones). OK or a double click hands back all values of the picked
''' record; Cancel gives Nothing. With SearchImmediately a single exact match is handed back without showing
''' the dialog.
''' </summary>
Friend Class frmDBLookup

    Public Event HelpCalled()

    Public Property Caption As String
    Public Property CaptionGroupBox As String
    Public Property FieldValues As String()
    Public Property SearchImmediately As Boolean
    Public Property SearchAsYouType As Boolean
    Public Property MaxResults As Integer
    Public Property MaxDisplayResults As Integer
    Public Property ShowResultsByStep As Boolean
    Public Property OptimizeForPrecision As Boolean
    Public Property MinQuerySizeToSearch As Integer
    Public Property QueryEvalMode As CscQueryEvalMode
    ''' <summary>The result column that is shown first.</summary>
    Public Property StartColumn As Integer
    ''' <summary>The database columns that are shown, as indexes separated by ";" (for example "0;2"); empty shows all.</summary>
    Public Property VisibleColumns As String

    Private m_DB As CscDatabase
    Private m_Settings As SettingsFuzzy
    Private m_Results As IQueryResults
    Private m_Shown As ResultTable
    Private m_Offset As Integer

    Public Function ShowSearchDialog(ByVal DB As CscDatabase) As String()
        m_DB = DB
        m_Settings = New SettingsFuzzy With {
            .QueryEvalMode = QueryEvalMode, .OptimizeForPrecision = OptimizeForPrecision, .ShowResultsByStep = ShowResultsByStep,
            .MaxDisplayResults = MaxDisplayResults, .MaxResults = MaxResults, .SearchAsYouType = SearchAsYouType,
            .MinQuerySizeToAllowSearch = MinQuerySizeToSearch, .ImmediateSearch = SearchImmediately, .DialogCaption = Caption, .ListCaption = CaptionGroupBox}
        m_Settings.VisibleColumns = SettingsFuzzy.GetVisibleColumns(DB, Nothing)
        If Not String.IsNullOrEmpty(VisibleColumns) Then
            Dim shown As String() = VisibleColumns.Split(";"c)
            ' Keeps only the columns whose database index, written as text, equals one of the ";"
            ' parts exactly; with "0;2" the columns with index 0 and 2 stay.
            m_Settings.VisibleColumns = m_Settings.VisibleColumns.Where(Function(c) shown.Contains(CStr(c.Value.IndexInDatabase))).ToDictionary(Function(c) c.Key, Function(c) c.Value)
        End If
        m_Settings.DbColumnInfo = SettingsFuzzy.SetupColumnInfo(DB, Nothing)

        Me.Text = Caption
        GroupBox.Text = CaptionGroupBox
        For Each column As ColumnInfo In m_Settings.VisibleColumns.Values
            gridResults.Columns.Add(column.FieldName, column.DisplayName)
        Next
        btnMore.Visible = False
        If FieldValues IsNot Nothing Then
            ' Setting the text raises TextChanged, so with SearchAsYouType a search already runs
            ' here, because m_Settings is set by now.
            txtSearch.Text = String.Join(" ", FieldValues.Where(Function(s) Not String.IsNullOrEmpty(s))).Trim()
        End If

        If SearchImmediately AndAlso txtSearch.TextLength > 0 Then
            Search()
            ' m_Shown holds the first page at this point, so row 0 is the engine's top match;
            ' IsValidImmediateSearchHit decides whether it counts as a hit.
            If m_Results IsNot Nothing AndAlso m_Results.IsValidImmediateSearchHit() Then Return m_Shown.GetRowValues(0).ToArray()
        End If

        ' OK with an empty grid has no current row and so also gives Nothing.
        If ShowDialog() = DialogResult.OK AndAlso gridResults.CurrentRow IsNot Nothing Then
            Return m_Shown.GetRowValues(gridResults.CurrentRow.Index).ToArray()
        End If
        Return Nothing
    End Function

    Private Sub Search()
        m_Results = Nothing
        ' A shorter text leaves m_Results Nothing, which ShowResults shows as no matches.
        If txtSearch.TextLength >= MinQuerySizeToSearch Then
            m_Results = New Global.Galtarix.Mailroom.Common.DbLookup.DbLookupFuzzy().ExecuteSingleQuery(m_DB, m_Settings, txtSearch.Text)
        End If
        ' A new query always starts at its first result.
        m_Offset = 0
        ShowResults()
    End Sub

    ''' <summary>Lists the results from m_Offset on, MaxDisplayResults of them where it is set.</summary>
    Private Sub ShowResults()
        gridResults.Rows.Clear()
        Dim nCount As Integer = If(m_Results Is Nothing, 0, m_Results.Count - m_Offset)
        ' For example, 25 results, m_Offset 20 and MaxDisplayResults 10 give Min(5, 10) = 5 rows;
        ' a MaxDisplayResults of zero or less shows all remaining results.
        If MaxDisplayResults > 0 Then nCount = Math.Min(nCount, MaxDisplayResults)
        If nCount <= 0 Then
            ' Cleared together with the grid, so the row indexes of m_Shown and the grid stay in
            ' step.
            m_Shown = Nothing
            lblStatus.Text = My.Resources.LookupDialogs_lng.NoMatchesFound
            btnMore.Visible = False
            Return
        End If
        m_Shown = m_Results.GetResultTable(m_DB, m_Settings, nCount, m_Offset)
        For r As Integer = 0 To m_Shown.RowCount - 1
            gridResults.Rows.Add(m_Shown.GetVisibleRowCells(r, m_Settings.VisibleColumns).Select(Function(cell) CObj(cell.Text)).ToArray())
        Next
        ' Column 0 and out-of-range values leave the scroll position as it is.
        If StartColumn > 0 AndAlso StartColumn < gridResults.ColumnCount Then gridResults.FirstDisplayedScrollingColumnIndex = StartColumn
        lblStatus.Text = String.Format(My.Resources.LookupDialogs_lng.SelectRecord, m_Results.Count)
        ' In the example above 20 + 5 is not below 25, so More is hidden.
        btnMore.Visible = ShowResultsByStep AndAlso m_Offset + nCount < m_Results.Count
    End Sub

    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click
        Search()
    End Sub

    Private Sub txtSearch_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtSearch.TextChanged
        If SearchAsYouType AndAlso m_Settings IsNot Nothing Then Search()
    End Sub

    Private Sub btnMore_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMore.Click
        ' Steps by the rows actually shown: with 25 results and 10 per page the offsets are 0, 10
        ' and 20.
        m_Offset += m_Shown.RowCount
        ShowResults()
    End Sub

    Private Sub gridResults_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles gridResults.CellDoubleClick
        ' Row index -1 is the column header, which does not pick a record.
        If e.RowIndex >= 0 Then
            DialogResult = DialogResult.OK
            Close()
        End If
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHelp.Click
        RaiseEvent HelpCalled()
    End Sub

End Class
