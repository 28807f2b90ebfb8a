' Shows the validation rules of one class in two linked grids: one lists the class's fields, with
' table fields expanded into one row per table-model column and the rules that use each, and the
' other lists the class's rules with the fields each depends on. SetClass is the entry point: it
' builds the two DataSets once, refills both grids from the class's Fields and ValidationRules
' collections, and styles the rule rows. Toolbar clicks go through utmValRules_ToolClick to
' handlers that edit the ValidationRules collection directly and then patch the matching DataTable
' row, raising Changed afterwards. Every handler assumes that grid row i shows ValidationRules
' item i. SetProject has to come before SetClass whenever the class has table fields, because
' m_oProject resolves table models and global columns.
Option Strict Off
Option Explicit On

Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Infragistics.Win.UltraWinToolbars
Imports System.Resources

Public Class ctlValidationRules
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Project used to resolve table models, global columns and the root class; it is set only
    ''' through SetProject and is not checked for Nothing before use.
    ''' </summary>
    Private m_oProject As CscProject
    ''' <summary>
    ''' Class whose fields and rules are displayed; Nothing means both grids are empty. The order of
    ''' its ValidationRules collection must match the row order of ValidationRulesGrid, because
    ''' every handler maps the active row index straight to a collection index.
    ''' </summary>
    Private m_oClass As CscClass
    Private m_nPaintCount As Integer = 0
    Private m_bCellListIsOpen As Boolean = False
    ''' <summary>
    ''' Raised to True only while MoveValRule swaps row contents, and reset to False before Changed
    ''' is raised.
    ''' </summary>
    Private m_bAutomaticUpdate As Boolean = False
    ''' <summary>
    ''' Name of the single table in the field grid's DataSet; ClearFields and FillFieldGrid look the
    ''' table up by this name.
    ''' </summary>
    Private Const FIELDS As String = "Fields"
    ''' <summary>
    ''' Name of the single table in the rule grid's DataSet; every handler that rewrites a rule row
    ''' goes through this table.
    ''' </summary>
    Private Const VALRULES As String = "ValRules"
    Private m_FieldToolbarClicked As Boolean = False
    Private m_LocatorToolbarClicked As Boolean = False
    ''' <summary>
    ''' Lets both SetClass and the Load handler call InitializeDataSource, whichever runs first,
    ''' while the DataSets are built only once.
    ''' </summary>
    Private m_bDataSourceInitialized As Boolean = False
    ''' <summary>
    ''' Shared by all instances; supplies the localized header texts, column captions, tool
    ''' captions, message texts and the default rule name parts.
    ''' </summary>
    Private Shared m_oResMgr As New ResourceManager("Galtarix.ProjectExtension.ctlValidationRules_lng", GetType(ctlValidationRules).Module.Assembly)

    ''' <summary>
    ''' Raised after each change to the class's rules: add, delete, rename, move, activate,
    ''' deactivate, or a properties dialog closed with OK.
    ''' </summary>
    Public Event Changed()

    Public Sub New()
        ' The colour refresh calls come after InitializeComponent because the label and both grids
        ' must already exist.
        MyBase.New()
        InitializeComponent()
        modColorLabel.RefreshUltraLabel(lblHeader)
        modColorLabel.RefreshUltraWinGrid(FieldGrid)
        modColorLabel.RefreshUltraWinGrid(ValidationRulesGrid)
    End Sub

    Public Sub RefreshFields()
        ' Rebuilds both grids from the class that is already set, for example after fields were
        ' edited elsewhere.
        SetClass(m_oClass)
    End Sub

    ''' <summary>
    ''' Order matters: the DataSets must exist before the Fill methods add rows, and
    ''' UpdateValidationRules can style rule rows only after FillValidationRulesGrid has created
    ''' them.
    ''' </summary>
    Public Sub SetClass(ByVal oClass As CscClass)
        m_oClass = oClass

        ' SetClass can be called before the control has loaded, so the data source may not exist
        ' yet.
        If Not m_bDataSourceInitialized Then
            InitializeDataSource()
        End If

        If Not m_oClass Is Nothing Then
            ' BeginUpdate and EndUpdate suppress repainting while many rows are added one at a
            ' time.
            FieldGrid.BeginUpdate()
            FillFieldGrid()
            FieldGrid.EndUpdate()
            ValidationRulesGrid.BeginUpdate()
            FillValidationRulesGrid()
            UpdateValidationRules()
            ValidationRulesGrid.EndUpdate()

            FieldGrid.UpdateData()
            ValidationRulesGrid.UpdateData()
            ' A class with ClassID 0 gets the project-level header; any other class gets its name
            ' put into the localized format string.
            If m_oClass.ClassID = 0 Then
                lblHeader.Text = " " & m_oResMgr.GetString("ValidationRulesForProject")
            Else
                lblHeader.Text = " " & System.String.Format(m_oResMgr.GetString("ValidationRulesFor"), m_oClass.Name)
            End If
        Else
            ' With no class, both tables are emptied and all rule-changing buttons are disabled,
            ' so no handler can reach m_oClass while it is Nothing.
            ClearFields()
            ClearValidationRules()
            ChangeToolbarButtonState(False, False)
            lblHeader.Text = " " & m_oResMgr.GetString("ValidationRules")
        End If
    End Sub

    Public Sub SetProject(ByVal oProject As CscProject)
        m_oProject = oProject
    End Sub

    ''' <summary>
    ''' Unlike SetClass(Nothing), this leaves the header text as it was.
    ''' </summary>
    Public Sub Clear()
        ClearFields()
        ClearValidationRules()
        m_oClass = Nothing
        ChangeToolbarButtonState(False, False)
    End Sub

    Public Sub SaveChanges()
    End Sub
    ''' <summary>
    ''' Each caption comes from the resource key "TOOL_" followed by the tool key, so the tool keys
    ''' here, in ChangeToolbarButtonState and in utmValRules_ToolClick must match the keys the
    ''' toolbar manager defines.
    ''' </summary>
    Private Sub InitToolbar()
        utmValRules.Tools.Item("Move Down").SharedProps.Caption = m_oResMgr.GetString("TOOL_Move Down")
        utmValRules.Tools.Item("Move Up").SharedProps.Caption = m_oResMgr.GetString("TOOL_Move Up")
        utmValRules.Tools.Item("Add single field rule").SharedProps.Caption = m_oResMgr.GetString("TOOL_Add single field rule")
        utmValRules.Tools.Item("Add multi-field rule").SharedProps.Caption = m_oResMgr.GetString("TOOL_Add multi-field rule")
        utmValRules.Tools.Item("Rename validation rule").SharedProps.Caption = m_oResMgr.GetString("TOOL_Rename validation rule")
        utmValRules.Tools.Item("Delete validation rule").SharedProps.Caption = m_oResMgr.GetString("TOOL_Delete validation rule")
        utmValRules.Tools.Item("Properties").SharedProps.Caption = m_oResMgr.GetString("TOOL_Properties")
        utmValRules.Tools.Item("Activate").SharedProps.Caption = m_oResMgr.GetString("TOOL_Activate")
        utmValRules.Tools.Item("Deactivate").SharedProps.Caption = m_oResMgr.GetString("TOOL_Deactivate")

        lblHeader.Text = " " & m_oResMgr.GetString("ValidationRules")
        ' Accelerator keys are assigned from the language settings found under the given registry
        ' path.
        Galtarix.Shared.modToolbar.DefineAcceleratorKeys(utmValRules, "SOFTWARE\Galtarix\Transformation\4.0\Languages")
    End Sub
    ''' <summary>
    ''' The DataSource is Nothing until InitializeDataSource has run, so clearing is skipped then;
    ''' clearing the DataTable also removes the bound grid rows.
    ''' </summary>
    Private Sub ClearFields()
        Dim dsData As Data.DataSet

        dsData = FieldGrid.DataSource
        If Not dsData Is Nothing Then
            dsData.Tables(FIELDS).Clear()
        End If
    End Sub

    Private Sub ClearValidationRules()
        Dim dsData As Data.DataSet

        dsData = ValidationRulesGrid.DataSource
        If Not dsData Is Nothing Then
            dsData.Tables(VALRULES).Clear()
        End If
    End Sub
    Private Sub ctlFieldDef_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Captions are set on every load, and the data source is built here only if SetClass has
        ' not already built it.
        InitToolbar()
        If Not m_bDataSourceInitialized Then
            InitializeDataSource()
        End If
    End Sub

    ''' <summary>
    ''' Builds two DataSets with one table each and two string columns per table. Column captions
    ''' come from resources, so all other code reaches the columns by index (0 and 1), never by
    ''' name. In the rule table column 0 is writable so the grid can rename a rule in place, and
    ''' column 1 is read-only; code that rewrites column 1 switches ReadOnly off around the write,
    ''' because a read-only DataColumn refuses writes from code as well.
    ''' </summary>
    Private Sub InitializeDataSource()
        Dim oDSView As Data.DataSet
        Dim oTblColumns As Data.DataColumnCollection
        Dim oColumn As Data.DataColumn


        '' Init validation rules table
        oDSView = New Data.DataSet
        oDSView.Tables.Add(VALRULES)
        oTblColumns = oDSView.Tables(VALRULES).Columns

        oColumn = oTblColumns.Add(m_oResMgr.GetString("ValRule"), System.Type.GetType("System.String"), "")
        oColumn.ReadOnly = False
        oColumn = oTblColumns.Add(m_oResMgr.GetString("UsedFields"), System.Type.GetType("System.String"), "")
        oColumn.ReadOnly = True

        ValidationRulesGrid.DataSource = oDSView


        '' Init fields table
        oDSView = New Data.DataSet
        oDSView.Tables.Add(FIELDS)
        oTblColumns = oDSView.Tables(FIELDS).Columns

        oColumn = oTblColumns.Add(m_oResMgr.GetString("Field"), System.Type.GetType("System.String"), "")
        oColumn.ReadOnly = False
        oColumn = oTblColumns.Add(m_oResMgr.GetString("Used Rules"), System.Type.GetType("System.String"), "")
        oColumn.ReadOnly = True

        ' Column 0 of the field table receives clsFieldGridItem objects from the Init...GridRow
        ' functions; the same object is kept in the grid cell's Tag for later lookups.
        FieldGrid.DataSource = oDSView

        m_bDataSourceInitialized = True
    End Sub

    Private Sub FieldGrid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles FieldGrid.InitializeLayout
        ' Both field grid columns are display-only; fields are not edited here.
        e.Layout.Bands(0).Columns(0).CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        e.Layout.Bands(0).Columns(1).CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
    End Sub

    Private Sub ValidationRulesGrid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ValidationRulesGrid.InitializeLayout
        ' Only column 1 of the rule grid (used fields) is locked, so column 0 can be edited to
        ' rename a rule.
        e.Layout.Bands(0).Columns(1).CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
    End Sub
    ''' <summary>
    ''' The add buttons need at least one field; delete, rename and properties need at least one
    ''' rule. The move buttons are only switched off when the grid is empty, and Activate and
    ''' Deactivate are left alone; otherwise ValidationRulesGrid_AfterRowActivate decides their
    ''' state.
    ''' </summary>
    Private Sub ChangeToolbarButtonState(ByVal bFieldExists As Boolean, ByVal bValRulesExists As Boolean)
        utmValRules.Tools.Item("Add single field rule").SharedProps.Enabled = bFieldExists
        utmValRules.Tools.Item("Add multi-field rule").SharedProps.Enabled = bFieldExists
        utmValRules.Tools.Item("Delete validation rule").SharedProps.Enabled = bValRulesExists
        utmValRules.Tools.Item("Rename validation rule").SharedProps.Enabled = bValRulesExists
        utmValRules.Tools.Item("Properties").SharedProps.Enabled = bValRulesExists

        If ValidationRulesGrid.Rows.Count = 0 Then
            utmValRules.Tools.Item("Move Up").SharedProps.Enabled = False
            utmValRules.Tools.Item("Move Down").SharedProps.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' A non-table field gives one row. A table field gives one row per column of its table model,
    ''' and gives no row when its model name is empty or not found in the project. Example: a
    ''' document field "Date" and a table field "Items" whose model has 3 columns give 4 rows:
    ''' "Date", then "Items:" followed by each column's default display name.
    ''' </summary>
    Private Sub FillFieldGrid()
        Dim lCount As Integer
        Dim oFieldDef As CscFieldDef
        Dim oFieldGridItem As clsFieldGridItem
        Dim nRowNumber As Integer
        Dim rowVals() As Object = Nothing
        Dim dsData As Data.DataSet

        ClearFields()

        If m_oClass Is Nothing Then
            ChangeToolbarButtonState(False, False)
            Exit Sub
        End If

        ' With no fields the grid stays empty, but delete, rename and properties still depend on
        ' whether rules exist.
        If m_oClass.Fields.Count = 0 Then
            ChangeToolbarButtonState(False, m_oClass.ValidationRules.Count > 0)
            Exit Sub
        End If

        ' Read only after the checks above; while the class has fields, the data source must
        ' already exist.
        dsData = FieldGrid.DataSource

        For lCount = 0 To m_oClass.Fields.Count - 1
            oFieldDef = m_oClass.Fields.Item(lCount)

            If oFieldDef.FieldType = CscExtractionFieldType.kscftTable Then
                Dim sTableName As String = oFieldDef.TableModelName
                ' Table models are looked up by name in the project, so m_oProject must be set at
                ' this point.
                If Len(sTableName) > 0 AndAlso m_oProject.TableModels.ItemExists(sTableName) Then
                    Dim oTableModel As CscTableModel = m_oProject.TableModels.ItemByName(sTableName)
                    For lCol As Integer = 0 To oTableModel.ModelColumns.Count - 1
                        oFieldGridItem = InitColumnGridRow(oFieldDef, oTableModel, lCol, rowVals)
                        dsData.Tables(FIELDS).Rows.Add(rowVals)
                        ' After Add, the row count minus one is the new row's index; the code
                        ' assumes the bound grid row at that index is the same row, which requires
                        ' that the grid is not sorted or filtered.
                        nRowNumber = dsData.Tables(FIELDS).Rows.Count
                        'Update the row look
                        UpdateFieldRow(oFieldDef, FieldGrid.Rows(nRowNumber - 1))
                        ' The Tag keeps the clsFieldGridItem so OnAddSingleFieldRule can tell
                        ' which field or table column a row stands for.
                        FieldGrid.Rows(nRowNumber - 1).Cells(0).Tag = oFieldGridItem
                    Next
                End If
            Else
                oFieldGridItem = InitFieldGridRow(oFieldDef, rowVals)
                dsData.Tables(FIELDS).Rows.Add(rowVals)
                nRowNumber = dsData.Tables(FIELDS).Rows.Count
                'Update the row look
                UpdateFieldRow(oFieldDef, FieldGrid.Rows(nRowNumber - 1))
                FieldGrid.Rows(nRowNumber - 1).Cells(0).Tag = oFieldGridItem
            End If
        Next

        ChangeToolbarButtonState(True, m_oClass.ValidationRules.Count > 0)
        If FieldGrid.Rows.Count > 0 Then
            ' Selects the first row so a field is ready for "Add single field rule", which demands
            ' a selected field row.
            FieldGrid.Rows(0).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Adds one row per rule in collection order, which sets up the row index to collection index
    ''' mapping the handlers rely on. Row styling is not done here; SetClass follows up with
    ''' UpdateValidationRules.
    ''' </summary>
    Private Sub FillValidationRulesGrid()
        Dim lCount As Integer
        Dim oValRule As CscValidationRule
        Dim dsData As Data.DataSet

        ClearValidationRules()

        If m_oClass Is Nothing Then
            ChangeToolbarButtonState(False, False)
            Exit Sub
        End If

        If m_oClass.ValidationRules.Count = 0 Then
            ' With no rules the add buttons still depend on whether fields exist.
            ChangeToolbarButtonState(m_oClass.Fields.Count > 0, False)
            Exit Sub
        End If

        dsData = ValidationRulesGrid.DataSource

        Dim rowVals() As String
        For lCount = 0 To m_oClass.ValidationRules.Count - 1
            oValRule = m_oClass.ValidationRules.Item(lCount)
            rowVals = InitValidationRulesGridRow(oValRule)
            dsData.Tables(VALRULES).Rows.Add(rowVals)
        Next

        ChangeToolbarButtonState(m_oClass.Fields.Count > 0, True)
        ' Safe because the early exit above guarantees at least one rule, and so at least one row.
        ValidationRulesGrid.Rows(0).Selected = True
    End Sub

    ''' <summary>
    ''' Identifies one field grid row: the field's name and index in the class, and for a table
    ''' column also its global column ID and its index in the table model. ToString gives
    ''' "Field:Column" for table columns, using the column's default display name, so field "Items"
    ''' with column "Amount" shows as "Items:Amount"; for other fields it gives just the field name.
    ''' </summary>
    Private Class clsFieldGridItem
        Public m_FieldName As String
        Public m_GlobalColumnID As Integer
        Public m_bIsTableColumn As Boolean
        Public m_FieldIndex As Integer
        Public m_ColumnIndex As Integer
        Private m_oProject As CscProject

        Public Overrides Function ToString() As String
            If m_bIsTableColumn Then
                Return m_FieldName & ":" & m_oProject.GlobalColumns.ItemByID(m_GlobalColumnID).DisplayNameLocalizations.Default
            Else
                Return m_FieldName
            End If
        End Function
        Public Sub New(ByVal oProj As CscProject)
            m_oProject = oProj
        End Sub
    End Class
    ''' <summary>
    ''' Builds the two cells for one table column. The second cell lists, separated by "; ", the
    ''' rules that are table rules on this field's table and report using this column, where the
    ''' column is matched by its default display name. Example: rules R1 and R3 match, so the cell
    ''' holds "R1; R3"; with no match it stays Nothing and shows as empty.
    ''' </summary>
    Private Function InitColumnGridRow(ByVal oField As CscFieldDef, ByVal oTableModel As CscTableModel, ByVal ColIndex As Integer, ByRef rowVals() As Object) As clsFieldGridItem
        Dim lCount As Integer
        Dim sUsedBy As String = Nothing
        Dim oFieldGridItem As clsFieldGridItem

        ' A fresh two-element array on each call, returned through the ByRef parameter for the
        ' caller to pass to Rows.Add.
        ReDim rowVals(1)

        oFieldGridItem = New clsFieldGridItem(m_oProject)
        oFieldGridItem.m_bIsTableColumn = True
        oFieldGridItem.m_FieldIndex = oField.Index
        oFieldGridItem.m_FieldName = oField.Name
        ' The column is resolved by its position in the table model; the global column ID is what
        ' ToString and OnAddSingleFieldRule later use to get the display name.
        oFieldGridItem.m_GlobalColumnID = oTableModel.ModelColumns.ItemByIndex(ColIndex).GlobalColumnID
        oFieldGridItem.m_ColumnIndex = ColIndex

        'init the first column cell
        rowVals(0) = oFieldGridItem

        For lCount = 0 To m_oClass.ValidationRules.Count - 1
            If m_oClass.ValidationRules.Item(lCount).IsTableRule Then
                If m_oClass.ValidationRules.Item(lCount).TableName = oField.Name Then
                    If m_oClass.ValidationRules.Item(lCount).UsesTableColumn(m_oProject.GlobalColumns.ItemByID(oTableModel.ModelColumns.ItemByIndex(ColIndex).GlobalColumnID).DisplayNameLocalizations.Default) Then
                        ' Len of Nothing is 0 in VB, so the first match starts the list without a
                        ' leading separator.
                        If Len(sUsedBy) = 0 Then
                            sUsedBy = m_oClass.ValidationRules.Item(lCount).Name
                        Else
                            sUsedBy = sUsedBy & "; " & m_oClass.ValidationRules.Item(lCount).Name
                        End If
                    End If
                End If
            End If
        Next
        'init the second column cell
        rowVals(1) = sUsedBy

        Return oFieldGridItem
    End Function
    ''' <summary>
    ''' Same as InitColumnGridRow but for a non-table field: any rule for which UsesField returns
    ''' True for the field name is listed, whether or not it is a table rule.
    ''' </summary>
    Private Function InitFieldGridRow(ByVal oField As CscFieldDef, ByRef rowVals() As Object) As clsFieldGridItem
        Dim lCount As Integer
        Dim sUsedBy As String = Nothing
        Dim oFieldGridItem As clsFieldGridItem

        ReDim rowVals(1)

        oFieldGridItem = New clsFieldGridItem(m_oProject)
        oFieldGridItem.m_bIsTableColumn = False
        oFieldGridItem.m_FieldIndex = oField.Index
        oFieldGridItem.m_FieldName = oField.Name

        'init the first column cell
        rowVals(0) = oFieldGridItem

        For lCount = 0 To m_oClass.ValidationRules.Count - 1
            If m_oClass.ValidationRules.Item(lCount).UsesField(oField.Name) Then
                If Len(sUsedBy) = 0 Then
                    sUsedBy = m_oClass.ValidationRules.Item(lCount).Name
                Else
                    sUsedBy = sUsedBy & "; " & m_oClass.ValidationRules.Item(lCount).Name
                End If
            End If
        Next
        'init the second column cell
        rowVals(1) = sUsedBy
        Return oFieldGridItem
    End Function

    ''' <summary>
    ''' Finds the class that supplies a rule's definition and returns its name through sRetClass. A
    ''' class of Nothing means the project root, which is reported with the localized
    ''' "&lt;project&gt;" label. A derived rule that is inactive sends the search up to the parent
    ''' class; a derived active rule, or a rule that is not derived, ends the search at the current
    ''' class. If the class has no rule of that name the result is Nothing and sRetClass is left
    ''' unchanged. Example: rule X is derived and inactive in class B, whose parent A defines X as
    ''' not derived, so sRetClass becomes "A".
    ''' </summary>
    Private Function FindValidationRuleDefinition(ByVal oClass As CscClass, ByVal sValRule As String, ByRef sRetClass As String) As CscValidationRule
        Dim bAlreadyAtRoot As Boolean = False

        If oClass Is Nothing Then
            oClass = m_oProject.RootClass
            bAlreadyAtRoot = True
        End If

        If oClass.ValidationRules.ItemExists(sValRule) Then
            Dim oRule As CscValidationRule = oClass.ValidationRules.ItemByName(sValRule)

            If oRule.Derived Then
                If Not oRule.Active Then
                    ' A parent of Nothing leads the next call to the root class with
                    ' bAlreadyAtRoot set, which gives the project label.
                    Return (FindValidationRuleDefinition(oClass.ParentClass, sValRule, sRetClass))
                Else
                    sRetClass = oClass.Name
                    Return oRule
                End If
            Else
                If bAlreadyAtRoot Then
                    sRetClass = m_oResMgr.GetString("<project>")
                Else
                    sRetClass = oClass.Name
                End If
                Return oRule
            End If
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Builds the two display strings for one rule: its name, then either a "deactivated" note
    ''' naming the defining class or the list of dependent fields joined by "; ". For table rules,
    ''' dependent names that are table columns get the table name as a prefix. Example: a table rule
    ''' on "Items" with the column "Amount" and the plain field "Total" gives "Items:Amount; Total".
    ''' </summary>
    Private Function InitValidationRulesGridRow(ByVal oValRule As CscValidationRule) As String()
        Dim sUsedBy As String = Nothing
        Dim lCount As Integer
        Dim sOverriddenBy As String = Nothing
        Dim rowVals(1) As String
        Dim sSingleFields As String = Nothing

        'init the first column cell
        rowVals(0) = oValRule.Name

        If oValRule.Active = False Then
            ' Only the class name passed back through sOverriddenBy is needed here; if nothing is
            ' found it stays Nothing and is formatted as an empty string.
            FindValidationRuleDefinition(m_oClass, oValRule.Name, sOverriddenBy)
            rowVals(1) = System.String.Format(m_oResMgr.GetString("deactivated"), sOverriddenBy)
            Return rowVals
        End If

        If Not oValRule.IsTableRule Then
            For lCount = 0 To oValRule.DependentFieldsCount - 1
                If Len(sSingleFields) = 0 Then
                    sSingleFields = oValRule.DependentFieldName(lCount)
                Else
                    sSingleFields = sSingleFields & "; " & oValRule.DependentFieldName(lCount)
                End If
            Next
        Else
            Dim sTmp As String
            For lCount = 0 To oValRule.DependentFieldsCount - 1
                If oValRule.IsTableColumn(lCount) Then
                    sTmp = oValRule.TableName & ":" & oValRule.DependentFieldName(lCount)
                Else
                    sTmp = oValRule.DependentFieldName(lCount)
                End If

                If Len(sSingleFields) = 0 Then
                    sSingleFields = sTmp
                Else
                    sSingleFields = sSingleFields & "; " & sTmp
                End If
            Next
        End If
        rowVals(1) = sSingleFields
        Return rowVals
    End Function

    ''' <summary>
    ''' Styles each rule row in turn; every rule must already have a grid row at the same index.
    ''' </summary>
    Private Sub UpdateValidationRules()
        Dim lCount As Integer
        For lCount = 0 To m_oClass.ValidationRules.Count - 1
            UpdateValidationRule(lCount)
        Next
    End Sub
    ''' <summary>
    ''' Greys the name cell of a derived rule and the fields cell of an inactive one, and picks the
    ''' row image: single-field non-table 0, multi-field non-table 1, single-field table 2,
    ''' multi-field table 3. An index beyond the rule count, or no class, does nothing.
    ''' </summary>
    Private Sub UpdateValidationRule(ByVal Index As Integer)
        Dim nIndex As Integer
        Dim oValRule As CscValidationRule
        Dim sDefClass As String = Nothing

        If m_oClass Is Nothing Then
            Exit Sub
        End If

        If Index >= m_oClass.ValidationRules.Count Then
            Exit Sub
        End If

        oValRule = m_oClass.ValidationRules.Item(Index)

        If oValRule.Derived Then
            FindValidationRuleDefinition(m_oClass, oValRule.Name, sDefClass)
            ' A derived rule's grey is never reset here, which is fine only because the grid is
            ' refilled when the class changes; a row that later holds a non-derived rule keeps the
            ' grey unless it is restyled anew.
            ValidationRulesGrid.Rows(Index).Cells(0).Appearance.ForeColor = Color.FromArgb(120, 120, 120)
        End If

        If oValRule.Active Then
            ' Active rules get the normal window text colour back, so switching a rule from
            ' inactive to active restores the row's look.
            ValidationRulesGrid.Rows(Index).Cells(1).Appearance.ForeColor = Color.FromKnownColor(KnownColor.WindowText)
        Else
            ValidationRulesGrid.Rows(Index).Cells(1).Appearance.ForeColor = Color.FromArgb(120, 120, 120)
        End If

        If oValRule.SingleFieldRule Then
            If oValRule.IsTableRule Then
                nIndex = 2
            Else
                nIndex = 0
            End If
        Else
            If oValRule.IsTableRule Then
                nIndex = 3
            Else
                nIndex = 1
            End If
        End If

        ValidationRulesGrid.Rows(Index).Cells(0).Appearance.Image = ValRuleImageList.Images(nIndex)
        ' Refreshes the row so the new appearance is shown at once.
        ValidationRulesGrid.Rows(Index).Update()
    End Sub
    ''' <summary>
    ''' Greys derived fields and picks the row image by field type: document 0, page 1, table 2.
    ''' Other field types get no image.
    ''' </summary>
    Private Sub UpdateFieldRow(ByVal oField As CscFieldDef, ByVal oRow As Infragistics.Win.UltraWinGrid.UltraGridRow)
        If oField.Derived Then
            oRow.Cells(0).Appearance.ForeColor = Color.FromArgb(120, 120, 120)
        End If

        Select Case oField.FieldType
            Case CscExtractionFieldType.kscftDocument
                oRow.Cells(0).Appearance.Image = FieldImageList.Images(0)
            Case CscExtractionFieldType.kscftPage
                oRow.Cells(0).Appearance.Image = FieldImageList.Images(1)
            Case CscExtractionFieldType.kscftTable
                oRow.Cells(0).Appearance.Image = FieldImageList.Images(2)
        End Select
    End Sub

    Private Sub ctlValidationRules_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SystemColorsChanged
        ' Re-applies the theme colours when Windows system colours change, since they were set
        ' once in the constructor.
        modColorLabel.RefreshUltraLabel(lblHeader)
        modColorLabel.RefreshUltraWinGrid(FieldGrid)
        modColorLabel.RefreshUltraWinGrid(ValidationRulesGrid)
    End Sub

    Private Sub utmValRules_ToolClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmValRules.ToolClick
        ' The Select Case matches tool keys, not captions, so localized captions do not affect it.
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
            Case "Activate"
                OnActivateValRule()
            Case "Deactivate"
                OnDeactivateValRule()
        End Select
    End Sub

    ''' <summary>
    ''' Needs an active row that is also selected. It only puts the name cell into edit mode; the
    ''' rename itself happens in ValidationRulesGrid_BeforeExitEditMode when editing ends.
    ''' </summary>
    Private Sub OnRenameValRule()
        If ValidationRulesGrid.ActiveRow Is Nothing Then
            MsgBox(m_oResMgr.GetString("NoCurrentValRule"), MsgBoxStyle.OkOnly, oIApplication.MsgBoxTitle)
            Exit Sub
        Else
            If Not ValidationRulesGrid.ActiveRow.Selected Then
                MsgBox(m_oResMgr.GetString("NoCurrentValRule"), MsgBoxStyle.OkOnly, oIApplication.MsgBoxTitle)
                Exit Sub
            End If
        End If

        ValidationRulesGrid.ActiveCell = ValidationRulesGrid.ActiveRow.Cells(0)
        ValidationRulesGrid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
    End Sub
    ''' <summary>
    ''' Only a derived rule gets Active set to False; AfterRowActivate enables this button only for
    ''' derived active rules. The row text is rebuilt either way, so a deactivated rule then shows
    ''' the "deactivated" note with its defining class.
    ''' </summary>
    Private Sub OnDeactivateValRule()
        Dim oValRule As CscValidationRule
        Dim dsData As Data.DataSet

        If ValidationRulesGrid.ActiveRow Is Nothing Then
            MsgBox(m_oResMgr.GetString("NoCurrentValRule"), MsgBoxStyle.OkOnly, oIApplication.MsgBoxTitle)
            Exit Sub
        Else
            If Not ValidationRulesGrid.ActiveRow.Selected Then
                MsgBox(m_oResMgr.GetString("NoCurrentValRule"), MsgBoxStyle.OkOnly, oIApplication.MsgBoxTitle)
                Exit Sub
            End If
        End If

        ' The active row index is used directly as the collection index.
        oValRule = m_oClass.ValidationRules.Item(ValidationRulesGrid.ActiveRow.Index)
        If oValRule.Derived Then
            oValRule.Active = False
        End If

        dsData = ValidationRulesGrid.DataSource
        Dim rowVals() As String
        rowVals = InitValidationRulesGridRow(oValRule)

        ' Column 1 is read-only in the DataTable, so writing it from code needs ReadOnly switched
        ' off for the write and back on afterwards.
        dsData.Tables(VALRULES).Columns(1).ReadOnly = False
        dsData.Tables(VALRULES).Rows(ValidationRulesGrid.ActiveRow.Index).Item(0) = rowVals(0)
        dsData.Tables(VALRULES).Rows(ValidationRulesGrid.ActiveRow.Index).Item(1) = rowVals(1)
        dsData.Tables(VALRULES).Columns(1).ReadOnly = True

        UpdateValidationRule(ValidationRulesGrid.ActiveRow.Index)

        ' The tool states are swapped here without waiting for a row activation, so the pair stays
        ' consistent with the new Active value.
        utmValRules.Tools.Item("Activate").SharedProps.Enabled = True
        utmValRules.Tools.Item("Deactivate").SharedProps.Enabled = False

        RaiseEvent Changed()
    End Sub

    ''' <summary>
    ''' Sets Active to True for the active row's rule, then rebuilds and restyles its row, which
    ''' removes the "deactivated" note and the grey.
    ''' </summary>
    Private Sub OnActivateValRule()
        Dim oValRule As CscValidationRule
        Dim dsData As Data.DataSet

        If ValidationRulesGrid.ActiveRow Is Nothing Then
            MsgBox(m_oResMgr.GetString("NoCurrentValRule"), MsgBoxStyle.OkOnly, oIApplication.MsgBoxTitle)
            Exit Sub
        Else
            If Not ValidationRulesGrid.Rows(ValidationRulesGrid.ActiveRow.Index).Selected Then
                MsgBox(m_oResMgr.GetString("NoCurrentValRule"), MsgBoxStyle.OkOnly, oIApplication.MsgBoxTitle)
                Exit Sub
            End If
        End If

        oValRule = m_oClass.ValidationRules.Item(ValidationRulesGrid.ActiveRow.Index)
        oValRule.Active = True

        dsData = ValidationRulesGrid.DataSource
        Dim rowVals() As String
        rowVals = InitValidationRulesGridRow(oValRule)
        dsData.Tables(VALRULES).Columns(1).ReadOnly = False
        dsData.Tables(VALRULES).Rows(ValidationRulesGrid.ActiveRow.Index).Item(0) = rowVals(0)
        dsData.Tables(VALRULES).Rows(ValidationRulesGrid.ActiveRow.Index).Item(1) = rowVals(1)
        dsData.Tables(VALRULES).Columns(1).ReadOnly = True

        UpdateValidationRule(ValidationRulesGrid.ActiveRow.Index)

        utmValRules.Tools.Item("Activate").SharedProps.Enabled = False
        utmValRules.Tools.Item("Deactivate").SharedProps.Enabled = True
        RaiseEvent Changed()
    End Sub

    ''' <summary>
    ''' Creates an empty multi-field rule with a unique name made from the localized "ValRule"
    ''' resource and the first free number starting at 1. Example: "ValRule1" and "ValRule2" exist,
    ''' so the new rule is "ValRule3". The rule is appended to the collection, a matching row with
    ''' an empty fields cell is appended to the grid, and the properties dialog opens at once so the
    ''' user can choose its fields.
    ''' </summary>
    Private Sub OnAddMultiFieldRule()
        Dim bFound As Boolean = True
        Dim sBaseName As String
        Dim nBaseID As Integer = 1
        Dim sRuleName As String
        Dim dsData As Data.DataSet
        Dim oValidationRule As CscValidationRule
        Dim oRow As Data.DataRow
        Dim rowVals() As String


        sBaseName = m_oResMgr.GetString("ValRule")
        Do While bFound
            sRuleName = sBaseName & nBaseID.ToString
            If Not m_oClass.ValidationRules.ItemExists(sRuleName) Then
                bFound = False
            End If
            ' The counter also goes up after a free name has been found, but the loop ends then,
            ' so sRuleName keeps the free name.
            nBaseID = nBaseID + 1
        Loop

        dsData = FieldGrid.DataSource
        oValidationRule = New CscValidationRuleClass
        oValidationRule.SingleFieldRule = False
        oValidationRule.Active = True
        oValidationRule.Name = sRuleName
        m_oClass.ValidationRules.Add(oValidationRule)

        ReDim rowVals(1)

        dsData = ValidationRulesGrid.DataSource
        rowVals(0) = sRuleName
        rowVals(1) = ""

        oRow = dsData.Tables(VALRULES).Rows.Add(rowVals)

        ChangeToolbarButtonState(m_oClass.Fields.Count > 0, m_oClass.ValidationRules.Count > 0)
        ' The new rule's Index is used as the grid row index; this relies on Add appending at the
        ' end, as the DataTable row was.
        ValidationRulesGrid.ActiveRow = ValidationRulesGrid.Rows(oValidationRule.Index)
        RaiseEvent Changed()

        If Not oValidationRule Is Nothing Then
            ShowValRuleProperties(oValidationRule)
        End If
    End Sub
    ''' <summary>
    ''' Needs a selected field row. It reuses an existing single-field rule for that field or table
    ''' column if HaveSingleFieldValidationRule finds one; otherwise it creates one named from the
    ''' "RulePrefix" resource followed by the field name, or by "Table:Column" for a table column.
    ''' In either case the rule ends up active and its properties dialog opens.
    ''' </summary>
    Private Sub OnAddSingleFieldRule()
        Dim oValRule As CscValidationRule
        Dim oFieldRow As Data.DataRow
        Dim rowVals() As String
        Dim oRow As Data.DataRow
        Dim rowVals2() As String
        Dim dsData As Data.DataSet
        Dim nRowIndex As Integer
        Dim oFieldDef As CscFieldDef
        Dim oFieldGridItem As clsFieldGridItem

        If FieldGrid.ActiveRow Is Nothing Then
            MsgBox(m_oResMgr.GetString("NoCurrentField"), MsgBoxStyle.OkOnly, oIApplication.MsgBoxTitle)
            Exit Sub
        Else
            If Not FieldGrid.Rows(FieldGrid.ActiveRow.Index).Selected Then
                MsgBox(m_oResMgr.GetString("NoCurrentField"), MsgBoxStyle.OkOnly, oIApplication.MsgBoxTitle)
                Exit Sub
            End If
        End If

        nRowIndex = FieldGrid.ActiveRow.Index
        dsData = FieldGrid.DataSource

        ' The Tag set in FillFieldGrid says whether the row is a plain field or one table column,
        ' and which one.
        oFieldGridItem = CType(FieldGrid.Rows(FieldGrid.ActiveRow.Index).Cells(0).Tag, clsFieldGridItem)
        ' For a table column row this is the table field itself, because column rows keep the
        ' index of their owning field.
        oFieldDef = m_oClass.Fields.Item(oFieldGridItem.m_FieldIndex)

        If Not oFieldGridItem.m_bIsTableColumn Then
            oValRule = HaveSingleFieldValidationRule(oFieldDef.Name, oFieldDef.Name, False, m_oClass)

            If oValRule Is Nothing Then
                oValRule = New CscValidationRuleClass
                oValRule.SingleFieldRule = True
                oValRule.Active = True
                oValRule.AddDependentFieldName(oFieldDef.Name)
                oValRule.Name = m_oResMgr.GetString("RulePrefix") & oFieldDef.Name
                m_oClass.ValidationRules.Add(oValRule)

                ReDim rowVals(1)

                dsData = ValidationRulesGrid.DataSource
                rowVals(0) = oValRule.Name
                rowVals(1) = ""
                oFieldRow = dsData.Tables(VALRULES).Rows.Add(rowVals)
            End If
        Else
            oValRule = HaveSingleFieldValidationRule(oFieldGridItem.m_FieldName, m_oProject.GlobalColumns.ItemByID(oFieldGridItem.m_GlobalColumnID).DisplayNameLocalizations.Default, True, m_oClass)
            If oValRule Is Nothing Then
                oValRule = New CscValidationRuleClass
                oValRule.SingleFieldRule = True
                oValRule.Active = True
                oValRule.AddDependentFieldName(m_oProject.GlobalColumns.ItemByID(oFieldGridItem.m_GlobalColumnID).DisplayNameLocalizations.Default)
                ' IsTableColumn(0) refers to the dependent name added just above, so the order of
                ' these calls matters.
                oValRule.IsTableColumn(0) = True
                oValRule.IsTableRule = True
                oValRule.TableName = oFieldGridItem.m_FieldName
                oValRule.Name = m_oResMgr.GetString("RulePrefix") & oFieldGridItem.m_FieldName & ":" & m_oProject.GlobalColumns.ItemByID(oFieldGridItem.m_GlobalColumnID).DisplayNameLocalizations.Default

                m_oClass.ValidationRules.Add(oValRule)

                ReDim rowVals2(1)
                dsData = ValidationRulesGrid.DataSource
                ' Unlike the plain-field branch, the row text is built by
                ' InitValidationRulesGridRow, so the fields cell shows "Table:Column" straight
                ' away.
                rowVals2 = InitValidationRulesGridRow(oValRule)
                oRow = dsData.Tables(VALRULES).Rows.Add(rowVals2)
            End If
        End If

        ' A rule that was found rather than created may be inactive; choosing to add it turns it
        ' back on.
        If oValRule.Active = False Then
            oValRule.Active = True
        End If

        ChangeToolbarButtonState(m_oClass.Fields.Count > 0, m_oClass.ValidationRules.Count > 0)
        ' Activating the rule's row makes ShowValRuleProperties act on it and triggers the toolbar
        ' update in AfterRowActivate.
        ValidationRulesGrid.ActiveRow = ValidationRulesGrid.Rows(oValRule.Index)
        RaiseEvent Changed()

        If Not oValRule Is Nothing Then
            ShowValRuleProperties(oValRule)
        End If
        ' ShowValRuleProperties rebuilds the field grid, which selects row 0, so the field row the
        ' user chose is activated and selected again here.
        FieldGrid.Rows(nRowIndex).Activate()
        FieldGrid.Rows(nRowIndex).Selected = True
    End Sub

    ''' <summary>
    ''' Asks for confirmation; only Yes deletes, No and Cancel do nothing. The rule is removed from
    ''' the collection first and then its grid row is deleted without the grid's own prompt, keeping
    ''' both in the same order. Any exception is shown in a message box and the button update is
    ''' skipped.
    ''' </summary>
    Private Sub OnRemoveValidationRule()
        Dim nRowIndex As Integer
        Dim oValRule As CscValidationRule
        Dim sMsg As String

        If ValidationRulesGrid.ActiveRow Is Nothing Then
            MsgBox(m_oResMgr.GetString("NoCurrentValRule"), MsgBoxStyle.OkOnly, oIApplication.MsgBoxTitle)
            Exit Sub
        Else
            If Not ValidationRulesGrid.ActiveRow.Selected Then
                MsgBox(m_oResMgr.GetString("NoCurrentValRule"), MsgBoxStyle.OkOnly, oIApplication.MsgBoxTitle)
                Exit Sub
            End If
        End If

        nRowIndex = ValidationRulesGrid.ActiveRow.Index
        oValRule = m_oClass.ValidationRules.Item(nRowIndex)

        sMsg = System.String.Format(m_oResMgr.GetString("DeleteValRule"), oValRule.Name)

        If MsgBox(sMsg, MsgBoxStyle.YesNoCancel, oIApplication.MsgBoxTitle) = MsgBoxResult.Yes Then
            Try
                m_oClass.ValidationRules.Remove(nRowIndex)
                ValidationRulesGrid.Rows(nRowIndex).Delete(False)
                If ValidationRulesGrid.Rows.Count > 0 Then
                    ' Selection moves to the row above the deleted one, or stays at row 0, which
                    ' now holds the former second rule.
                    If nRowIndex > 0 Then nRowIndex = nRowIndex - 1
                    If nRowIndex > ValidationRulesGrid.Rows.Count Then
                        nRowIndex = ValidationRulesGrid.Rows.Count - 1
                    End If

                    ValidationRulesGrid.Rows(nRowIndex).Selected = True
                    ValidationRulesGrid.ActiveRow = ValidationRulesGrid.Rows(nRowIndex)
                End If

                ' The field grid is refilled because its "used rules" column may still list the
                ' deleted rule.
                FillFieldGrid()
                RaiseEvent Changed()
            Catch exc As Exception
                MsgBox(exc.Message, MsgBoxStyle.Exclamation, oIApplication.MsgBoxTitle)
                Exit Sub
            End Try
            ChangeToolbarButtonState(m_oClass.Fields.Count > 0, m_oClass.ValidationRules.Count > 0)
        End If
    End Sub
    ''' <summary>
    ''' Opens the properties dialog for the rule in the active row, which must also be selected.
    ''' </summary>
    Private Sub OnValRuleProperties()
        Dim nRowIndex As Integer
        Dim oValRule As CscValidationRule

        If ValidationRulesGrid.ActiveRow Is Nothing Then
            MsgBox(m_oResMgr.GetString("NoCurrentValRule"), MsgBoxStyle.OkOnly, oIApplication.MsgBoxTitle)
            Exit Sub
        Else
            If Not ValidationRulesGrid.Rows(ValidationRulesGrid.ActiveRow.Index).Selected Then
                MsgBox(m_oResMgr.GetString("NoCurrentValRule"), MsgBoxStyle.OkOnly, oIApplication.MsgBoxTitle)
                Exit Sub
            End If
        End If

        nRowIndex = ValidationRulesGrid.ActiveRow.Index
        oValRule = m_oClass.ValidationRules.Item(nRowIndex)

        ShowValRuleProperties(oValRule)
    End Sub

    Private Sub OnMoveDown()
        MoveValRule(False)
    End Sub
    Private Sub OnMoveUp()
        MoveValRule(True)
    End Sub
    ''' <summary>
    ''' Swaps both cells of the active row with those of the row above (UP) or below, then moves the
    ''' rule in the collection the same way, so grid and collection keep the same order. Derived
    ''' rules cannot be moved, and no rule can be swapped with a derived one. Example: Up from row 2
    ''' gives lDir -1, so rows 2 and 1 swap contents, the collection moves item 2 to 1, and row 1
    ''' becomes the active row.
    ''' </summary>
    Private Sub MoveValRule(ByVal UP As Boolean)
        Dim lDir As Integer

        If UP Then
            lDir = -1
        Else
            lDir = 1
        End If

        If ValidationRulesGrid.ActiveRow Is Nothing Then
            Exit Sub
        End If

        Dim sSaveValue As String = ValidationRulesGrid.ActiveRow.Cells(0).Text
        Dim lCurrInd As Integer = ValidationRulesGrid.ActiveRow.Index

        ' The target row is read with lCurrInd + lDir without a range check; AfterRowActivate
        ' disables Up on the first row and Down on the last row.
        If m_oClass.ValidationRules.Item(lCurrInd).Derived Then
            Exit Sub
        End If

        If m_oClass.ValidationRules.Item(lCurrInd + lDir).Derived Then
            Exit Sub
        End If

        m_bAutomaticUpdate = True

        Dim dsData As Data.DataSet

        dsData = ValidationRulesGrid.DataSource
        ' Column 1 is read-only, so it is opened for the swap and locked again straight after.
        dsData.Tables(VALRULES).Columns(1).ReadOnly = False

        Dim lCol As Integer = 0
        Dim oSaveValRule As Object

        Do While lCol <= 1
            oSaveValRule = dsData.Tables(VALRULES).Rows(lCurrInd).Item(lCol)
            dsData.Tables(VALRULES).Rows(lCurrInd).Item(lCol) = dsData.Tables(VALRULES).Rows(lCurrInd + lDir).Item(lCol)
            dsData.Tables(VALRULES).Rows(lCurrInd + lDir).Item(lCol) = oSaveValRule
            lCol = lCol + 1
        Loop
        dsData.Tables(VALRULES).Columns(1).ReadOnly = True

        ' The collection is moved only after the DataTable rows were swapped, so both show the new
        ' order when Changed is raised.
        m_oClass.ValidationRules.Move(lCurrInd, lCurrInd + lDir)

        ValidationRulesGrid.Rows(lCurrInd + lDir).Selected = True
        ValidationRulesGrid.Rows(lCurrInd + lDir).Activate()
        ValidationRulesGrid.Rows(lCurrInd).Selected = False

        ' Cell appearance stays with the grid row and does not move with the data, so both rows
        ' are restyled for the rules they now hold.
        UpdateValidationRule(lCurrInd + lDir)
        UpdateValidationRule(lCurrInd)

        m_bAutomaticUpdate = False

        RaiseEvent Changed()
    End Sub

    ''' <summary>
    ''' Returns the first rule that is single-field with exactly one dependent name and matches the
    ''' request: in table mode the rule must be a table rule on table FieldName whose dependent is
    ''' ColumnName; otherwise it must be a non-table rule whose dependent is FieldName, and
    ''' ColumnName is ignored. Returns Nothing if no rule matches.
    ''' </summary>
    Private Function HaveSingleFieldValidationRule(ByVal FieldName As String, ByVal ColumnName As String, ByVal bIsTableRule As Boolean, ByVal oDocClass As CscClass) As CscValidationRule
        Dim lRules As Integer
        Dim oValRule As CscValidationRule
        Dim bUsesField As Boolean

        For lRules = 0 To oDocClass.ValidationRules.Count - 1
            oValRule = oDocClass.ValidationRules.Item(lRules)
            If oValRule.SingleFieldRule Then
                If oValRule.DependentFieldsCount = 1 Then
                    If bIsTableRule Then
                        If FieldName = oValRule.TableName Then
                            If oValRule.DependentFieldName(0) = ColumnName Then
                                If oValRule.IsTableRule Then
                                    Return oValRule
                                End If
                            End If
                        End If
                    Else
                        bUsesField = (oValRule.DependentFieldName(0) = FieldName)
                        If bUsesField AndAlso Not oValRule.IsTableRule Then
                            Return oValRule
                        End If


                    End If
                End If
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Opens the single-field or multi-field dialog depending on the rule type. The grid must have
    ''' an active row on entry; its index is taken before the dialog opens so it can be activated
    ''' again if the dialog leaves no active row. Afterwards the field grid is refilled, because the
    ''' rule's dependent fields may have changed, and the rule's row text and style are rebuilt.
    ''' Changed is raised only when the dialog returns True.
    ''' </summary>
    Private Sub ShowValRuleProperties(ByVal oValRule As CscValidationRule)
        Dim bOKed As Boolean
        Dim dsData As Data.DataSet
        Dim nRowIndex As Integer
        Dim rowVals2() As String

        nRowIndex = ValidationRulesGrid.ActiveRow.Index

        If oValRule.SingleFieldRule Then
            bOKed = dlgSingleFieldValRule.ShowValidationRule(oValRule, m_oProject, Me)
        Else
            bOKed = dlgMultiFieldValRule.ShowValidationRule(oValRule, m_oClass, m_oProject, Me)
        End If

        If ValidationRulesGrid.ActiveRow Is Nothing Then
            If ValidationRulesGrid.ActiveRow Is Nothing Then
                ValidationRulesGrid.ActiveRow = ValidationRulesGrid.Rows(nRowIndex)
                ValidationRulesGrid.ActiveRow.Selected = True
            End If
        End If

        ' Refilling the field grid selects its first row; OnAddSingleFieldRule selects the chosen
        ' row again afterwards.
        FillFieldGrid()

        dsData = ValidationRulesGrid.DataSource
        rowVals2 = InitValidationRulesGridRow(oValRule)
        dsData.Tables(VALRULES).Columns(1).ReadOnly = False
        dsData.Tables(VALRULES).Rows(ValidationRulesGrid.ActiveRow.Index).Item(0) = rowVals2(0)
        dsData.Tables(VALRULES).Rows(ValidationRulesGrid.ActiveRow.Index).Item(1) = rowVals2(1)
        dsData.Tables(VALRULES).Columns(1).ReadOnly = True
        UpdateValidationRule(ValidationRulesGrid.ActiveRow.Index)

        If bOKed Then
            RaiseEvent Changed()
        End If
    End Sub
    ''' <summary>
    ''' Keeps exactly one selected row and sets the tool states for the active rule. Move is off for
    ''' derived rules, Up is off on row 0 or below a derived rule, and Down is off on the last row.
    ''' Delete and rename are allowed only for non-derived rules; Activate or Deactivate only for
    ''' derived rules, depending on their Active flag. Example: 3 rows with row 0 derived and row 1
    ''' active and non-derived: Up off, Down on, Delete and Rename on, Activate and Deactivate off.
    ''' </summary>
    Private Sub ValidationRulesGrid_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ValidationRulesGrid.AfterRowActivate
        Dim bEnableDelete As Boolean = False
        Dim bEnableRename As Boolean = False
        Dim bEnableActivate As Boolean = False
        Dim bEnableDeactivate As Boolean = False
        Dim nCurrRow As Integer
        Dim oValRule As CscValidationRule

        bEnableActivate = False
        bEnableDeactivate = False

        Dim tlUp As ButtonTool
        Dim tlDown As ButtonTool
        tlUp = utmValRules.Tools("Move Up")
        tlDown = utmValRules.Tools("Move Down")

        If ValidationRulesGrid.ActiveRow Is Nothing Then
            tlUp.SharedProps.Enabled = False
            tlDown.SharedProps.Enabled = False
        Else
            tlUp.SharedProps.Enabled = True
            tlDown.SharedProps.Enabled = True

            nCurrRow = ValidationRulesGrid.ActiveRow.Index

            ' Clears any multi-selection so that the "active row must be selected" checks in the
            ' handlers hold for the active row only.
            ValidationRulesGrid.Selected.Rows.Clear()
            ValidationRulesGrid.Rows(nCurrRow).Selected = True

            oValRule = m_oClass.ValidationRules.Item(nCurrRow)
            If oValRule.Derived Then
                tlUp.SharedProps.Enabled = False
                tlDown.SharedProps.Enabled = False
            End If

            If nCurrRow > 0 Then
                If m_oClass.ValidationRules.Item(nCurrRow - 1).Derived Then
                    tlUp.SharedProps.Enabled = False
                End If
            End If

            If nCurrRow = 0 Then
                tlUp.SharedProps.Enabled = False
            End If

            If nCurrRow = ValidationRulesGrid.Rows.Count - 1 Then
                tlDown.SharedProps.Enabled = False
            End If
            If Not oValRule.Derived Then
                bEnableDelete = True
                bEnableRename = True
                bEnableActivate = False
                bEnableDeactivate = False
            Else
                If oValRule.Active Then
                    bEnableDeactivate = True
                Else
                    bEnableActivate = True
                End If
            End If
        End If

        utmValRules.Tools.Item("Delete validation rule").SharedProps.Enabled = bEnableDelete
        utmValRules.Tools.Item("Rename validation rule").SharedProps.Enabled = bEnableRename
        utmValRules.Tools.Item("Activate").SharedProps.Enabled = bEnableActivate
        utmValRules.Tools.Item("Deactivate").SharedProps.Enabled = bEnableDeactivate
    End Sub

    Private Sub FieldGrid_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles FieldGrid.AfterRowActivate
        ' Keeps exactly one selected field row, matching the active row that OnAddSingleFieldRule
        ' checks.
        Dim nCurrRow As Integer
        If FieldGrid.ActiveRow Is Nothing Then
            Exit Sub
        End If
        nCurrRow = FieldGrid.ActiveRow.Index
        FieldGrid.Selected.Rows.Clear()
        FieldGrid.Rows(nCurrRow).Selected = True
    End Sub

    Private Sub ValidationRulesGrid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ValidationRulesGrid.KeyPress
        If Not ValidationRulesGrid.ActiveCell Is Nothing Then
            ' Enter ends editing of the name cell at once, which fires BeforeExitEditMode and with
            ' it the rename.
            If e.KeyChar = Chr(Keys.Return) Then
                ValidationRulesGrid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
            ElseIf (CStr(e.KeyChar) = ".") Or (CStr(e.KeyChar) = " ") Then
                ' Dots and spaces are swallowed while a cell is active, so names typed in the grid
                ' cannot contain them; names made in code, such as "Prefix" + "Table:Column", are
                ' not limited by this.
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' On a cancelled edit the grid just leaves edit mode. Otherwise, for the name column, Value
    ''' still holds the stored old name and Text holds the typed one; if they differ the collection
    ''' renames the rule. If the rename throws, the error is shown and e.Cancel keeps the editor
    ''' open.
    ''' </summary>
    Private Sub ValidationRulesGrid_BeforeExitEditMode(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeExitEditModeEventArgs) Handles ValidationRulesGrid.BeforeExitEditMode
        If e.CancellingEditOperation Then
            ValidationRulesGrid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
        Else
            If ValidationRulesGrid.ActiveCell.Column.Index = 0 Then
                'if the rule name was not changed do nothing
                If CStr(ValidationRulesGrid.ActiveCell.Value) = ValidationRulesGrid.ActiveCell.Text Then
                    Exit Sub
                End If

                Try
                    m_oClass.ValidationRules.Rename(CStr(ValidationRulesGrid.ActiveCell.Value), ValidationRulesGrid.ActiveCell.Text)
                    RaiseEvent Changed()
                    ' The field grid is refilled because its "used rules" column shows rule names.
                    FillFieldGrid()
                Catch
                    MessageBox.Show(Err.Description, oIApplication.MsgBoxTitle)
                    e.Cancel = True
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking the name cell of a row does nothing here, which leaves that cell free for
    ''' editing; a double-click on other data cells, the row selector or the add-new row opens the
    ''' properties dialog.
    ''' </summary>
    Private Sub ValidationRulesGrid_DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles ValidationRulesGrid.DoubleClickRow
        If e.RowArea = Infragistics.Win.UltraWinGrid.RowArea.DataArea OrElse _
           e.RowArea = Infragistics.Win.UltraWinGrid.RowArea.RowSelector OrElse _
           e.RowArea = Infragistics.Win.UltraWinGrid.RowArea.AddNewRow Then

            If e.RowArea = Infragistics.Win.UltraWinGrid.RowArea.DataArea Then
                If ValidationRulesGrid.ActiveCell.Column.Index = 0 Then
                    Exit Sub
                End If
            End If
            OnValRuleProperties()
        End If
    End Sub

    ''' <summary>
    ''' A right click activates the cell, or failing that the row, under the pointer, so actions
    ''' that follow work on the row that was clicked rather than the one active before.
    ''' </summary>
    Private Sub FieldGrid_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FieldGrid.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim oDA As Infragistics.Win.UltraWinGrid.UltraGridUIElement = FieldGrid.DisplayLayout.UIElement
            Dim oEl As Infragistics.Win.UIElement = oDA.ElementFromPoint(New Point(e.X, e.Y))
            Dim oCell As Infragistics.Win.UltraWinGrid.UltraGridCell = CType(oEl.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridCell)), Infragistics.Win.UltraWinGrid.UltraGridCell)
            If Not oCell Is Nothing Then
                oCell.Activate()
            Else
                Dim oRow As Infragistics.Win.UltraWinGrid.UltraGridRow = CType(oEl.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridRow)), Infragistics.Win.UltraWinGrid.UltraGridRow)
                If Not oRow Is Nothing Then
                    oRow.Activate()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same right-click activation for the rule grid; activating a row there also runs
    ''' ValidationRulesGrid_AfterRowActivate, which updates the toolbar states.
    ''' </summary>
    Private Sub ValidationRulesGrid_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ValidationRulesGrid.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim oDA As Infragistics.Win.UltraWinGrid.UltraGridUIElement = ValidationRulesGrid.DisplayLayout.UIElement
            Dim oEl As Infragistics.Win.UIElement = oDA.ElementFromPoint(New Point(e.X, e.Y))
            Dim oCell As Infragistics.Win.UltraWinGrid.UltraGridCell = CType(oEl.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridCell)), Infragistics.Win.UltraWinGrid.UltraGridCell)
            If Not oCell Is Nothing Then
                oCell.Activate()
            Else
                Dim oRow As Infragistics.Win.UltraWinGrid.UltraGridRow = CType(oEl.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridRow)), Infragistics.Win.UltraWinGrid.UltraGridRow)
                If Not oRow Is Nothing Then
                    oRow.Activate()
                End If
            End If
        End If
    End Sub
End Class
