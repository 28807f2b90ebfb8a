' Lists the subfields of a field's first alternative in a four-column tree grid (name, confidence,
' value, comment) and drives highlighting in a document viewer. DisplayAlternative stores the
' viewer and field, rebuilds the grid with InitTreeGrid, fills it with FillAlternative, then
' highlights. The m_bHaveResult flag is reset by InitTreeGrid and set by FillAlternative, so that
' order matters. The flag decides whether a caret move in the grid highlights anything.
Imports Galtarix.Memphis.TreeGrid
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Project

Public Class ctlTest
	Inherits System.Windows.Forms.UserControl

	Private m_Field As CscXDocField
	Private m_Viewer As IDocumentViewer
	Private m_bHaveResult As Boolean


#Region " Windows Form Designer generated code "

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		' Setting BackColor to Transparent requires the SupportsTransparentBackColor style to be
		' set first.
		SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint, True)
		BackColor = Color.Transparent

	End Sub

	Public Sub Clear(ByVal LocatorDef As CscLocatorDef)

		' m_Viewer is kept, but with m_Field at Nothing, DoHighlight does nothing until the next
		' DisplayAlternative call.
		m_Field = Nothing

		InitTreeGrid(LocatorDef)

	End Sub

	Public Sub DisplayAlternative(ByVal Viewer As IDocumentViewer, ByVal LocatorDef As CscLocatorDef, ByVal Field As CscXDocField)

		m_Viewer = Viewer
		m_Field = Field

		InitTreeGrid(LocatorDef)
		FillAlternative(Field, LocatorDef)

		' With a result, alternative 0 is highlighted with no subfield selected (-1); otherwise
		' the alternative index is also -1. The page is not changed in either case.
		If m_bHaveResult Then
			DoHighlight(0, -1, False)
		Else
			DoHighlight(-1, -1, False)
		End If

	End Sub

	Private Sub DoHighlight(ByVal AltIndex As Integer, ByVal SubFieldIndex As Integer, ByVal bGotoPage As Boolean)

		If Not m_Viewer Is Nothing AndAlso Not m_Field Is Nothing Then

			m_Viewer.HighlightMode = Galtarix.Locator.eHighlightMode.kHighlightAlternative
			m_Viewer.CurrentLocatorIndex = m_Field.Index
			m_Viewer.CurrentAlternativeIndex = AltIndex
			m_Viewer.CurrentAlternativeSubFieldIndex = SubFieldIndex
			m_Viewer.ShowAllAlternatives = False

			' PageIndex stays -1 unless a page jump is requested and AltIndex is within the
			' field's alternatives.
			Dim PageIndex As Integer = -1
			If bGotoPage Then
				If AltIndex < m_Field.Alternatives.Count Then
					PageIndex = m_Field.Alternatives.ItemByIndex(AltIndex).PageIndex
				End If
			End If
			m_Viewer.DisplayXDocPage(PageIndex, False)
		End If

	End Sub

#End Region

	Private Sub InitTreeGrid(ByVal LocatorDef As CscLocatorDef)
		TreeAlternative.Clear()
		' The grid and result flag are reset before the LocatorDef check, so a missing definition
		' leaves an empty grid with no result.
		m_bHaveResult = False

		If LocatorDef Is Nothing Then Exit Sub

		TreeAlternative.NoFocusStyle = NoFocusStyleConstants.mpsKeepNode
		TreeAlternative.RowColText = " "
		TreeAlternative.ItemStyle = ItemStyleConstants.mpsCellItem
		TreeAlternative.ItemLines = 5
		TreeAlternative.Columns = 4

		' Each column gets its optimal width plus fixed padding; the Value column gets the widest
		' padding because it is multi-line.
		TreeAlternative.ColumnWidth(0) = TreeAlternative.CalcOptimalColumnWidth(0) + 75
		TreeAlternative.ColumnWidth(1) = TreeAlternative.CalcOptimalColumnWidth(1) + 50
		TreeAlternative.ColumnWidth(2) = TreeAlternative.CalcOptimalColumnWidth(2) + 150
		TreeAlternative.ColumnWidth(3) = TreeAlternative.CalcOptimalColumnWidth(3) + 50

		TreeAlternative.ColumnText(0) = My.Resources.ctlTest_lng.Name
		TreeAlternative.ColumnText(1) = My.Resources.ctlTest_lng.Confidence
		TreeAlternative.ColumnText(2) = My.Resources.ctlTest_lng.Value
		TreeAlternative.ColumnText(3) = My.Resources.ctlTest_lng.Comment

		TreeAlternative.OpenEnded = True

		TreeAlternative.ColumnTextStyle(2) = TextStyleConstants.mpsStringMultiLine

		' The sum of all column widths becomes the horizontal scroll extent.
		Dim x As Integer = 0

		Dim I As Integer
		For I = 0 To TreeAlternative.Columns - 1
			x = x + TreeAlternative.ColumnWidth(I)
		Next

		TreeAlternative.HorizontalExtent = x
	End Sub

	Private Sub FillAlternative(ByVal Field As CscXDocField, ByVal LocDef As CscLocatorDef)
		If LocDef Is Nothing Then Exit Sub
		Dim Alternatives As Integer = Field.Alternatives.Count
		' Only the first alternative is shown. With 3 alternatives, the count is clamped to 1 and
		' only index 0 is listed.
		If Alternatives > 1 Then Alternatives = 1
		Dim Alternative As Integer
		For Alternative = 0 To Alternatives - 1
			Dim Alt As CscXDocFieldAlternative = CType(Field.Alternatives.ItemByIndex(Alternative), CscXDocFieldAlternative)
			Dim SubFields As Integer = Alt.SubFields.Count
			' Rows are capped at the definition's subfield count. With 5 subfields and 3 defined,
			' rows 0 to 2 are added.
			If SubFields > LocDef.SubFieldCount Then SubFields = LocDef.SubFieldCount
			Dim SubField As Integer
			Dim ItemHandle As Integer

			For SubField = 0 To SubFields - 1
				ItemHandle = TreeAlternative.AddItem(CType(Alt.SubFields.ItemByIndex(SubField), CscXDocSubField).Name)
				' A confidence of 0.8765 is shown as "87.65 %".
				TreeAlternative.CellText(ItemHandle, 1) = (CType(Alt.SubFields.ItemByIndex(SubField), CscXDocSubField).Confidence * 100).ToString("0.00") & " %"
				TreeAlternative.CellText(ItemHandle, 2) = CType(Alt.SubFields.ItemByIndex(SubField), CscXDocSubField).Text
				TreeAlternative.CellText(ItemHandle, 3) = CType(Alt.SubFields.ItemByIndex(SubField), CscXDocSubField).StringTag
			Next
		Next

		' A result exists whenever the field has an alternative, even one with no subfields.
		If Alternatives > 0 Then m_bHaveResult = True

		TreeAlternative.MakeRowHeaderOptimal()

	End Sub

	Private Sub TreeAlternative_CaretChange(ByVal sender As Object, ByVal e As _IMpsTreeGridEvents_CaretChangeEvent) Handles TreeAlternative.CaretChange
		If m_bHaveResult Then
			' The caret row index is used as the subfield index because rows were added in
			' subfield order. The viewer then jumps to the page of alternative 0.
			DoHighlight(0, e.index, True)
		End If
	End Sub
End Class
