' A user control that edits a trainable evaluator's subfields in a grid, with one row per subfield
' showing its name, input locator and micro layout. Init must run first: it gathers the usable
' input locators, binds the evaluator and fills the grid. Cell edits are written back to the
' evaluator by row index and then raise Modified. Renames and deletions also raise SubfieldChanged
' and SubfieldDeleted for the host. The add, delete and move buttons keep evaluator order and grid
' row order in step, and SetButtonStates runs again after each selection change or structural
' edit.
Imports System.ComponentModel
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.TrainableEvaluator
Imports Galtarix.Shared
Imports Galtarix.Locator.TrainableEvaluator.My.Resources

Public Class ctlSubFields
    Public Event Modified()
    Public Event SubfieldChanged(ByVal OldName As String, ByVal NewName As String)
    Public Event SubfieldDeleted(ByVal name As String)

    Private _cscTrainableEvaluator As CscTrainableEvaluator
    ''' <summary>
    ''' Localized text shown in the grid and combo for a subfield with no input locator;
    ''' GetInputLocator and SetInputLocator convert between this text and the empty name stored in
    ''' the evaluator.
    ''' </summary>
    Private ReadOnly _inputLocatorUnassigned As String = dlgTrainableEvaluator_lng.INPUT_LOCATOR_UNASSIGNED
    Private Const COLKEY_NAME As String = "Name"
    Private Const COLKEY_INPUTLOCATOR As String = "InputLocator"
    Private Const COLKEY_MICROLAYOUT As String = "MicroLayout"
    ''' <summary>
    ''' Names of locators a subfield may use as input. Init fills it, and FixInputLocator and
    ''' CreateInputLocatorsCombo read it.
    ''' </summary>
    Private _availableLocators As List(Of String) = New List(Of String)
    ''' <summary>
    ''' True only while Init fills the grid, so RaiseEventModified stays silent for the control's
    ''' own setup edits.
    ''' </summary>
    Private _onInit As Boolean = False
    Private _FormClosing As Boolean

    ''' <summary>
    ''' When the host sets this, BeforeExitEditMode skips rename handling, so no rename or warning
    ''' box happens during close.
    ''' </summary>
    Public Property FormClosing As Boolean
        Get
            Return _FormClosing
        End Get
        Set(value As Boolean)
            _FormClosing = value
        End Set
    End Property

    ''' <summary>
    ''' Order matters: _availableLocators must be set before FillGrid, because FixInputLocator
    ''' checks stored names against it. The locator's method is cast to CscTrainableEvaluator, so
    ''' the definition passed in must hold one.
    ''' </summary>
    Public Sub Init(cscClass As CscClass, cscLocatorDef As CscLocatorDef)
        _availableLocators = GetInputLocators(cscClass, cscLocatorDef.Index)
        _onInit = True
        _cscTrainableEvaluator = CType(cscLocatorDef.LocatorMethod, CscTrainableEvaluator)
        FillGrid()
        SetButtonStates()
        _onInit = False
    End Sub

    ''' <summary>
    ''' Only locators with a lower index than the current one and field type EFT_IMAGEONLY qualify.
    ''' For example, a current index of 3 checks locators 0 to 2, and an index of 0 gives an empty
    ''' list.
    ''' </summary>
    Private Shared Function GetInputLocators(cscClass As ICscClass, currentLocatorIndex As Integer) As List(Of String)
        Dim InputLocators As New List(Of String)
        For i = 0 To currentLocatorIndex - 1
            Dim cscLocator As CscLocatorDef = cscClass.Locators(i)
            If cscLocator.FieldType = CscExtractionFieldType.EFT_IMAGEONLY Then
                InputLocators.Add(cscLocator.Name)
            End If
        Next
        Return InputLocators
    End Function

    Private Sub RaiseEventModified()
        If Not _onInit Then
            RaiseEvent Modified()
        End If
    End Sub

    ''' <summary>
    ''' For each subfield, a stale input locator is cleared in the evaluator before its row is
    ''' added. Afterwards the first row's first cell is made active and selected, so SetButtonStates
    ''' sees a selection.
    ''' </summary>
    Private Sub FillGrid()
        For i = 0 To _cscTrainableEvaluator.SubFieldCount - 1
            FixInputLocator(i)
            AddSubFieldToGrid(_cscTrainableEvaluator.SubFieldName(i), GetInputLocator(i), _cscTrainableEvaluator.MicroLayout(i))
        Next
        If gridSubfields.Rows.Count() > 0 Then
            gridSubfields.ActiveRow = gridSubfields.Rows(0)
            gridSubfields.ActiveCell = gridSubfields.ActiveRow.Cells(0)
            gridSubfields.ActiveCell.Selected = True
        End If
    End Sub

    ''' <summary>
    ''' A stored name not found among the available locators is cleared in the evaluator. An
    ''' unassigned subfield maps to the unassigned text, which is not in the list, so it is just
    ''' written as empty again.
    ''' </summary>
    Private Sub FixInputLocator(nInputLocatorIndex As Integer)
        Dim InputLocator = GetInputLocator(nInputLocatorIndex)
        If Not _availableLocators.Exists(Function(locator) locator = InputLocator) Then
            SetInputLocator(nInputLocatorIndex, String.Empty)
        End If
    End Sub

    ''' <summary>
    ''' The values array must follow the column order Name, InputLocator, MicroLayout. The new row
    ''' is the last one, and it is activated with its name cell put into edit mode so the user can
    ''' rename it at once.
    ''' </summary>
    Private Sub AddSubFieldToGrid(subFieldName As String, inputLocator As String, Optional microLayout As CscMicrolayout = CscMicrolayout.ML_TABLE_BASED)
        Dim values(2) As Object
        values(0) = subFieldName
        values(1) = inputLocator
        values(2) = microLayout
        dsSubFields.Rows.Add(values) 'setting value to the same object, modifies the object in the datasource!
        Dim index = dsSubFields.Rows.Count - 1
        gridSubfields.Rows(index).Activate()
        gridSubfields.Rows(index).Cells(0).Activate()
        gridSubfields.PerformAction(UltraGridAction.EnterEditMode, False, False)
    End Sub

    ''' <summary>
    ''' Nothing and empty names both come back as the unassigned text, which is the form the grid
    ''' cells hold.
    ''' </summary>
    Private Function GetInputLocator(index As Integer) As String
        Dim inputLocatorName = _cscTrainableEvaluator.InputLocatorName(index)
        If String.IsNullOrEmpty(inputLocatorName) Then
            Return _inputLocatorUnassigned
        End If
        Return inputLocatorName
    End Function

    ''' <summary>
    ''' Reverses GetInputLocator: choosing the unassigned entry stores an empty name, and any other
    ''' text is stored as it is.
    ''' </summary>
    Private Sub SetInputLocator(index As Integer, inputLocator As String)
        If inputLocator = _inputLocatorUnassigned Then
            _cscTrainableEvaluator.InputLocatorName(index) = String.Empty
        Else
            _cscTrainableEvaluator.InputLocatorName(index) = inputLocator
        End If
    End Sub

    ''' <summary>
    ''' Input locator changes are committed when the drop-down list closes. The chosen text is
    ''' compared with the stored value, so picking the same entry again raises no Modified.
    ''' </summary>
    Private Sub gridSubfields_AfterCellListCloseUp(sender As Object, e As CellEventArgs) Handles gridSubfields.AfterCellListCloseUp
        If gridSubfields.ActiveCell Is Nothing Then Exit Sub

        Dim rowindex = e.Cell.Row.Index
        If e.Cell.Column.Key = COLKEY_INPUTLOCATOR Then
            Dim inputLocator = gridSubfields.ActiveCell.Text
            If GetInputLocator(rowindex) <> inputLocator Then
                SetInputLocator(rowindex, inputLocator)
                RaiseEventModified()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles only the micro layout column. The cell value is the CscMicrolayout enum set as
    ''' DataValue by CreateMicrolayoutCombo. Modified is raised even when the stored value already
    ''' matched.
    ''' </summary>
    Private Sub gridSubfields_AfterCellUpdate(sender As Object, e As CellEventArgs) Handles gridSubfields.AfterCellUpdate
        If gridSubfields.ActiveCell Is Nothing Then Exit Sub

        Dim rowindex = e.Cell.Row.Index
        If e.Cell.Column.Key = COLKEY_MICROLAYOUT Then
            Dim microLayout As CscMicrolayout = CType(e.Cell.Value, CscMicrolayout)
            If _cscTrainableEvaluator.MicroLayout(rowindex) <> microLayout Then
                _cscTrainableEvaluator.MicroLayout(rowindex) = microLayout
            End If
            RaiseEventModified()
        End If
    End Sub

    ''' <summary>
    ''' When the selection changes while no row is active, the first selected row is activated,
    ''' because SetButtonStates reads ActiveRow.Index.
    ''' </summary>
    Private Sub gridSubfields_AfterSelectChange(ByVal sender As Object, e As AfterSelectChangeEventArgs) Handles gridSubfields.AfterSelectChange
        If gridSubfields.ActiveRow Is Nothing And gridSubfields.Selected.Rows.Count > 0 Then
            gridSubfields.Selected.Rows(0).Activate()
        End If
        SetButtonStates()
    End Sub

    ''' <summary>
    ''' Renames are applied when the user leaves a name cell. Empty text is ignored and the
    ''' evaluator keeps the old name. If RenameSubField throws, its message is shown and e.Cancel
    ''' keeps the cell in edit mode.
    ''' </summary>
    Private Sub gridSubfields_BeforeExitEditMode(sender As Object, e As UltraWinGrid.BeforeExitEditModeEventArgs) Handles gridSubfields.BeforeExitEditMode
        If Not FormClosing AndAlso gridSubfields.ActiveCell IsNot Nothing AndAlso gridSubfields.ActiveCell.Column.Key = COLKEY_NAME Then
            Dim newName As String = gridSubfields.ActiveCell.Text.ToString
            If newName.Length <> 0 Then
                Dim OldName As String = _cscTrainableEvaluator.SubFieldName(gridSubfields.ActiveRow.Index)
                If (OldName <> newName) Then
                    Try
                        _cscTrainableEvaluator.RenameSubField(OldName, gridSubfields.ActiveCell.Text)
                        RaiseEvent SubfieldChanged(OldName, gridSubfields.ActiveCell.Text)
                        RaiseEventModified()
                    Catch ex As Exception
                        MessageBox.Show(Me, ex.Message, AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        e.Cancel = True
                    End Try
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sorting is always cancelled, because every handler treats a grid row index as the
    ''' evaluator's subfield index.
    ''' </summary>
    Private Sub gridSubfields_BeforeSortChange(ByVal sender As Object, e As BeforeSortChangeEventArgs) Handles gridSubfields.BeforeSortChange
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' The column keys must match the data source columns. The input locator combo is built from
    ''' _availableLocators as it stands when the layout initializes.
    ''' </summary>
    Private Sub gridSubfields_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles gridSubfields.InitializeLayout
        'Left column: Name
        e.Layout.Bands(0).Columns(COLKEY_NAME).Header.Caption = ctlSubFields_lng.COL_Name
        e.Layout.Bands(0).Columns(COLKEY_NAME).Layout.Appearance.TextVAlign = VAlign.Middle

        'Middle column: Input locator
        e.Layout.Bands(0).Columns(COLKEY_INPUTLOCATOR).Header.Caption = ctlSubFields_lng.COL_InputLocator
        e.Layout.Bands(0).Columns(COLKEY_INPUTLOCATOR).Layout.Appearance.TextVAlign = VAlign.Middle
        e.Layout.Bands(0).Columns(COLKEY_INPUTLOCATOR).EditorComponent = CreateInputLocatorsCombo()
        e.Layout.Bands(0).Columns(COLKEY_INPUTLOCATOR).ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.OnCellActivate


        'Right column: Microline
        e.Layout.Bands(0).Columns(COLKEY_MICROLAYOUT).Header.Caption = ctlSubFields_lng.COL_MicroLayout
        e.Layout.Bands(0).Columns(COLKEY_MICROLAYOUT).EditorComponent = CreateMicrolayoutCombo()
        e.Layout.Bands(0).Columns(COLKEY_MICROLAYOUT).ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
    End Sub

    ''' <summary>
    ''' The Delete key goes to the same handler as the button, including its confirmation prompt.
    ''' e.Handled stops the grid from acting on the key itself.
    ''' </summary>
    Private Sub gridSubfields_KeyDown(sender As Object, e As KeyEventArgs) Handles gridSubfields.KeyDown
        If gridSubfields.Selected.Rows.Count() <> 0 Then
            If e.KeyCode = Keys.Delete Then
                e.Handled = True
                btnDelete_Click(Nothing, New EventArgs)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each item's DataValue is the enum value, and its DisplayText and image are only what the
    ''' user sees.
    ''' </summary>
    Private Function CreateMicrolayoutCombo() As UltraComboEditor
        Dim ovl As New ValueList()
        ovl.DisplayStyle = ValueListDisplayStyle.DisplayTextAndPicture
        Dim vliTableBased As New ValueListItem With {
            .DataValue = CscMicrolayout.ML_TABLE_BASED,
            .DisplayText = ctlSubFields_lng.MicroLayout_TableBased
        }
        vliTableBased.Appearance.Image = Resources.MicroLayoutTableBased
        Dim vliXY As New ValueListItem With {
            .DataValue = CscMicrolayout.ML_LEFT_TOP_ORIENTED,
            .DisplayText = ctlSubFields_lng.MicroLayout_LeftTopOriented
        }
        vliXY.Appearance.Image = Resources.MicroLayoutLeftTopOriented
        Dim vliSymmetric As New ValueListItem With {
            .DataValue = CscMicrolayout.ML_SYMMETRIC,
            .DisplayText = ctlSubFields_lng.MicroLayout_Symmetric
        }
        vliSymmetric.Appearance.Image = Resources.MicroLayoutSymmetric
        Dim vliLineOriented As New ValueListItem With {
            .DataValue = CscMicrolayout.ML_LINE_ORIENTED,
            .DisplayText = ctlSubFields_lng.MicroLayout_LineOriented
        }
        vliLineOriented.Appearance.Image = Resources.MicrolayoutLineOriented
        ovl.ValueListItems.Add(vliTableBased)
        ovl.ValueListItems.Add(vliXY)
        ovl.ValueListItems.Add(vliSymmetric)
        ovl.ValueListItems.Add(vliLineOriented)
        Dim combo As New UltraComboEditor With {
            .ValueList = ovl
        }
        Return combo
    End Function

    ''' <summary>
    ''' The unassigned entry comes first, then one entry per available locator. Value and text are
    ''' the same name, so the cell Text read on close-up can be passed straight to SetInputLocator.
    ''' </summary>
    Private Function CreateInputLocatorsCombo() As UltraComboEditor
        Dim inputLocatorCombo = New UltraComboEditor
        Dim ovl As New ValueList()
        ovl.DisplayStyle = ValueListDisplayStyle.DisplayText
        ovl.ValueListItems.Add(New ValueListItem(_inputLocatorUnassigned, _inputLocatorUnassigned))
        For i = 0 To _availableLocators.Count() - 1
            ovl.ValueListItems.Add(New ValueListItem(_availableLocators(i), _availableLocators(i)))
        Next
        inputLocatorCombo.ValueList = ovl
        Return inputLocatorCombo
    End Function

    ''' <summary>
    ''' The new subfield gets a fresh name in the evaluator and starts with no input locator. Its
    ''' grid row uses the default micro layout.
    ''' </summary>
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Dim newname As String = GetUniqueSubFieldName()
        _cscTrainableEvaluator.AddSubField(newname)
        AddSubFieldToGrid(newname, _inputLocatorUnassigned)
        SetButtonStates()
        RaiseEventModified()
    End Sub

    ''' <summary>
    ''' With no selection, all three buttons are disabled. With one selected row, Delete is enabled,
    ''' Up is disabled on the first row and Down on the last, and both are disabled when only one
    ''' row exists. With several selected rows only Delete is enabled, because moves work on the
    ''' single active row.
    ''' </summary>
    Private Sub SetButtonStates()
        If gridSubfields.Selected.Rows.Count = 0 Then
            btnMoveUp.Enabled = False
            btnMoveDown.Enabled = False
            btnDelete.Enabled = False
        ElseIf gridSubfields.Selected.Rows.Count = 1 Then
            btnDelete.Enabled = True
            If gridSubfields.Rows.Count = 1 Then
                btnMoveUp.Enabled = False
                btnMoveDown.Enabled = False
            Else
                If gridSubfields.ActiveRow.Index = 0 Then
                    btnMoveUp.Enabled = False
                Else
                    btnMoveUp.Enabled = True
                End If
                If gridSubfields.ActiveRow.Index = gridSubfields.Rows.Count() - 1 Then
                    btnMoveDown.Enabled = False
                Else
                    btnMoveDown.Enabled = True
                End If
            End If
        Else
            btnMoveUp.Enabled = False
            btnMoveDown.Enabled = False
            btnDelete.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' A counter starting at 1 is appended to the localized base name until the evaluator reports
    ''' the name unused. For example, if base1 and base2 exist, base3 is returned.
    ''' </summary>
    Private Function GetUniqueSubFieldName() As String

        Dim name As String
        Dim index As Integer = 1
        Do
            name = ctlSubFields_lng.NewSubfieldName & index.ToString
            index += 1
        Loop Until Not _cscTrainableEvaluator.SubFieldNameExists(name)

        Return name

    End Function

    ''' <summary>
    ''' Answering No or Cancel in the confirmation aborts. Only Yes deletes.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click

        If gridSubfields.Selected.Rows.Count = 0 Then Exit Sub
        Dim cntRows As Integer = gridSubfields.Selected.Rows.Count()

        If cntRows > 1 Then
            If MessageBox.Show(Me, ctlSubFields_lng.MESSAGE_DeleteSubfields, AppTitle, System.Windows.Forms.MessageBoxButtons.YesNoCancel, System.Windows.Forms.MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If
        ElseIf MessageBox.Show(Me, ctlSubFields_lng.MESSAGE_DeleteSubfield, AppTitle, System.Windows.Forms.MessageBoxButtons.YesNoCancel, System.Windows.Forms.MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If

        Dim minindex As Integer = Int32.MaxValue

        ' After sorting, rows are removed from the last selected to the first, so deleting a row
        ' never shifts the index of a row still waiting. For example, with rows 1 and 3 selected,
        ' row 3 goes first and row 1 keeps its index.
        gridSubfields.Selected.Rows.Sort()

        For i = gridSubfields.Selected.Rows.Count - 1 To 0 Step -1

            Dim index As Integer = gridSubfields.Selected.Rows.Item(i).Index
            Dim name As String = _cscTrainableEvaluator.SubFieldName(index)
            _cscTrainableEvaluator.DeleteSubFieldByIndex(index)
            RaiseEvent SubfieldDeleted(name)

            ' minindex ends as the lowest deleted index. The row just above it is selected
            ' afterwards, or row 0 if the first row was deleted and rows remain. For example,
            ' deleting rows 2 and 4 selects row 1.
            minindex = Math.Min(minindex, index)
            gridSubfields.Selected.Rows.Item(i).Delete(False)
        Next

        gridSubfields.Selected.Rows.Clear()
        If minindex > 0 Then
            gridSubfields.Rows(minindex - 1).Selected = True
        ElseIf minindex = 0 And gridSubfields.Rows.Count > 0 Then
            gridSubfields.Rows(0).Selected = True
        End If

        SetButtonStates()
        RaiseEventModified()
    End Sub

    ''' <summary>
    ''' Swaps the active row with the one above. The row's values are saved, the evaluator is moved,
    ''' the upper row is copied down and the saved values are written up, then the selection follows
    ''' the moved row. The button is disabled on row 0. Any exception is shown, and button states
    ''' and Modified are updated either way.
    ''' </summary>
    Private Sub btnMoveUp_Click(sender As Object, e As EventArgs) Handles btnMoveUp.Click
        Try
            Dim currentIndex = gridSubfields.ActiveRow.Index
            Dim newIndex = currentIndex - 1
            Dim columnCount = gridSubfields.DisplayLayout.Bands(0).Columns.Count
            Dim temp(columnCount) As Object
            For iColumn = 0 To columnCount - 1
                temp(iColumn) = gridSubfields.Rows(currentIndex).Cells(iColumn).Value
            Next
            _cscTrainableEvaluator.MoveSubField(currentIndex, newIndex)
            For iColumn = 0 To columnCount - 1
                gridSubfields.Rows(currentIndex).Cells(iColumn).Value = gridSubfields.Rows(newIndex).Cells(iColumn).Value
            Next
            For iColumn = 0 To columnCount - 1
                gridSubfields.Rows(newIndex).Cells(iColumn).Value = temp(iColumn)
            Next
            gridSubfields.Rows(newIndex).Selected = True
            gridSubfields.Rows(newIndex).Activate()
            gridSubfields.Rows(currentIndex).Selected = False
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        SetButtonStates()
        RaiseEventModified()
    End Sub

    ''' <summary>
    ''' Same swap as moving up, but with the row below. The button is disabled on the last row, so
    ''' newIndex stays within the grid when the button starts the move.
    ''' </summary>
    Private Sub btnMoveDown_Click(sender As Object, e As EventArgs) Handles btnMoveDown.Click

        Try
            Dim currentIndex = gridSubfields.ActiveRow.Index
            Dim newIndex = currentIndex + 1
            Dim columnCount = gridSubfields.DisplayLayout.Bands(0).Columns.Count
            Dim temp(columnCount) As Object
            For iColumn = 0 To columnCount - 1
                temp(iColumn) = gridSubfields.Rows(currentIndex).Cells(iColumn).Value
            Next
            _cscTrainableEvaluator.MoveSubField(currentIndex, newIndex)
            For iColumn = 0 To columnCount - 1
                gridSubfields.Rows(currentIndex).Cells(iColumn).Value = gridSubfields.Rows(newIndex).Cells(iColumn).Value
            Next
            For iColumn = 0 To columnCount - 1
                gridSubfields.Rows(newIndex).Cells(iColumn).Value = temp(iColumn)
            Next
            gridSubfields.Rows(newIndex).Selected = True
            gridSubfields.Rows(newIndex).Activate()
            gridSubfields.Rows(currentIndex).Selected = False
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        SetButtonStates()
        RaiseEventModified()
    End Sub
End Class
