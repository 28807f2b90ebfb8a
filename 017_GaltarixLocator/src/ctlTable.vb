' Shows an extracted table in a read-only grid and links grid selections and toolbar clicks to
' highlighting in a document viewer. There are two entry paths. Display works with a located
' field: it fills the grid from the field's first alternative and drives an IDocumentViewer
' through locator and alternative indices. DisplayTraining works with a given table: it fills the
' grid and drives an IDocViewer through SetTable and DisplayMode. Grid columns come from the
' project's table model named by SetTableModelName, so that name must be set before either Display
' call.
Imports Galtarix.Transformation.DocumentSet.DatabindAccess
Imports Galtarix.Transformation.Shared
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Project
Imports Galtarix.Transformation.DocumentSet
Imports Galtarix.Shared
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid

Public Class ctlTable

	''' <summary>
	''' Set by Display. Together with m_oViewer it decides whether the selection and toolbar
	''' handlers act on the field path.
	''' </summary>
	Private m_oField As CscXDocField
	''' <summary>
	''' Set by DisplayTraining. The toolbar uses it only when no IDocumentViewer has been set.
	''' </summary>
	Private m_oTable As CscXDocTable

	Private m_oViewer As IDocumentViewer

	Private m_oDocViewer As IDocViewer
	Private m_oProject As CscProject

	''' <summary>
	''' When True, FillTable tints grid cells according to the tag values of their XDoc cells.
	''' </summary>
	Private m_bDebug As Boolean = False

	Private m_bShowExtractionInfo As Boolean = False
	''' <summary>
	''' Chooses whether the info label shows the table's own ExtractionInfo or a fixed manual-mode
	''' text.
	''' </summary>
	Private m_bAutomatic As Boolean = False

	''' <summary>
	''' Looked up by name in the project's table models, both to build the grid columns and to test
	''' whether a column is mapped.
	''' </summary>
	Private m_sTableModelName As String = ""

#Region " Windows Form Designer generated code "


	''' <summary>
	''' The grid exists only after InitializeComponent, so colouring has to follow that call.
	''' </summary>
	Public Sub New()
		MyBase.New()


		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

		Colorize.RefreshUltraWinGrid(Me.Grid)

	End Sub

#End Region

	Public Sub SetShowExtractionInfo(ByVal b As Boolean)
		Me.m_bShowExtractionInfo = b
	End Sub

	Public Sub SetDebug(ByVal b As Boolean)
		Me.m_bDebug = b
	End Sub

	Public Sub SetTableDefSettingsAutomatic(ByVal bAutomatic As Boolean)
		Me.m_bAutomatic = bAutomatic
	End Sub

	Public Sub SetTableModelName(ByVal sTableModelName As String)
		Me.m_sTableModelName = sTableModelName
	End Sub

	''' <summary>
	''' With field and table cleared, the selection handler does nothing, and so do toolbar clicks
	''' on the path whose viewer is still set. The viewer references themselves are kept.
	''' </summary>
	Public Sub Clear()
		Me.m_oField = Nothing
		Me.m_oTable = Nothing
		Grid.DataSource = Nothing
	End Sub

	''' <summary>
	''' Only the first alternative is shown. With no alternatives, the grid keeps its previous
	''' content and no highlight is sent.
	''' </summary>
	Public Sub Display(oViewer As IDocumentViewer, ByVal oField As CscXDocField, ByVal oProj As CscProject)
		Me.m_oViewer = oViewer

		Me.m_oField = oField
		Me.m_oProject = oProj
		lblExtractionInfo.Visible = Me.m_bShowExtractionInfo
		If oField.Alternatives.Count > 0 Then
			FillTable(oField.Alternatives.ItemByIndex(0).Table)
			DoHighlight(-1, 0)
		End If
		If m_bAutomatic = True Then
			' With no alternatives, the label is set to an empty string.
			lblExtractionInfo.Text = If(oField.Alternatives.Count > 0, oField.Alternatives.ItemByIndex(0).Table.ExtractionInfo, "")
		Else
			lblExtractionInfo.Text = My.Resources.ctlTable_lng.INFOManual
		End If

	End Sub

	''' <summary>
	''' Training path: the table goes both to the grid and to the doc viewer, starting in row
	''' display mode.
	''' </summary>
	Public Sub DisplayTraining(oDocViewer As IDocViewer, ByVal oLocatorDef As CscLocatorDef, ByVal oTable As CscXDocTable, ByVal oProj As CscProject)

		Me.m_oTable = oTable
		Me.m_oProject = oProj
		Me.m_oDocViewer = oDocViewer

		lblExtractionInfo.Visible = Me.m_bShowExtractionInfo
		If Not Me.m_oTable Is Nothing Then
			FillTable(oTable)
			DisplayTable(oTable, 0, 0, eHighlightMode.hmRows)
			lblExtractionInfo.Text = oTable.ExtractionInfo
		End If

	End Sub

	''' <summary>
	''' Requires m_oDocViewer to be set. Highlight modes other than the three listed leave the
	''' display mode unchanged.
	''' </summary>
	Private Sub DisplayTable(oTable As CscXDocTable, ByVal SelectedCol As Integer, ByVal SelectedRow As Integer, hm As eHighlightMode)
		Dim tool As StateButtonTool = UltraToolbarsManager1.Tools("Toggle contrasted highlighting")
		m_oDocViewer.SetTable(oTable)

		Select Case hm
			Case eHighlightMode.hmRows
				m_oDocViewer.DisplayMode = eDisplayMode.edmRows
			Case eHighlightMode.hmCells
				m_oDocViewer.DisplayMode = eDisplayMode.edmCells
			Case eHighlightMode.hmColumns
				m_oDocViewer.DisplayMode = eDisplayMode.edmColumns
		End Select
	End Sub

	''' <summary>
	''' Returns a DataSet holding one table "T". That table has no columns and no rows when the
	''' source table has no columns or no rows. Otherwise its columns follow the model's column
	''' order, each a read-only string named by its global column's display name in the active
	''' language. Each row's cell texts are placed by position. Example: cells "1", "Widget", "9.99"
	''' fill the first three model columns.
	''' </summary>
	Private Function GetDataSource(oTable As CscXDocTable) As DataSet
		Dim ds As DataSet = New DataSet
		ds.Tables.Add("T")
		If oTable.Columns.Count = 0 Then
			Return ds
		End If
		If oTable.Rows.Count = 0 Then
			Return ds
		End If
		Dim i As Integer
		With ds.Tables("T").Columns
			Dim oTableModel As CscTableModel = m_oProject.TableModels.ItemByName(Me.m_sTableModelName)
			For i = 0 To oTableModel.ModelColumns.Count - 1
				Dim iGlobalColumnID As Integer = oTableModel.ModelColumns.ItemByIndex(i).GlobalColumnID
				Dim sColumnName As String = m_oProject.GlobalColumns.ItemByID(iGlobalColumnID).DisplayNameLocalizations.GetLocalization(m_oProject.ActiveLanguage, True)
				Dim dc As DataColumn = .Add(sColumnName, System.Type.GetType("System.String"), "")
				dc.ReadOnly = True
				dc.Unique = False
			Next
		End With

		Dim r As DataRowCollection = ds.Tables("T").Rows
		Dim j As Integer

		Dim oRow As CscXDocTableRow

		' Rows.Add copies the values into a new DataRow, so a single buffer serves every row.
		Dim s(oTable.Columns.Count - 1) As String

		For i = 0 To oTable.Rows.Count - 1
			oRow = oTable.Rows.ItemByIndex(i)
			For j = 0 To oRow.Cells.Count - 1
				Dim oCell As CscXDocTableCell = oRow.Cells.ItemByIndex(j)
				s(j) = oCell.Text
			Next
			r.Add(s)
		Next

		Return ds
	End Function

	Private Sub FillTable(oTable As CscXDocTable)
		Grid.DataSource = GetDataSource(oTable)

		Dim i As Integer
		' Cells with LongTag 42 turn light blue. DoubleTag values 1 to 3 apply increasingly strong
		' yellows, and because they are set afterwards they override the blue. Math.Min keeps the
		' column index inside both the grid row and the XDoc row.
		If m_bDebug = True Then
			For i = 0 To Grid.Rows.Count - 1
				Dim j As Integer
				For j = 0 To Math.Min(Grid.Rows(i).Cells.Count, oTable.Rows.ItemByIndex(i).Cells.Count) - 1
					Dim oUltraCell As UltraGridCell = Grid.Rows(i).Cells(j)
					Dim oCell As CscXDocTableCell = oTable.Rows.ItemByIndex(i).Cells.ItemByIndex(j)
					If oCell.LongTag = 42 Then
						oUltraCell.Appearance.BackColor = Color.LightBlue
					End If
					Select Case oCell.DoubleTag
						Case 1
							oUltraCell.Appearance.BackColor = Color.FromArgb(255, 250, 246, 179)
						Case 2
							oUltraCell.Appearance.BackColor = Color.FromArgb(255, 249, 241, 114)
						Case 3
							oUltraCell.Appearance.BackColor = Color.FromArgb(255, 255, 240, 0)
					End Select
				Next
			Next
		End If


		' Every column is made non-editable. The XDoc column's Name is read as an integer global
		' column ID. If the model contains that ID, the header turns green. If not, the header
		' turns red and its caption becomes the invoice column type's name. Example: Name "5" with
		' ID 5 in the model gives a green header.
		For i = 0 To Grid.DisplayLayout.Bands(0).Columns.Count - 1
			Dim oUltraColumn As UltraGridColumn = Grid.DisplayLayout.Bands(0).Columns(i)
			oUltraColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
			' Manual columns, and model columns beyond the extracted ones, keep their default
			' header and colour.
			If i < oTable.Columns.Count AndAlso oTable.Columns.ItemByIndex(i).Type <> CscXDocInvoiceColumns.ICManual Then
				If Me.ColumnIsMapped(CType(oTable.Columns.ItemByIndex(i).Name, Integer)) Then
					oUltraColumn.Header.Appearance.BackColor = Color.FromArgb(158, 223, 64)
				Else
					oUltraColumn.Header.Caption = GetColumnName(oTable.Columns.ItemByIndex(i).Type)
					oUltraColumn.Header.Appearance.BackColor = Color.FromArgb(255, 145, 145)
				End If

			End If
		Next
	End Sub

	''' <summary>
	''' Gives the localized caption for each invoice column type. Any type not listed yields an
	''' empty string.
	''' </summary>
	Private Function GetColumnName(ByVal IC As CscXDocInvoiceColumns) As String
		Select Case IC
			Case CscXDocInvoiceColumns.ICDescription
				Return My.Resources.ctlTable_lng.Description
			Case CscXDocInvoiceColumns.ICDiscount
				Return My.Resources.ctlTable_lng.Discount
			Case CscXDocInvoiceColumns.ICManual
				Return My.Resources.ctlTable_lng.Manual
			Case CscXDocInvoiceColumns.ICPosition
				Return My.Resources.ctlTable_lng.Position
			Case CscXDocInvoiceColumns.ICQuantity
				Return My.Resources.ctlTable_lng.Quantity
			Case CscXDocInvoiceColumns.ICSinglePrice
				Return My.Resources.ctlTable_lng.Single_Price
			Case CscXDocInvoiceColumns.ICTotalPrice
				Return My.Resources.ctlTable_lng.Total_Price
			Case Else
				Return ""
		End Select
	End Function

	Private Function ColumnIsMapped(ByVal GCID As Integer) As Boolean
		Return Me.m_oProject.TableModels.ItemByName(Me.m_sTableModelName).ModelColumns.ItemIDExists(GCID)
	End Function

	''' <summary>
	''' Does nothing unless both viewer and field are set. It applies the current contrast toggle
	''' state, then shows the page of the first alternative.
	''' </summary>
	Private Sub DoHighlight(ByVal Index As Integer, ByVal HideCols As Integer)
		If Not Me.m_oViewer Is Nothing Then
			If Not Me.m_oField Is Nothing Then
				Me.m_oViewer.HighlightMode = eHighlightMode.hmRows
				Me.m_oViewer.CurrentLocatorIndex = Me.m_oField.Index
				Me.m_oViewer.CurrentAlternativeIndex = Index
				Me.m_oViewer.CurrentAlternativeSubFieldIndex = HideCols

				Dim tool As StateButtonTool = UltraToolbarsManager1.Tools("Toggle contrasted highlighting")

				m_oViewer.ContrastedHighlighting = tool.Checked

				Me.m_oViewer.DisplayXDocPage(Me.m_oField.Alternatives.ItemByIndex(0).PageIndex, False)
			End If
		End If
	End Sub

	''' <summary>
	''' A selection is encoded as first * 1000 + second, so each index stays unambiguous only below
	''' 1000. The page shown comes from the first selected row, column or cell.
	''' </summary>
	Private Sub Grid_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles Grid.AfterSelectChange
		If Me.m_oField Is Nothing Then
			Exit Sub
		End If

		If Me.m_oViewer Is Nothing Then
			Exit Sub
		End If

		Dim highlight As Integer
		Dim page As Integer = 0

		Dim bValid As Boolean = False

		If Grid.Selected.Rows.Count > 0 Then
			bValid = True
			Me.m_oViewer.HighlightMode = eHighlightMode.hmRows
			If Grid.Selected.Rows.Count > 0 Then
				' Uses the lowest and highest selected row indices. Example: rows 2 to 5 give 2 *
				' 1000 + 5 = 2005.
				highlight = MinimalSelectedIndex(Grid.Selected.Rows) * 1000 + MaximalSelectedIndex(Grid.Selected.Rows)
				page = Me.m_oField.Alternatives.ItemByIndex(0).Table.Rows.ItemByIndex(Grid.Selected.Rows.Item(0).Index).StartPage
			End If
		Else
			If Grid.Selected.Columns.Count > 0 Then
				bValid = True
				Me.m_oViewer.HighlightMode = eHighlightMode.hmColumns
				If Grid.Selected.Columns.Count > 0 Then
					' Uses the first and last selected columns in selection order. Example:
					' columns 1 and 3 give 1003.
					highlight = Grid.Selected.Columns.Item(0).Column.Index * 1000 + Grid.Selected.Columns.Item(Grid.Selected.Columns.Count - 1).Column.Index
					page = Me.m_oField.Alternatives.ItemByIndex(0).Table.Columns.ItemByIndex(Grid.Selected.Columns.Item(0).Column.Index).StartPage
				End If
			ElseIf e.Type Is GetType(UltraGridCell) Then
				bValid = True
				Me.m_oViewer.HighlightMode = eHighlightMode.hmCell
				If Grid.Selected.Cells.Count > 0 Then
					' Column comes first here, then row. Example: column 2, row 7 gives 2007.
					highlight = Grid.Selected.Cells.Item(0).Column.Index * 1000 + Grid.Selected.Cells.Item(0).Row.Index
					page = Me.m_oField.Alternatives.ItemByIndex(0).Table.Rows.ItemByIndex(Grid.Selected.Cells.Item(0).Row.Index).Cells.ItemByIndex(Grid.Selected.Cells.Item(0).Column.Index).PageIndex
				End If
			End If
		End If
		' When nothing valid is selected, the viewer is left untouched.
		If bValid = True Then
			Me.m_oViewer.CurrentLocatorIndex = Me.m_oField.Index
			Me.m_oViewer.CurrentAlternativeIndex = highlight
			Me.m_oViewer.DisplayXDocPage(page, False)
		End If

	End Sub

	''' <summary>
	''' The start values 99999 and -1 would be returned for an empty collection. The only caller
	''' passes at least one row.
	''' </summary>
	Private Function MinimalSelectedIndex(ByVal rows As SelectedRowsCollection) As Integer
		Dim i As Integer
		Dim sel As Integer = 99999
		For i = 0 To rows.Count - 1
			If rows.Item(i).Index < sel Then
				sel = rows.Item(i).Index
			End If
		Next
		Return sel
	End Function

	Private Function MaximalSelectedIndex(ByVal rows As SelectedRowsCollection) As Integer
		Dim i As Integer
		Dim sel As Integer = -1
		For i = 0 To rows.Count - 1
			If rows.Item(i).Index > sel Then
				sel = rows.Item(i).Index
			End If
		Next
		Return sel
	End Function

	''' <summary>
	''' On the field path, the click sets the highlight mode or the contrast flag, resets the
	''' alternative index to -1 and redraws the field's page. On the training path, every tool
	''' redisplays the table. "AllCells" maps to cell display mode there, and the contrast toggle
	''' falls back to row mode.
	''' </summary>
	Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
		If Not Me.m_oViewer Is Nothing Then
			If Not Me.m_oField Is Nothing Then
				Select Case CType(e, ToolEventArgs).Tool.Key
					Case "AllCells"
						Me.m_oViewer.HighlightMode = eHighlightMode.hmTable
					Case "AllRows"
						m_oViewer.HighlightMode = eHighlightMode.hmRows
					Case "AllColumns"
						Me.m_oViewer.HighlightMode = eHighlightMode.hmColumns
					Case "Toggle contrasted highlighting"
						Dim tool As StateButtonTool = CType(e, ToolEventArgs).Tool
						m_oViewer.ContrastedHighlighting = tool.Checked
				End Select
				Dim highlight As Integer = -1
				Me.m_oViewer.CurrentLocatorIndex = Me.m_oField.Index
				Me.m_oViewer.CurrentAlternativeIndex = highlight
				Me.m_oViewer.DisplayXDocPage(Me.m_oField.PageIndex, False)
			End If
		ElseIf Not Me.m_oDocViewer Is Nothing Then
			If Not Me.m_oTable Is Nothing Then
				Select Case CType(e, ToolEventArgs).Tool.Key
					Case "AllCells"
						Me.DisplayTable(Me.m_oTable, 0, 0, eHighlightMode.hmCells)
					Case "AllRows"
						Me.DisplayTable(Me.m_oTable, 0, 0, eHighlightMode.hmRows)
					Case "AllColumns"
						Me.DisplayTable(Me.m_oTable, 0, 0, eHighlightMode.hmColumns)
					Case "Toggle contrasted highlighting"
						Me.DisplayTable(Me.m_oTable, 0, 0, eHighlightMode.hmRows)
				End Select
			End If
		End If

	End Sub

	''' <summary>
	''' These keys must match the keys used in ToolClick, DoHighlight and the Load handler.
	''' </summary>
	Private Sub InitLocalization()
		CType(Me.UltraToolbarsManager1.Tools.Item("AllCells").SharedProps, ToolPropsBase).Caption = My.Resources.ctlTable_lng.TOOL_AllCells
		CType(Me.UltraToolbarsManager1.Tools.Item("AllRows").SharedProps, ToolPropsBase).Caption = My.Resources.ctlTable_lng.TOOL_AllRows
		CType(Me.UltraToolbarsManager1.Tools.Item("AllColumns").SharedProps, ToolPropsBase).Caption = My.Resources.ctlTable_lng.TOOL_AllColumns
		CType(Me.UltraToolbarsManager1.Tools.Item("Toggle contrasted highlighting").SharedProps, ToolPropsBase).Caption = My.Resources.ctlTable_lng.TOOL_Toggle_contrasted_highlighting
	End Sub

	''' <summary>
	''' Contrasted highlighting starts switched on, so DoHighlight sends it unless the user unchecks
	''' the tool.
	''' </summary>
	Private Sub ctlTable_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		lblExtractionInfo.Visible = Me.m_bShowExtractionInfo
		InitLocalization()
		Dim tool As StateButtonTool = UltraToolbarsManager1.Tools("Toggle contrasted highlighting")
		tool.Checked = True
	End Sub

	''' <summary>
	''' Reapplies the grid colouring from the constructor after the system colours change.
	''' </summary>
	Private Sub ctlTable_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SystemColorsChanged
		Colorize.RefreshUltraWinGrid(Me.Grid)
	End Sub
End Class
