' Shows the rows of a document table field, read-only, in an Infragistics grid whose columns come
' from a table model. Display stores the field, model and project, then fills and sizes the grid.
' Clear drops only the field and binds an empty table that keeps the columns of the last displayed
' model. Both data sets hold one table named T with string columns titled by the project's global
' column display names, looked up through each model column's global ID.
Imports Infragistics.Win.UltraWinGrid
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc

Public Class ctlTable
    ''' <summary>
    ''' Field whose table rows are shown; Nothing after Clear, and a Nothing field makes
    ''' GetDataSource return a table without columns.
    ''' </summary>
    Dim m_oField As CscXDocField
    Private m_oTableModel As CscTableModel
    Private m_oProject As CscProject

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Tabelle ohne Daten initialisieren
    ''' </summary>
    Public Sub Clear()
        m_oField = Nothing
        Grid.DataSource = GetEmptyTable()
    End Sub

    ''' <summary>
    ''' Stellt die Tabelle im Designer dar
    ''' </summary>
    ''' <param name="oField">Tabellenfeld</param>
    ''' <param name="oTableModel">Tabellenmodell</param>
    ''' <param name="oProj">Projekt</param>
    Public Sub Display(ByVal oField As CscXDocField, ByVal oTableModel As CscTableModel, ByVal oProj As CscProject)
        m_oField = oField
        m_oTableModel = oTableModel
        m_oProject = oProj
        FillTable()
    End Sub

    ''' <summary>
    ''' DataSource der Tabelle ermitteln
    ''' </summary>
    ''' <returns>Gefüllter DataSet</returns>
    Private Function GetDataSource() As DataSet
        Dim ds As New DataSet()
        Dim dtcs As DataColumnCollection
        Dim drs As DataRowCollection
        Dim row As String()

        ds.Tables.Add("T")

        If m_oField Is Nothing Then
            Return ds
        End If
        With m_oField.Table
            If .Columns.Count = 0 Then
                Return ds
            End If

            dtcs = ds.Tables("T").Columns
            ' Columns follow the order of the model, not the field table, and their names must be
            ' distinct because DataColumnCollection.Add rejects a duplicate name.
            For ic As Integer = 0 To m_oTableModel.ModelColumns.Count - 1
                Dim colid As Integer = m_oTableModel.ModelColumns.ItemByIndex(ic).GlobalColumnID
                Dim col As String = m_oProject.GlobalColumns.ItemByID(colid).DisplayName
                Dim newcol As DataColumn = dtcs.Add(col, Type.GetType("System.String"), "")
                newcol.ReadOnly = True
                newcol.Unique = False
            Next

            drs = ds.Tables("T").Rows

            ' One buffer is reused for every row; DataRowCollection.Add copies its values into a
            ' new DataRow, so filling later rows does not change earlier ones.
            ReDim row(0 To m_oTableModel.ModelColumns.Count - 1)

            Dim tableRow As CscXDocTableRow
            Dim tableCell As CscXDocTableCell
            For ir As Integer = 0 To .Rows.Count - 1
                tableRow = .Rows.ItemByIndex(ir)
                For ic As Integer = 0 To m_oTableModel.ModelColumns.Count - 1
                    ' Cells are read by position up to the model's column count, so each row must
                    ' have at least that many cells.
                    tableCell = tableRow.Cells.ItemByIndex(ic)
                    row(ic) = tableCell.Text
                Next ic
                drs.Add(row)
            Next
        End With

        Return ds
    End Function

    ''' <summary>
    ''' Daten für Tabelle ermitteln
    ''' </summary>
    ''' <returns>Tablle mit Daten</returns>
    Private Function GetEmptyTable() As DataSet
        Dim ds As New DataSet()
        Dim dtcs As DataColumnCollection

        ds.Tables.Clear()
        ds.Tables.Add("T")
        dtcs = ds.Tables("T").Columns
        ' Without a model from an earlier Display, the table has no columns, and the project is
        ' never consulted.
        If m_oTableModel Is Nothing Then
            Return ds
        End If

        Dim col As String
        For ic As Integer = 0 To m_oTableModel.ModelColumns.Count - 1
            Dim colid As Integer = m_oTableModel.ModelColumns.ItemByIndex(ic).GlobalColumnID
            col = m_oProject.GlobalColumns.ItemByID(colid).DisplayName
            Dim newcol As DataColumn = dtcs.Add(col, Type.GetType("System.String"), "")
            newcol.ReadOnly = True
            newcol.Unique = False
        Next

        Return ds
    End Function

    ''' <summary>
    ''' Existierende Daten in Tabelle ermitteln
    ''' </summary>
    Private Sub FillTable()
        Dim gridheight As Integer = 200
        Grid.DataSource = GetDataSource()
        ' The starting value 200 is replaced here; the height is the band header plus every row,
        ' e.g. a header of 20 and three rows of 18 gives 74, while forty such rows give 740, which
        ' is capped at 600.
        gridheight = Grid.DisplayLayout.Bands(0).Header.Height
        For i As Integer = 0 To Grid.Rows.Count - 1
            gridheight += Grid.Rows(i).Height
        Next

        Grid.Size = New Size(Grid.Width, Math.Min(600, gridheight))
        ' The control takes the grid's size so the grid fills it exactly.
        Size = Grid.Size
    End Sub
End Class
