' Handles the toolbars and the two grids of the class design pane, editing the Fields and Locators
' collections of m_oClass. Toolbar clicks and grid events go to small routines that change the
' class, then either rebuild both grids through FillGrids or rewrite single cells of udsFields,
' and finally raise Changed. The routines that act on existing items take a grid row index as the
' index of the same item in the class collection. Inherited items, flagged Derived, are skipped by
' the editing routines. Load localizes the captions and collapses the two info panels.
Option Strict Off
Option Explicit On

Imports Galtarix.Cascade.Project
Imports Galtarix.Shared
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars

''' <summary>
''' The handlers of the field and locator grids and of their toolbars, in the form ctlFolderFieldDef gives its own:
''' fields and locators are added, removed, renamed, moved and assigned in the class, and Changed is raised.
''' </summary>
Partial Public Class ctlFieldDef

    ''' <summary>
    ''' Tools are looked up by key strings that match the keys tested in utmFieldDefs_ToolClick and
    ''' utmLocators_ToolClick; only the visible caption is localized, so the Select Case keys hold
    ''' in any language.
    ''' </summary>
    Private Sub ctlFieldDef_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        utmFieldDefs.Tools("Add field").SharedProps.Caption = ctlFieldDef_lng.TOOL_AddField
        utmFieldDefs.Tools("Remove field").SharedProps.Caption = ctlFieldDef_lng.TOOL_DeleteField
        utmFieldDefs.Tools("Rename field").SharedProps.Caption = ctlFieldDef_lng.TOOL_RenameField
        utmFieldDefs.Tools("FieldProperties").SharedProps.Caption = ctlFieldDef_lng.TOOL_FieldProperties
        utmFieldDefs.Tools("FieldInfo").SharedProps.Caption = ctlFieldDef_lng.TOOL_FieldInfo
        utmFieldDefs.Tools("PopupFieldType").SharedProps.Caption = ctlFieldDef_lng.TOOL_FieldType
        utmFieldDefs.Tools("Simple field").SharedProps.Caption = ctlFieldDef_lng.TOOL_SimpleField
        utmFieldDefs.Tools("Group field").SharedProps.Caption = ctlFieldDef_lng.TOOL_GroupField
        utmFieldDefs.Tools("Table field").SharedProps.Caption = ctlFieldDef_lng.TOOL_TableField
        utmFieldDefs.Tools("Move Field up").SharedProps.Caption = ctlFieldDef_lng.TOOL_MoveFieldUp
        utmFieldDefs.Tools("Move Field down").SharedProps.Caption = ctlFieldDef_lng.TOOL_MoveFieldDown
        utmLocators.Tools("Add Locator ...").SharedProps.Caption = ctlFieldDef_lng.TOOL_AddLocator
        utmLocators.Tools("Remove Locator ...").SharedProps.Caption = ctlFieldDef_lng.TOOL_RemoveLocator
        utmLocators.Tools("Rename Locator ...").SharedProps.Caption = ctlFieldDef_lng.TOOL_RenameLocator
        utmLocators.Tools("LocatorProperties").SharedProps.Caption = ctlFieldDef_lng.TOOL_LocatorProperties
        utmLocators.Tools("Copy Locator").SharedProps.Caption = ctlFieldDef_lng.TOOL_CopyLocator
        utmLocators.Tools("Export Locator").SharedProps.Caption = ctlFieldDef_lng.TOOL_ExportLocator
        utmLocators.Tools("Import New Locator").SharedProps.Caption = ctlFieldDef_lng.TOOL_ImportNewLocator
        utmLocators.Tools("Import Locator").SharedProps.Caption = ctlFieldDef_lng.TOOL_ImportLocator
        utmLocators.Tools("Move Locator Up").SharedProps.Caption = ctlFieldDef_lng.TOOL_MoveLocatorUp
        utmLocators.Tools("Move Locator Down").SharedProps.Caption = ctlFieldDef_lng.TOOL_MoveLocatorDown
        utmLocators.Tools("LocatorInfo").SharedProps.Caption = ctlFieldDef_lng.TOOL_LocatorInfo
        utmLocators.Tools("Assign Locator").SharedProps.Caption = ctlFieldDef_lng.TOOL_AssignLocator

        ' Both info panels start collapsed; the FieldInfo and LocatorInfo state buttons later set
        ' them to 18 or 0 pixels.
        panelFieldInfo.Height = 0
        PanelLocatorInfo.Height = 0
        lblHeader.Text = " " & ctlFieldDef_lng.FieldDesign
        ResetColumnHeaders()
    End Sub

    Private Sub lblHeader_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblHeader.Click

    End Sub

    ''' <summary>
    ''' Cancelling the event keeps the toolbar's list dropdown from opening, on this toolbar and on
    ''' the locator toolbar below.
    ''' </summary>
    Private Sub utmFieldDefs_BeforeToolbarListDropdown(ByVal sender As Object, ByVal e As BeforeToolbarListDropdownEventArgs) Handles utmFieldDefs.BeforeToolbarListDropdown
        e.Cancel = True
    End Sub

    Private Sub utmLocators_BeforeToolbarListDropdown(ByVal sender As Object, ByVal e As BeforeToolbarListDropdownEventArgs) Handles utmLocators.BeforeToolbarListDropdown
        e.Cancel = True
    End Sub

#Region "Field grid"

    Private Sub FieldGrid_InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs) Handles FieldGrid.InitializeLayout
        ' Column positions are fixed: 0 name, 1 definition class, 2 locator;
        ' FieldGrid_AfterCellListCloseUp, FieldGrid_BeforeExitEditMode and the column visibility
        ' tools rely on these indexes.
        e.Layout.Bands(0).Columns(0).Header.Caption = ctlFieldDef_lng.Field
        e.Layout.Bands(0).Columns(1).Header.Caption = ctlFieldDef_lng.DefinitionClass
        e.Layout.Bands(0).Columns(2).Header.Caption = ctlFieldDef_lng.Locator
        ' The definition class is shown only; the locator is chosen from the class's locators.
        e.Layout.Bands(0).Columns(1).CellActivation = Activation.Disabled
        e.Layout.Bands(0).Columns(2).Style = ColumnStyle.DropDownList
    End Sub

    Private Sub FieldGrid_AfterCellActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles FieldGrid.AfterCellActivate
        ' Selecting the row of a clicked cell puts it in Selected.Rows, which DeleteField,
        ' DisplayFieldPropDialog and AssignLocator read before they fall back to ActiveRow.
        FieldGrid.ActiveCell.Row.Selected = True
    End Sub

    Private Sub FieldGrid_AfterSelectChange(ByVal sender As Object, ByVal e As AfterSelectChangeEventArgs) Handles FieldGrid.AfterSelectChange
        ' With no active row or no class, the tool states are left as they were.
        If FieldGrid.ActiveRow Is Nothing OrElse m_oClass Is Nothing Then Exit Sub
        ' Example: three selected rows give bAny True and bOne False, so Remove and Properties are
        ' enabled and Rename is not.
        Dim bAny As Boolean = FieldGrid.Selected.Rows.Count > 0
        Dim bOne As Boolean = FieldGrid.Selected.Rows.Count = 1
        ' Inherited fields are changed in the class that defines them.
        If m_oClass.Fields.Item(FieldGrid.ActiveRow.Index).Derived Then
            ' Only the active row is checked, so a selection whose active row is inherited
            ' disables all three tools.
            bAny = False
            bOne = False
        End If
        utmFieldDefs.Tools("Remove field").SharedProps.Enabled = bAny
        utmFieldDefs.Tools("Rename field").SharedProps.Enabled = bOne
        utmFieldDefs.Tools("FieldProperties").SharedProps.Enabled = bAny
        ' The info label shows the active field's Locator as stored, which may be empty.
        lblFieldInfo.Text = m_oClass.Fields.Item(FieldGrid.ActiveRow.Index).Locator
    End Sub

    ''' <summary>A locator chosen in the locator cell is assigned to the field.</summary>
    Private Sub FieldGrid_AfterCellListCloseUp(ByVal sender As Object, ByVal e As CellEventArgs) Handles FieldGrid.AfterCellListCloseUp
        ' The open flag is cleared on every close-up, whatever the column, before any early exit.
        m_bFieldCellListIsOpen = False
        ' Only the locator column (index 2) carries a list whose choice changes the model.
        If e.Cell.Column.Index <> 2 Then Exit Sub
        Dim oField As CscFieldDef = m_oClass.Fields.Item(e.Cell.Row.Index)
        ' An unchanged entry (the cell text equals the field's LocatorText) changes nothing and
        ' raises no Changed.
        If LocatorText(oField) = e.Cell.Text Then Exit Sub
        ' "Locator.SubField" is split at the first dot, as CheckFieldsAfterSubFieldRename reads it; a plain locator takes no subfield.
        Dim nIndex As Integer = e.Cell.Text.IndexOf(".")
        ' Example: "Totals.Amount" has its dot at 6, giving Locator "Totals" and LocatorSubField
        ' "Amount"; "Totals" gives -1, so Locator "Totals" and an empty subfield.
        oField.Locator = If(nIndex = -1, e.Cell.Text, e.Cell.Text.Substring(0, nIndex))
        oField.LocatorSubField = If(nIndex = -1, "", e.Cell.Text.Substring(nIndex + 1))
        ' The chosen text is committed as the cell value so the grid keeps the entry now held by
        ' the field.
        e.Cell.Value = e.Cell.Text
        RaiseEvent Changed()
    End Sub

    ''' <summary>Name editing complete: the field is renamed in the class; a name the class refuses keeps the cell in edit mode.</summary>
    Private Sub FieldGrid_BeforeExitEditMode(ByVal sender As Object, ByVal e As BeforeExitEditModeEventArgs) Handles FieldGrid.BeforeExitEditMode
        ' A cancelled edit keeps the old name; only the name column (index 0) is renamed here.
        If e.CancellingEditOperation OrElse FieldGrid.ActiveCell Is Nothing Then Exit Sub
        If FieldGrid.ActiveCell.Column.Index <> 0 Then Exit Sub
        ' Text holds what was typed and Value the name still committed in the cell, so they differ
        ' only while an edit is pending.
        Dim sNewName As String = FieldGrid.ActiveCell.Text
        Dim sOldName As String = CStr(FieldGrid.ActiveCell.Value)
        If sOldName = sNewName Then Exit Sub
        Try
            m_oClass.Fields.Rename(sOldName, sNewName)
            RaiseEvent Changed()
        Catch
            ' Err.Description carries the message of the exception Rename threw, shown as is.
            MessageBox.Show(Err.Description, m_IOEM.MsgBoxTitle)
            e.Cancel = True
        End Try
    End Sub

    ''' <summary>A double click on a field row opens the dialog of its locator.</summary>
    Private Sub FieldGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FieldGrid.DoubleClick
        If FieldGrid.ActiveRow Is Nothing Then Exit Sub
        ' Only a non-negative index from GetDoubleClickRowIndex opens the dialog; otherwise the
        ' double click does nothing.
        If GetDoubleClickRowIndex(sender) > -1 Then DisplayFieldLocatorDialog()
    End Sub

    Private Sub FieldGrid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FieldGrid.KeyPress
        GridKeyPress(FieldGrid, e)
    End Sub

    ''' <summary>Enter ends the editing of a name; a dot or a space is not taken in a name.</summary>
    Private Sub GridKeyPress(ByVal oGrid As UltraGrid, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Without an active cell the key passes to the grid untouched.
        If oGrid.ActiveCell Is Nothing Then Exit Sub
        If e.KeyChar = ChrW(Keys.Enter) Then
            ' Leaving edit mode through the grid action fires BeforeExitEditMode, where the rename
            ' is done.
            oGrid.PerformAction(UltraGridAction.ExitEditMode, False, False)
        ElseIf InStr(m_ForbiddenChars, e.KeyChar) > 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub DisplayFieldLocatorDialog()
        Dim sLocator As String = m_oClass.Fields.Item(FieldGrid.ActiveRow.Index).Locator
        ' An empty locator gives an information message and no dialog.
        If sLocator = "" Then
            MessageBox.Show(ctlFieldDef_lng.FieldHasNoLocator, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' A subfield is chosen as "Locator.Subfield"; the dialog is the locator's.
        If InStr(sLocator, ".") > 0 Then sLocator = Split(sLocator, ".")(0)
        DisplayLocatorDialog(sLocator)
    End Sub

    ''' <summary>
    ''' The options of the selected fields that the class defines itself (those of the active row where none is
    ''' selected), as ctlFolderFieldDef gives its own; a changed setting is the class's change.
    ''' </summary>
    Private Sub DisplayFieldPropDialog()
        If FieldGrid.ActiveRow Is Nothing Then Exit Sub
        ' A name being typed is taken first, so that the dialog shows the field under its new name.
        If FieldGrid.ActiveCell IsNot Nothing AndAlso FieldGrid.ActiveCell.IsInEditMode Then FieldGrid.PerformAction(UltraGridAction.ExitEditMode, False, False)
        Dim oFields As New List(Of CscFieldDef)
        ' Inherited fields are filtered out, so a selection of only inherited fields yields an
        ' empty array and DisplayFieldProperties returns False without a dialog.
        For Each oRow As UltraGridRow In FieldGrid.Selected.Rows
            If Not m_oClass.Fields.Item(oRow.Index).Derived Then oFields.Add(m_oClass.Fields.Item(oRow.Index))
        Next
        ' The active row stands in only when nothing is selected; an inherited active field still
        ' leaves the list empty.
        If FieldGrid.Selected.Rows.Count = 0 AndAlso Not m_oClass.Fields.Item(FieldGrid.ActiveRow.Index).Derived Then oFields.Add(m_oClass.Fields.Item(FieldGrid.ActiveRow.Index))
        ' Changed is raised only when the dialog reports a changed setting.
        If DisplayFieldProperties(oFields.ToArray(), ParentForm) Then RaiseEvent Changed()
    End Sub

    ''' <summary>
    ''' The field options dialog of fields of the class: a table field's own (with the project's table models), else
    ''' that of simple and group fields (one or more). Gives whether a setting changed; the rows are shown again then.
    ''' </summary>
    Public Function DisplayFieldProperties(ByVal oFields() As CscFieldDef, ByVal oOwner As IWin32Window) As Boolean
        ' m_FieldPropertiesOpen stops a second dialog from opening while one is shown; no class or
        ' an empty array returns False at once.
        If m_oClass Is Nothing OrElse oFields.Length = 0 OrElse m_FieldPropertiesOpen Then Return False
        Dim bChanged, bDefaultChanged, bTrainingPropsChanged As Boolean
        m_FieldPropertiesOpen = True
        Try
            ' A table field gets its own dialog only when it is the single field passed; among
            ' several fields it goes to the general dialog.
            If oFields.Length = 1 AndAlso oFields(0).FieldType = Galtarix.Cascade.XDoc.CscExtractionFieldType.CscFieldTypeTable Then
                ' Example: three table models dimension the array as (2), indexes 0 to 2; with
                ' none it is (-1), an empty array.
                Dim sModels(m_oProject.TableModels.Count - 1) As String
                For i As Integer = 0 To m_oProject.TableModels.Count - 1
                    sModels(i) = m_oProject.TableModels(i).Name
                Next
                Using oDialog As New Galtarix.ProjectExtension.dlgFieldOptionsTable
                    oDialog.Start(oOwner, oFields(0), m_oClass, sModels, oFields(0).Derived, m_oProject, bChanged)
                End Using
            Else
                Using oDialog As New Galtarix.ProjectExtension.dlgFieldOptions
                    oDialog.Start(oOwner, oFields, m_oClass, m_oProject, bChanged, bDefaultChanged, bTrainingPropsChanged)
                End Using
            End If
        Finally
            ' The open flag is cleared even when a dialog throws, so later calls are not blocked.
            m_FieldPropertiesOpen = False
        End Try
        If Not bChanged Then Return False
        ' The active index is kept before FillGrids rebuilds the rows; example: active row 4 is
        ' activated again when five rows remain, and with four rows none is activated.
        Dim nRow As Integer = If(FieldGrid.ActiveRow Is Nothing, -1, FieldGrid.ActiveRow.Index)
        FillGrids()
        If nRow >= 0 AndAlso nRow < FieldGrid.Rows.Count Then FieldGrid.Rows(nRow).Activate()
        Return True
    End Function

    ''' <summary>A new simple field with a name not yet in the class, put into name editing.</summary>
    Private Sub AddField()
        If m_oClass Is Nothing Then Exit Sub
        Dim sBase As String = ctlFieldDef_lng.FieldName
        RemoveForbiddenChars(sBase)
        Dim sName As String = sBase
        Dim i As Integer = 0
        ' The bare base name is tried first, then numbered ones; example: when the base and base1
        ' are taken, i runs to 2 and the name is base2.
        While m_oClass.Fields.ItemExistsRec(sName)
            i += 1
            sName = sBase & i.ToString()
        End While
        Try
            ' When AddByName throws, its message is shown and no row is added or put into editing.
            m_oClass.Fields.AddByName(sName, Galtarix.Cascade.XDoc.CscExtractionFieldType.CscFieldTypeSimpleField)
        Catch
            MessageBox.Show(Err.Description, m_IOEM.MsgBoxTitle)
            Exit Sub
        End Try
        FillGrids()
        ' The new field is taken as the last row after FillGrids; its name cell enters edit mode
        ' so the user can type over the generated name, and BeforeExitEditMode then renames it.
        Dim nRow As Integer = FieldGrid.Rows.Count - 1
        FieldGrid.Rows(nRow).Activate()
        FieldGrid.Rows(nRow).Cells(0).Activate()
        FieldGrid.PerformAction(UltraGridAction.EnterEditMode, False, False)
        RaiseEvent Changed()
    End Sub

    Private Sub DeleteField()
        If FieldGrid.ActiveRow Is Nothing Then Exit Sub
        If MessageBox.Show(ctlFieldDef_lng.DeleteSelectedField, m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        ' Names are collected first and removed afterwards, because removing inside the loop would
        ' shift the indexes of the rows still to be read.
        Dim oNames As New List(Of String)
        For Each oRow As UltraGridRow In FieldGrid.Selected.Rows
            If Not m_oClass.Fields.Item(oRow.Index).Derived Then oNames.Add(m_oClass.Fields.Item(oRow.Index).Name)
        Next
        If oNames.Count = 0 AndAlso Not m_oClass.Fields.Item(FieldGrid.ActiveRow.Index).Derived Then oNames.Add(m_oClass.Fields.Item(FieldGrid.ActiveRow.Index).Name)
        For Each sName As String In oNames
            m_oClass.Fields.RemoveByName(sName)
        Next
        FillGrids()
        RaiseEvent Changed()
    End Sub

    ''' <summary>The active field again, with the same name and locator, of another type (after a question: its settings go).</summary>
    Private Sub ChangeFieldType(ByVal eType As Galtarix.Cascade.XDoc.CscExtractionFieldType)
        If FieldGrid.ActiveRow Is Nothing Then Exit Sub
        Dim nIndex As Integer = FieldGrid.ActiveRow.Index
        Dim oField As CscFieldDef = m_oClass.Fields.Item(nIndex)
        ' Inherited fields and a type equal to the current one are left alone before any question
        ' is asked.
        If oField.Derived OrElse oField.FieldType = eType Then Exit Sub
        If MessageBox.Show(ctlFieldDef_lng.ChangeFieldType, m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        ' Only Name, Locator and LocatorSubField pass to the new definition; every other setting
        ' of the old field is dropped.
        Dim oNew As New CscFieldDef
        oNew.Name = oField.Name
        oNew.Locator = oField.Locator
        oNew.LocatorSubField = oField.LocatorSubField
        ' Removing and inserting at the same index keeps the field's place in the order while
        ' Insert gives it the new type.
        m_oClass.Fields.RemoveByIndex(nIndex)
        m_oClass.Fields.Insert(nIndex, oNew, eType)
        FillGrids()
        FieldGrid.Rows(nIndex).Activate()
        RaiseEvent Changed()
    End Sub

    Private Sub MoveField(ByVal nStep As Integer)
        If FieldGrid.ActiveRow Is Nothing Then Exit Sub
        Dim nIndex As Integer = FieldGrid.ActiveRow.Index
        ' Example: with 5 fields, row 4 moved by +1 gives 5, not below Count, so nothing moves;
        ' row 0 moved by -1 gives -1 and stops too.
        If nIndex + nStep < 0 OrElse nIndex + nStep >= m_oClass.Fields.Count Then Exit Sub
        m_oClass.Fields.Move(nIndex, nIndex + nStep)
        ' After refilling, the moved field's new row is activated so that repeated clicks keep
        ' moving the same field.
        FillGrids()
        FieldGrid.Rows(nIndex + nStep).Activate()
        RaiseEvent Changed()
    End Sub

    Private Sub utmFieldDefs_ToolClick(ByVal sender As Object, ByVal e As ToolClickEventArgs) Handles utmFieldDefs.ToolClick
        ' Exceptions from any tool routine end here: the cursor is reset to the default and the
        ' error dialog shows the exception.
        Try
            Select Case e.Tool.Key
                Case "Add field"
                    AddField()
                Case "Remove field"
                    DeleteField()
                Case "Rename field"
                    ' Exit Sub leaves the whole handler; without an active row there is nothing to
                    ' rename.
                    If FieldGrid.ActiveRow Is Nothing Then Exit Sub
                    FieldGrid.ActiveRow.Cells(0).Activate()
                    ' Edit mode on the name cell hands the rename to FieldGrid_BeforeExitEditMode.
                    FieldGrid.PerformAction(UltraGridAction.EnterEditMode, False, False)
                Case "FieldProperties"
                    DisplayFieldPropDialog()
                Case "FieldInfo"
                    ' The state button's Checked value shows the info panel at 18 pixels or
                    ' collapses it to 0.
                    panelFieldInfo.Height = If(CType(e.Tool, StateButtonTool).Checked, 18, 0)
                Case "Simple field"
                    ChangeFieldType(Galtarix.Cascade.XDoc.CscExtractionFieldType.CscFieldTypeSimpleField)
                Case "Group field"
                    ChangeFieldType(Galtarix.Cascade.XDoc.CscExtractionFieldType.CscFieldTypeFieldGroup)
                Case "Table field"
                    ChangeFieldType(Galtarix.Cascade.XDoc.CscExtractionFieldType.CscFieldTypeTable)
                Case "Move Field up"
                    MoveField(-1)
                Case "Move Field down"
                    MoveField(1)
                Case "Field Name", "Definition Class", "Locator"
                    ' The keys map by their position in this array to columns 0 to 2; example:
                    ' "Locator" has index 2 and shows or hides the locator column.
                    Dim nColumn As Integer = Array.IndexOf(New String() {"Field Name", "Definition Class", "Locator"}, e.Tool.Key)
                    FieldGrid.DisplayLayout.Bands(0).Columns(nColumn).Hidden = Not CType(e.Tool, StateButtonTool).Checked
            End Select
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            dlgErrorMessage.ShowErrorEx(ex, "", "", False)
        End Try
    End Sub

#End Region

#Region "Locator grid"

    Private Sub LocatorGrid_InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs) Handles LocatorGrid.InitializeLayout
        ' Locator columns: 0 name, 1 method list, 2 definition class and 3 the column the "Error"
        ' tool toggles; 2 and 3 cannot be activated.
        e.Layout.Bands(0).Columns(0).Header.Caption = ctlFieldDef_lng.LocatorName
        e.Layout.Bands(0).Columns(1).Header.Caption = ctlFieldDef_lng.LocatorMethod
        e.Layout.Bands(0).Columns(2).Header.Caption = ctlFieldDef_lng.DefinitionClass
        e.Layout.Bands(0).Columns(1).Style = ColumnStyle.DropDownList
        e.Layout.Bands(0).Columns(2).CellActivation = Activation.Disabled
        e.Layout.Bands(0).Columns(3).CellActivation = Activation.Disabled
    End Sub

    ''' <summary>A method chosen in the method cell is applied to the locator.</summary>
    Private Sub LocatorGrid_AfterCellListCloseUp(ByVal sender As Object, ByVal e As CellEventArgs) Handles LocatorGrid.AfterCellListCloseUp
        ' Only the method column (index 1) applies its choice; for other columns the open-list
        ' flag is cleared.
        If e.Cell.Column.Index <> 1 Then
            m_bLocatorCellListIsOpen = False
            Exit Sub
        End If
        LocatorChanged(e.Cell)
    End Sub

    ''' <summary>A method chosen in the method cell with the keyboard (its list closed) is applied as well.</summary>
    Private Sub LocatorGrid_CellChange(ByVal sender As Object, ByVal e As CellEventArgs) Handles LocatorGrid.CellChange
        ' While m_bLocatorCellListIsOpen is set, changes are left to AfterCellListCloseUp, so a
        ' method picked from the open list is applied once, at close-up.
        If e.Cell.Column.Index <> 1 OrElse m_bLocatorCellListIsOpen Then Exit Sub
        LocatorChanged(e.Cell)
    End Sub

    ''' <summary>Name editing complete: the locator is renamed in the class, and the fields that use it follow.</summary>
    Private Sub LocatorGrid_BeforeExitEditMode(ByVal sender As Object, ByVal e As BeforeExitEditModeEventArgs) Handles LocatorGrid.BeforeExitEditMode
        ' Same entry rules as the field grid: no cancelled edit, name column only, and nothing to
        ' do when the name is unchanged.
        If e.CancellingEditOperation OrElse LocatorGrid.ActiveCell Is Nothing Then Exit Sub
        If LocatorGrid.ActiveCell.Column.Index <> 0 Then Exit Sub
        Dim sNewName As String = LocatorGrid.ActiveCell.Text
        Dim sOldName As String = CStr(LocatorGrid.ActiveCell.Value)
        If sOldName = sNewName Then Exit Sub
        Try
            m_oClass.Locators.Rename(sOldName, sNewName)
            ' After Rename succeeds, fields on the old name take the new one, and row i of
            ' udsFields is rewritten for field i, so its rows must follow the order of
            ' m_oClass.Fields.
            For i As Integer = 0 To m_oClass.Fields.Count - 1
                Dim oField As CscFieldDef = m_oClass.Fields.Item(i)
                If oField.Locator = sOldName Then oField.Locator = sNewName
                udsFields.Rows(i).SetCellValue(2, LocatorText(oField))
            Next
            RaiseEvent Changed()
        Catch
            MessageBox.Show(Err.Description, m_IOEM.MsgBoxTitle)
            e.Cancel = True
        End Try
    End Sub

    Private Sub LocatorGrid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles LocatorGrid.KeyPress
        GridKeyPress(LocatorGrid, e)
    End Sub

    ''' <summary>A new locator without a method, with a name not yet in the class, put into name editing.</summary>
    Private Function AddLocator() As CscLocatorDef
        If m_oClass Is Nothing Then Return Nothing
        Dim sBase As String = ctlFieldDef_lng.LocatorName
        RemoveForbiddenChars(sBase)
        Dim sName As String = sBase
        Dim i As Integer = 0
        ' Names are checked with ItemExists on the class's locators; example: base, then base1,
        ' base2 and so on until one is free.
        While m_oClass.Locators.ItemExists(sName)
            i += 1
            sName = sBase & i.ToString()
        End While
        Dim oLoc As New CscLocatorDef
        oLoc.Name = sName
        Try
            m_oClass.Locators.Add(oLoc)
        Catch
            MessageBox.Show(Err.Description, m_IOEM.MsgBoxTitle)
            Return Nothing
        End Try
        FillGrids()
        Dim nRow As Integer = LocatorGrid.Rows.Count - 1
        LocatorGrid.Rows(nRow).Activate()
        LocatorGrid.Rows(nRow).Cells(0).Activate()
        LocatorGrid.PerformAction(UltraGridAction.EnterEditMode, False, False)
        RaiseEvent Changed()
        ' The result is looked up by name in the class; ImportLocator stops when Nothing comes
        ' back, as it does for no class or a failed Add.
        Return m_oClass.Locators.ItemByName(sName)
    End Function

    Private Sub DeleteLocator()
        If LocatorGrid.ActiveRow Is Nothing Then Exit Sub
        Dim nIndex As Integer = LocatorGrid.ActiveRow.Index
        ' An inherited locator is not removed, and no question is asked for it.
        If m_oClass.Locators.Item(nIndex).Derived Then Exit Sub
        Dim sClass As String = ""
        ' GetHasOverwrittenLocators picks the wording: when it returns True for this index, the
        ' stronger warning is shown.
        Dim sMessage As String = If(GetHasOverwrittenLocators(nIndex, sClass), ctlFieldDef_lng.DeleteSelectedLocatorOverwritten, ctlFieldDef_lng.DeleteSelectedLocator)
        If MessageBox.Show(sMessage, m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        ' The property dialog is hidden before the locator leaves the class.
        HideCurrentPropDlg()
        m_oClass.Locators.RemoveByIndex(nIndex)
        FillGrids()
        RaiseEvent Changed()
    End Sub

    Private Sub MoveLocator(ByVal nStep As Integer)
        If LocatorGrid.ActiveRow Is Nothing Then Exit Sub
        Dim nIndex As Integer = LocatorGrid.ActiveRow.Index
        ' Same bounds rule as MoveField, checked against the locator count.
        If nIndex + nStep < 0 OrElse nIndex + nStep >= m_oClass.Locators.Count Then Exit Sub
        m_oClass.Locators.Move(nIndex, nIndex + nStep)
        FillGrids()
        LocatorGrid.Rows(nIndex + nStep).Activate()
        RaiseEvent Changed()
    End Sub

    ''' <summary>Imports a locator method from a file into the locator (a new one for Import New Locator).</summary>
    Private Sub ImportLocator(ByVal bNew As Boolean)
        OpenFileDialog1.Filter = ctlFieldDef_lng.LocFilter
        OpenFileDialog1.Title = If(bNew, ctlFieldDef_lng.ImportNewLocator, ctlFieldDef_lng.ImportLocatorMethod)
        ' The file is chosen before the locator, so for a new locator a cancelled dialog adds
        ' nothing.
        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim oLoc As CscLocatorDef
        If bNew Then
            oLoc = AddLocator()
        ElseIf LocatorGrid.ActiveRow IsNot Nothing Then
            oLoc = m_oClass.Locators.Item(LocatorGrid.ActiveRow.Index)
        Else
            oLoc = Nothing
        End If
        ' No class, a failed add, or no active row when importing into an existing locator all end
        ' here with nothing imported.
        If oLoc Is Nothing Then Exit Sub
        HideCurrentPropDlg()
        ' The chosen path is split into file name and folder, the two arguments
        ' ImportLocatorMethod takes.
        oLoc.ImportLocatorMethod(IO.Path.GetFileName(OpenFileDialog1.FileName), IO.Path.GetDirectoryName(OpenFileDialog1.FileName))
        ' The locator's Index identifies the row UpdateLocator refreshes.
        UpdateLocator(oLoc.Index)
        RaiseEvent Changed()
    End Sub

    Private Sub ExportLocator()
        If LocatorGrid.ActiveRow Is Nothing Then Exit Sub
        Dim oLoc As CscLocatorDef = m_oClass.Locators.Item(LocatorGrid.ActiveRow.Index)
        ' A locator with no method has nothing to export, so a message is shown instead of the
        ' save dialog.
        If oLoc.LocatorMethod Is Nothing Then
            MessageBox.Show(ctlFieldDef_lng.CannotExport, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        SaveFileDialog1.Filter = ctlFieldDef_lng.LocFilter
        SaveFileDialog1.Title = ctlFieldDef_lng.ExportLocatorDefinition
        ' The locator's name is proposed as the file name.
        SaveFileDialog1.FileName = oLoc.Name
        If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        oLoc.ExportLocatorMethod(IO.Path.GetFileName(SaveFileDialog1.FileName), IO.Path.GetDirectoryName(SaveFileDialog1.FileName))
    End Sub

    ''' <summary>An inherited locator becomes the class's own: its definition is copied into it.</summary>
    Private Sub CopyLocator()
        If LocatorGrid.ActiveRow Is Nothing Then Exit Sub
        Dim oLoc As CscLocatorDef = m_oClass.Locators.Item(LocatorGrid.ActiveRow.Index)
        ' Only inherited locators are copied; a locator the class already defines is left as it
        ' is.
        If Not oLoc.Derived Then Exit Sub
        oLoc.Copy(oLoc.GetDefinition())
        UpdateLocator(oLoc.Index)
        RaiseEvent Changed()
    End Sub

    ''' <summary>The active locator is assigned to the selected fields.</summary>
    Private Sub AssignLocator()
        ' Both grids need an active row: the locator gives the name, and the field row is the
        ' fallback target.
        If LocatorGrid.ActiveRow Is Nothing OrElse FieldGrid.ActiveRow Is Nothing Then Exit Sub
        Dim sName As String = m_oClass.Locators.Item(LocatorGrid.ActiveRow.Index).Name
        Dim oRows As New List(Of Integer)
        For Each oRow As UltraGridRow In FieldGrid.Selected.Rows
            oRows.Add(oRow.Index)
        Next
        ' Without a selection only the active field is assigned.
        If oRows.Count = 0 Then oRows.Add(FieldGrid.ActiveRow.Index)
        For Each nRow As Integer In oRows
            m_oClass.Fields.Item(nRow).Locator = sName
            ' The subfield is cleared because the whole locator is assigned, and the cell shows
            ' the plain name.
            m_oClass.Fields.Item(nRow).LocatorSubField = ""
            ' Only the locator cells are rewritten; the grids are not refilled, so the active and
            ' selected rows stay.
            udsFields.Rows(nRow).SetCellValue(2, sName)
        Next
        RaiseEvent Changed()
    End Sub

    Private Sub utmLocators_ToolClick(ByVal sender As Object, ByVal e As ToolClickEventArgs) Handles utmLocators.ToolClick
        ' Same error handling as utmFieldDefs_ToolClick: the cursor is reset and the exception is
        ' shown.
        Try
            Select Case e.Tool.Key
                Case "Add Locator ..."
                    AddLocator()
                Case "Remove Locator ..."
                    DeleteLocator()
                Case "Rename Locator ..."
                    If LocatorGrid.ActiveRow Is Nothing Then Exit Sub
                    LocatorGrid.ActiveRow.Cells(0).Activate()
                    LocatorGrid.PerformAction(UltraGridAction.EnterEditMode, False, False)
                Case "LocatorProperties"
                    DisplayLocatorPropDialog()
                Case "Copy Locator"
                    CopyLocator()
                Case "Export Locator"
                    ExportLocator()
                Case "Import New Locator"
                    ImportLocator(True)
                Case "Import Locator"
                    ImportLocator(False)
                Case "Move Locator Up"
                    MoveLocator(-1)
                Case "Move Locator Down"
                    MoveLocator(1)
                Case "Assign Locator"
                    AssignLocator()
                Case "LocatorInfo"
                    ' Same 18 or 0 pixel toggle as FieldInfo, for the locator info panel.
                    PanelLocatorInfo.Height = If(CType(e.Tool, StateButtonTool).Checked, 18, 0)
                Case "Locator Name", "Method", "Definition Class", "Error"
                    ' Four keys map by position to columns 0 to 3; example: "Error" has index 3.
                    Dim nColumn As Integer = Array.IndexOf(New String() {"Locator Name", "Method", "Definition Class", "Error"}, e.Tool.Key)
                    LocatorGrid.DisplayLayout.Bands(0).Columns(nColumn).Hidden = Not CType(e.Tool, StateButtonTool).Checked
            End Select
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            dlgErrorMessage.ShowErrorEx(ex, "", "", False)
        End Try
    End Sub

#End Region

End Class
