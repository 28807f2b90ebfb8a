' Shows one document's classification results in a tree grid, with one row per class and
' confidence percentages in the columns. DisplayResult picks one of two paths from the project's
' schema flag: the legacy path adds a column per view, and the new path adds columns for the
' top-level content and instruction classifiers and for each subtree classifier. Each path builds
' the columns first, then fills rows from results looked up by result tag, then re-applies the
' sort column kept in a shared field. Header clicks change that remembered column.
Imports System.Math
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.Misc
Imports Infragistics.Win
Imports Galtarix.Shared
Imports Galtarix.ProjectExtension
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade
Imports Galtarix.Memphis
Imports Galtarix.Memphis.TreeGrid
Imports Galtarix.Transformation.Shared

Public Class frmResult
	Inherits System.Windows.Forms.Form

	Private Const HELP_CONTEXT_ID As Int32 = 7

	''' <summary>
	''' Set by InitResultGrid only when the matching top-level classifier exists. Cells are written
	''' here only when that classifier's result was fetched.
	''' </summary>
	Private ContentColumnIndex As Short
	Private InstructionsColumnIndex As Short
	''' <summary>
	''' Count of fixed columns before the subtree columns, which start at this index. DisplayResult
	''' resets it to 2 and InitResultGrid increments it, so the reset must come first.
	''' </summary>
	Private DefaultColumnCount As Integer = 2

	''' <summary>
	''' Shared, so a sort choice carries over to later forms and documents. It starts at 1, the
	''' confidence column.
	''' </summary>
	Private Shared m_SortingColumn As Integer = 1

	Public Sub New()

		MyBase.new()

		' This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub

	Private Sub frmResult_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		If e.KeyCode = System.Windows.Forms.Keys.F1 Then
			InternalShowHelp()
			e.Handled = True
		End If
	End Sub

	''' <summary>
	''' Column count depends on views and hierarchy. One view without hierarchical rules gives 2;
	''' one view with them gives 3; three views give 2 + 3 = 5. Only the first two headers are set
	''' here, and the caller writes the view headers.
	''' </summary>
	Private Sub LegacyInitResultGrid(ByRef ViewCount As Integer, ByRef UseHierarchicalRules As Boolean)
		MpsResults.Clear()

		If ViewCount <= 1 Then
			If Not UseHierarchicalRules Then
				MpsResults.Columns = 2S	' Class, Confidence
			Else
				MpsResults.Columns = 3S
			End If
		Else
			MpsResults.Columns = CShort(2 + ViewCount)	' Class, Confidence + Views
		End If

		MpsResults.ColumnText(0S) = frmResult_lng.Class_Name
		MpsResults.ColumnText(1S) = frmResult_lng.Confidence
		MpsResults.OpenEnded = True
		MpsResults.ColHeaderAppearance = Memphis.TreeGrid.HeaderAppearanceConstants.HA_ThreeD
	End Sub

	''' <summary>
	''' Ends with headers only if the project-level result is missing.
	''' </summary>
	Private Sub LegacyDisplayResultDocNode(ByRef Doc As CscDocNode, ByRef Proj As CscProject)
		Dim DocRes As CscResult
		Dim ConfCount As Integer
		Dim i As Integer
		Dim Index As Integer
		Dim ClassID As Integer
		Dim ClassName As String
		Dim ViewCount As Integer = Proj.Views.Count
		Dim vi As Integer
		Dim d As Integer
		Dim ClsResultRepTag As String
		Dim ClsCount As Integer

		' Prepare grid
		LegacyInitResultGrid(ViewCount, DirectCast(Proj, ICscProject).UseHierarchicalRules)

		DocRes = Doc.GetResult(Proj.ClsResultRepTag)
		If DocRes Is Nothing Then
			Return
		End If
		' Get number of settings
		ConfCount = DocRes.NumberOfConfidences
		MpsResults.BulkUpdate = True	' This speeds up the update process

		' A single flat view lists only the best-ranked classes. Every other case lists every
		' class of the project.
		If ViewCount = 1 And Not Proj.UseHierarchicalRules Then	' Legacy Classifier
			'Classes
			For i = 0 To ConfCount - 1

				' Entries whose class ID is not positive are skipped.
				ClassID = DocRes.BestClassId(i)

				If ClassID > 0 Then
					' From here, runtime errors in the rest of the procedure are skipped. A failed
					' class lookup leaves Err set, and the row is then labelled with the raw ID.
					On Error Resume Next

					ClassName = DirectCast(Proj.ClassByID(ClassID), ICscClass).Name
					If Err.Number Then
						ClassName = frmResult_lng.ClassId & " " & ClassID
					End If
					Index = MpsResults.AddItem(ClassName)
					MpsResults.ItemData(Index) = Index
					MpsResults.CellText(Index, 1S) = FormatPercent(DocRes.BestConfidence(i), 1)
				End If
			Next
		Else
			' Column cursor: confidences go to column 1, and views fill columns from 2 onward.
			d = 1
			' Show the results for all classes
			'Classes
			ClsCount = Proj.ClassCount
			For i = 0 To ClsCount - 1
				ClassID = DirectCast(Proj.ClassByIndex(i), ICscClass).ClassID
				ClassName = DirectCast(Proj.ClassByID(ClassID), ICscClass).Name
				Index = MpsResults.AddItem(ClassName)
				MpsResults.ItemData(Index) = Index
				MpsResults.CellText(Index, d) = FormatPercent(DocRes.Confidence(ClassID), 1)
			Next
			MpsResults.ColumnWidth(1S) = 50!
			d = d + 1

			' Create a list of different results, one result for each column
			'Views and Name Columns
			If ViewCount > 1 Or DirectCast(Proj, ICscProject).UseHierarchicalRules Then
				For vi = 1 To ViewCount
					MpsResults.ColumnText(d) = Proj.Views.Item(vi).Name & " (" & Proj.Views.Item(vi).TypeDisplayName & ")"
					ClsResultRepTag = Proj.Views.Item(vi).ClsResultRepTag

					DocRes = Doc.GetResult(ClsResultRepTag)	' Will be Nothing if not available
					If Not DocRes Is Nothing Then
						' Row i is the class at index i because rows were added in ClassByIndex
						' order and sorting happens only afterwards. A NaN confidence is shown as
						' 0 percent.
						For i = 0 To ClsCount - 1
							ClassID = DirectCast(Proj.ClassByIndex(i), ICscClass).ClassID
							On Error Resume Next
							If Double.IsNaN(DocRes.Confidence(ClassID)) Then
								MpsResults.CellText(i, d) = FormatPercent(0, 1)
							Else
								MpsResults.CellText(i, d) = FormatPercent(DocRes.Confidence(ClassID), 1)
							End If
						Next
					End If
					MpsResults.ColumnWidth(d) = 50!
					d = d + 1

				Next
			End If
		End If

		' A remembered column can lie beyond this grid's columns. For example, column 4 was picked
		' for a project with three views, and the current one has one. It then falls back to
		' column 0.
		If m_SortingColumn >= MpsResults.Columns Then
			m_SortingColumn = 0
		End If
		If m_SortingColumn = 0 Then
			MpsResults.SortDependents(-1, 0S, SortTypeConstants.cscSortAscendNumeric)
		Else
			MpsResults.SortDependents(-1, CShort(m_SortingColumn), SortTypeConstants.cscSortStringDescending)
		End If

		MpsResults.BulkUpdate = False
	End Sub

	''' <summary>
	''' Example: with both top-level classifiers and two subtree classifiers, content goes in column
	''' 2 and instructions in column 3. The grid has 6 columns, and DefaultColumnCount becomes 4. If
	''' only instructions exist, they take column 2.
	''' </summary>
	Private Sub InitResultGrid(ByRef SubtreeClassifiers As Integer, ByRef Proj As CscProject)
		MpsResults.Clear()

		Dim ColumnCount = DefaultColumnCount

		' Content and instructions
		If Proj.GetTopLevelContentClassifier() IsNot Nothing Then
			ColumnCount = ColumnCount + 1
			DefaultColumnCount += 1
			ContentColumnIndex = CShort(ColumnCount - 1)
		End If

		If Proj.GetTopLevelInstructionClassifier() IsNot Nothing Then
			ColumnCount = ColumnCount + 1
			DefaultColumnCount += 1
			InstructionsColumnIndex = CShort(ColumnCount - 1)
		End If

		ColumnCount = ColumnCount + SubtreeClassifiers

		MpsResults.Columns = CShort(ColumnCount)
		MpsResults.ColumnText(0S) = frmResult_lng.Class_Name
		MpsResults.ColumnText(1S) = frmResult_lng.Confidence
		MpsResults.ColumnWidth(1S) = 50!

		If Proj.GetTopLevelContentClassifier() IsNot Nothing Then
			MpsResults.ColumnText(ContentColumnIndex) = Proj.GetTopLevelContentClassifier().Name
		End If

		If Proj.GetTopLevelInstructionClassifier() IsNot Nothing Then
			MpsResults.ColumnText(InstructionsColumnIndex) = Proj.GetTopLevelInstructionClassifier().Name
		End If


		MpsResults.OpenEnded = True
		MpsResults.ColHeaderAppearance = Memphis.TreeGrid.HeaderAppearanceConstants.HA_ThreeD
	End Sub

	Private Sub DisplayResultDocNode(ByRef Doc As CscDocNode, ByRef Proj As CscProject)
		Dim DocRes As CscResult = Nothing
		Dim DocResContent As CscResult = Nothing
		Dim DocResInstructions As CscResult = Nothing

		Dim ClassIndex As Integer
		Dim Index As Integer
		Dim ClassID As Integer
		Dim ClassName As String
		Dim ClassCount As Integer

		Dim SubTreeClassifierCount = Proj.SubTreeClassifiers.Count

		' Prepare grid
		InitResultGrid(SubTreeClassifierCount, Proj)

		' All three results are fetched before the null check, but only the main result stops the
		' display when it is missing.
		DocRes = Doc.GetResult(Proj.ClsResultRepTag)
		If Proj.GetTopLevelContentClassifier() IsNot Nothing Then
			DocResContent = Doc.GetResult(Proj.GetTopLevelContentClassifier().ClsResultRepTag)
		End If

		If Proj.GetTopLevelInstructionClassifier() IsNot Nothing Then
			DocResInstructions = Doc.GetResult(Proj.GetTopLevelInstructionClassifier().ClsResultRepTag)
		End If

		If DocRes Is Nothing Then
			Return
		End If
		' Get number of settings
		ClassCount = Proj.ClassCount

		MpsResults.BulkUpdate = True	' This speeds up the update process

		'Classes

		For i = 0 To Proj.ClassCount - 1
			' Rows follow ClassByIndex order, so row index equals class index until the sort at
			' the end.
			Dim Cls = Proj.ClassByIndex(i)
			ClassID = Cls.ClassID
			ClassName = Cls.Name

			Index = MpsResults.AddItem(ClassName)
			MpsResults.ItemData(Index) = Index
			MpsResults.CellText(Index, 1S) = FormatPercent(DocRes.Confidence(ClassID), 1)
			If DocResContent IsNot Nothing Then
				MpsResults.CellText(Index, ContentColumnIndex) = FormatPercent(DocResContent.Confidence(ClassID), 1)
			End If
			If DocResInstructions IsNot Nothing Then
				MpsResults.CellText(Index, InstructionsColumnIndex) = FormatPercent(DocResInstructions.Confidence(ClassID), 1)
			End If
		Next

		' Create a list of different results, one result for each column
		Dim ColumnIndex = DefaultColumnCount
		' Subtree columns follow the fixed columns in collection order, starting at index
		' DefaultColumnCount.
		If SubTreeClassifierCount > 0 Then
			' Sub tree classifiers
			For sc = 0 To SubTreeClassifierCount - 1
				Dim SubTreeClassifier = Proj.SubTreeClassifiers.ItemByIndex(sc)
				MpsResults.ColumnText(ColumnIndex) = SubTreeClassifier.Name
				Dim ClsResultRepTag = SubTreeClassifier.ClsResultRepTag

				DocRes = Doc.GetResult(ClsResultRepTag)	' Will be Nothing if not available
				If DocRes IsNot Nothing Then
					For i = 0 To ClassCount - 1
						ClassID = DirectCast(Proj.ClassByIndex(i), ICscClass).ClassID
						' Errors are skipped for the rest of the procedure, so a failing cell is
						' left empty and the loop continues.
						On Error Resume Next
						If Double.IsNaN(DocRes.Confidence(ClassID)) Then
							MpsResults.CellText(i, ColumnIndex) = FormatPercent(0, 1)
						Else
							MpsResults.CellText(i, ColumnIndex) = FormatPercent(DocRes.Confidence(ClassID), 1)
						End If
					Next
				End If
				MpsResults.ColumnWidth(ColumnIndex) = 50!
				ColumnIndex = ColumnIndex + 1
			Next
		End If


		If m_SortingColumn >= MpsResults.Columns Then
			m_SortingColumn = 0
		End If
		If m_SortingColumn = 0 Then
			MpsResults.SortDependents(-1, 0S, SortTypeConstants.cscSortAscendNumeric)
		Else
			MpsResults.SortDependents(-1, CShort(m_SortingColumn), SortTypeConstants.cscSortStringDescending)
		End If
		MpsResults.BulkUpdate = False
	End Sub

	''' <summary>
	''' The reset keeps InitResultGrid's increments from piling up across calls. Without it, a
	''' second call would shift the subtree columns right.
	''' </summary>
	Public Sub DisplayResult(ByRef Doc As CscDocNode, ByRef Proj As CscProject)
		DefaultColumnCount = 2
		If Proj.UsingNewClassifierSchema Then
			DisplayResultDocNode(Doc, Proj)
		Else
			LegacyDisplayResultDocNode(Doc, Proj)
		End If
	End Sub

	''' <summary>
	''' Sums all column widths so the horizontal scroll range covers the whole grid.
	''' </summary>
	Private Sub MpsResults_ColumnSize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MpsResults.ColumnSize
		Dim col As Integer
		Dim i As Integer

		For col = 0 To MpsResults.Columns - 1
			i = i + MpsResults.ColumnWidth(CShort(col))
		Next col
		MpsResults.HorizontalExtent = i
	End Sub

	''' <summary>
	''' Acts only on left-button events whose index is -1. Column 0 is sorted ascending numeric and
	''' other columns descending string, and the chosen column is remembered for the next display.
	''' </summary>
	Private Sub MpsResults_ItemClick(ByVal eventSender As System.Object, ByVal eventArgs As Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickEvent) Handles MpsResults.ItemClick
		If eventArgs.index = - 1 And eventArgs.button = Memphis.TreeGrid.ButtonConstants.lsbLeftButton Then
			If eventArgs.colNum > 0 Then
				MpsResults.SortDependents(-1, eventArgs.colNum, SortTypeConstants.cscSortStringDescending)
				m_SortingColumn = eventArgs.colNum
			Else
				If eventArgs.colNum = 0 Then
					MpsResults.SortDependents(-1, 0S, SortTypeConstants.cscSortAscendNumeric)
					m_SortingColumn = 0
				End If
			End If
		End If
	End Sub


	''' <summary>
	''' Compares cell text as numbers after trimming trailing percent signs and spaces. For example,
	''' "85.0 %" becomes 85 and "7.5%" becomes 7.5. Text of two characters or fewer counts as 0. A
	''' larger value returns -1, so larger values come first.
	''' </summary>
	Private Sub MpsResults_SortCompare(ByVal eventSender As System.Object, ByVal eventArgs As Memphis.TreeGrid._IMpsTreeGridEvents_SortCompareEvent) Handles MpsResults.SortCompare
		Dim SearchChars(1) As Char
		Dim val1 As Single
		Dim val2 As Single

		SearchChars(0) = "%"c
		SearchChars(1) = " "c

		If Len(eventArgs.stringVal1) > 2 Then
			val1 = eventArgs.stringVal1.TrimEnd(SearchChars)	' Remove trailing percent signs and spaces
		End If

		If Len(eventArgs.stringVal2) > 2 Then
			val2 = eventArgs.stringVal2.TrimEnd(SearchChars)
		End If

		If val1 < val2 Then
			eventArgs.retVal = 1
		Else
			If val1 > val2 Then
				eventArgs.retVal = -1
			Else
				eventArgs.retVal = 0
			End If
		End If

	End Sub

	Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
		Me.Close()
	End Sub

	Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHelp.Click
		InternalShowHelp()
	End Sub

	''' <summary>
	''' Shared so that the key handler and the Help button use the same help context.
	''' </summary>
	Private Shared Sub InternalShowHelp()
		modMain.ShowHelp(HELP_CONTEXT_ID)
	End Sub
End Class
