' A user control that edits a group locator's list of subfields, each with a formatter and a
' validation method, plus the locator's minimum confidence. Init stores the project, class and
' locator definition, fills the two drop-down lists and the grid from the locator, then sets the
' buttons and checks for subtype conflicts. Every add, delete, move and rename is applied to
' m_oGeneralGroupLoc and to the grid together, so grid row i must stay subfield i. User edits
' raise Modified, which is held back while m_bInitializing is set. Structural changes also raise
' UpdateLocatorDefinition, and deletes and renames report the affected names.
Imports Galtarix.Shared
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.InvoiceLoc
Imports Galtarix.Cascade.XDoc


Public Class ctlGeneralGroupLocGeneral

    ''' <summary>
    ''' The definition being edited; its LocatorMethod is cached in m_oGeneralGroupLoc, and its
    ''' Index lets checkTypeAndSubTypes skip this locator.
    ''' </summary>
    Private m_oLocatorDef As CscLocatorDef
    ''' <summary>
    ''' The group locator whose subfields, formatter names, validation method names and
    ''' MinConfidence this control reads and writes directly; only Init sets it.
    ''' </summary>
    Private m_oGeneralGroupLoc As CscGeneralGroupLocator
    ''' <summary>
    ''' True only while Init runs; RaiseEventModified and txtMinConf_ValueChanged test it so that
    ''' loading values into the controls is not reported as a user change.
    ''' </summary>
    Private m_bInitializing As Boolean = False
    ''' <summary>
    ''' Used to look up field formatters and validation methods by name.
    ''' </summary>
    Private m_oProject As CscProject
    ''' <summary>
    ''' Its Locators collection is scanned by checkTypeAndSubTypes.
    ''' </summary>
    Private m_oClass As CscClass

#Region " Event Delcarations "
    Delegate Sub ModifiedEventHandler()
    ''' <summary>
    ''' Raised through RaiseEventModified after user edits, except in txtMinConf_ValueChanged, which
    ''' raises it directly.
    ''' </summary>
    Public Event Modified As ModifiedEventHandler

    ''' <summary>
    ''' The user changed a subfield name in the grid. The event is raised after the field 
    ''' name has been changed.
    ''' </summary>
    ''' <param name="OldName">The old name of the subfield.</param>
    ''' <param name="NewName">The new name of the subfield.</param>
    Delegate Sub SubfieldChangedEventHandler(ByVal OldName As String, _
                                             ByVal NewName As String)
    Public Event SubfieldChanged As SubfieldChangedEventHandler

    ''' <summary>
    ''' The user deleted a subfield. 
    ''' </summary>
    ''' <param name="name">The subfield that was removed.</param>
    Delegate Sub SubfieldDeletedEventHandler(ByVal name As String)
    Public Event SubfieldDeleted As SubfieldDeletedEventHandler

    ''' <summary>
    ''' The array of fields has changed
    ''' </summary>
    Delegate Sub UpdateLocatorDefinitionEventHandler()
    ''' <summary>
    ''' Raised after a delete, a move or a rename, but not after an add or a formatter or validation
    ''' choice.
    ''' </summary>
    Public Event UpdateLocatorDefinition As UpdateLocatorDefinitionEventHandler
#End Region

    ''' <summary>
    ''' Initialize this control
    ''' </summary>
    Public Sub Init(ByVal oProj As CscProject, _
                    ByVal oClass As CscClass, _
                    ByVal oLocDef As CscLocatorDef, _
                    ByVal s As List(Of String))
        ' Set before any control is loaded so that handlers fired by setting the trackbar and text
        ' box neither raise Modified nor show errors.
        m_bInitializing = True

        m_oLocatorDef = oLocDef
        m_oGeneralGroupLoc = m_oLocatorDef.LocatorMethod
        m_oProject = oProj
        m_oClass = oClass

       
        tbMinConf.Minimum = 0
        tbMinConf.Maximum = 100

        ' MinConfidence is stored as a fraction and shown as a percentage, so 0.75 appears as 75.
        tbMinConf.Value = m_oGeneralGroupLoc.MinConfidence * 100.0#
        txtMinConf.Text = (m_oGeneralGroupLoc.MinConfidence * 100.0#).ToString()
        


        ' The lists are filled before the grid, so the drop-down columns have their entries when
        ' FillGrid adds rows.
        FillComboBoxes()
        FillGrid()

        setButtonState()
        ' Cleared once loading is done; from here on, edits raise Modified.
        m_bInitializing = False
        ' Sets or clears the error icon on the subfield grid, depending on whether another locator
        ' of the class has the same subtype name.
        checkTypeAndSubTypes()
        ErrorProvider2.SetIconAlignment(gbxResults, ErrorIconAlignment.BottomRight)

    End Sub

    ''' <summary>
    ''' Raise the modified event
    ''' </summary>
    Private Sub RaiseEventModified()
        If Not m_bInitializing Then
            RaiseEvent Modified()
        End If
    End Sub

    ''' <summary>
    ''' Fill the grid with the subfields
    ''' </summary>
    Private Sub FillGrid()

        ' A locator with no subfields is given one generated subfield, in the locator itself and
        ' in the grid, so the grid never starts empty. Because this runs during Init, it raises no
        ' Modified.
        If m_oGeneralGroupLoc.SubFieldCount = 0 Then
            Dim sNewSubFieldName As String = GetUniqueSubFieldName()
            m_oGeneralGroupLoc.AddSubField(sNewSubFieldName)
            AddSubFieldToGrid(sNewSubFieldName, My.Resources.ctlGeneralGroupLocGeneral_lng._none_, My.Resources.ctlGeneralGroupLocGeneral_lng._none_)
            Return
        End If

        Dim sFormatter As String
        Dim sValMethod As String

        For i As Integer = 0 To m_oGeneralGroupLoc.SubFieldCount - 1

            sFormatter = m_oGeneralGroupLoc.FormatterName(i)
            sValMethod = m_oGeneralGroupLoc.ValidationMethodName(i)

            ' Empty names and names the project no longer has are displayed as the none entry; the
            ' name stored in the locator is left as it is.
            If sFormatter = "" Then
                sFormatter = My.Resources.ctlGeneralGroupLocGeneral_lng._none_
            ElseIf Not m_oProject.FieldFormatters.ItemExists(sFormatter) Then
                sFormatter = My.Resources.ctlGeneralGroupLocGeneral_lng._none_
            End If

            ' A validation method must also exist and be a single-field method. Otherwise the none
            ' entry is shown, which matches the filter FillComboBoxes uses for cmbValMethods.
            If sValMethod = "" Then
                sValMethod = My.Resources.ctlGeneralGroupLocGeneral_lng._none_
            ElseIf Not m_oProject.ValidationMethods.ItemExists(sValMethod) OrElse _
                    Not m_oProject.ValidationMethods.ItemByName(sValMethod).IsSingleFieldMethod Then

                sValMethod = My.Resources.ctlGeneralGroupLocGeneral_lng._none_

            End If

            ' Rows are appended in subfield order, which sets up the row-index to subfield-index
            ' alignment the other handlers rely on.
            AddSubFieldToGrid(m_oGeneralGroupLoc.SubFieldName(i), sFormatter, sValMethod)

        Next

    End Sub

    ''' <summary>
    ''' Fill the combo boxes with data
    ''' </summary>
    Private Sub FillComboBoxes()

        Dim i As Integer

        ' Cleared first so that calling Init again does not duplicate the entries.
        Me.cmbFormatters.Items.Clear()
        Me.cmbValMethods.Items.Clear()

        ' The none entry is always item 0 and is selected by default; the project items follow it.
        Me.cmbFormatters.Items.Add(My.Resources.ctlGeneralGroupLocGeneral_lng._none_, My.Resources.ctlGeneralGroupLocGeneral_lng._none_)
        Me.cmbValMethods.Items.Add(My.Resources.ctlGeneralGroupLocGeneral_lng._none_, My.Resources.ctlGeneralGroupLocGeneral_lng._none_)

        cmbFormatters.SelectedIndex = 0
        cmbValMethods.SelectedIndex = 0

        'formatters
        For i = 0 To m_oProject.FieldFormatters.Count - 1
            Me.cmbFormatters.Items.Add(CType(m_oProject.FieldFormatters.ItemByIndex(i), CscFieldFormatter).Name)
        Next

        'validation methods
        For i = 0 To m_oProject.ValidationMethods.Count - 1
            ' Only single-field validation methods are offered.
            If CType(m_oProject.ValidationMethods.Item(i), CscValidationMethod).IsSingleFieldMethod Then
                Me.cmbValMethods.Items.Add(m_oProject.ValidationMethods.ItemByIndex(i).Name)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Add a new subfield to the grid
    ''' </summary>
    ''' <param name="sSubFieldName">the name of the new subfield</param>
    ''' <param name="sFormatter">the formatter associated with the subfield</param>
    ''' <param name="sValMethod">the validation method associated with the subfield</param>
    Private Sub AddSubFieldToGrid(ByVal sSubFieldName As String, _
                                          Optional ByVal sFormatter As String = "", _
                                          Optional ByVal sValMethod As String = "")

        ' One string per grid column: subfield name, formatter and validation method. The upper
        ' bound is 2, so there are three elements.
        Dim arrCellData(2) As String

        ' Empty arguments become the none entry, so every cell shows an item from its drop-down
        ' list.
        If sFormatter = "" Then
            sFormatter = My.Resources.ctlGeneralGroupLocGeneral_lng._none_
        End If

        If sValMethod = "" Then
            sValMethod = My.Resources.ctlGeneralGroupLocGeneral_lng._none_
        End If

        arrCellData(0) = sSubFieldName
        arrCellData(1) = sFormatter
        arrCellData(2) = sValMethod

        ' Adding to the dsSubFields data source creates the grid row. The new row is last, so its
        ' index is Rows.Count - 1.
        Me.dsSubFields.Rows.Add(arrCellData)
        Dim iRowIndex As Integer = Me.dsSubFields.Rows.Count - 1

        ' Makes the new row and its name cell active, then leaves edit mode.
        Me.ugSubFieldGrid.Rows(iRowIndex).Activate()
        Me.ugSubFieldGrid.Rows(iRowIndex).Cells(0).Activate()
        Me.ugSubFieldGrid.PerformAction(UltraGridAction.ExitEditMode)

    End Sub

    ''' <summary>
    ''' The generated name is added to the locator first and then to the grid, which keeps the two
    ''' aligned. Only Modified is raised, not UpdateLocatorDefinition.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click

        Dim sNewSubFieldName As String
        sNewSubFieldName = GetUniqueSubFieldName()
        m_oGeneralGroupLoc.AddSubField(sNewSubFieldName)
        AddSubFieldToGrid(sNewSubFieldName, My.Resources.ctlGeneralGroupLocGeneral_lng._none_, _
                                            My.Resources.ctlGeneralGroupLocGeneral_lng._none_)
        setButtonState()
        checkTypeAndSubTypes()
        RaiseEventModified()

    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        ' The handler stops when nothing is selected or when every row is selected, so at least
        ' one subfield always remains.
        If ugSubFieldGrid.Selected.Rows.Count = 0 Then
            'nothing selected
            Exit Sub
        ElseIf ugSubFieldGrid.Selected.Rows.Count = ugSubFieldGrid.Rows.Count Then
            'all rows have been selected - you can't delete them all
            MsgBox(My.Resources.ctlGeneralGroupLocGeneral_lng.CannotDeleteAllRows, MsgBoxStyle.OkOnly, AppTitle)
            Return
        End If

        ' After sorting, the selected rows are in index order. Deleting from the last to the first
        ' then keeps the lower indexes valid in both the locator and the grid.
        Me.ugSubFieldGrid.Selected.Rows.Sort()

        ' This is the topmost selected row, read after sorting. The row above it is not deleted and
        ' is reselected after the delete.
        Dim iIndex As Integer = ugSubFieldGrid.Selected.Rows(0).Index

        For i As Integer = ugSubFieldGrid.Selected.Rows.Count - 1 To 0 Step -1
            ' The name is read before deletion so it can be passed to SubfieldDeleted. The grid
            ' row index is used as the subfield index.
            Dim sSubFieldName As String = m_oGeneralGroupLoc.SubFieldName(ugSubFieldGrid.Selected.Rows(i).Index)
            m_oGeneralGroupLoc.DeleteSubFieldByIndex(ugSubFieldGrid.Selected.Rows(i).Index)
            RaiseEvent SubfieldDeleted(sSubFieldName)
            ' Delete(False) removes the row without the grid's confirmation prompt.
            ugSubFieldGrid.Selected.Rows(i).Delete(False)
        Next
        ugSubFieldGrid.Selected.Rows.Clear()

        ' For example, deleting selected rows 2 and 3 out of 5 selects row 1, and deleting row 0
        ' selects the new row 0.
        If iIndex > 0 Then
            Me.ugSubFieldGrid.Rows(iIndex - 1).Selected = True
        ElseIf iIndex = 0 Then
            Me.ugSubFieldGrid.Rows(0).Selected = True
        End If
        setButtonState()
        checkTypeAndSubTypes()
        RaiseEventModified()
        RaiseEcentUpdateLocatorDefinition()
    End Sub

    Private Sub RaiseEcentUpdateLocatorDefinition()
        RaiseEvent UpdateLocatorDefinition()
    End Sub

    ''' <summary>
    ''' Appends 0, 1, 2 and so on to the NewField resource text and returns the first name the
    ''' locator does not have yet. If the names ending in 0 and 1 exist, the one ending in 2 is
    ''' returned.
    ''' </summary>
    Private Function GetUniqueSubFieldName() As String
        Dim sName As String
        Dim i As Integer = 0

        Do
            sName = My.Resources.ctlGeneralGroupLocGeneral_lng.NewField & i
            i += 1
        Loop While m_oGeneralGroupLoc.SubFieldNameExists(sName)

        Return sName

    End Function

    ''' <summary>
    ''' No selection disables all three buttons. A single selection in a one-row grid also disables
    ''' them all, because the last subfield can be neither deleted nor moved. Any other single
    ''' selection enables Delete and disables Move Up on the first row and Move Down on the last
    ''' row, judged by ActiveRow. A multiple selection enables only Delete.
    ''' </summary>
    Private Sub setButtonState()

        If ugSubFieldGrid.Selected.Rows.Count = 0 Then
            'nix gewählt   
            btnMoveUp.Enabled = False
            btnMoveDown.Enabled = False
            btnDelete.Enabled = False
        ElseIf ugSubFieldGrid.Selected.Rows.Count = 1 Then
            'irgendwo gewählt   
            If Me.ugSubFieldGrid.Rows.Count = 1 Then
                'only one row
                btnMoveUp.Enabled = False
                btnMoveDown.Enabled = False
                btnDelete.Enabled = False
                Exit Sub
            Else
                btnDelete.Enabled = True
            End If


            If ugSubFieldGrid.ActiveRow.Index = 0 Then
                'erste Reihe gewählt
                btnMoveUp.Enabled = False
            Else
                btnMoveUp.Enabled = True
            End If

            If ugSubFieldGrid.ActiveRow.Index = ugSubFieldGrid.Rows.Count - 1 Then
                'letzte Reihe gewählt
                btnMoveDown.Enabled = False
            Else
                btnMoveDown.Enabled = True
            End If
        Else
            btnMoveUp.Enabled = False
            btnMoveDown.Enabled = False
            btnDelete.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Looks for another locator of the class whose method has the same subtype name. The first
    ''' match puts an error naming that locator on ugSubFieldParent and returns False. With no
    ''' match, the error is cleared and True is returned. Each caller in this class ignores the
    ''' result.
    ''' </summary>
    Private Function checkTypeAndSubTypes() As Boolean
        Dim iCounter As Integer = 0
        Dim sLocatorName As String = m_oGeneralGroupLoc.Name()
        Dim locCheck As CscLocatorDef
        Dim locMeth As ICscExtractionMethod
        Dim sSubtypeName As String

        sSubtypeName = m_oGeneralGroupLoc.GetSubTypeName

        ' Loop through the locators and see if any are of the same type/subtype
        For iCounter = 0 To m_oClass.Locators.Count - 1

            locCheck = m_oClass.Locators.Item(iCounter)
            locMeth = m_oClass.Locators.Item(iCounter).LocatorMethod
            If Not locMeth Is Nothing And Not m_oLocatorDef Is Nothing Then
                ' Comparing the definition's Index with the loop position skips the locator being
                ' edited.
                If locMeth.GetSubTypeName = sSubtypeName And m_oLocatorDef.Index <> iCounter Then
                    Me.ErrorProvider2.SetIconAlignment(Me.ugSubFieldParent, ErrorIconAlignment.BottomRight)
                    Me.ErrorProvider2.SetError(Me.ugSubFieldParent, (String.Format(My.Resources.ctlGeneralGroupLocGeneral_lng.LocatorTypeConflict, locCheck.Name)))

                    checkTypeAndSubTypes = False
                    Exit Function
                End If

            End If

        Next

        Me.ErrorProvider2.SetError(Me.ugSubFieldParent, String.Empty)
        checkTypeAndSubTypes = True

    End Function


    ''' <summary>
    ''' Swaps the active row's three cell values with those of the row above and moves the matching
    ''' subfield in the locator. Any exception, such as having no active row, is shown in a message
    ''' box, and the button update, conflict check and events still run afterwards.
    ''' </summary>
    Private Sub btnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveUp.Click


        Try
            Dim iIndex As Integer = ugSubFieldGrid.ActiveRow.Index


            ' The values are saved before they are overwritten. For an active row 3, row 3 takes
            ' row 2's values, row 2 takes the saved ones, and row 2 becomes selected and active.
            Dim sSubFieldName As String = Me.ugSubFieldGrid.Rows(iIndex).Cells(0).Value.ToString()
            Dim sFormatter As String = Me.ugSubFieldGrid.Rows(iIndex).Cells(1).Value.ToString()
            Dim sValMeth As String = Me.ugSubFieldGrid.Rows(iIndex).Cells(2).Value.ToString()

            ' The locator move uses the same two indexes as the grid swap, so the alignment is
            ' kept.
            m_oGeneralGroupLoc.MoveSubField(iIndex, iIndex - 1)

            'current row is being moved up
            Me.ugSubFieldGrid.Rows(iIndex).Cells(0).Value = Me.ugSubFieldGrid.Rows(iIndex - 1).Cells(0).Value.ToString()
            Me.ugSubFieldGrid.Rows(iIndex).Cells(1).Value = Me.ugSubFieldGrid.Rows(iIndex - 1).Cells(1).Value.ToString()
            Me.ugSubFieldGrid.Rows(iIndex).Cells(2).Value = Me.ugSubFieldGrid.Rows(iIndex - 1).Cells(2).Value.ToString()

            'selected row is being moved up
            Me.ugSubFieldGrid.Rows(iIndex - 1).Cells(0).Value = sSubFieldName
            Me.ugSubFieldGrid.Rows(iIndex - 1).Cells(1).Value = sFormatter
            Me.ugSubFieldGrid.Rows(iIndex - 1).Cells(2).Value = sValMeth

            Me.ugSubFieldGrid.Rows(iIndex - 1).Selected = True
            Me.ugSubFieldGrid.Rows(iIndex - 1).Activate()
            ' Deselecting the old position leaves one selected row, so setButtonState treats it as
            ' a single selection.
            Me.ugSubFieldGrid.Rows(iIndex).Selected = False

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, AppTitle)
        End Try

        setButtonState()
        checkTypeAndSubTypes()
        RaiseEventModified()
        RaiseEcentUpdateLocatorDefinition()

    End Sub

    ''' <summary>
    ''' Mirrors btnMoveUp_Click with the row below. For an active row 1, the values of rows 1 and 2
    ''' are swapped and row 2 becomes selected and active.
    ''' </summary>
    Private Sub btnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveDown.Click

        Try
            Dim iIndex As Integer = ugSubFieldGrid.ActiveRow.Index

            Dim sSubFieldName As String = Me.ugSubFieldGrid.Rows(iIndex).Cells(0).Value.ToString()
            Dim sFormatter As String = Me.ugSubFieldGrid.Rows(iIndex).Cells(1).Value.ToString()
            Dim sValMeth As String = Me.ugSubFieldGrid.Rows(iIndex).Cells(2).Value.ToString()

            ' Moves the subfield in the locator to match the grid swap below.
            m_oGeneralGroupLoc.MoveSubField(iIndex, iIndex + 1)

            'current row is being moved down
            Me.ugSubFieldGrid.Rows(iIndex).Cells(0).Value = Me.ugSubFieldGrid.Rows(iIndex + 1).Cells(0).Value.ToString()
            Me.ugSubFieldGrid.Rows(iIndex).Cells(1).Value = Me.ugSubFieldGrid.Rows(iIndex + 1).Cells(1).Value.ToString()
            Me.ugSubFieldGrid.Rows(iIndex).Cells(2).Value = Me.ugSubFieldGrid.Rows(iIndex + 1).Cells(2).Value.ToString()

            'selected row is being moved down
            Me.ugSubFieldGrid.Rows(iIndex + 1).Cells(0).Value = sSubFieldName
            Me.ugSubFieldGrid.Rows(iIndex + 1).Cells(1).Value = sFormatter
            Me.ugSubFieldGrid.Rows(iIndex + 1).Cells(2).Value = sValMeth

            Me.ugSubFieldGrid.Rows(iIndex + 1).Selected = True
            Me.ugSubFieldGrid.Rows(iIndex + 1).Activate()


            Me.ugSubFieldGrid.Rows(iIndex).Selected = False

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, AppTitle)
        End Try

        setButtonState()
        checkTypeAndSubTypes()
        RaiseEventModified()
        RaiseEcentUpdateLocatorDefinition()

    End Sub


    ''' <summary>
    ''' UserPaint together with a transparent BackColor lets the parent's background show through
    ''' the control.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = Color.Transparent
    End Sub

    ''' <summary>
    ''' Runs when the drop-down in the formatter column (1) or the validation column (2) closes.
    ''' Only a changed choice is written. A choice that is not a project item is stored as an empty
    ''' name, and the cell is reset to the none entry. Modified is raised only when something
    ''' changed.
    ''' </summary>
    Private Sub ugSubFieldGrid_AfterCellListCloseUp(ByVal sender As Object, ByVal e As CellEventArgs) Handles ugSubFieldGrid.AfterCellListCloseUp
        ' The choice is taken from the active cell's Text, while the row comes from the event's
        ' cell.
        Dim sValue As String = Me.ugSubFieldGrid.ActiveCell.Text
        Dim iRow As Integer = e.Cell.Row.Index
        Dim iColumn As Integer = e.Cell.Column.Index

        If iColumn = 1 Then
            If m_oGeneralGroupLoc.FormatterName(iRow) <> sValue Then
                If m_oProject.FieldFormatters.ItemExists(sValue) Then
                    m_oGeneralGroupLoc.FormatterName(iRow) = sValue
                Else
                    m_oGeneralGroupLoc.FormatterName(iRow) = ""
                    e.Cell.Value = My.Resources.ctlGeneralGroupLocGeneral_lng._none_
                End If
                RaiseEventModified()
            End If
        ElseIf iColumn = 2 Then
            If m_oGeneralGroupLoc.ValidationMethodName(iRow) <> sValue Then
                If m_oProject.ValidationMethods.ItemExists(sValue) Then
                    m_oGeneralGroupLoc.ValidationMethodName(iRow) = sValue
                Else
                    m_oGeneralGroupLoc.ValidationMethodName(iRow) = ""
                    e.Cell.Value = My.Resources.ctlGeneralGroupLocGeneral_lng._none_
                End If
                RaiseEventModified()
            End If
        End If
    End Sub

    ''' <summary>
    ''' When the selection changes but no row is active, the first selected row is activated, so
    ''' setButtonState can read ActiveRow.Index.
    ''' </summary>
    Private Sub ugSubFieldGrid_AfterSelectChange(ByVal sender As Object, ByVal e As AfterSelectChangeEventArgs) Handles ugSubFieldGrid.AfterSelectChange
        If Me.ugSubFieldGrid.ActiveRow Is Nothing And _
            ugSubFieldGrid.Selected.Rows.Count > 0 Then
            ugSubFieldGrid.Selected.Rows(0).Activate()
        End If

        setButtonState()
    End Sub

    ''' <summary>
    ''' Columns 1 and 2 use the combos as drop-down lists, so only the listed entries can be chosen,
    ''' and their buttons show once the cell is active.
    ''' </summary>
    Private Sub SubFieldGrid_InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs) Handles ugSubFieldGrid.InitializeLayout
        e.Layout.Bands(0).Columns(0).Header.Caption = My.Resources.ctlGeneralGroupLocGeneral_lng.Subfield
        e.Layout.Bands(0).Columns(1).Header.Caption = My.Resources.ctlGeneralGroupLocGeneral_lng.Formatter
        e.Layout.Bands(0).Columns(2).Header.Caption = My.Resources.ctlGeneralGroupLocGeneral_lng.ValidationMethod

        e.Layout.Bands(0).Columns(1).EditorComponent = Me.cmbFormatters
        e.Layout.Bands(0).Columns(1).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        e.Layout.Bands(0).Columns(1).ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        e.Layout.Bands(0).Columns(2).EditorComponent = Me.cmbValMethods
        e.Layout.Bands(0).Columns(2).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        e.Layout.Bands(0).Columns(2).ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
    End Sub

    ''' <summary>
    ''' Handles CellChange, so a name in column 0 is renamed on every keystroke. Unchanged or empty
    ''' text is ignored. The cell's Value holds the current name; after the locator accepts the
    ''' rename, Value is set to the new text, so the next keystroke compares against it. Typing X
    ''' after a name such as Field renames Field to FieldX. If the locator throws, the message is
    ''' shown and Value keeps the old name.
    ''' </summary>
    Private Sub ugSubFieldGrid_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ugSubFieldGrid.CellChange
        'Bug# 63485
        If ugSubFieldGrid.ActiveCell.Column.Index = 0 Then
            If CStr(ugSubFieldGrid.ActiveCell.Value) = ugSubFieldGrid.ActiveCell.Text Then Return
            If ugSubFieldGrid.ActiveCell.Text.Length = 0 Then Return
            Try
                Dim strOriginalName As String = CStr(ugSubFieldGrid.ActiveCell.Value)
                m_oGeneralGroupLoc.RenameSubField(ugSubFieldGrid.ActiveCell.Value, ugSubFieldGrid.ActiveCell.Text)
                ugSubFieldGrid.ActiveCell.Value = ugSubFieldGrid.ActiveCell.Text
                checkTypeAndSubTypes()
                RaiseEvent SubfieldChanged(strOriginalName, ugSubFieldGrid.ActiveCell.Text)
                RaiseEventModified()
                RaiseEcentUpdateLocatorDefinition()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.OkOnly, AppTitle)
            End Try
        End If
    End Sub


    ''' <summary>
    ''' When editing is cancelled, the handler runs the grid action and reselects the active row.
    ''' Otherwise, a changed, non-empty name in column 0 is renamed in the locator. If the rename
    ''' throws, a warning is shown and e.Cancel keeps the cell in edit mode.
    ''' </summary>
    Private Sub SubFieldGrid_BeforeExitEditMode(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeExitEditModeEventArgs) Handles ugSubFieldGrid.BeforeExitEditMode
        ''Bug #67960
        If e.CancellingEditOperation Then
            ugSubFieldGrid.PerformAction(CType(44, UltraGridAction))
            If Not ugSubFieldGrid.ActiveRow Is Nothing Then
                ugSubFieldGrid.ActiveRow.Selected = True
            End If
            Return
        End If

        'If the text in the cell is different from the saved data, and the user 
        'actually entered something in the cell, and the current cell is in column 0,
        'then rename the subfield
        If CStr(ugSubFieldGrid.ActiveCell.Value) <> _
           ugSubFieldGrid.ActiveCell.Text And _
           Len(ugSubFieldGrid.ActiveCell.Text) > 0 AndAlso _
           ugSubFieldGrid.ActiveCell.Column.Index = 0 Then

            If CStr(ugSubFieldGrid.ActiveCell.Value) = ugSubFieldGrid.ActiveCell.Text Then
                ugSubFieldGrid.ActiveRow.Selected = True
                Exit Sub
            End If

            Try
                m_oGeneralGroupLoc.RenameSubField(ugSubFieldGrid.ActiveCell.Value, ugSubFieldGrid.ActiveCell.Text)

                'Bug #66013: Mark the document as dirty
                RaiseEventModified()
                RaiseEcentUpdateLocatorDefinition()
                ugSubFieldGrid.ActiveRow.Selected = True
            Catch ex As Exception
                MessageBox.Show(ex.Message, Galtarix.Shared.modMain.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                e.Cancel = True
            End Try

        End If
    End Sub

    ''' <summary>
    ''' The trackbar's 0 to 100 range maps to MinConfidence as Value / 100, so 42 gives 0.42.
    ''' </summary>
    Private Sub tbMinConf_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbMinConf.Scroll
        txtMinConf.Text = tbMinConf.Value.ToString
        m_oGeneralGroupLoc.MinConfidence = (tbMinConf.Value / 100.0#)
        RaiseEventModified()
    End Sub

    ''' <summary>
    ''' Parses the text as a percentage. Text that does not parse, or values outside 0 to 100, show
    ''' the InvalidConfidence error and leave MinConfidence unchanged. While initializing, the
    ''' handler only clears the error.
    ''' </summary>
    Private Sub txtMinConf_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinConf.ValueChanged
        If Not m_bInitializing Then
            Try
                Dim fConf As Double
                Dim bOk As Boolean = True

                fConf = Convert.ToDouble(txtMinConf.Text)

                If fConf < 0.0# Or fConf > 100.0# Then
                    bOk = False
                    ErrorProvider1.SetError(Me.txtMinConf, My.Resources.ctlGeneralGroupLocGeneral_lng.InvalidConfidence)
                End If

                If bOk Then
                    ' Convert.ToInt32 rounds to the nearest whole number, with halves going to the
                    ' even one. The trackbar value then sets the fraction, so 42.7 stores 0.43 and
                    ' 42.5 stores 0.42.
                    tbMinConf.Value = Convert.ToInt32(fConf)
                    m_oGeneralGroupLoc.MinConfidence = (tbMinConf.Value / 100.0#)
                    ErrorProvider1.SetError(Me.txtMinConf, "")
                    RaiseEvent Modified()
                End If
            Catch ex As Exception
                ErrorProvider1.SetError(Me.txtMinConf, My.Resources.ctlGeneralGroupLocGeneral_lng.InvalidConfidence)
            End Try
        Else
            ErrorProvider1.SetError(Me.txtMinConf, "")
        End If

    End Sub

    ''' <summary>
    ''' Pressing Delete while rows are selected runs the same path as the Delete button. Setting
    ''' Handled keeps the grid from handling the key itself.
    ''' </summary>
    Private Sub gridSubfields_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles ugSubFieldGrid.KeyDown
        'Bug #73724
        If ugSubFieldGrid.Selected.Rows.Count = 0 Then
            'nothing selected
            Exit Sub
        End If

        If e.KeyCode = Keys.Delete Then
            e.Handled = True
            btnDelete_Click(Nothing, New EventArgs)
        End If

    End Sub

End Class
