' Lists a locator's disambiguation fields in a grid, lets the user enable them and change their
' order, and writes the grid back to the locator. Init must run first: it takes the locator from
' the definition, adds a filter on the Mapped column, and loads the rows. LoadData builds one row
' object per field. SaveData rebuilds the locator's field list from the grid, so both row order
' and enabled flags persist. Cell edits and successful moves save and raise Modified.
Imports Galtarix.Cascade.LineItemMatchingLocator
Imports Galtarix.Cascade.XDoc

Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports Galtarix.Cascade.Project

Public Class ctlDisambiguate

    Private m_oLIMLoc As CscLineItemMatchingLocator
    Private m_gridData As List(Of DisambiguationGridRow)

    Public Sub Init(ByVal oProject As CscProject, ByVal oClass As CscClass, ByVal oLocatorDef As CscLocatorDef)

        m_oLIMLoc = oLocatorDef.LocatorMethod

        'Disambiguation Tab.
        Dim oFilterCondition As New FilterCondition
        ' Shows only rows whose Mapped value is True. Rows that fail the filter stay in Rows with
        ' VisibleIndex -1, and the move buttons skip over them.
        oFilterCondition.CompareValue = True
        oFilterCondition.ComparisionOperator = FilterComparisionOperator.Equals
        gridDisambiguation.DisplayLayout.Bands(0).ColumnFilters("Mapped").FilterConditions.Add(oFilterCondition)

        gridDisambiguation.DisplayLayout.Bands(0).Columns("Meaning").Header.Caption = My.Resources.ctlDisambiguate_lng.ColMeaning
        gridDisambiguation.DisplayLayout.Bands(0).Columns("Enabled").Header.Caption = My.Resources.ctlDisambiguate_lng.ColUseForDisambiguation
        LoadData()

    End Sub

    Public Sub SaveData()
        ' Commits a pending cell edit to the bound row objects before they are read.
        gridDisambiguation.UpdateData()
        ' The list is rebuilt in grid order, so the grid's order becomes the field order.
        ' Filtered-out rows are written back as well.
        m_oLIMLoc.DisambiguationFields.Clear()
        For Each oRow As UltraGridRow In gridDisambiguation.Rows
            Dim oData As DisambiguationGridRow = CType(oRow.ListObject, DisambiguationGridRow)
            Dim oDisambiguationField As CscDisambiguationField = m_oLIMLoc.DisambiguationFields.Add
            oDisambiguationField.ContentType = oData.MeaningKey
            oDisambiguationField.Enabled = CBool(oData.Enabled)
        Next
    End Sub

    Public Sub LoadData()
        m_gridData = New List(Of DisambiguationGridRow)
        Dim sColName As String
        For i = 0 To m_oLIMLoc.DisambiguationFields.Count - 1
            sColName = m_oLIMLoc.GetDBColName(m_oLIMLoc.DisambiguationFields(i).ContentType)
            Dim gridData As New DisambiguationGridRow
            gridData.Meaning = m_oLIMLoc.GetContentTypeLocalized(m_oLIMLoc.DisambiguationFields(i).ContentType)
            gridData.MeaningKey = m_oLIMLoc.DisambiguationFields(i).ContentType
            gridData.Enabled = m_oLIMLoc.DisambiguationFields(i).Enabled
            ' A content type with no database column, where the name is Nothing or empty, gives
            ' False, and the filter hides that row.
            gridData.Mapped = Not String.IsNullOrEmpty(sColName)
            m_gridData.Add(gridData)
        Next
        gridDisambiguation.DataSource = m_gridData
    End Sub

    Private Sub gridDisambiguation_AfterCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles gridDisambiguation.AfterCellUpdate
        ' Each committed cell edit rewrites the whole field list.
        SaveData()
    End Sub

    Private Sub gridDisambiguation_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles gridDisambiguation.CellChange
        ' Raised for every change while a cell is edited, before the value is committed.
        RaiseEvent Modified()
    End Sub

    Private Sub btnUp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUp.Click
        ' With no active row, for example in an empty list, nothing moves.
        If gridDisambiguation.ActiveRow Is Nothing Then Exit Sub
        ' Steps upward past hidden rows. Example: the active row is at 3, rows 2 and 1 are hidden
        ' and row 0 is visible, so the row moves to 0. If every row above is hidden, the position
        ' ends at -1 and nothing moves.
        Dim nOriginalPosition As Integer = gridDisambiguation.ActiveRow.Index - 1
        Dim nNewPosition As Integer = nOriginalPosition
        While (nNewPosition >= 0 AndAlso gridDisambiguation.Rows(nNewPosition).VisibleIndex = -1)
            nNewPosition -= 1
        End While

        If nNewPosition >= 0 Then
            gridDisambiguation.Rows.Move(gridDisambiguation.ActiveRow, nNewPosition)
            SaveData()
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub btnDown_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDown.Click
        ' With no active row, for example in an empty list, nothing moves.
        If gridDisambiguation.ActiveRow Is Nothing Then Exit Sub
        ' Mirrors the upward search. If no visible row lies below, the position reaches Rows.Count
        ' and nothing moves.
        Dim nOriginalPosition As Integer = gridDisambiguation.ActiveRow.Index + 1
        Dim nNewPosition As Integer = nOriginalPosition
        While (nNewPosition < gridDisambiguation.Rows.Count AndAlso gridDisambiguation.Rows(nNewPosition).VisibleIndex = -1)
            nNewPosition += 1
        End While

        If nNewPosition < gridDisambiguation.Rows.Count Then
            gridDisambiguation.Rows.Move(gridDisambiguation.ActiveRow, nNewPosition)
            SaveData()
            RaiseEvent Modified()
        End If

    End Sub

    Private Sub ctlDisambiguate_Layout(sender As System.Object, e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout
        ' Keeps a 15-pixel margin at the bottom and right. A size that is zero or less is not
        ' applied.
        Dim gridHeight As Integer = Me.Height - gridDisambiguation.Top - 15
        If gridHeight > 0 Then
            gridDisambiguation.Height = gridHeight
        End If
        Dim gridWidth As Integer = Me.Width - gridDisambiguation.Left - 15
        If gridWidth > 0 Then
            gridDisambiguation.Width = gridWidth
        End If
    End Sub

    Public Event Modified()
End Class
