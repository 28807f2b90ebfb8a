Option Strict On
Option Explicit On
Imports Galtarix.Cascade.XDoc

''' <summary>
''' The editor of a table field in validation: a grid with a column for each column of the document's table
''' and a row for each of its rows. An edited cell goes to the document's cell; entering a cell asks for the
''' cell's page (PageNeeded); Tab from the last cell and Shift+Tab from the first hand the focus on.
''' </summary>
Partial Friend Class ctlGrid

    Public Event RequestFireAfterTableCellChanged As RequestFireAfterTableCellChangedEventHandler
    Public Event PageNeeded As PageNeededEventHandler
    Public Event TabFromFirstCell As TabFromFirstCellEventHandler
    Public Event TabFromLastCell As TabFromLastCellEventHandler

    Private ReadOnly m_Grid As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .RowHeadersVisible = False, .Name = "Grid"}
    Private m_oTable As CscXDocTable
    Private m_TableFieldIndex As Integer

    Public Sub New()
        Height = 150
        Controls.Add(m_Grid)
        AddHandler m_Grid.CellEndEdit, AddressOf Grid_CellEndEdit
        AddHandler m_Grid.CellEnter, AddressOf Grid_CellEnter
        AddHandler m_Grid.KeyDown, AddressOf Grid_KeyDown
    End Sub

    ''' <summary>Shows the table of the document's field at TableFieldIndex.</summary>
    Public Sub Init(ByVal oTable As CscXDocTable, ByVal TableFieldIndex As Integer)
        m_oTable = oTable
        m_TableFieldIndex = TableFieldIndex
        m_Grid.Rows.Clear()
        m_Grid.Columns.Clear()
        For c As Integer = 0 To oTable.Columns.Count - 1
            m_Grid.Columns.Add("Column" & c, oTable.Columns.ItemByIndex(c).Name)
        Next
        For r As Integer = 0 To oTable.Rows.Count - 1
            Dim oCells As CscXDocTableCells = oTable.Rows.ItemByIndex(r).Cells
            m_Grid.Rows.Add(Enumerable.Range(0, oCells.Count).Select(Function(c) CObj(oCells.ItemByIndex(c).Text)).ToArray())
        Next
    End Sub

    Private Function Cell(ByVal nRow As Integer, ByVal nColumn As Integer) As CscXDocTableCell
        Return m_oTable.Rows.ItemByIndex(nRow).Cells.ItemByIndex(nColumn)
    End Function

    Private Sub Grid_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        Dim sText As String = CStr(If(m_Grid(e.ColumnIndex, e.RowIndex).Value, ""))
        If Cell(e.RowIndex, e.ColumnIndex).Text = sText Then Return
        Cell(e.RowIndex, e.ColumnIndex).Text = sText
        RaiseEvent RequestFireAfterTableCellChanged(m_TableFieldIndex, e.RowIndex, e.ColumnIndex, sText)
    End Sub

    Private Sub Grid_CellEnter(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        Dim nPage As Integer = Cell(e.RowIndex, e.ColumnIndex).PageIndex
        If nPage >= 0 Then RaiseEvent PageNeeded(nPage, True)
    End Sub

    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        If e.KeyCode <> Keys.Tab OrElse m_Grid.CurrentCell Is Nothing Then Return
        Dim bFirst As Boolean = m_Grid.CurrentCell.RowIndex = 0 AndAlso m_Grid.CurrentCell.ColumnIndex = 0
        Dim bLast As Boolean = m_Grid.CurrentCell.RowIndex = m_Grid.RowCount - 1 AndAlso m_Grid.CurrentCell.ColumnIndex = m_Grid.ColumnCount - 1
        If e.Shift AndAlso bFirst Then
            e.Handled = True
            RaiseEvent TabFromFirstCell(Me)
        ElseIf Not e.Shift AndAlso bLast Then
            e.Handled = True
            RaiseEvent TabFromLastCell(Me)
        End If
    End Sub

End Class
