' Keeps the master item's cell list and the viewer's zones in step, so that zone index i is always
' cell index i of MasterCells. The host hands over the project, class, design document and image
' through the setters, then calls Init or SetTableModel; these rebuild the column combo and redraw
' the zones. SetProject must come before them, or the combo holds only the "not relevant" entry.
' Viewer events add, remove, move or resize cells, recompute a cell's type from the design
' document's words and raise Modified. Committing a column in the combo maps the selected cell to
' that column. m_bUpdating lets the commit handler ignore combo changes that the code makes
' itself.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Image
Imports Galtarix.Memphis.Viewer

''' <summary>
''' The Cells tab of the table locator: the master item's image with one zone per master cell. A
''' zone drawn on the image adds a cell, a deleted zone removes it; the selected cell is mapped to a
''' column of the table model, and its text and the type that the engine computes from it are shown.
''' </summary>
Public Class ctlCells

    ''' <summary>
    ''' Raised after each change to the cells made through the viewer or the column combo;
    ''' ClearAllCells does not raise it.
    ''' </summary>
    Public Event Modified()

    ''' <summary>The cell types that CscXDocTableCellTemplate.CellType holds.</summary>
    Private Enum eCellType
        ''' <summary>
        ''' The numbers must match those stored in CellType, because CellTypeName casts the stored
        ''' value onto this enum; any other number shows as Unknown.
        ''' </summary>
        Unknown = 0
        TextOnly = 1
        NumbersOnly = 2
        TextAndNumbers = 3
    End Enum

    Private m_oProject As CscProject
    Private m_oClass As CscClass
    Private m_oTableModel As CscTableModel
    Private m_oMasterItem As CscXDocTableLineItemTemplate
    Private m_oDesignXDoc As CscXDocument
    ''' <summary>
    ''' Set while FillColumnCombo or ShowCell fill or select the combo, so that
    ''' cmbColumn_SelectionChangeCommitted writes nothing back during that time.
    ''' </summary>
    Private m_bUpdating As Boolean

    Public Sub New()
        InitializeComponent()
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
    End Sub

    Public Sub SetProject(ByVal oProj As CscProject)
        m_oProject = oProj
    End Sub

    Public Sub SetClass(ByVal oClass As CscClass)
        m_oClass = oClass
    End Sub

    Public Sub SetDesignXDoc(ByVal oXDoc As CscXDocument)
        m_oDesignXDoc = oXDoc
    End Sub

    ''' <summary>
    ''' A missing or empty image empties the viewer.
    ''' </summary>
    Public Sub SetImage(ByVal oImg As CscImage)
        CellViewer.Clear()
        ' A page with zero width or zero height leaves the viewer cleared and draws no zones.
        If oImg Is Nothing OrElse oImg.Width * oImg.Height = 0 Then Return
        CellViewer.Document = oImg
        ' Zones are drawn only after the document is set, because Clear has just removed
        ' everything.
        DisplayCells()
    End Sub

    ''' <summary>
    ''' The columns that a cell can be mapped to are the table model's.
    ''' </summary>
    Public Sub SetTableModel(ByVal oTableModel As CscTableModel)
        m_oTableModel = oTableModel
        ' The combo is filled before the zones are drawn, because ColumnName takes each zone label
        ' from the combo's items.
        FillColumnCombo()
        DisplayCells()
    End Sub

    Public Sub Init(ByVal oMasterItem As CscXDocTableLineItemTemplate, ByVal oTableModel As CscTableModel)
        m_oMasterItem = oMasterItem
        m_oTableModel = oTableModel
        FillColumnCombo()
        DisplayCells()
    End Sub

    ''' <summary>
    ''' Removes every cell of the master item, as when its area changed.
    ''' </summary>
    Public Sub ClearAllCells()
        ' Without a master item, only the display is refreshed.
        If m_oMasterItem IsNot Nothing Then m_oMasterItem.MasterCells.Clear()
        DisplayCells()
    End Sub

    ''' <summary>
    ''' Empties the display; the cells stay in the master item.
    ''' </summary>
    Public Sub Clear()
        CellViewer.Clear()
        ShowCell(-1)
    End Sub

    Private Sub FillColumnCombo()
        m_bUpdating = True
        cmbColumn.Items.Clear()
        ' The -1 entry goes first, so a cell with GCID -1 shows "not relevant" at combo index 0.
        cmbColumn.Items.Add(New ColumnItem(-1, ctlCells_lng.Not_relevant))
        ' Names need the project; without it or the model, the combo keeps only the -1 entry and
        ' mapped cells show the Not_available label.
        If m_oTableModel IsNot Nothing AndAlso m_oProject IsNot Nothing Then
            For i As Integer = 0 To m_oTableModel.ModelColumns.Count - 1
                Dim gcid As Integer = m_oTableModel.ModelColumns.ItemByIndex(i).GlobalColumnID
                cmbColumn.Items.Add(New ColumnItem(gcid, GetGCName(m_oProject, gcid)))
            Next
        End If
        m_bUpdating = False
    End Sub

    Private Sub DisplayCells()
        ' Zones are rebuilt in MasterCells order; the zone handlers below use a zone's index
        ' directly as the cell's index.
        CellViewer.Zones.Clear()
        If m_oMasterItem IsNot Nothing Then
            For i As Integer = 0 To m_oMasterItem.MasterCells.Count - 1
                Dim c As CscXDocTableCellTemplate = m_oMasterItem.MasterCells.ItemByIndex(i)
                Dim z As MpsSelectionZone = CellViewer.Zones.Append(c.Left, c.Top, c.Width, c.Height, ColumnName(c.GCID))
                ' A fixed pale fill, drawn transparent so the image stays readable under the zone.
                z.BackgroundColor = CType(RGB(250, 246, 179), UInteger)
                z.Transparent = True
            Next
        End If
        ' Redrawing drops any selection, so the settings panel is emptied as well.
        ShowCell(-1)
    End Sub

    ''' <summary>
    ''' A linear search over the combo entries. For example, a GCID that is not among the table
    ''' model's columns returns Not_available, and -1 returns the "not relevant" text.
    ''' </summary>
    Private Function ColumnName(ByVal gcid As Integer) As String
        For Each item As ColumnItem In cmbColumn.Items
            If item.GCID = gcid Then Return item.Name
        Next
        Return ctlCells_lng.Not_available
    End Function

    ''' <summary>
    ''' Shows the settings of a cell (-1: none).
    ''' </summary>
    Private Sub ShowCell(ByVal index As Integer)
        m_bUpdating = True
        grpCell.Enabled = index >= 0
        ' An index outside the cell list, such as a stale selection, is treated as no cell.
        If index < 0 OrElse m_oMasterItem Is Nothing OrElse index >= m_oMasterItem.MasterCells.Count Then
            grpCell.Text = ctlCells_lng.Cellsettings
            cmbColumn.SelectedIndex = -1
            lblCellText.Text = ""
            lblCellType.Text = ""
        Else
            Dim c As CscXDocTableCellTemplate = m_oMasterItem.MasterCells.ItemByIndex(index)
            ' Cells are shown counting from 1: index 0 becomes "Cell 1".
            grpCell.Text = String.Format("{0} {1}", ctlCells_lng.Cell, index + 1)
            ' Resetting first means a GCID that matches no entry leaves the combo blank rather
            ' than still showing the previous cell's column.
            cmbColumn.SelectedIndex = -1
            For i As Integer = 0 To cmbColumn.Items.Count - 1
                If CType(cmbColumn.Items(i), ColumnItem).GCID = c.GCID Then cmbColumn.SelectedIndex = i
            Next
            Dim text As String = CellText(c)
            lblCellText.Text = If(text.Length = 0, ctlCells_lng.NoWords, text)
            lblCellType.Text = CellTypeName(c.CellType)
        End If
        m_bUpdating = False
    End Sub

    ''' <summary>
    ''' The words of the design document inside the cell; the cell lies relative to the master item.
    ''' </summary>
    Private Function CellText(ByVal c As CscXDocTableCellTemplate) As String
        ' Without a design document, with a protected one, or with a negative master item page,
        ' the text is "" and the cell's type is computed from that.
        If m_oDesignXDoc Is Nothing OrElse m_oDesignXDoc.IsProtected OrElse m_oMasterItem.Page < 0 Then Return ""
        ' Cell coordinates are relative to the master item, so its Left and Top are added. For
        ' example, a master item at (100, 200) and a cell at (10, 5) search from (110, 205) with
        ' the cell's own width and height.
        Dim words As CscXDocWords = m_oDesignXDoc.GetWordsInRect(m_oMasterItem.Page, m_oMasterItem.Left + c.Left, m_oMasterItem.Top + c.Top, c.Width, c.Height)
        Dim parts As New List(Of String)
        For i As Integer = 0 To words.Count - 1
            parts.Add(words.ItemByIndex(i).Text)
        Next
        Return String.Join(" ", parts)
    End Function

    ''' <summary>
    ''' The parameter is an Object because CellType may be Nothing; If(cellType, 0) turns Nothing
    ''' into Unknown.
    ''' </summary>
    Private Function CellTypeName(ByVal cellType As Object) As String
        Select Case CType(If(cellType, 0), eCellType)
            Case eCellType.TextOnly
                Return ctlCells_lng.Text_Only
            Case eCellType.NumbersOnly
                Return ctlCells_lng.Numbers_Only
            Case eCellType.TextAndNumbers
                Return ctlCells_lng.Text_and_Numbers
            Case Else
                Return ctlCells_lng.Unknown
        End Select
    End Function

    Private Function SelectedCell() As Integer
        ' Only the first selected zone counts; -1 means none is selected.
        If CellViewer.Zones.SelectedZonesCount = 0 Then Return -1
        Return CellViewer.Zones.SelectedZonesIndex(0)
    End Function

    ''' <summary>
    ''' A zone drawn on the master item becomes a new cell, mapped to no column yet; its type is
    ''' computed from its text.
    ''' </summary>
    Private Sub CellViewer_ZoneAdded(ByVal sender As Object, ByVal e As _IMpsViewerEvents_ZoneAddedEvent) Handles CellViewer.ZoneAdded
        If m_oMasterItem Is Nothing Then Return
        Dim z As MpsSelectionZone = CellViewer.Zones.Item(e.zoneIndex)
        ' The new cell takes the zone's rectangle as it stands and starts with GCID -1, which
        ' means no column.
        Dim c As CscXDocTableCellTemplate = New CscXDocTableCellTemplateClass()
        c.Left = z.Left
        c.Top = z.Top
        c.Width = z.Width
        c.Height = z.Height
        c.GCID = -1
        m_oMasterItem.MasterCells.Append(c)
        Dim cell As CscXDocTableCellTemplate = m_oMasterItem.MasterCells.ItemByIndex(m_oMasterItem.MasterCells.Count - 1)
        ' The type is computed on the cell as it is held in the collection after Append, using the
        ' words that now lie inside it.
        cell.CalcCellType(CellText(cell))
        ShowCell(m_oMasterItem.MasterCells.Count - 1)
        RaiseEvent Modified()
    End Sub

    Private Sub CellViewer_ZoneDeleted(ByVal sender As Object, ByVal e As _IMpsViewerEvents_ZoneDeletedEvent) Handles CellViewer.ZoneDeleted
        ' A zone index with no matching cell is ignored. Removing a cell moves the later cells
        ' down by one, as the zones do.
        If m_oMasterItem Is Nothing OrElse e.zoneIndex >= m_oMasterItem.MasterCells.Count Then Return
        m_oMasterItem.MasterCells.Remove(e.zoneIndex)
        ShowCell(-1)
        RaiseEvent Modified()
    End Sub

    Private Sub CellViewer_ZoneChanged(ByVal sender As Object, ByVal e As _IMpsViewerEvents_ZoneMovedEvent) Handles CellViewer.ZoneMoved
        UpdateCellArea(e.zoneIndex)
    End Sub

    Private Sub CellViewer_ZoneResized(ByVal sender As Object, ByVal e As _IMpsViewerEvents_ZoneResizedEvent) Handles CellViewer.ZoneResized
        UpdateCellArea(e.zoneIndex)
    End Sub

    Private Sub UpdateCellArea(ByVal index As Integer)
        ' An index outside the cell list changes nothing.
        If m_oMasterItem Is Nothing OrElse index < 0 OrElse index >= m_oMasterItem.MasterCells.Count Then Return
        Dim z As MpsSelectionZone = CellViewer.Zones.Item(index)
        Dim c As CscXDocTableCellTemplate = m_oMasterItem.MasterCells.ItemByIndex(index)
        c.Left = z.Left
        c.Top = z.Top
        c.Width = z.Width
        c.Height = z.Height
        ' A moved or resized cell can cover other words, so its type is computed again.
        c.CalcCellType(CellText(c))
        ShowCell(index)
        RaiseEvent Modified()
    End Sub

    Private Sub CellViewer_ZoneSelectionChanged(ByVal sender As Object, ByVal e As _IMpsViewerEvents_ZoneSelectionChangedEvent) Handles CellViewer.ZoneSelectionChanged
        ShowCell(SelectedCell())
    End Sub

    ''' <summary>
    ''' A column is mapped to one cell only: mapping it to another cell asks whether the old mapping
    ''' goes.
    ''' </summary>
    Private Sub cmbColumn_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbColumn.SelectionChangeCommitted
        Dim index As Integer = SelectedCell()
        ' Nothing is written while the code itself updates the combo, when no cell is selected, or
        ' when the combo has no selection.
        If m_bUpdating OrElse index < 0 OrElse cmbColumn.SelectedItem Is Nothing Then Return
        Dim gcid As Integer = CType(cmbColumn.SelectedItem, ColumnItem).GCID
        ' -1 is never checked for conflicts, so any number of cells can be "not relevant".
        If gcid >= 0 Then
            For i As Integer = 0 To m_oMasterItem.MasterCells.Count - 1
                Dim other As CscXDocTableCellTemplate = m_oMasterItem.MasterCells.ItemByIndex(i)
                ' Example: cell 2 holds column 5 and the user picks column 5 for cell 0. Answering
                ' Yes sets cell 2 to -1 and relabels its zone; answering No restores cell 0's
                ' display and changes nothing.
                If i <> index AndAlso other.GCID = gcid Then
                    If MsgBox(ctlCells_lng.Already_mapped & vbCrLf & ctlCells_lng.Delete_old_mapping_, MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, ctlCells_lng.Warning) <> MsgBoxResult.Yes Then
                        ShowCell(index)
                        Return
                    End If
                    other.GCID = -1
                    CellViewer.Zones.Item(i).Text = ColumnName(-1)
                End If
            Next
        End If
        m_oMasterItem.MasterCells.ItemByIndex(index).GCID = gcid
        ' The zone label is updated so the image shows the new column name without a full redraw.
        CellViewer.Zones.Item(index).Text = ColumnName(gcid)
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' A combo entry that pairs a column ID with its display name; ToString makes the combo show
    ''' the name.
    ''' </summary>
    Private Class ColumnItem
        Public ReadOnly GCID As Integer
        Public ReadOnly Name As String

        Public Sub New(ByVal gcid As Integer, ByVal name As String)
            Me.GCID = gcid
            Me.Name = name
        End Sub

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class
End Class
