Option Strict On
Option Explicit On
Imports Galtarix.Cascade.Project
Imports Galtarix.Mailroom.Common
Imports Galtarix.Mailroom.Common.DbLookup

''' <summary>
''' The search in a table of a relational database for scripts: the upper row takes a search value for each
''' visible column (the initial field values, when given), Search lists the table's records that match all of
''' them (text columns with the wildcards that Wildcard sets), at most MaxResults. OK or a double click hands
''' back all values of each picked record (several with AllowMultiselect); Cancel gives an empty list. With
''' SearchImmediately a single match is handed back without showing the dialog. The query is the engine's
''' (its database connection knows the kind of database); a query error is passed on as QueryErrorOccurred.
''' </summary>
Friend Class frmDBLookupSQL

    Public Event HelpCalled()
    Public Event QueryErrorOccurred(ByVal sErrorLog As String)

    Public Property Caption As String
    Public Property CaptionGroupBox As String
    Public Property TableName As String
    ''' <summary>Initial search values, by column name.</summary>
    Public Property FieldValues As Dictionary(Of String, String)
    Public Property SearchImmediately As Boolean
    Public Property AllowMultiselect As Boolean
    Public Property MaxResults As Integer
    ''' <summary>The names of the columns that are not shown, separated by "|".</summary>
    Public Property InvisibleColumns As String
    ''' <summary>The name of the column whose search value takes the focus.</summary>
    Public Property StartColumn As String
    Public Property Wildcard As enumWildcard
    Public Property DatabaseType As enumDatabaseType

    Private m_DB As CscDatabase
    Private m_Settings As SettingsRelational
    Private m_Results As ResultTable

    Public Function ShowSearchDialog(ByVal oClassSelDlg As DBLookupSQL) As List(Of String())
        m_DB = DBLookupSQL.Database
        m_Settings = New SettingsRelational With {
            .MaxResults = MaxResults, .InvisibleColumns = InvisibleColumns, .InitialColumnName = StartColumn,
            .AllowMultiselect = AllowMultiselect, .ImmediateSearch = SearchImmediately, .DialogCaption = Caption, .ListCaption = CaptionGroupBox,
            .SearchMode = CscValidationButtonSearchMode.CscValidationButtonSearchPerColumn, .Wildcard = EngineWildcard(Wildcard)}
        m_Settings.VisibleColumns = SettingsRelational.GetVisibleColumns(InvisibleColumns, m_DB)
        m_Settings.DbColumnInfo = SettingsRelational.SetupColumnInfo(m_DB.SQLTable, m_Settings.VisibleColumns)

        Me.Text = Caption
        GroupBox.Text = CaptionGroupBox
        gridResults.MultiSelect = AllowMultiselect
        For Each column As ColumnInfo In m_Settings.VisibleColumns.Values
            gridQuery.Columns.Add(column.FieldName, column.DisplayName)
            gridResults.Columns.Add(column.FieldName, column.DisplayName)
        Next
        If gridQuery.ColumnCount > 0 Then gridQuery.Rows.Add()
        Dim bValues As Boolean = False
        If FieldValues IsNot Nothing AndAlso gridQuery.RowCount > 0 Then
            For Each value As KeyValuePair(Of String, String) In FieldValues
                If gridQuery.Columns.Contains(value.Key) AndAlso Not String.IsNullOrEmpty(value.Value) Then
                    gridQuery(value.Key, 0).Value = value.Value
                    bValues = True
                End If
            Next
        End If
        If gridQuery.RowCount > 0 AndAlso Not String.IsNullOrEmpty(StartColumn) AndAlso gridQuery.Columns.Contains(StartColumn) Then
            gridQuery.CurrentCell = gridQuery(StartColumn, 0)
        End If

        If SearchImmediately AndAlso bValues Then
            Search()
            If m_Results.RowCount = 1 Then Return New List(Of String()) From {m_Results.GetRowValues(0).ToArray()}
        End If

        Dim picked As New List(Of String())
        If ShowDialog() = DialogResult.OK Then
            For Each row As DataGridViewRow In gridResults.SelectedRows.Cast(Of DataGridViewRow)().OrderBy(Function(r) r.Index)
                picked.Add(m_Results.GetRowValues(row.Index).ToArray())
            Next
        End If
        Return picked
    End Function

    Private Shared Function EngineWildcard(ByVal eWildcard As enumWildcard) As CscValidationButtonWildcard
        Select Case eWildcard
            Case enumWildcard.WCFirst
                Return CscValidationButtonWildcard.CscValidationButtonWildcardStart
            Case enumWildcard.WCLast
                Return CscValidationButtonWildcard.CscValidationButtonWildcardEnd
            Case enumWildcard.WCFirstLast
                Return CscValidationButtonWildcard.CscValidationButtonWildcardStartEnd
            Case Else
                Return CscValidationButtonWildcard.CscValidationButtonWildcardNone
        End Select
    End Function

    ''' <summary>Searches with the values of the upper row, one query item for each column that has one.</summary>
    Private Sub Search()
        gridQuery.EndEdit()
        Dim queryItems As New Dictionary(Of String, QueryItem)
        For Each column As DataGridViewColumn In gridQuery.Columns
            Dim sValue As String = CStr(If(gridQuery(column.Index, 0).Value, ""))
            If sValue.Trim().Length > 0 Then queryItems.Add(column.Name, New QueryItem With {.ColumnName = column.Name, .SearchValue = sValue})
        Next

        Dim lookup As New DbLookupRelational()
        AddHandler lookup.QueryError, AddressOf Lookup_QueryError
        m_Results = lookup.ExecuteSingleQuery(m_DB, m_Settings, queryItems)

        gridResults.Rows.Clear()
        For r As Integer = 0 To m_Results.RowCount - 1
            gridResults.Rows.Add(m_Results.GetVisibleRowCells(r, m_Settings.VisibleColumns).Select(Function(cell) CObj(cell.Text)).ToArray())
        Next
        lblStatus.Text = If(m_Results.RowCount = 0, My.Resources.LookupDialogs_lng.NoMatchesFound, String.Format(My.Resources.LookupDialogs_lng.SelectRecord, m_Results.RowCount))
    End Sub

    Private Sub Lookup_QueryError(ByVal errorMessage As String, ByVal caption As String)
        RaiseEvent QueryErrorOccurred(errorMessage)
    End Sub

    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click
        Search()
    End Sub

    Private Sub frmDBLookupSQL_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' OK needs a picked record.
        If DialogResult = DialogResult.OK AndAlso gridResults.SelectedRows.Count = 0 Then
            MessageBox.Show(My.Resources.LookupDialogs_lng.NoRecordSelected, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            e.Cancel = True
        End If
    End Sub

    Private Sub gridResults_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles gridResults.CellDoubleClick
        If e.RowIndex >= 0 Then
            DialogResult = DialogResult.OK
            Close()
        End If
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHelp.Click
        RaiseEvent HelpCalled()
    End Sub

End Class
