' Shows a folder's fields and validation rules in two linked grids, and lets the user add, rename,
' delete, reorder and edit rules from a toolbar. SetFolder builds both DataSet-backed grids from
' m_oFolder and then styles the rule rows. Each toolbar command writes to
' m_oFolder.ValidationRules first, then patches the matching grid row and raises Changed. A row's
' index in ValidationRulesGrid is treated as the rule's index in the folder's collection, so every
' add, delete and move keeps both in the same order. The field grid's second column lists the
' rules that use each field, and FillFieldGrid rebuilds it after rule changes. SetProject should
' come before SetFolder, because row items, table-column rules and the property dialogs read
' m_oProject.
Imports System.Runtime.InteropServices
Imports Galtarix.Cascade.Project
Imports System.Resources.ResourceManager
Imports System.Reflection.Assembly
Imports Galtarix.Shared
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars

Public Class ctlFolderValidationRules

    ''' <summary>
    ''' Per-row item for the field grid. FillFieldGrid stores it in the Tag of the row's first cell,
    ''' and OnAddSingleFieldRule reads it back to find the field behind the row. m_FieldIndex is the
    ''' position in m_oFolder.FolderFields; m_GlobalColumnID and m_ColumnIndex are only filled for
    ''' table columns.
    ''' </summary>
    Private Class clsFieldGridItem
        Public m_FieldName As String
        Public m_GlobalColumnID As Integer
        Public m_bIsTableColumn As Boolean
        Public m_FieldIndex As Integer
        Public m_ColumnIndex As Integer
        Private m_oProject As CscProject
        ''' <summary>
        ''' A plain field gives its name. A table column gives the table field name, a colon and the
        ''' column's default display name, e.g. "Items:Amount". The lookup goes through the project
        ''' passed to New.
        ''' </summary>
        Public Overrides Function ToString() As String
            If m_bIsTableColumn Then
                Return m_FieldName & ":" & m_oProject.GlobalColumns.ItemByID(m_GlobalColumnID).DisplayNameLocalizations.Default
            Else
                Return m_FieldName
            End If
        End Function
        Public Sub New(ByVal oProj As CscProject)
            MyBase.New()
            m_oProject = oProj
        End Sub
    End Class

    Private m_oProject As CscProject
    ''' <summary>
    ''' The folder currently shown. Nothing means both grids are empty and the add and edit tools
    ''' are off.
    ''' </summary>
    Private m_oFolder As CscFolderDef
    Private m_nPaintCount As Integer = 0
    Private m_bCellListIsOpen As Boolean = False
    ''' <summary>
    ''' True only while MoveValRule exchanges two rows.
    ''' </summary>
    Private m_bAutomaticUpdate As Boolean = False
    Private m_FieldToolbarClicked As Boolean = False
    Private m_LocatorToolbarClicked As Boolean = False
    ''' <summary>
    ''' Set once InitializeDataSource has run. Both SetFolder and the Load handler check it, so the
    ''' DataSets are created by whichever runs first and are not replaced afterwards.
    ''' </summary>
    Private m_bDataSourceInitialized As Boolean = False
    ''' <summary>
    ''' Table names inside the two DataSets; the clear and fill methods find their table by these
    ''' keys.
    ''' </summary>
    Private Const FIELDS As String = "Fields"
    Private Const VALRULES As String = "ValRules"

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Applies the shared styling helpers to the header and both grids; the SystemColorsChanged
        ' handler repeats the same calls.
        RefreshUltraLabel(lblHeader)
        RefreshUltraWinGrid(FieldGrid)
        RefreshUltraWinGrid(ValidationRulesGrid)
    End Sub

    ''' <summary>
    ''' Localized captions, column headers and messages are read from this resource base in the
    ''' control's own assembly.
    ''' </summary>
    Private Shared m_oResMgr As New System.Resources.ResourceManager("Galtarix.ProjectExtension.ctlFolderValidationRules_lng", GetType(ctlFolderValidationRules).Module.Assembly)

    ''' <summary>
    ''' Raised after each change this control makes to the folder's rules; the properties path
    ''' raises it only when the dialog reports a change.
    ''' </summary>
    Public Event Changed()
    ''' <summary>
    ''' Rebuilds both grids from the current folder by running SetFolder again; with no folder it
    ''' just clears them.
    ''' </summary>
    Public Sub RefreshFields()
        SetFolder(m_oFolder)
    End Sub

    ''' <summary>
    ''' Shows oFolder, or clears the control for Nothing. The data sources are created here if Load
    ''' has not run yet, since the fill methods write into them.
    ''' </summary>
    Public Sub SetFolder(ByVal oFolder As CscFolderDef)
        m_oFolder = oFolder
        If Not m_bDataSourceInitialized Then
            InitializeDataSource()
        End If

        If Not m_oFolder Is Nothing Then
            FieldGrid.BeginUpdate()
            FillFieldGrid()
            FieldGrid.EndUpdate()
            ValidationRulesGrid.BeginUpdate()
            FillValidationRulesGrid()
            ' Must follow FillValidationRulesGrid, because it sets colours and images on grid rows
            ' found by the rule's index, so the rows have to exist already.
            UpdateValidationRules()
            ValidationRulesGrid.EndUpdate()
            FieldGrid.UpdateData()
            ValidationRulesGrid.UpdateData()
            ' The header gets a leading space and the folder name formatted into the
            ' "ValidationRulesFor" resource text.
            lblHeader.Text = " " & String.Format(m_oResMgr.GetString("ValidationRulesFor"), m_oFolder.Name)
        Else
            ClearFields()
            ClearValidationRules()
            ChangeToolbarButtonState(False, False)
            lblHeader.Text = " " & m_oResMgr.GetString("ValidationRules")
        End If

    End Sub

    ''' <summary>
    ''' Needed before SetFolder: row items, table-column rules and both property dialogs use this
    ''' project.
    ''' </summary>
    Public Sub SetProject(ByVal oProject As CscProject)
        m_oProject = oProject
    End Sub

    ''' <summary>
    ''' Unlike SetFolder(Nothing), this leaves the header text as it is.
    ''' </summary>
    Public Sub Clear()
        ClearFields()
        ClearValidationRules()
        m_oFolder = Nothing
        ChangeToolbarButtonState(False, False)
    End Sub

    ''' <summary>
    ''' Every edit in this control is written to m_oFolder when it is made, so there is nothing left
    ''' to save here.
    ''' </summary>
    Public Sub SaveChanges()
        'DO NOTHING
    End Sub

    ''' <summary>
    ''' Each caption comes from the resource key "TOOL_" plus the tool key, e.g. "Move Up" reads
    ''' "TOOL_Move Up". The tool keys themselves must stay unchanged, because ToolClick and the
    ''' enable logic select tools by them.
    ''' </summary>
    Private Sub InitToolbar()
        utmValRules.Tools.Item("Move Down").SharedProps.Caption = m_oResMgr.GetString("TOOL_Move Down")
        utmValRules.Tools.Item("Move Up").SharedProps.Caption = m_oResMgr.GetString("TOOL_Move Up")
        utmValRules.Tools.Item("Add single field rule").SharedProps.Caption = m_oResMgr.GetString("TOOL_Add single field rule")
        utmValRules.Tools.Item("Add multi-field rule").SharedProps.Caption = m_oResMgr.GetString("TOOL_Add multi-field rule")
        utmValRules.Tools.Item("Rename validation rule").SharedProps.Caption = m_oResMgr.GetString("TOOL_Rename validation rule")
        utmValRules.Tools.Item("Delete validation rule").SharedProps.Caption = m_oResMgr.GetString("TOOL_Delete validation rule")
        utmValRules.Tools.Item("Properties").SharedProps.Caption = m_oResMgr.GetString("TOOL_Properties")
        lblHeader.Text = " " & m_oResMgr.GetString("ValidationRules")
        DefineAcceleratorKeys(Me.utmValRules, "SOFTWARE\Galtarix\Transformation\4.0\Languages")
    End Sub


    ''' <summary>
    ''' Empties the Fields table but keeps its columns. Does nothing before InitializeDataSource has
    ''' assigned a DataSet.
    ''' </summary>
    Private Sub ClearFields()
        Dim dataset As DataSet
        dataset = FieldGrid.DataSource
        If Not dataset Is Nothing Then
            dataset.Tables(FIELDS).Clear()
        End If
    End Sub

    Private Sub ClearValidationRules()
        Dim dataset As DataSet
        dataset = ValidationRulesGrid.DataSource
        If Not dataset Is Nothing Then
            dataset.Tables(VALRULES).Clear()
        End If
    End Sub

    ''' <summary>
    ''' Sets the localized tool captions and creates the data sources if SetFolder has not done so
    ''' already.
    ''' </summary>
    Private Sub ctlFieldDef_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitToolbar()
        If Not m_bDataSourceInitialized Then
            InitializeDataSource()
        End If
    End Sub

    ''' <summary>
    ''' Builds one DataSet per grid, each holding a single table with two string columns whose
    ''' headers come from resources. Rows are always added as two-element arrays: column 0 holds the
    ''' name and column 1 the list joined with semicolons. Column 1 is read-only, so code that
    ''' rewrites an existing row lifts the flag for the write and then sets it again. Adding new
    ''' rows is not blocked by the flag.
    ''' </summary>
    Private Sub InitializeDataSource()
        Dim dataset As DataSet
        dataset = New DataSet
        dataset.Tables.Add(VALRULES)
        With dataset.Tables(VALRULES).Columns
            Dim col As DataColumn
            col = .Add(m_oResMgr.GetString("ValRule"), Type.GetType("System.String"), "")
            col.ReadOnly = False
            col = .Add(m_oResMgr.GetString("UsedFields"), Type.GetType("System.String"), "")
            col.ReadOnly = True
        End With
        ValidationRulesGrid.DataSource = dataset

        dataset = New DataSet
        dataset.Tables.Add(FIELDS)
        With dataset.Tables(FIELDS).Columns
            Dim col As DataColumn
            col = .Add(m_oResMgr.GetString("Field"), Type.GetType("System.String"), "")
            col.ReadOnly = False
            col = .Add(m_oResMgr.GetString("Used Rules"), Type.GetType("System.String"), "")
            col.ReadOnly = True
        End With
        FieldGrid.DataSource = dataset

        m_bDataSourceInitialized = True

    End Sub

    ''' <summary>
    ''' Neither field column can be edited in the grid.
    ''' </summary>
    Private Sub FieldGrid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles FieldGrid.InitializeLayout
        e.Layout.Bands(0).Columns(0).CellActivation = Activation.NoEdit
        e.Layout.Bands(0).Columns(1).CellActivation = Activation.NoEdit
    End Sub

    ''' <summary>
    ''' Only the used-fields column is locked. This leaves the rule name in column 0 editable for
    ''' in-place renaming, which BeforeExitEditMode applies to the folder.
    ''' </summary>
    Private Sub ValidationRulesGrid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ValidationRulesGrid.InitializeLayout
        e.Layout.Bands(0).Columns(1).CellActivation = Activation.NoEdit
    End Sub

    ''' <summary>
    ''' The add tools follow whether fields exist; delete, rename and properties follow whether
    ''' rules exist. Move Up and Move Down are only switched off here when the rule grid is empty;
    ''' otherwise they keep the state set by ValidationRulesGrid_AfterRowActivate.
    ''' </summary>
    Private Sub ChangeToolbarButtonState(ByVal bFieldExists As Boolean, ByVal bValRulesExists As Boolean)
        Dim utmTools As UltraToolbarsManager = utmValRules
        utmTools.Tools("Add single field rule").SharedProps.Enabled = bFieldExists
        utmTools.Tools("Add multi-field rule").SharedProps.Enabled = bFieldExists
        utmTools.Tools("Delete validation rule").SharedProps.Enabled = bValRulesExists
        utmTools.Tools("Rename validation rule").SharedProps.Enabled = bValRulesExists
        utmTools.Tools("Properties").SharedProps.Enabled = bValRulesExists
        If ValidationRulesGrid.Rows.Count = 0 Then
            utmTools.Tools("Move Up").SharedProps.Enabled = False
            utmTools.Tools("Move Down").SharedProps.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the field grid with one row per folder field, in folder order. Row i therefore maps
    ''' to FolderFields item i, which FieldGrid_AfterRowActivate relies on.
    ''' </summary>
    Private Sub FillFieldGrid()
        Dim i As Integer

        ClearFields()
        If m_oFolder Is Nothing Then
            ChangeToolbarButtonState(False, False)
            Exit Sub
        End If

        If m_oFolder.FolderFields.Count = 0 Then
            ChangeToolbarButtonState(False, m_oFolder.ValidationRules.Count > 0)
            Exit Sub
        End If
        Dim FieldData As DataSet
        Dim FieldDef As Cascade.Project.CscFolderFieldDef
        Dim gridItm As clsFieldGridItem
        Dim nRowIndex As Integer
        Dim rowVals() As Object = Nothing
        FieldData = FieldGrid.DataSource
        For i = 0 To m_oFolder.FolderFields.Count - 1
            FieldDef = m_oFolder.FolderFields.Item(i)
            gridItm = InitFieldGridRow(FieldDef, rowVals)
            FieldData.Tables(FIELDS).Rows.Add(rowVals)
            ' After Rows.Add the new data row is the last one, so Count - 1 is its grid row. For
            ' example, the third field added gives Count 3 and grid row 2.
            nRowIndex = FieldData.Tables(FIELDS).Rows.Count
            UpdateFieldRow(FieldDef, FieldGrid.Rows(nRowIndex - 1))
            FieldGrid.Rows(nRowIndex - 1).Cells(0).Tag = gridItm
        Next i

        ChangeToolbarButtonState((m_oFolder.FolderFields.Count > 0), m_oFolder.ValidationRules.Count > 0)
        If FieldGrid.Rows.Count > 0 Then
            ' Every rebuild leaves the first row selected. Callers that need a different field row
            ' must reselect it afterwards.
            FieldGrid.Rows(0).Selected = True
        End If


    End Sub

    ''' <summary>
    ''' Rebuilds the rule grid in the folder's rule order, keeping grid row i equal to
    ''' ValidationRules item i. Only text is set here; UpdateValidationRules applies colours and
    ''' images separately.
    ''' </summary>
    Private Sub FillValidationRulesGrid()
        Dim i As Integer

        ClearValidationRules()
        If m_oFolder Is Nothing Then
            ChangeToolbarButtonState(False, False)
            Exit Sub
        End If

        If m_oFolder.ValidationRules.Count = 0 Then
            ChangeToolbarButtonState(m_oFolder.FolderFields.Count > 0, False)
            Exit Sub
        End If

        Dim ValRulesData As DataSet
        ValRulesData = ValidationRulesGrid.DataSource
        Dim valRule As CscValidationRule
        Dim rowVals() As String
        For i = 0 To m_oFolder.ValidationRules.Count - 1
            valRule = m_oFolder.ValidationRules.Item(i)
            rowVals = InitValidationRulesGridRow(valRule)
            ValRulesData.Tables(VALRULES).Rows.Add(rowVals)
        Next i

        ChangeToolbarButtonState(m_oFolder.FolderFields.Count > 0, m_oFolder.ValidationRules.Count > 0)
        ' Row 0 exists here, because an empty rule list has already returned above.
        ValidationRulesGrid.Rows(0).Selected = True
    End Sub

    ''' <summary>
    ''' Works like InitFieldGridRow, but for one column of a table field. The item carries the
    ''' column's global ID and index, and column 1 lists only the table rules for this table field
    ''' that use the column's default display name.
    ''' </summary>
    Private Function InitColumnGridRow(ByVal oField As CscFolderFieldDef, ByVal oTableModel As CscTableModel, ByVal ColIndex As Integer, ByRef rowVals() As Object) As clsFieldGridItem
        Dim i As Integer
        Dim valRules As CscValidationRules
        Dim gridItm As clsFieldGridItem
        Dim valRuleName As String = Nothing

        ' ReDim hands the caller a fresh two-element array through the ByRef parameter.
        ReDim rowVals(1)
        valRules = m_oFolder.ValidationRules
        gridItm = New clsFieldGridItem(m_oProject)
        gridItm.m_bIsTableColumn = True
        gridItm.m_FieldIndex = oField.Index
        gridItm.m_FieldName = oField.Name
        gridItm.m_GlobalColumnID = oTableModel.ModelColumns.ItemByIndex(ColIndex).GlobalColumnID
        gridItm.m_ColumnIndex = ColIndex
        rowVals(0) = gridItm
        For i = 0 To m_oFolder.ValidationRules.Count - 1
            If valRules.Item(i).IsTableRule Then
                If valRules.Item(i).TableName = oField.Name Then
                    If valRules.Item(i).UsesTableColumn(m_oProject.GlobalColumns.ItemByID(oTableModel.ModelColumns.ItemByIndex(ColIndex).GlobalColumnID).DisplayNameLocalizations.Default) Then
                        If Len(valRuleName) = 0 Then
                            valRuleName = valRules.Item(i).Name
                        Else
                            valRuleName = valRuleName & "; " & valRules.Item(i).Name
                        End If
                    End If
                End If
            End If
        Next i
        rowVals(1) = valRuleName

        Return gridItm

    End Function

    ''' <summary>
    ''' Fills rowVals with the row item and with the names of the rules whose UsesField accepts this
    ''' field name, joined with "; ". Returns the same item so the caller can store it as the cell
    ''' Tag.
    ''' </summary>
    Private Function InitFieldGridRow(ByVal oField As CscFolderFieldDef, ByRef rowVals() As Object) As clsFieldGridItem
        Dim i As Integer
        Dim valRules As CscValidationRules
        Dim gridItm As clsFieldGridItem
        Dim valRuleName As String = Nothing

        ReDim rowVals(1)
        valRules = m_oFolder.ValidationRules
        gridItm = New clsFieldGridItem(m_oProject)
        gridItm.m_bIsTableColumn = False
        gridItm.m_FieldIndex = oField.Index
        gridItm.m_FieldName = oField.Name
        rowVals(0) = gridItm
        For i = 0 To m_oFolder.ValidationRules.Count - 1
            If valRules.Item(i).UsesField(oField.Name) Then
                ' Len of Nothing is 0, so the first match is added without a separator; e.g. rules
                ' "R1" and "R2" give "R1; R2". With no match the value stays Nothing.
                If Len(valRuleName) = 0 Then
                    valRuleName = valRules.Item(i).Name
                Else
                    valRuleName = valRuleName & "; " & valRules.Item(i).Name
                End If
            End If
        Next i
        rowVals(1) = valRuleName

        Return gridItm

    End Function

    ''' <summary>
    ''' Returns the rule name and its dependent field names joined with "; ", e.g. fields A, B and C
    ''' give "A; B; C". A rule with no dependent fields gives Nothing in the second element.
    ''' </summary>
    Private Function InitValidationRulesGridRow(ByVal oValRule As CscValidationRule) As String()
        Dim i As Integer
        Dim rowVals(1) As String
        Dim strFields As String = Nothing
        Dim strDefFields As String = Nothing
        rowVals(0) = oValRule.Name

        For i = 0 To oValRule.DependentFieldsCount - 1
            If Len(strFields) = 0 Then
                strFields = oValRule.DependentFieldName(i)
            Else
                strFields = strFields & "; " & oValRule.DependentFieldName(i)
            End If
        Next i

        rowVals(1) = strFields
        Return rowVals

    End Function

    ''' <summary>
    ''' Styles every rule row; the grid must already hold one row per rule.
    ''' </summary>
    Private Sub UpdateValidationRules()
        Dim i As Integer
        For i = 0 To m_oFolder.ValidationRules.Count - 1
            UpdateValidationRule(i)
        Next i
    End Sub

    ''' <summary>
    ''' Ignores a missing folder and out-of-range indexes. The grid row to style is taken at the
    ''' same index as the rule.
    ''' </summary>
    Private Sub UpdateValidationRule(ByVal Index As Integer)
        Dim nIndex As Integer
        Dim valRule As CscValidationRule
        Dim tmpStr As String = Nothing

        If m_oFolder Is Nothing Then
            Exit Sub
        End If

        If Index >= m_oFolder.ValidationRules.Count Then
            Exit Sub
        End If

        valRule = m_oFolder.ValidationRules.Item(Index)

        ' Derived rules get a grey name.
        If valRule.Derived Then
            ValidationRulesGrid.Rows(Index).Cells(0).Appearance.ForeColor = Color.FromArgb(120, 120, 120)
        End If

        ' The second column shows active rules in normal window text and inactive rules in grey.
        If valRule.Active Then
            ValidationRulesGrid.Rows(Index).Cells(1).Appearance.ForeColor = Color.FromKnownColor(KnownColor.WindowText)
        Else
            ValidationRulesGrid.Rows(Index).Cells(1).Appearance.ForeColor = Color.FromArgb(120, 120, 120)
        End If
        ' Picks the index into ValRuleImageList: single-field plain rule 0, multi-field plain rule
        ' 1, single-field table rule 2, multi-field table rule 3. For example, a multi-field table
        ' rule uses image 3.
        If valRule.SingleFieldRule Then
            If valRule.IsTableRule Then
                nIndex = 2
            Else
                nIndex = 0
            End If
        Else
            If valRule.IsTableRule Then
                nIndex = 3
            Else
                nIndex = 1
            End If
        End If
        ValidationRulesGrid.Rows(Index).Cells(0).Appearance.Image = ValRuleImageList.Images(nIndex)
        ValidationRulesGrid.Rows(Index).Update()
    End Sub

    ''' <summary>
    ''' Derived fields are greyed, and every field row gets the first image of FieldImageList.
    ''' </summary>
    Private Sub UpdateFieldRow(ByVal oField As CscFolderFieldDef, ByVal oRow As UltraGridRow)

        If oField.Derived Then
            oRow.Cells(0).Appearance.ForeColor = Color.FromArgb(120, 120, 120)
        End If
        oRow.Cells(0).Appearance.Image = FieldImageList.Images(0)
    End Sub


    Private Sub ctlFolderValidationRules_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SystemColorsChanged
        RefreshUltraLabel(lblHeader)
        RefreshUltraWinGrid(Me.FieldGrid)
        RefreshUltraWinGrid(Me.ValidationRulesGrid)
    End Sub

    ''' <summary>
    ''' Dispatches on the tool key; these keys must match the ones used in InitToolbar and in the
    ''' enable logic.
    ''' </summary>
    Private Sub utmValRules_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmValRules.ToolClick

        Select Case e.Tool.Key
            Case "Move Down"
                OnMoveDown()
            Case "Move Up"
                OnMoveUp()
            Case "Add single field rule"
                OnAddSingleFieldRule()
            Case "Add multi-field rule"
                OnAddMultiFieldRule()
            Case "Rename validation rule"
                OnRenameValRule()
            Case "Delete validation rule"
                OnRemoveValidationRule()
            Case "Properties"
                OnValRuleProperties()
        End Select

    End Sub

    ''' <summary>
    ''' Puts the name cell of the selected rule into edit mode. The new name is applied when editing
    ''' ends, in ValidationRulesGrid_BeforeExitEditMode.
    ''' </summary>
    Private Sub OnRenameValRule()
        If ValidationRulesGrid.ActiveRow Is Nothing OrElse _
            Not ValidationRulesGrid.ActiveRow.Selected Then
            MsgBox(m_oResMgr.GetString("NoCurrentValRule"), MsgBoxStyle.OkOnly, oIApplication.MsgBoxTitle)
            Exit Sub
        End If

        ValidationRulesGrid.ActiveCell = ValidationRulesGrid.ActiveRow.Cells(0)
        ValidationRulesGrid.PerformAction(UltraGridAction.EnterEditMode)
    End Sub

    ''' <summary>
    ''' Creates an empty multi-field rule with a generated unique name and appends it to both the
    ''' folder and the grid. It then opens the rule's property dialog so its fields can be chosen.
    ''' </summary>
    Private Sub OnAddMultiFieldRule()
        Dim UniqueName As Boolean = True
        Dim valRuleName As String
        Dim i As Integer
        Dim strRuleNameGen As String
        strRuleNameGen = m_oResMgr.GetString("ValRule")
        i = 1
        ' Counts up from 1 until the resource prefix plus the number is not an existing rule name;
        ' the loop runs while UniqueName stays True. For example, with prefix+1 and prefix+2
        ' taken, the third pass picks prefix+3.
        Do
            valRuleName = strRuleNameGen & i.ToString()
            If Not m_oFolder.ValidationRules.ItemExists(valRuleName) Then
                UniqueName = False
            End If
            i += 1
        Loop While UniqueName
        Dim DataSet As DataSet
        DataSet = FieldGrid.DataSource
        Dim oValRule As CscValidationRule
        oValRule = New CscValidationRule
        oValRule.SingleFieldRule = False
        oValRule.Active = True
        oValRule.Name = valRuleName
        m_oFolder.ValidationRules.Add(oValRule)

        Dim rowVals(1) As String
        Dim dataRow As DataRow
        DataSet = ValidationRulesGrid.DataSource
        rowVals(0) = valRuleName
        rowVals(1) = ""
        ' Activating Rows(oValRule.Index) below relies on this appended row sharing the rule's
        ' index in the collection.
        dataRow = DataSet.Tables(VALRULES).Rows.Add(rowVals)
        ChangeToolbarButtonState(m_oFolder.FolderFields.Count > 0, m_oFolder.ValidationRules.Count > 0)
        ' ShowValRuleProperties rewrites whichever grid row is active, so the active row must be
        ' set before the dialog opens.
        ValidationRulesGrid.ActiveRow = ValidationRulesGrid.Rows(oValRule.Index)
        RaiseEvent Changed()
        If Not oValRule Is Nothing Then
            ShowValRuleProperties(oValRule)
        End If
    End Sub

    ''' <summary>
    ''' Adds the single-field rule for the active field row, or reuses an existing one, makes sure
    ''' it is active, and opens its property dialog.
    ''' </summary>
    Private Sub OnAddSingleFieldRule()
        If FieldGrid.ActiveRow Is Nothing OrElse _
            Not FieldGrid.Rows(FieldGrid.ActiveRow.Index).Selected Then
            MsgBox(m_oResMgr.GetString("NoCurrentField"), MsgBoxStyle.OkOnly, oIApplication.MsgBoxTitle)
            Exit Sub
        End If
        Dim currRowIndex, FieldIndex As Integer
        currRowIndex = FieldGrid.ActiveRow.Index
        Dim DataSet As DataSet
        DataSet = FieldGrid.DataSource
        Dim oValRule As CscValidationRule
        Dim gridItm As clsFieldGridItem
        ' The row's Tag item tells a plain field apart from a table column and gives the field
        ' index.
        gridItm = FieldGrid.Rows(FieldGrid.ActiveRow.Index).Cells(0).Tag
        Dim currField As CscFolderFieldDef
        currField = m_oFolder.FolderFields.Item(gridItm.m_FieldIndex)


        If Not gridItm.m_bIsTableColumn Then
            ' An existing single-field rule on the same field is reused instead of creating a
            ' second one. A new rule is named with the "RulePrefix" resource followed by the field
            ' name.
            oValRule = HaveSingleFieldValidationRule(currField.Name, False, m_oFolder)
            If oValRule Is Nothing Then
                oValRule = New CscValidationRule
                oValRule.SingleFieldRule = True
                oValRule.Active = True
                oValRule.AddDependentFieldName(currField.Name)
                oValRule.Name = m_oResMgr.GetString("RulePrefix") & currField.Name
                m_oFolder.ValidationRules.Add(oValRule)
                Dim rowVals(1) As String
                Dim dataRow As DataRow
                DataSet = ValidationRulesGrid.DataSource
                rowVals(0) = oValRule.Name
                rowVals(1) = ""
                dataRow = DataSet.Tables(VALRULES).Rows.Add(rowVals)
            End If
        Else
            ' For a table column, the rule depends on the column's default display name and uses
            ' the table field name as TableName. Both the lookup and the new rule's name combine
            ' field and column: prefix, field name, ":" and column name.
            oValRule = HaveSingleFieldValidationRule(m_oProject.GlobalColumns.ItemByID(gridItm.m_GlobalColumnID).DisplayNameLocalizations.Default, True, m_oFolder, gridItm.m_FieldName)
            If oValRule Is Nothing Then
                oValRule = New CscValidationRule
                oValRule.SingleFieldRule = True
                oValRule.Active = True
                oValRule.AddDependentFieldName(m_oProject.GlobalColumns.ItemByID(gridItm.m_GlobalColumnID).DisplayNameLocalizations.Default)
                ' Marks the first and only dependent name as a table column.
                oValRule.IsTableColumn(0) = True
                oValRule.IsTableRule = True
                oValRule.TableName = gridItm.m_FieldName
                oValRule.Name = m_oResMgr.GetString("RulePrefix") & gridItm.m_FieldName & ":" & m_oProject.GlobalColumns.ItemByID(gridItm.m_GlobalColumnID).DisplayNameLocalizations.Default

                m_oFolder.ValidationRules.Add(oValRule)
                Dim rowVals() As String
                Dim dataRow As DataRow
                ReDim rowVals(1)
                DataSet = ValidationRulesGrid.DataSource
                rowVals = InitValidationRulesGridRow(oValRule)
                dataRow = DataSet.Tables(VALRULES).Rows.Add(rowVals)

            End If
        End If
        ' A reused rule that was inactive is switched back on.
        If Not oValRule.Active Then
            oValRule.Active = True
        End If

        ChangeToolbarButtonState(m_oFolder.FolderFields.Count > 0, m_oFolder.ValidationRules.Count > 0)
        ValidationRulesGrid.ActiveRow = ValidationRulesGrid.Rows(oValRule.Index)
        RaiseEvent Changed()
        If Not oValRule Is Nothing Then
            ShowValRuleProperties(oValRule)
        End If

        'update the field pane
        FieldGrid.Rows(currRowIndex).Activate()
        ' ShowValRuleProperties rebuilds the field grid, which selects row 0, so the field row
        ' saved at the start is activated and selected again.
        FieldGrid.Rows(currRowIndex).Selected = True

    End Sub

    ''' <summary>
    ''' Deletes the selected rule only after a Yes answer; No and Cancel both keep it.
    ''' </summary>
    Private Sub OnRemoveValidationRule()
        If ValidationRulesGrid.ActiveRow Is Nothing OrElse _
            Not ValidationRulesGrid.ActiveRow.Selected Then
            MsgBox(m_oResMgr.GetString("NoCurrentValRule"), MsgBoxStyle.OkOnly, oIApplication.MsgBoxTitle)
            Exit Sub
        End If

        Dim ValRuleIndex As Integer
        Dim valRule As CscValidationRule
        Dim msg As String
        ValRuleIndex = ValidationRulesGrid.ActiveRow.Index
        valRule = m_oFolder.ValidationRules.Item(ValRuleIndex)

        msg = String.Format(m_oResMgr.GetString("DeleteValRule"), valRule.Name)
        If MsgBox(msg, MsgBoxStyle.YesNoCancel, oIApplication.MsgBoxTitle) = MsgBoxResult.Yes Then
            Try
                ' Removes the rule from the folder and the grid row at the same index, keeping
                ' both lists aligned. Delete(False) skips the grid's own confirmation prompt.
                m_oFolder.ValidationRules.Remove(ValRuleIndex)
                ValidationRulesGrid.Rows(ValRuleIndex).Delete(False)
                If ValidationRulesGrid.Rows.Count > 0 Then
                    ' The selection moves to the row above the deleted one, or stays at index 0
                    ' when the first rule was deleted. For example, deleting index 3 selects index
                    ' 2; deleting index 0 selects the rule that moved up into index 0.
                    If ValRuleIndex > 0 Then
                        ValRuleIndex -= 1
                    End If
                    If ValRuleIndex > ValidationRulesGrid.Rows.Count Then
                        ValRuleIndex = ValidationRulesGrid.Rows.Count - 1
                    End If
                    ValidationRulesGrid.Rows(ValRuleIndex).Selected = True
                    ValidationRulesGrid.ActiveRow = ValidationRulesGrid.Rows(ValRuleIndex)
                End If
                ' Refreshes the used-rules column of the field grid, which still listed the
                ' deleted rule.
                FillFieldGrid()
                RaiseEvent Changed()
            Catch ex As Exception
                ' On any failure the message is shown and the toolbar update below is skipped.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, oIApplication.MsgBoxTitle)
                Exit Sub
            End Try
            ChangeToolbarButtonState(m_oFolder.FolderFields.Count > 0, m_oFolder.ValidationRules.Count > 0)
        End If
    End Sub

    ''' <summary>
    ''' Opens the property dialog for the selected rule, using the grid row index as the collection
    ''' index.
    ''' </summary>
    Private Sub OnValRuleProperties()
        If ValidationRulesGrid.ActiveRow Is Nothing OrElse _
            Not ValidationRulesGrid.Rows(ValidationRulesGrid.ActiveRow.Index).Selected Then
            MsgBox(m_oResMgr.GetString("NoCurrentValRule"), MsgBoxStyle.OkOnly, oIApplication.MsgBoxTitle)
            Exit Sub
        End If

        Dim ValRuleIndex As Integer
        Dim valRule As CscValidationRule

        ValRuleIndex = ValidationRulesGrid.ActiveRow.Index
        valRule = m_oFolder.ValidationRules.Item(ValRuleIndex)
        ShowValRuleProperties(valRule)

    End Sub

    Private Sub OnMoveDown()
        MoveValRule(False)
    End Sub
    Private Sub OnMoveUp()
        MoveValRule(True)
    End Sub

    ''' <summary>
    ''' Swaps the active rule with its neighbour above (UP True) or below, in both the grid's
    ''' DataTable and the folder's collection. i + nChange stays in range only because
    ''' ValidationRulesGrid_AfterRowActivate disables Move Up on the first row and Move Down on the
    ''' last.
    ''' </summary>
    Private Sub MoveValRule(ByVal UP As Boolean)
        Dim ds As DataSet
        Dim ii, i As Integer
        Dim s As Object
        Dim nChange As Integer

        If UP Then
            nChange = -1
        Else
            nChange = 1
        End If

        If ValidationRulesGrid.ActiveRow Is Nothing Then
            Exit Sub
        End If
        Dim valRuleName As String
        valRuleName = ValidationRulesGrid.ActiveRow.Cells(0).Text
        i = ValidationRulesGrid.ActiveRow.Index
        'if the current validationrule is derived, do not move it
        'if UP direction, if the validationrule above is derived, do not move it
        'if down direction, if validationrule below is derived, do not move it
        If Not m_oFolder.ValidationRules.Item(i).Derived Then
            If Not m_oFolder.ValidationRules.Item(i + nChange).Derived Then
                m_bAutomaticUpdate = True
                ds = ValidationRulesGrid.DataSource
                ' Column 1 is read-only, so the flag is lifted while both cells of the two rows
                ' are exchanged. For example, moving row 2 up swaps the name and field list of
                ' rows 2 and 1.
                ds.Tables(VALRULES).Columns(1).ReadOnly = False
                For ii = 0 To 1
                    s = ds.Tables(VALRULES).Rows(i).Item(ii)
                    ds.Tables(VALRULES).Rows(i).Item(ii) = ds.Tables(VALRULES).Rows(i + nChange).Item(ii)
                    ds.Tables(VALRULES).Rows(i + nChange).Item(ii) = s
                Next ii
                'restore the column's read only attribute
                ds.Tables(VALRULES).Columns(1).ReadOnly = True
                ' The collection is moved the same way, so each grid row and rule index still
                ' match.
                m_oFolder.ValidationRules.Move(i, i + nChange)
                ValidationRulesGrid.Rows(i + nChange).Selected = True
                ValidationRulesGrid.Rows(i + nChange).Activate()
                ValidationRulesGrid.Rows(i).Selected = False
                ' Both rows are restyled, because the rule at each index has changed and styling
                ' is looked up by index.
                UpdateValidationRule(i + nChange)
                UpdateValidationRule(i)
                m_bAutomaticUpdate = False
                RaiseEvent Changed()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Returns the first single-field rule whose only dependent field is FieldName and whose table
    ''' flag (and, for a table rule, table name) matches, or Nothing if there is none.
    ''' </summary>
    Private Function HaveSingleFieldValidationRule(ByVal FieldName As String, ByVal bIsTableRule As Boolean, ByVal oDocFolder As CscFolderDef, Optional ByVal TableName As String = Nothing) As CscValidationRule
        Dim i As Integer
        Dim oFldDef As CscFolderFieldDef
        Dim oValRule As CscValidationRule

        For i = 0 To oDocFolder.ValidationRules.Count - 1
            oValRule = oDocFolder.ValidationRules.Item(i)
            If oValRule.SingleFieldRule Then
                If Not oValRule.DependentFieldsCount = 1 Then
                    Continue For
                End If
                If oValRule.DependentFieldName(0) = FieldName Then
                    ' Plain-field lookups ignore TableName; table lookups also require the rule's
                    ' TableName to equal the given one.
                    If oValRule.IsTableRule = bIsTableRule AndAlso (Not bIsTableRule OrElse oValRule.TableName = TableName) Then
                        Return oValRule
                    End If
                End If
            End If
        Next i
        Return Nothing
    End Function


    ''' <summary>
    ''' Opens the single-field or multi-field dialog for oValRule, then refreshes the field grid and
    ''' rewrites the active rule row from the rule. When this is called, the active row must be
    ''' oValRule's row, because its index is where the new text is written.
    ''' </summary>
    Private Sub ShowValRuleProperties(ByVal oValRule As CscValidationRule)
        Dim bValRuleChanged As Boolean
        Dim RuleToEdit As Integer
        Dim ds As DataSet
        ' The index is kept in case the grid has no active row after the dialog closes; it is
        ' restored from this value below.
        RuleToEdit = ValidationRulesGrid.ActiveRow.Index
        If oValRule.SingleFieldRule Then
            bValRuleChanged = dlgSingleFieldValRule.ShowValidationRule(oValRule, m_oProject, Me)
        Else
            bValRuleChanged = dlgMultiFieldValRule.ShowValidationRule(oValRule, m_oFolder, m_oProject, Me)
        End If
        If ValidationRulesGrid.ActiveRow Is Nothing Then
            ValidationRulesGrid.ActiveRow = ValidationRulesGrid.Rows(RuleToEdit)
            ValidationRulesGrid.ActiveRow.Selected = True
        End If
        'update the grid
        FillFieldGrid()
        ds = ValidationRulesGrid.DataSource
        Dim rowVals() As String
        rowVals = InitValidationRulesGridRow(oValRule)
        ' The dialog may have changed both the name and the field list, so both cells are
        ' rewritten, with column 1's read-only flag lifted for the write.
        ds.Tables(VALRULES).Columns(1).ReadOnly = False

        ds.Tables(VALRULES).Rows(ValidationRulesGrid.ActiveRow.Index).Item(0) = rowVals(0)
        ds.Tables(VALRULES).Rows(ValidationRulesGrid.ActiveRow.Index).Item(1) = rowVals(1)
        ds.Tables(VALRULES).Columns(1).ReadOnly = True
        UpdateValidationRule(Me.ValidationRulesGrid.ActiveRow.Index)
        ' Changed is raised only when the dialog reports an edit.
        If bValRuleChanged Then
            RaiseEvent Changed()
        End If
    End Sub

    ''' <summary>
    ''' Keeps exactly one selected row, matching the active row, and sets the rule tools for it.
    ''' Move Up and Move Down start enabled and are then switched off for a derived rule; Up is also
    ''' off at index 0 or below a derived rule, and Down on the last row. Delete, rename and
    ''' properties are enabled only for non-derived rules; with no active row all of them are off.
    ''' </summary>
    Private Sub ValidationRulesGrid_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ValidationRulesGrid.AfterRowActivate
        Dim bDeleteEnabled As Boolean = False
        Dim bRenameEnabled As Boolean = False
        Dim bPropertiesEnabled As Boolean = False


        Dim nIndex As Integer
        Dim valRule As CscValidationRule
        Dim tlDelUp, tlDelDown As ButtonTool

        tlDelUp = utmValRules.Tools.Item("Move Up")
        tlDelDown = utmValRules.Tools.Item("Move Down")
        If ValidationRulesGrid.ActiveRow Is Nothing Then
            tlDelUp.SharedProps.Enabled = False
            tlDelDown.SharedProps.Enabled = False
        Else
            tlDelUp.SharedProps.Enabled = True
            tlDelDown.SharedProps.Enabled = True
            nIndex = Me.ValidationRulesGrid.ActiveRow.Index
            ValidationRulesGrid.Selected.Rows.Clear()
            ValidationRulesGrid.Rows(nIndex).Selected = True
            ValidationRulesGrid.ActiveRow = ValidationRulesGrid.Rows(nIndex)
            ' A row with no matching rule returns early, leaving the delete, rename and properties
            ' tools as they were.
            If m_oFolder.ValidationRules.Count <= nIndex Then
                Exit Sub
            End If
            valRule = m_oFolder.ValidationRules.Item(nIndex)

            ' If validation rule is derived, disable all toolbar options
            If valRule.Derived Then
                tlDelUp.SharedProps.Enabled = False
                tlDelDown.SharedProps.Enabled = False
            End If

            ' make sure you can't move root to above a derived rule
            If nIndex > 0 Then
                If m_oFolder.ValidationRules.Item(nIndex - 1).Derived Then
                    tlDelUp.SharedProps.Enabled = False
                End If
            End If

            'if current rule is first rule disable up
            If nIndex = 0 Then
                tlDelUp.SharedProps.Enabled = False
            End If
            If nIndex = ValidationRulesGrid.Rows.Count - 1 Then
                tlDelDown.SharedProps.Enabled = False
            End If

            If Not valRule.Derived Then
                bDeleteEnabled = True
                bRenameEnabled = True
                bPropertiesEnabled = True
            Else
                bPropertiesEnabled = False
            End If
        End If
        utmValRules.Tools.Item("Delete validation rule").SharedProps.Enabled = bDeleteEnabled
        utmValRules.Tools.Item("Rename validation rule").SharedProps.Enabled = bRenameEnabled
        utmValRules.Tools.Item("Properties").SharedProps.Enabled = bPropertiesEnabled

    End Sub

    ''' <summary>
    ''' Keeps the selection on the active row alone, and enables the single-field rule tool only for
    ''' a non-derived field. The row index is used as the field index.
    ''' </summary>
    Private Sub FieldGrid_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles FieldGrid.AfterRowActivate
        Dim bAddFieldValRule As Boolean
        Dim gridItm As clsFieldGridItem
        Dim FieldIndex As Integer
        If FieldGrid.ActiveRow Is Nothing Then
            bAddFieldValRule = False
        Else
            FieldIndex = FieldGrid.ActiveRow.Index
            FieldGrid.Selected.Rows.Clear()
            FieldGrid.Rows(FieldIndex).Selected = True
            If m_oFolder.FolderFields.Count <= FieldIndex Then
                Exit Sub
            End If

            Dim FieldDef As CscFolderFieldDef
            FieldDef = m_oFolder.FolderFields.Item(FieldIndex)
            If FieldDef.Derived Then
                bAddFieldValRule = False
            Else
                bAddFieldValRule = True
            End If

        End If

        utmValRules.Tools.Item("Add single field rule").SharedProps.Enabled = bAddFieldValRule

    End Sub

    ''' <summary>
    ''' In the rule grid, Enter commits the current edit, and "." and space are swallowed so they
    ''' cannot be typed into a rule name.
    ''' </summary>
    Private Sub ValidationRulesGrid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ValidationRulesGrid.KeyPress
        If ValidationRulesGrid.ActiveCell Is Nothing Then
            Exit Sub
        End If

        If e.KeyChar = ChrW(Keys.Enter) Then
            ValidationRulesGrid.PerformAction(UltraGridAction.ExitEditMode, False, False)
        ElseIf (e.KeyChar = ".") Or (e.KeyChar = " ") Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Applies an in-place edit of the rule name cell to the folder as a rename.
    ''' </summary>
    Private Sub ValidationRulesGrid_BeforeExitEditMode(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeExitEditModeEventArgs) Handles ValidationRulesGrid.BeforeExitEditMode
        ' A cancelled edit only leaves edit mode, without renaming.
        If e.CancellingEditOperation Then
            ValidationRulesGrid.PerformAction(UltraGridAction.ExitEditMode, False, False)
            Exit Sub
        End If

        If ValidationRulesGrid.ActiveCell.Column.Index <> 0 Then
            Exit Sub
        End If

        ' Value still holds the old name while Text holds what was typed, so if they are equal
        ' there is nothing to rename.
        If CType(ValidationRulesGrid.ActiveCell.Value, String) = ValidationRulesGrid.ActiveCell.Text Then
            Exit Sub
        End If

        Try
            ' The collection renames by the old name. If it throws, the error text is shown and
            ' e.Cancel keeps the cell in edit mode.
            m_oFolder.ValidationRules.Rename(ValidationRulesGrid.ActiveCell.Value, ValidationRulesGrid.ActiveCell.Text)
            RaiseEvent Changed()
            ' The field grid's used-rules column shows rule names, so it is rebuilt after a
            ' rename.
            FillFieldGrid()
        Catch
            System.Windows.Forms.MessageBox.Show(Err.Description, oIApplication.MsgBoxTitle)
            e.Cancel = True
        End Try


    End Sub

    ''' <summary>
    ''' A double-click on a cell, the row selector or another row area opens the properties dialog.
    ''' A double-click on the name cell does not, because that cell is left for in-place renaming.
    ''' </summary>
    Private Sub ValidationRulesGrid_DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles ValidationRulesGrid.DoubleClickRow

        If e.RowArea = RowArea.Cell OrElse e.RowArea = RowArea.RowSelectorArea OrElse e.RowArea = RowArea.Other Then
            If e.RowArea = RowArea.Cell AndAlso ValidationRulesGrid.ActiveCell.Column.Index = 0 Then
                Exit Sub
            End If

            OnValRuleProperties()
        End If
    End Sub

    ''' <summary>
    ''' A right-click activates the cell under the pointer, or else its row. The active row then
    ''' follows the click, and FieldGrid_AfterRowActivate updates the selection and tool state to
    ''' match.
    ''' </summary>
    Private Sub FieldGrid_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FieldGrid.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim oClickedElement As Infragistics.Win.UIElement
            Dim oClickedPoint As Point
            Dim localGrid As UltraGridBase = FieldGrid
            Dim oClickedCell As UltraGridCell
            Dim oClickedRow As UltraGridRow

            oClickedPoint = New Point(e.X, e.Y)
            oClickedElement = localGrid.DisplayLayout.UIElement.ElementFromPoint(oClickedPoint)
            oClickedCell = CType(oClickedElement.GetContext(GetType(UltraGridCell)), UltraGridCell)

            If Not oClickedCell Is Nothing Then
                oClickedCell.Activate()
            Else
                oClickedRow = CType(oClickedElement.GetContext(GetType(UltraGridRow)), UltraGridRow)
                If Not oClickedRow Is Nothing Then
                    oClickedRow.Activate()
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Same right-click handling as the field grid; here the activation runs
    ''' ValidationRulesGrid_AfterRowActivate, which updates the selection and the rule tools.
    ''' </summary>
    Private Sub ValidationRulesGrid_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ValidationRulesGrid.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim oClickedElement As Infragistics.Win.UIElement
            Dim oClickedPoint As Point
            Dim localGrid As UltraGridBase = ValidationRulesGrid
            Dim oClickedCell As UltraGridCell
            Dim oClickedRow As UltraGridRow

            oClickedPoint = New Point(e.X, e.Y)
            oClickedElement = localGrid.DisplayLayout.UIElement.ElementFromPoint(oClickedPoint)
            oClickedCell = CType(oClickedElement.GetContext(GetType(UltraGridCell)), UltraGridCell)

            If Not oClickedCell Is Nothing Then
                oClickedCell.Activate()
            Else
                oClickedRow = CType(oClickedElement.GetContext(GetType(UltraGridRow)), UltraGridRow)
                If Not oClickedRow Is Nothing Then
                    oClickedRow.Activate()
                End If
            End If

        End If
    End Sub
End Class
