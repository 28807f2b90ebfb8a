' Maps each field of a database evaluator to one of a class's locators or locator subfields in a
' grid, with option sets for the selected field's evaluation and reconstruction types. Init builds
' the drop-down choices from the given locator names, fills the grid from the evaluator's arrays
' through GetDataSource and locks cells by database field type, while FillGrid rebuilds the rows
' for a database chosen by name. The per-row types live in two lists indexed by grid row; they are
' shown in the option sets when the selection changes and are edited through them. Edits set a
' flag and raise Changed, and Save writes names and types back into the evaluator.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.DBEvaluator
Imports Galtarix.Locator

Partial Public Class ctlMappingGrid

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub

	Dim m_oProject As CscProject
	Dim m_oLocatorDef As CscLocatorDef
	Dim m_oDatabaseEvaluator As CscDatabaseEvaluator
	''' <summary>
	''' Starts True, so the first Save writes to the evaluator even when nothing was edited.
	''' </summary>
	Dim m_bDuringLoad As Boolean = True
	Dim m_bChanged As Boolean = True
	''' <summary>
	''' Number of grid rows to build, taken from the evaluator in Init or from the database in
	''' FillGrid.
	''' </summary>
	Dim m_NoOfFields As Integer
	''' <summary>
	''' Drop-down choices for the locator column: index 0 is always the "no locator" text, followed
	''' by locator names or "locator.subfield" entries.
	''' </summary>
	Dim m_strLocFields() As String
	''' <summary>
	''' Per-row evaluation types, indexed by grid row; the option set's checked index is cast
	''' straight to and from these enum values.
	''' </summary>
	Dim m_EvaluationTypes As New List(Of Galtarix.Cascade.DBEvaluator.CscDBEvalType)
	Dim m_ReconstructionTypes As New List(Of Galtarix.Cascade.DBEvaluator.CscDBReconstructionType)

	''' <summary>
	''' While True, the option-set and cell-change handlers ignore events, so filling the grid or
	''' syncing the option sets does not count as a user edit.
	''' </summary>
	Dim m_UpdateData As Boolean = False

	Public Event Changed()
	Public Event DatabaseChanged()

	''' <summary>
	''' Uses m_oProject, not oProj, so Init must have run first. Row count comes from the named
	''' database's FieldCount, but names and types are read from the evaluator's arrays at the same
	''' indexes. An unknown name leaves an empty grid.
	''' </summary>
	Public Sub FillGrid(ByVal oProj As CscProject, ByVal DBName As String)

		Dim dsData As New DataSet
		Dim strParts(1) As String
		Dim i As Integer
		Dim oDatabase As CscDatabase = Nothing
		Dim vlList As Infragistics.Win.ValueList

		dsData.Tables.Add("T")
		With dsData.Tables("T").Columns
			.Add(My.Resources.ctlMappingGrid_lng.DatabaseField, Type.GetType("System.String"), "")
			.Add(My.Resources.ctlMappingGrid_lng.LocatorField, Type.GetType("System.String"), "")
		End With

		With dsData.Tables("T").Rows
			' Find Database object
			For i = 0 To m_oProject.Databases.Count - 1
				If m_oProject.Databases(i).Name = DBName Then
					oDatabase = m_oProject.Databases(i)
					Exit For
				End If
			Next i

			If oDatabase Is Nothing Then
				m_NoOfFields = 0
				DatabaseEvalGrid.DataSource = dsData
				Exit Sub
			End If

			m_NoOfFields = oDatabase.FieldCount
			For i = 0 To m_NoOfFields - 1
				strParts(0) = ""
				strParts(1) = ""
				.Add(strParts)
			Next i

			DatabaseEvalGrid.DataSource = dsData

			DatabaseEvalGrid.DisplayLayout.Bands(0).Columns(0).CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
			DatabaseEvalGrid.DisplayLayout.Bands(0).Columns(1).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
			DatabaseEvalGrid.DisplayLayout.Bands(0).Columns(1).ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

			vlList = New Infragistics.Win.ValueList
			' m_strLocFields always has at least the "no locator" entry after Init, so the list is
			' never empty.
			For i = 0 To UBound(m_strLocFields, 1)
				vlList.ValueListItems.Add(m_strLocFields(i), m_strLocFields(i))
			Next i

			Dim FieldNames() As String = m_oDatabaseEvaluator.FieldNames
			Dim LocatorNames() As String = m_oDatabaseEvaluator.LocatorNames
			Dim EvaluationType() As CscDBEvalType = m_oDatabaseEvaluator.EvaluationType
			Dim ReconstructionType() As CscDBReconstructionType = m_oDatabaseEvaluator.ReconstructionType

			m_EvaluationTypes.Clear()
			m_ReconstructionTypes.Clear()

			For i = 0 To m_NoOfFields - 1
				DatabaseEvalGrid.Rows(i).Cells(0).Value = FieldNames(i)

				If UBound(m_strLocFields, 1) > -1 Then

					DatabaseEvalGrid.Rows(i).Cells(1).ValueList = vlList

					' An empty locator name shows as entry 0, the "no locator" text, which
					' SaveChanges turns back into an empty string.
					If LocatorNames(i) = "" Then
						DatabaseEvalGrid.Rows(i).Cells(1).Value = m_strLocFields(0)
					Else
						DatabaseEvalGrid.Rows(i).Cells(1).Value = LocatorNames(i)
					End If
				End If

				' Pads missing entries with exact-match and always-reconstruct when the
				' evaluator's type arrays are shorter than the field count.
				If i >= EvaluationType.GetLength(0) Then
					m_EvaluationTypes.Add(CscDBEvalType.DBEvalExact)
				Else
					m_EvaluationTypes.Add(EvaluationType(i))
				End If
				If i >= ReconstructionType.GetLength(0) Then
					m_ReconstructionTypes.Add(CscDBReconstructionType.DBReconstAlways)
				Else
					m_ReconstructionTypes.Add(ReconstructionType(i))
				End If
			Next i

			If DatabaseEvalGrid.Rows.Count > 0 Then
				DatabaseEvalGrid.Rows(0).Selected = True
			End If

			DatabaseEvalGrid.Update()
			DatabaseEvalGrid.UpdateData()
		End With

	End Sub

	''' <summary>
	''' The order matters: the choice list and m_NoOfFields must exist before GetDataSource builds
	''' rows, and CheckFieldTypes and the group enabling need those rows.
	''' </summary>
	Public Sub Init(ByVal oProj As CscProject, ByVal oClass As CscClass, ByVal s As System.Collections.Generic.List(Of System.String), ByVal oLocDef As CscLocatorDef)

		Dim i, j As Integer
		Dim oLoc As CscLocatorDef
		Dim strLoc, strLocSubField As String
		Dim NoOfSubFields As Integer

		LocalizeControls()

		m_oDatabaseEvaluator = oLocDef.LocatorMethod
		m_oProject = oProj
		m_oLocatorDef = oLocDef

		Dim k As Integer = 0

		' First pass counts slots: one per subfield, or one for a locator without subfields.
		' Example: s = {"A","B"}, A with subfields x and y, B with none, gives k = 3.
		If Not s Is Nothing Then
			For i = 0 To s.Count - 1
				strLoc = s.Item(i)
				oLoc = oClass.Locators.ItemByName(strLoc)
				If oLoc.SubFieldCount > 0 Then
					k += oLoc.SubFieldCount
				Else
					k += 1
				End If
			Next i

			' ReDim to upper bound k gives k + 1 slots, leaving index 0 for "no locator"; the
			' example yields {no locator, A.x, A.y, B}.
			ReDim m_strLocFields(k)

			m_strLocFields(0) = My.Resources.ctlMappingGrid_lng.NoLocator
			k = 1
			For i = 0 To s.Count - 1
				strLoc = s.Item(i)
				oLoc = oClass.Locators.ItemByName(strLoc)
				If oLoc.SubFieldCount > 0 Then
					For j = 0 To oLoc.SubFieldCount - 1
						strLocSubField = strLoc & "." & oLoc.SubFieldName(j)
						m_strLocFields(k) = strLocSubField
						k += 1
					Next j
				Else
					m_strLocFields(k) = strLoc
					k += 1
				End If
			Next i

		Else
			ReDim m_strLocFields(0)
			m_strLocFields(0) = My.Resources.ctlMappingGrid_lng.NoLocator
		End If

		m_NoOfFields = m_oDatabaseEvaluator.FieldCount

		DatabaseEvalGrid.DataSource = GetDataSource(oClass, s)

		CheckFieldTypes()

		EnableFieldPropertiesGroup()

		m_bDuringLoad = False

	End Sub

	Public Sub Save()
		SaveChanges()
	End Sub

	''' <summary>
	''' Writes the grid into the evaluator, a field a row: its database field, the locator chosen for it (none for the
	''' "no locator" entry) and its evaluation and reconstruction types. Nothing is written while nothing changed.
	''' </summary>
	Private Sub SaveChanges()
		' Skips the write-back when no edit happened since the last save.
		If Not m_bChanged Then Exit Sub

		Dim count As Integer = DatabaseEvalGrid.Rows.Count
		Dim fieldNames(count - 1) As String
		Dim locatorNames(count - 1) As String
		For i As Integer = 0 To count - 1
			fieldNames(i) = CStr(DatabaseEvalGrid.Rows(i).Cells(0).Value)
			locatorNames(i) = CStr(DatabaseEvalGrid.Rows(i).Cells(1).Value)
			If locatorNames(i) = My.Resources.ctlMappingGrid_lng.NoLocator Then locatorNames(i) = ""
		Next i

		m_oDatabaseEvaluator.FieldNames = fieldNames
		m_oDatabaseEvaluator.LocatorNames = locatorNames
		' Take(count) keeps the type arrays the same length as the name arrays even if the lists
		' hold more entries than there are rows.
		m_oDatabaseEvaluator.EvaluationType = m_EvaluationTypes.Take(count).ToArray()
		m_oDatabaseEvaluator.ReconstructionType = m_ReconstructionTypes.Take(count).ToArray()
		m_bChanged = False
	End Sub

	''' <summary>
	''' Looks up the evaluator's database by name and does nothing if it is absent. It assumes the
	''' database has a field type for every grid row index.
	''' </summary>
	Public Sub CheckFieldTypes()

		Dim oDatabase As CscDatabase = Nothing
		Dim i As Integer

		For i = 0 To m_oProject.Databases.Count - 1
			If m_oProject.Databases(i).Name = m_oDatabaseEvaluator.DatabaseName Then
				oDatabase = m_oProject.Databases(i)
				Exit For
			End If
		Next i

		If oDatabase Is Nothing Then
			Exit Sub
		End If

		For i = 0 To DatabaseEvalGrid.Rows.Count - 1
			' A field with a defined type gets both cells activate-only. An undefined type keeps
			' the name read-only but lets the locator be picked.
			If oDatabase.FieldType(i) <> CscDatabaseFieldType.FieldTypeUndefined Then
				DatabaseEvalGrid.Rows(i).Cells(0).Activation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
				DatabaseEvalGrid.Rows(i).Cells(1).Activation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
			Else
				DatabaseEvalGrid.Rows(i).Cells(0).Activation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
				DatabaseEvalGrid.Rows(i).Cells(1).Activation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
			End If
		Next i

	End Sub

	Private Function GetDataSource(ByVal oClass As CscClass, ByVal s As System.Collections.Generic.List(Of System.String)) As DataSet

		Dim dsData As New DataSet
		Dim strParts(1) As String

		Dim i As Integer
		Dim vlList As Infragistics.Win.ValueList

		' Set for the whole fill and cleared before returning, so handlers fired by binding and
		' setting cell values are ignored.
		m_UpdateData = True

		dsData.Tables.Add("T")
		With dsData.Tables("T").Columns
			.Add(My.Resources.ctlMappingGrid_lng.DatabaseField, Type.GetType("System.String"), "")
			.Add(My.Resources.ctlMappingGrid_lng.LocatorField, Type.GetType("System.String"), "")
		End With

		' With no fields, returns an empty two-column table, and row 0 is never selected.
		If m_NoOfFields = 0 Then
			Return dsData
		End If

		With dsData.Tables("T").Rows
			For i = 0 To m_NoOfFields - 1
				strParts(0) = ""
				strParts(1) = ""
				.Add(strParts)
			Next i

			DatabaseEvalGrid.DataSource = dsData

			DatabaseEvalGrid.DisplayLayout.Bands(0).Columns(0).CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
			DatabaseEvalGrid.DisplayLayout.Bands(0).Columns(1).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
			DatabaseEvalGrid.DisplayLayout.Bands(0).Columns(1).ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

			vlList = New Infragistics.Win.ValueList
			For i = 0 To UBound(m_strLocFields, 1)
				vlList.ValueListItems.Add(m_strLocFields(i), m_strLocFields(i))
			Next i

			Dim FieldNames() As String = m_oDatabaseEvaluator.FieldNames
			Dim LocatorNames() As String = m_oDatabaseEvaluator.LocatorNames
			Dim EvaluationType() As CscDBEvalType = m_oDatabaseEvaluator.EvaluationType
			Dim ReconstructionType() As CscDBReconstructionType = m_oDatabaseEvaluator.ReconstructionType


			' Unlike FillGrid, this reads the evaluator's arrays without padding, so each must
			' have at least m_NoOfFields entries. The type lists are appended to, not cleared.
			For i = 0 To m_NoOfFields - 1
				DatabaseEvalGrid.Rows(i).Cells(0).Value = FieldNames(i)

				DatabaseEvalGrid.Rows(i).Cells(1).ValueList = vlList

				If LocatorNames(i) = "" Then
					DatabaseEvalGrid.Rows(i).Cells(1).Value = My.Resources.ctlMappingGrid_lng.NoLocator
				Else
					DatabaseEvalGrid.Rows(i).Cells(1).Value = LocatorNames(i)
				End If

				m_EvaluationTypes.Add(EvaluationType(i))
				m_ReconstructionTypes.Add(ReconstructionType(i))

			Next i

			DatabaseEvalGrid.Rows(0).Selected = True

			DatabaseEvalGrid.Update()
			DatabaseEvalGrid.UpdateData()

		End With
		m_UpdateData = False

		Return dsData

	End Function

	Private Sub SetModified()
		m_bChanged = True
		RaiseEvent Changed()
	End Sub

	Private Sub LocalizeControls()

		grpFieldProperties.Text = My.Resources.ctlMappingGrid_lng.Properties

		optEvaluationType.Items.Clear()
		optEvaluationType.Items.Add(My.Resources.ctlMappingGrid_lng.ExactMatch)
		optEvaluationType.Items.Add(My.Resources.ctlMappingGrid_lng.PartialMatch)
		optEvaluationType.Items.Add(My.Resources.ctlMappingGrid_lng.NoMatch)

		optReconstructionType.Items.Clear()
		optReconstructionType.Items.Add(My.Resources.ctlMappingGrid_lng.ReconstructionNever)
		optReconstructionType.Items.Add(My.Resources.ctlMappingGrid_lng.ReconstructionPartial)
		optReconstructionType.Items.Add(My.Resources.ctlMappingGrid_lng.ReconstructionAlways)
	End Sub

	''' <summary>
	''' bGrayed actually holds the enabled state: the group's controls are enabled only while at
	''' least one row is selected.
	''' </summary>
	Private Sub EnableFieldPropertiesGroup()
		Dim bGrayed As Boolean

		bGrayed = True
		If DatabaseEvalGrid.Selected.Rows.Count <= 0 Then
			bGrayed = False
		End If

		For Each ctl As Control In grpFieldProperties.Controls
			ctl.Enabled = bGrayed
		Next
	End Sub

	''' <summary>
	''' Column 0 is read-only, and column 1 is a drop-down list whose button appears when the cell
	''' is activated. FillGrid and GetDataSource apply the same settings after binding.
	''' </summary>
	Private Sub DatabaseEvalGrid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DatabaseEvalGrid.InitializeLayout

		e.Layout.Bands(0).Columns(0).CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
		e.Layout.Bands(0).Columns(1).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
		e.Layout.Bands(0).Columns(1).ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

	End Sub

	''' <summary>
	''' Closing a locator drop-down counts as an edit, which is what lets SaveChanges pick up a new
	''' locator choice.
	''' </summary>
	Private Sub DatabaseEvalGrid_AfterCellListCloseUp(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles DatabaseEvalGrid.AfterCellListCloseUp

		Dim Index As Integer = e.Cell.Row.Index
		Dim LocatorName As String = e.Cell.Text

		m_bChanged = True
		RaiseEvent Changed()

	End Sub

	Private Sub DatabaseEvalGrid_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles DatabaseEvalGrid.AfterSelectChange
		Dim Fieldname As String = ""
		' Guards the CheckedIndex assignments below so they are not taken for user edits by the
		' ValueChanged handlers.
		m_UpdateData = True
		If DatabaseEvalGrid.Selected.Rows.Count > 0 Then
			optEvaluationType.CheckedIndex = CInt(m_EvaluationTypes(DatabaseEvalGrid.Selected.Rows(0).Index))
			optReconstructionType.CheckedIndex = CInt(m_ReconstructionTypes(DatabaseEvalGrid.Selected.Rows(0).Index))

			' The header shows the name from the evaluator's array, not from the grid cell; with
			' no selection it is formatted with an empty name.
			Fieldname = m_oDatabaseEvaluator.FieldNames(DatabaseEvalGrid.Selected.Rows(0).Index)
		End If
		EnableFieldPropertiesGroup()
		grpFieldProperties.Text = String.Format(My.Resources.ctlMappingGrid_lng.PropertiesForField, Fieldname)
		m_UpdateData = False
	End Sub
	Private Sub DatabaseEvalGrid_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles DatabaseEvalGrid.CellChange
		If m_UpdateData = True Then Exit Sub
		EnableFieldPropertiesGroup()
	End Sub
	Private Sub optEvaluationType_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optEvaluationType.ValueChanged
		If m_UpdateData = True Then Exit Sub
		' Relies on a selected row, which EnableFieldPropertiesGroup ensures by disabling the
		' option sets otherwise. The checked index becomes the enum value, so the item order in
		' LocalizeControls must match the enum order.
		m_EvaluationTypes.Item(DatabaseEvalGrid.Selected.Rows(0).Index) = CType(optEvaluationType.CheckedIndex, CscDBEvalType)
		SetModified()
	End Sub

	Private Sub optReconstructionType_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optReconstructionType.ValueChanged
		If m_UpdateData = True Then Exit Sub
		m_ReconstructionTypes.Item(DatabaseEvalGrid.Selected.Rows(0).Index) = CType(optReconstructionType.CheckedIndex, CscDBReconstructionType)
		SetModified()
	End Sub

End Class
