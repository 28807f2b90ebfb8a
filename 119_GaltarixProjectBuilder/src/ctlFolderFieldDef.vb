Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.Project.CscClassFieldDefType
Imports Galtarix.Cascade.Project.CscDataType
Imports Galtarix.ProjectExtension
Imports Galtarix.Cascade.Project.CscProjectDefinition
Imports Galtarix.Shared
Imports System.Resources
Imports System.Runtime.InteropServices

Partial Public Class ctlFolderFieldDef
    Inherits System.Windows.Forms.UserControl

    Dim m_oProject As CscProject
    Dim m_oFolder As CscFolderDef
    Dim m_oViewer As frmDocView
    Dim m_oExMethReg As CscExtractionMethodRegistry
    Dim m_nPaintCount As Integer = 0
    ''' <summary>
    ''' These are the characters blocked while typing a field name in FieldGrid_KeyPress and
    ''' stripped by RemoveForbiddenChars.
    ''' </summary>
    Dim m_ForbiddenChars As String = ". "
    Dim m_bAutomaticUpdate As Boolean = False
    Private m_FieldToolbarClicked As Boolean = False
    Private m_FieldPropertiesOpen As Boolean = False
    Private Const INTERNAL_SCRIPT_NAME As String = "<Script>"

    Public Event Changed()

    '------------------------------------------------------------------------------
    '                   Private member variables
    '------------------------------------------------------------------------------

    Dim m_bDragging As Boolean = False
    Dim m_FieldGridColumnHeader As Infragistics.Win.UltraWinGrid.ColumnHeader = Nothing

    '------------------------------------------------------------------------------
    '                   Private member constants
    '-----------------------------------------------------------------------------

    Private m_oResMgr As System.Resources.ResourceManager = New System.Resources.ResourceManager("Galtarix.ProjectBuilder.ctlFolderFieldDef_lng", GetType(ctlFolderFieldDef).Module.Assembly)

    '-----------------------------------------------------------------------------
    '                       Public methods
    '
    '-----------------------------------------------------------------------------
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Galtarix.ProjectBuilder.modColorLabel.RefreshUltraLabel(Me.lblHeader)
        Galtarix.ProjectBuilder.modColorLabel.RefreshUltraWinGrid(Me.FieldGrid)
        ' Add any initialization after the InitializeComponent() call.

    End Sub 'New

    '-----------------------------------------------------------------------------
    '                           Public methods
    '-----------------------------------------------------------------------------
    Public Sub SetViewer(ByVal oViewer As frmDocView)
        m_oViewer = oViewer
    End Sub


    Public Sub UpdateFolderHeader(ByVal sFolderDefName As String)
        ' The resource string receives the folder name as its only format argument. The leading
        ' space pads the label text.
        lblHeader.Text = " " & String.Format(m_oResMgr.GetString("FieldDesignFor"), sFolderDefName)

    End Sub

    Public Sub SetFolder(ByVal oFolder As CscFolderDef)
        Dim oToolButton As Infragistics.Win.UltraWinToolbars.StateButtonTool
        m_oFolder = oFolder
        If Not m_oFolder Is Nothing Then

            'Doing clear and filling of grid data
            FieldGrid.BeginUpdate()

            ' Painting is suspended between BeginUpdate and EndUpdate while rows are cleared,
            ' refilled and recoloured. UpdateFields must follow FillFieldGrid because it formats
            ' existing grid rows by index.
            FillFieldGrid()

            'Update grid
            UpdateFields()

            FieldGrid.EndUpdate()
            FieldGrid.UpdateData()

            '*** Saving the State of Column Definition Class View ***'
            oToolButton = utmFieldDefs.Tools("Definition Class")

            ' Column visibility follows the "Definition Class" state button each time a folder is
            ' set; column 0 is always shown.
            FieldGrid.DisplayLayout.Bands(0).Columns(0).Hidden = False
            FieldGrid.DisplayLayout.Bands(0).Columns(1).Hidden = Not oToolButton.Checked

            lblHeader.Text = " " & String.Format(m_oResMgr.GetString("FieldDesignFor"), m_oFolder.Name)

        Else 'm_oFolder Is Nothing
            ' With no folder the grid is emptied and every tool, including Add, is disabled.
            ClearFields()
            ChangeToolbarButtonState(False, False)

            lblHeader.Text = " " & m_oResMgr.GetString("FieldDesign")

        End If
    End Sub

    Public Sub SetProject(ByVal oProject As CscProject)
        m_oProject = oProject
    End Sub

    Public Sub Clear()

        ClearFields()
        m_oFolder = Nothing
        ChangeToolbarButtonState(False, False)

    End Sub

    Public Sub SaveChanges()

    End Sub

    Private Sub InitToolbar()
        utmFieldDefs.Tools("Add field").SharedProps.Caption = ctlFolderFieldDef_lng.TOOL_AddField
        utmFieldDefs.Tools("Remove field").SharedProps.Caption = ctlFolderFieldDef_lng.TOOL_DeleteField
        utmFieldDefs.Tools("Rename field").SharedProps.Caption = ctlFolderFieldDef_lng.TOOL_RenameField
        utmFieldDefs.Tools("FieldProperties").SharedProps.Caption = ctlFolderFieldDef_lng.TOOL_FieldProperties
        utmFieldDefs.Tools("FieldInfo").SharedProps.Caption = ctlFolderFieldDef_lng.TOOL_FieldInfo
        utmFieldDefs.Tools("Field Name").SharedProps.Caption = ctlFolderFieldDef_lng.Field
        utmFieldDefs.Tools("Definition Class").SharedProps.Caption = ctlFolderFieldDef_lng.DefinitionClass

        DefineAcceleratorKeys(Me.utmFieldDefs, "SOFTWARE\Galtarix\Transformation\4.0\Languages")
    End Sub

    Private Sub ClearFields()
        udsFields.Rows.Clear()
    End Sub


    Private Sub ctlFolderFieldDef_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitToolbar()
        Me.panelFieldInfo.Height = 0
        lblHeader.Text = " " + m_oResMgr.GetString("FieldDesign")

        ResetColumnHeaders()
    End Sub

    Private Sub FieldGrid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles FieldGrid.InitializeLayout

        e.Layout.Bands(0).Columns(0).Header.Caption = ctlFolderFieldDef_lng.Field
        e.Layout.Bands(0).Columns(1).Header.Caption = ctlFolderFieldDef_lng.DefinitionClass

        ' Do not allow click-cell edit mode
        e.Layout.Bands(0).Columns(1).CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
    End Sub

    ''' <summary>
    ''' Add needs only a folder; the remaining tools need a folder and at least one field. Example:
    ''' (True, False) enables Add alone.
    ''' </summary>
    Private Sub ChangeToolbarButtonState(ByVal bClassExist As Boolean, ByVal bFieldExists As Boolean)
        Dim bEnabled As Boolean
        Dim bAddEnabled As Boolean
        bAddEnabled = bClassExist
        If bFieldExists And bClassExist Then bEnabled = True

        utmFieldDefs.Tools("Add field").SharedProps.Enabled = bAddEnabled
        utmFieldDefs.Tools("Remove field").SharedProps.Enabled = bEnabled
        utmFieldDefs.Tools("Rename field").SharedProps.Enabled = bEnabled
        utmFieldDefs.Tools("FieldProperties").SharedProps.Enabled = bEnabled
        utmFieldDefs.Tools("FieldInfo").SharedProps.Enabled = bEnabled
    End Sub


    Private Sub FillFieldGrid()
        ClearFields()

        If m_oFolder Is Nothing Then
            ChangeToolbarButtonState(False, False)
            Exit Sub
        ElseIf m_oFolder.FolderFields.Count = 0 Then
            ' An empty folder still allows Add but disables the per-field tools.
            ChangeToolbarButtonState(True, False)
            Exit Sub
        End If

        Dim i As Integer
        Dim oFolderField As CscFolderFieldDef
        Dim sValues() As String
        For i = 0 To m_oFolder.FolderFields.Count - 1
            oFolderField = m_oFolder.FolderFields.Item(i)
            sValues = InitFieldGridRow(oFolderField)
            udsFields.Rows.Add(sValues)
        Next

        ' This point is reached only with at least one field, so selecting the last row below
        ' never indexes an empty grid.
        ChangeToolbarButtonState(True, True)
        ' Select last key property row
        FieldGrid.Rows(FieldGrid.Rows.Count - 1).Selected = True
    End Sub

    Private Function InitFieldGridRow(ByVal oFolderField As CscFolderFieldDef) As String()
        Dim sValues(1) As String
        Dim sParentFolder As String = ""

        sValues(0) = oFolderField.Name

        ' Base Class
        If oFolderField.Derived Then
            FindFieldDefinition(m_oFolder, oFolderField.Index, sParentFolder)
            sValues(1) = sParentFolder
        Else
            sValues(1) = m_oFolder.Name
        End If
        InitFieldGridRow = sValues
    End Function

    ''' <summary>
    ''' Walks up ParentFolder until the field at nFieldIndex is no longer Derived, and returns that
    ''' folder's name. It relies on an inherited field having the same index in every ancestor as in
    ''' the folder shown, so each ancestor up to the defining one must have a field at that index.
    ''' </summary>
    Private Sub FindFieldDefinition(ByVal oFolder As CscFolderDef, ByVal nFieldIndex As Integer, ByRef sRetFolder As String)
        If oFolder.FolderFields.Item(nFieldIndex).Derived Then
            FindFieldDefinition(oFolder.ParentFolder, nFieldIndex, sRetFolder)
        Else
            sRetFolder = oFolder.Name
        End If
    End Sub


    Private Sub AddField()
        Dim sBaseTitle As String
        Dim bFound As Boolean = True
        Dim selRowIndex As Integer
        Dim sName As String = Galtarix.ProjectBuilder.ctlFolderFieldDef_lng.FieldName
        sBaseTitle = Galtarix.ProjectBuilder.ctlFolderFieldDef_lng.FieldName

        Dim i As Integer = 0
        Dim bUnique As Boolean = True
        ' Loops while the candidate name exists according to ItemExistsRec. Example: if the base
        ' name and the base name plus "1" both exist, the new field gets the base name plus "2".
        While (bUnique)
            If (m_oFolder.FolderFields.ItemExistsRec(sName)) Then
                ' the name already exists, so change it.
                bUnique = True
                i = i + 1
                sName = sBaseTitle & i.ToString()
            Else
                bUnique = False
            End If
        End While

        Dim oFolderFieldDef As New CscFolderFieldDef
        oFolderFieldDef = New CscFolderFieldDef
        oFolderFieldDef.Name = sName

        Try
            m_oFolder.FolderFields.Add(oFolderFieldDef)
        Catch ex As Exception
            ' Inside a Catch block VB fills Err from the caught exception, so Err.Description is
            ' that exception's message.
            MessageBox.Show(Err.Description, m_IOEM.MsgBoxTitle)
            Exit Sub
        End Try

        Dim sValues(1) As String
        sValues(0) = sName
        sValues(1) = m_oFolder.Name
        ' The grid row is added only after Add returned without throwing, so on failure the grid
        ' is unchanged. Column 1 is this folder's name because a field added here is never
        ' derived.
        udsFields.Rows.Add(sValues)

        selRowIndex = FieldGrid.Rows.Count - 1


        'Right to left languages: Selected column index is 0 using in both Left to right and right to left languages 
        FieldGrid.Rows(selRowIndex).Activate()
        UpdateField(selRowIndex)
        FieldGrid.Rows(selRowIndex).Cells(0).Activate()
        ' Puts the new name cell straight into edit mode. The name the user types reaches the
        ' model through FieldGrid_BeforeExitEditMode.
        FieldGrid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)

        utmFieldDefs.Tools("Remove field").SharedProps.Enabled = True
        utmFieldDefs.Tools("Rename field").SharedProps.Enabled = True
        utmFieldDefs.Tools("FieldProperties").SharedProps.Enabled = True
        utmFieldDefs.Tools("FieldInfo").SharedProps.Enabled = True

        RaiseEvent Changed()


    End Sub 'AddField


    Private Function FieldExistsInSubClass(ByVal s As String, ByVal oClass As CscClass) As Boolean
        Dim nIndex As Integer

        For nIndex = 1 To oClass.SubClasses.Count
            If FieldExistsInSubClass(s, oClass.SubClasses.Item(nIndex)) Then
                Return True
            End If
        Next nIndex
        ' Subclasses are searched depth-first before the class's own Fields. SubClasses is indexed
        ' from 1 to Count here.
        Return oClass.Fields.ItemExists(s)
    End Function

    Private Sub RenameField()
        ' The name cell of the active row goes into edit mode; the new name reaches the model through
        ' FieldGrid_BeforeExitEditMode.
        If FieldGrid.ActiveRow Is Nothing Then Exit Sub
        FieldGrid.ActiveRow.Cells(0).Activate()
        FieldGrid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
    End Sub

    Private Sub DeleteField()

        Dim nCurRow As Integer
        Dim nIndex As Integer
        Dim nResult As Integer

        ' Any fields to delete?
        If m_oFolder.FolderFields.Count = 0 Then
            Exit Sub
        End If
        ' Is there a current field?
        If FieldGrid.ActiveRow Is Nothing Then
            Exit Sub
        End If
        ' Is the row current?
        If FieldGrid.Rows(FieldGrid.ActiveRow.Index).Selected = False Then
            Exit Sub
        End If


        nCurRow = FieldGrid.ActiveRow.Index

        nResult = MessageBox.Show(ctlFolderFieldDef_lng.DeleteSelectedField, m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        ' MessageBox.Show returns a DialogResult. DialogResult.No and MsgBoxResult.No both have
        ' the value 7, so this comparison works across the two enums.
        If nResult = MsgBoxResult.No Then
            Exit Sub
        End If

        ' Loop from the last selected row backwards to correctly
        '  remove selected grid rows
        For nIndex = FieldGrid.Selected.Rows.Count - 1 To 0 Step -1
            Try
                ' The model field is removed by the name in column 0 before its grid row is
                ' deleted. If RemoveByName throws, that row and all lower-indexed selected rows
                ' stay. Rows already removed stay removed, and each one raised Changed.
                Me.m_oFolder.FolderFields.RemoveByName(FieldGrid.Selected.Rows(nIndex).Cells(0).Text)
                ' Remove field from grid
                FieldGrid.Selected.Rows(nIndex).Delete(False)
                ' Here we need to flag the task as dirty.
                RaiseEvent Changed()
            Catch
                System.Windows.Forms.MessageBox.Show(Err.Description, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
        Next


        'Select another row after deletion
        If FieldGrid.Rows.Count > 0 Then
            ' Moves to the row above the previously active one, clamped to the last remaining row.
            ' Example: active row 4 of 5 with rows 3 and 4 deleted gives 3, clamped to 2 since
            ' three rows remain. Deleting row 0 keeps 0.
            If nCurRow > 0 Then
                nCurRow = nCurRow - 1
            End If
            If nCurRow > FieldGrid.Rows.Count - 1 Then nCurRow = FieldGrid.Rows.Count - 1
            FieldGrid.Rows(nCurRow).Selected = True
            FieldGrid.ActiveRow = FieldGrid.Rows(nCurRow)
        End If


        If FieldGrid.Rows.Count = 0 Then
            utmFieldDefs.Tools("Remove field").SharedProps.Enabled = False
            utmFieldDefs.Tools("Rename field").SharedProps.Enabled = False
            utmFieldDefs.Tools("FieldProperties").SharedProps.Enabled = False
            utmFieldDefs.Tools("FieldInfo").SharedProps.Enabled = False
        End If


    End Sub 'Delete Field

    Private Function CreateUniqueFieldName() As String

        ' See if the proposed name is already used.  If so, increment
        ' a suffix number until we get one that's not in use.
        Dim sBaseTitle As String
        Dim bFound As Boolean = True
        Dim sName As String = "FieldName"
        sBaseTitle = "FieldName"
        Dim i As Integer = 0
        While (m_oFolder.FolderFields.ItemExists(sName))
            i = i + 1
            sName = sBaseTitle & i.ToString()
        End While

        Return sName
    End Function

    Private Sub DisplayFieldPropDialog(Optional ByVal Index As Integer = -1)
        Dim oField As CscFolderFieldDef
        Dim numFields As Integer
        Dim sFolderFields() As CscFolderFieldDef
        Dim nIndex As Integer
        Dim bChanged As Boolean
        Dim bFolderChanged As Boolean
        Dim nTemp As Integer

        ' If Index is > -1 then a valid grid row index was received.
        ' Which means the the field properties dialog was requested
        ' by double clicking a cell.
        If Index > -1 Then

            ReDim sFolderFields(0)
            ' Index comes from a double-click. Only that row goes to the dialog, and a derived row
            ' opens nothing.
            sFolderFields(0) = m_oFolder.FolderFields.ItemByName(FieldGrid.Rows(Index).Cells(0).Text)

            'No properties for derived fields
            If sFolderFields(0).Derived Then
                Exit Sub
            End If

        Else
            ' If a row is not current, then exit.
            If FieldGrid.ActiveRow Is Nothing Then
                Exit Sub
            End If

            'Try to update active field by Enter
            If Not FieldGrid.ActiveCell Is Nothing Then
                If FieldGrid.ActiveCell.IsInEditMode Then
                    ' Leaving edit mode first commits a pending rename through BeforeExitEditMode,
                    ' so the ItemByName lookups below see the new name.
                    FieldGrid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                End If
            End If

            ' Issue 448585: Don't count the number of non-derived fields

            ' Do we have more than one field selected?
            If FieldGrid.Selected.Rows.Count = 0 Then
                'Only one field selected and it is derived field
                ReDim sFolderFields(0)
                sFolderFields(0) = m_oFolder.FolderFields.ItemByName(FieldGrid.ActiveRow.Cells(0).Text)

                'No properties for derived fields
                If sFolderFields(0).Derived Then
                    Exit Sub
                End If
            Else
                'Issue 473598: remove derived field from the selection.
                numFields = 0
                For nIndex = 0 To FieldGrid.Selected.Rows.Count - 1
                    oField = m_oFolder.FolderFields.ItemByName(FieldGrid.Selected.Rows(nIndex).Cells(0).Text)
                    If Not oField.Derived Then
                        numFields = numFields + 1
                    End If
                Next nIndex

                ' None of the selected field is not derived field.
                If numFields = 0 Then
                    Exit Sub
                End If

                ' There are two passes over the selection. The first counts non-derived fields to
                ' size the array, and the second fills it. Example: three selected rows with one
                ' derived give an array of two.
                ReDim sFolderFields(numFields - 1)
                numFields = 0
                For nIndex = 0 To FieldGrid.Selected.Rows.Count - 1
                    oField = m_oFolder.FolderFields.ItemByName(FieldGrid.Selected.Rows(nIndex).Cells(0).Text)
                    If Not oField.Derived Then
                        sFolderFields(numFields) = oField
                        numFields = numFields + 1
                    End If
                Next nIndex

            End If
        End If

        ' Initialize new folder field options dialog.
        Dim frmFFO As dlgFolderFieldOptions = New dlgFolderFieldOptions

        frmFFO.Start(Me, sFolderFields, m_oFolder, m_oProject, bChanged, bFolderChanged)
        frmFFO.Dispose()
        frmFFO = Nothing

        If bChanged Then
            ' Only bChanged is acted on here; bFolderChanged is not read after the dialog.
            pfrmMain.SetProjectModified()

        End If

        'Necessary do right after dialog is closed because
        'the next loop uses the grid's selected rows.
        'And user can clear selection in the object list tree.
        If FieldGrid.Selected.Rows.Count = 0 Then
            UpdateField(FieldGrid.ActiveRow.Index)
        Else
            For nTemp = 0 To FieldGrid.Selected.Rows.Count - 1
                UpdateField(FieldGrid.Selected.Rows(nTemp).Index)
            Next nTemp
        End If
    End Sub

    Private Sub utmFieldDefs_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmFieldDefs.ToolClick
        Try
            Select Case e.Tool.Key
                Case "Add field"
                    AddField()
                Case "Remove field"
                    DeleteField()
                Case "Rename field"
                    RenameField()
                Case "FieldProperties"
                    Me.DisplayFieldPropDialog()
                Case "FieldInfo"
                    Dim oTSB As Infragistics.Win.UltraWinToolbars.StateButtonTool
                    oTSB = e.Tool
                    If oTSB.Checked Then
                        ' The info panel is 18 px tall when the button is checked and collapsed to
                        ' 0 otherwise. Load starts it at 0.
                        panelFieldInfo.Height = 18
                        lblFieldInfo.Height = 18
                    Else
                        panelFieldInfo.Height = 0
                    End If
                Case "Definition Class"
                    FieldGrid_ToggleDefColVisible()
            End Select
        Catch ex As Exception
            ' Any exception from a command resets the cursor and is shown in the error dialog
            ' instead of leaving the event handler.
            Me.Cursor = System.Windows.Forms.Cursors.Default
            dlgErrorMessage.ShowErrorEx(ex, "", "", False)
        End Try
    End Sub

    'Indicate if Definition Class column is visible.
    ' Right to left languages: Column index is 1 using in both Left to right and right to left languages
    Private Sub FieldGrid_ToggleDefColVisible()
        Dim oToolButton As Infragistics.Win.UltraWinToolbars.StateButtonTool
        oToolButton = utmFieldDefs.Tools("Definition Class")
        FieldGrid.DisplayLayout.Bands(0).Columns(1).Hidden = Not oToolButton.Checked
    End Sub

    Private Sub lblHeader_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblHeader.Click

    End Sub

    Private Sub utmFieldDefs_BeforeToolbarListDropdown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolbarListDropdownEventArgs) Handles utmFieldDefs.BeforeToolbarListDropdown
        ' Cancelling suppresses the toolbar list dropdown, matching the designer settings that
        ' forbid customizing, docking and hiding UltraToolbar1.
        e.Cancel = True
    End Sub

    Private Sub FieldGrid_AfterCellListCloseUp(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles FieldGrid.AfterCellListCloseUp
        RaiseEvent Changed()
        ' Changed is raised before the row is reformatted. ActiveRow is used here, so a row must
        ' be active when the list closes.
        UpdateField(FieldGrid.ActiveRow.Index)
        ' Redraw issue: Updating all cells in the row
        e.Cell.Row.Activate()
    End Sub

    Private Sub UpdateFields()
        Dim nIndex As Integer
        ' Now update each field.
        For nIndex = 0 To m_oFolder.FolderFields.Count - 1
            UpdateField(nIndex)
        Next
    End Sub


    Private Sub UpdateField(ByVal Index As Integer)

        Dim oField As CscFolderFieldDef

        If m_oFolder Is Nothing Then ' Exit if no folder selected
            Exit Sub
        End If
        ' The grid row Index is used as a FolderFields index. This holds because FillFieldGrid
        ' adds rows in FolderFields order and AddField puts one row at the end for each field it
        ' adds. Any change that sorts or filters grid rows breaks this mapping here and in
        ' AfterSelectChange.
        oField = m_oFolder.FolderFields.Item(Index)

        'Issue 453473: Highlights different appearance of the derived fields.
        If oField.Derived Then
            ' Only derived rows are changed: grey text, and a disabled name cell so inherited
            ' fields cannot be renamed in place. Nothing here resets non-derived rows, so they
            ' rely on the grid being refilled when the folder changes.
            FieldGrid.Rows(Index).Cells(0).Appearance.ForeColor = System.Drawing.Color.FromArgb(120, 120, 120)
            FieldGrid.Rows(Index).Cells(0).Activation = Infragistics.Win.UltraWinGrid.Activation.Disabled
            FieldGrid.Rows(Index).Cells(1).Appearance.ForeColor = System.Drawing.Color.FromArgb(120, 120, 120)
        End If

    End Sub

    Private Sub FieldGrid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FieldGrid.KeyPress
        ' Allows for name editing within the grid
        ' field variables.

        If Not FieldGrid.ActiveCell Is Nothing Then

            ' Toggle on and off of edit mode with a return key press
            If e.KeyChar = ChrW(Keys.Enter) Then
                Me.FieldGrid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
            Else
                ' InStr is 1-based and returns 0 when the key is not found. Any positive result
                ' means a dot or space was typed, and the keystroke is swallowed.
                If InStr(m_ForbiddenChars, e.KeyChar) > 0 Then
                    e.Handled = True
                End If
            End If
        End If
    End Sub

    Private Sub FieldGrid_BeforeExitEditMode(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeExitEditModeEventArgs) Handles FieldGrid.BeforeExitEditMode
        ' Name editing complete. Set the field name.
        Dim sNewName As String
        Dim sOldName As String
        If e.CancellingEditOperation Then
            Me.FieldGrid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)

            'Issue 367289: Reset active: Explicitly activate the active row to set the focus on the active cell.
            If Not FieldGrid.ActiveRow Is Nothing Then
                FieldGrid.ActiveRow.Selected = True
            End If

        ElseIf FieldGrid.ActiveCell.Column.Index = 0 Then
            ' Text holds the edited text and Value still holds the committed name, so they differ
            ' only when the user changed it.
            sNewName = FieldGrid.ActiveCell.Text
            sOldName = CStr(FieldGrid.ActiveCell.Value)
            If sOldName = sNewName Then
                'Issue 367289: Explicitly activate the active row to set the focus on the active cell.
                FieldGrid.ActiveRow.Selected = True

                Exit Sub
            End If
            Try
                m_oFolder.FolderFields.Rename(sOldName, sNewName)
                'Issue 367289: Explicitly activate the active row to set the focus on the active cell.
                FieldGrid.ActiveRow.Selected = True
                RaiseEvent Changed()

            Catch

                MessageBox.Show(Err.Description, m_IOEM.MsgBoxTitle)
                ' Cancelling keeps the cell in edit mode, so a name the model rejects is never
                ' shown as committed.
                e.Cancel = True
            End Try
        End If
    End Sub


    Private Sub FieldGrid_AfterCellActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles FieldGrid.AfterCellActivate
        ' Selecting the row on every cell activation keeps Selected.Rows non-empty, which
        ' DeleteField and DisplayFieldPropDialog read.
        FieldGrid.ActiveCell.Row.Selected = True
    End Sub

    Private Sub FieldGrid_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles FieldGrid.AfterSelectChange
        ' If there is no active row, then get out.
        If FieldGrid.ActiveRow Is Nothing Then
            Exit Sub
        End If

        ' The count rules come first, and the derived check below overrides them for the active
        ' row only. Example: two selected rows whose active one is derived disable Remove, Rename
        ' and Properties, even though the other row is not derived.
        If FieldGrid.Selected.Rows.Count = 0 Then
            ' If there are no selected rows, then disable
            ' everthing. Except do not disable the ability to
            ' add a field if there are no fields.
            utmFieldDefs.Tools("Remove field").SharedProps.Enabled = False
            utmFieldDefs.Tools("Rename field").SharedProps.Enabled = False
            utmFieldDefs.Tools("FieldProperties").SharedProps.Enabled = False
        ElseIf FieldGrid.Selected.Rows.Count > 1 Then
            ' If there is more than one row selected, then enable
            ' every thing but, the ability to rename a field name.
            utmFieldDefs.Tools("Remove field").SharedProps.Enabled = True
            utmFieldDefs.Tools("Rename field").SharedProps.Enabled = False
            utmFieldDefs.Tools("FieldProperties").SharedProps.Enabled = True
        Else
            ' If there is one and only one row selected then enable
            ' everything.
            utmFieldDefs.Tools("Remove field").SharedProps.Enabled = True
            utmFieldDefs.Tools("Rename field").SharedProps.Enabled = True
            utmFieldDefs.Tools("FieldProperties").SharedProps.Enabled = True
        End If

        ' Check if the row is derived field.
        If m_oFolder.FolderFields.Item(FieldGrid.ActiveRow.Index).Derived Then
            ' Derived fields can't be renamed or deleted
            ' And you can't set the definition name because it's only
            ' read from the base class.
            utmFieldDefs.Tools("Remove field").SharedProps.Enabled = False
            utmFieldDefs.Tools("Rename field").SharedProps.Enabled = False
            utmFieldDefs.Tools("FieldProperties").SharedProps.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Returns the index of the row containing the last element the mouse entered. It returns -1
    ''' when that element is not inside a row or is adjustable.
    ''' </summary>
    Private Function GetDoubleClickRowIndex(ByVal sender As Object) As Integer
        Dim grid As Infragistics.Win.UltraWinGrid.UltraGrid = CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid)
        Dim element As Infragistics.Win.UIElement = grid.DisplayLayout.UIElement.LastElementEntered
        Dim pt As System.Drawing.Point
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim uiRow As Infragistics.Win.UltraWinGrid.RowUIElement

        ' Find row UI element that was double clicked.
        '   element may be either a RowUIElement or CellUIElement
        '   so must explicitly search for parent RowUIElement.
        If TypeOf element Is Infragistics.Win.UltraWinGrid.RowUIElement Then
            uiRow = element
        Else
            uiRow = element.GetAncestor(GetType(Infragistics.Win.UltraWinGrid.RowUIElement))
        End If

        ' Make sure double click is on RowUIElement
        If uiRow Is Nothing Then
            GetDoubleClickRowIndex = -1
            Exit Function
        End If
        ' Get row context for the RowUIElement
        row = uiRow.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridRow))

        ' Make sure row context found
        If row Is Nothing Then
            GetDoubleClickRowIndex = -1
            Exit Function
        End If

        ' Translate screen mouse position to grid coords and
        '   check if double click occurred over an expansion indicator.
        pt = grid.PointToClient(System.Windows.Forms.Control.MousePosition)
        ' A hit on an adjustable element, such as a border being resized, is not treated as a row
        ' double-click.
        If Not element.AdjustableElementFromPoint(pt) Is Nothing Then
            GetDoubleClickRowIndex = -1
            Exit Function
        End If
        GetDoubleClickRowIndex = row.Index
    End Function

    Private Sub lblHeader_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblHeader.SystemColorsChanged
        ' Header and grid colours are re-derived whenever system colours change, as in the
        ' constructor.
        modColorLabel.RefreshUltraLabel(Me.lblHeader)
        modColorLabel.RefreshUltraWinGrid(Me.FieldGrid)
    End Sub

    'Any multiselection is reset when control clicked row
    Private Sub FieldGrid_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles FieldGrid.AfterRowActivate
        'Deselect all selected fields if row is clicked without Control or Shift
        If Not Control.ModifierKeys = Keys.Control And Not Control.ModifierKeys = Keys.Shift Then
            ' The test above reads as Not (ModifierKeys = key), because Not binds looser than =.
            ' Ctrl and Shift held together match neither test and reset the selection like a plain
            ' click. During a drag-select the existing selection is kept.
            If Not m_bDragging Then
                FieldGrid.Selected.Rows.Clear()
            End If
            FieldGrid.ActiveRow.Selected = True
        End If
    End Sub

    Private Sub FieldGrid_SelectionDrag(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles FieldGrid.SelectionDrag
        ' Set while a selection drag runs and cleared on mouse up, so AfterRowActivate keeps the
        ' dragged selection.
        m_bDragging = True
    End Sub

    Private Sub FieldGrid_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FieldGrid.MouseUp
        m_bDragging = False
    End Sub

    Private Sub FieldGrid_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles FieldGrid.LostFocus
        If (Not FieldGrid.ActiveCell Is Nothing) Then
        End If
    End Sub

    Private Sub FieldGrid_MouseEnterElement(ByVal sender As Object, ByVal e As Infragistics.Win.UIElementEventArgs) Handles FieldGrid.MouseEnterElement
        If TypeOf e.Element Is Infragistics.Win.UltraWinGrid.HeaderUIElement Then
            ' Remembers the header under the mouse so FieldGrid_MouseDown skips the context menu
            ' on header right-clicks. MouseLeaveElement clears it.
            m_FieldGridColumnHeader = e.Element.GetContext(GetType(Infragistics.Win.UltraWinGrid.ColumnHeader))
        End If
    End Sub

    Private Sub FieldGrid_MouseLeaveElement(ByVal sender As Object, ByVal e As Infragistics.Win.UIElementEventArgs) Handles FieldGrid.MouseLeaveElement
        m_FieldGridColumnHeader = Nothing
    End Sub

    Private Sub FieldGrid_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FieldGrid.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then

            ' If not hitting a cell...
            If Not m_FieldGridColumnHeader Is Nothing Then
                Exit Sub
            End If

            ' If hitting a cell
            Dim cell As Infragistics.Win.UltraWinGrid.UltraGridCell
            Dim element As Infragistics.Win.UIElement
            Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
            Dim uiElement As Infragistics.Win.UltraWinGrid.UltraGridUIElement
            Dim point As System.Drawing.Point

            uiElement = FieldGrid.DisplayLayout.UIElement()

            point = New System.Drawing.Point(e.X, e.Y)
            element = uiElement.ElementFromPoint(point)

            'activate cell or its row
            cell = element.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridCell))

            ' The cell or row under the pointer is activated before the popup opens, so the menu
            ' commands act on the right-clicked field rather than the previous one.
            If Not cell Is Nothing Then
                cell.Activate()
            Else
                row = element.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridRow))
                If Not row Is Nothing Then
                    row.Activate()
                End If
            End If

            utmFieldDefs.ShowPopup("Tree_FieldsContextMenu")

        End If
    End Sub

    Private Sub ResetColumnHeaders()
        Dim oToolButton As Infragistics.Win.UltraWinToolbars.StateButtonTool

        oToolButton = utmFieldDefs.Tools("Field Name")
        ' The "Field Name" button is disabled in the designer, so it stays checked and column 0
        ' cannot be hidden through it.
        oToolButton.Checked = True

        '*** Resetting the State of Column Definition Class View ***'
        oToolButton = utmFieldDefs.Tools("Definition Class")
        oToolButton.Checked = True

    End Sub

    Private Sub FieldGrid_DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles FieldGrid.DoubleClickRow
        DisplayFieldPropDialog(e.Row.Index)
    End Sub

    Private Sub FieldGrid_BeforeCellListDropDown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles FieldGrid.BeforeCellListDropDown
        ' Populate the drop down list before it drops down.

        Dim sCurrentText As String
        sCurrentText = e.Cell.Text

        ' Determine if a new value is being entered.
        If sCurrentText = "" Then
            ' An empty Text falls back to the stored Value, and the result is written back to the
            ' cell before the list opens.
            sCurrentText = e.Cell.Value.ToString
        End If

        e.Cell.Value = sCurrentText
    End Sub

    Public Function GetMaxHeight() As Integer
        Dim nHeight As Integer = 0
        Dim nIndex As Integer

        ' calculate the height by determining the number of rows in the grid
        For nIndex = 0 To FieldGrid.Rows.Count - 1
            nHeight = nHeight + FieldGrid.Rows(nIndex).Height
        Next
        nHeight = nHeight + FieldGrid.DisplayLayout.Bands(0).Header.Height
        ' Example: 10 rows of 20 px and a 24 px header give 200 + 24 + 48 = 272. With 30 such rows
        ' the total is 672, capped at 460.
        nHeight = nHeight + 48
        'Limit the height to a value less than 480x640
        GetMaxHeight = System.Math.Min(nHeight, 460)
    End Function

    'This removes the forbidden chars from the class name string
    'passed in. If it has any '.' or ' ' in it - remove it
    Private Sub RemoveForbiddenChars(ByRef s As String)
        Dim nIndex As Integer
        For nIndex = 0 To m_ForbiddenChars.Length - 1
            ' Each character of m_ForbiddenChars is stripped. s is ByRef, so the caller's string
            ' changes. Example: "Field 1.a" becomes "Field1a".
            s = Replace(s, m_ForbiddenChars(nIndex), "")
        Next nIndex
    End Sub

End Class
