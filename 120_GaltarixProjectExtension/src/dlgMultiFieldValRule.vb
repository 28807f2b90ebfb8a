' Provides a modal dialog for editing a multi-field validation rule that belongs either to a class
' or to a folder. A shared entry point builds the form and runs one DisplayValidationRule
' overload; that overload records the rule, project and owner in fields and resolves the rule's
' first validation method. It then fills the method and table lists, aligns the rule's dependent
' fields with the method, builds the mapping grid and shows the form. While the form is open, the
' change handlers write edits straight into the rule and set a modified flag; the two check box
' states are copied back after the form closes. m_bDuringLoad is raised whenever the code itself
' changes controls, so those handlers ignore changes the user did not make.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Shared
Imports System.Windows.Forms
Imports System.Data
Imports System.Drawing
Imports Galtarix.Locator
Imports Infragistics.Win

''' <summary>
''' Exactly one of m_oClass and m_oFolder is set by each DisplayValidationRule overload, and most
''' branches below choose between class fields and folder fields by testing m_oClass for Nothing.
''' </summary>
Public Class dlgMultiFieldValRule
    Inherits Form

    Private m_oProject As CscProject 'Current Project
    Private m_oClass As CscClass 'Current class
    Private m_oFolder As CscFolderDef

    ''' <summary>
    ''' The rule being edited; handlers change it in place, so edits are not rolled back when the
    ''' form closes.
    ''' </summary>
    Private m_oValRule As CscValidationRule
    ''' <summary>
    ''' True while the code itself sets control values, so the SelectionChanged and CheckedChanged
    ''' handlers exit at once instead of resetting mappings or marking the rule modified.
    ''' </summary>
    Private m_bDuringLoad As Boolean
    ''' <summary>
    ''' Returned to the caller; it is set by user edits in the grid, the method combo, the table
    ''' controls and the make-valid box.
    ''' </summary>
    Private m_bModified As Boolean
    ''' <summary>
    ''' The method named first in the rule, resolved by name; it stays Nothing when the rule names
    ''' no method, and then the grid stays empty and no field repair happens.
    ''' </summary>
    Private m_oValMethod As ICscValidationMethod

    ''' <summary>
    ''' help context id for dialog help
    ''' </summary>
    ''' <remarks></remarks>
    Private HELP_CONTEXT_ID As Integer = 2026

    'Creates a new dlgMultiFieldValRule object
    Public Sub New()
        MyBase.New()
        InitializeComponent()

        ' The grid is created by InitializeComponent, so its styling can only be applied after
        ' that call.
        RefreshUltraWinGrid(FieldGrid)
    End Sub

    ''' <summary>
    ''' Creates Dialog for a class validation rule and displays it
    ''' </summary>
    ''' <param name="oValRule"></param>
    ''' <param name="oClass"></param>
    ''' <param name="oProject"></param>
    ''' <param name="oParent"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ShowValidationRule(ByVal oValRule As CscValidationRule, ByVal oClass As CscClass, ByVal oProject As CscProject, _
          ByVal oParent As IWin32Window) As Boolean
        ' The form is disposed as soon as the modal loop returns, so the modified flag is copied
        ' into a local first.
        Dim oForm = New dlgMultiFieldValRule
        oForm.Text = ProjectExt.PropertyDlgCaption(oValRule.Name) ' "Validation Rule "
        Dim bModified As Boolean = oForm.DisplayValidationRule(oValRule, oClass, oProject, oParent)
        oForm.Dispose()
        Return bModified
    End Function

    ''' <summary>
    ''' Creates Dialog for a folder validation rule and displays it
    ''' </summary>
    ''' <param name="oValRule"></param>
    ''' <param name="oFolder"></param>
    ''' <param name="oProject"></param>
    ''' <param name="oParent"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ShowValidationRule(ByVal oValRule As CscValidationRule, ByVal oFolder As CscFolderDef, ByVal oProject As CscProject, _
          ByVal oParent As IWin32Window) As Boolean
        Dim oForm = New dlgMultiFieldValRule
        oForm.Text = ProjectExt.PropertyDlgCaption(oValRule.Name)
        Dim bModified As Boolean = oForm.DisplayValidationRule(oValRule, oFolder, oProject, oParent)
        oForm.Dispose()
        Return bModified
    End Function

    ''' <summary>
    ''' Displays Dialog for a Validation Rule
    ''' </summary>
    ''' <param name="oValRule"></param>
    ''' <param name="oClass"></param>
    ''' <param name="oProject"></param>
    ''' <param name="oParent"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DisplayValidationRule(ByVal oValRule As CscValidationRule, ByVal oClass As CscClass, ByVal oProject As CscProject, _
     ByVal oParent As IWin32Window) As Boolean

        Me.m_bDuringLoad = True
        Me.m_oProject = oProject
        Me.m_oValRule = oValRule
        Me.m_oClass = oClass
        Me.m_oFolder = Nothing
        Me.m_bModified = False

        ' Only the first method name is used. If the project lookup throws, that stale name is
        ' removed from the rule and m_oValMethod stays Nothing.
        If Me.m_oValRule.ValidationMethodCount > 0 Then
            Try
                Me.m_oValMethod = Me.m_oProject.ValidationMethods.ItemByName(Me.m_oValRule.ValidationMethodName(0))
            Catch ex As Exception
                Me.m_oValRule.RemoveValidationMethod(0)
            End Try
        End If

        FillValMethodList()
        ' FillTableNames can disable and uncheck chkTableRule when the class has no table fields,
        ' and the next lines then set the check state from the rule.
        FillTableNames()

        chkMakeValid.Checked = oValRule.MakeFieldValid
        chkTableRule.Checked = oValRule.IsTableRule
        If chkTableRule.Checked Then
            cmbTableNames.Enabled = True
        Else
            cmbTableNames.Enabled = False
        End If

        'Make sure whether Val Method has more dependent fields added than really needed
        AutorepairValRule()

        InitFieldGrid()
        FillFieldGrid()

        ' For a derived rule the table settings are locked, but the method and the field mapping
        ' can still be edited.
        If oValRule.Derived Then
            Me.chkTableRule.Enabled = False
            Me.cmbTableNames.Enabled = False
        End If

        ' The flag is lowered before ShowDialog so that from here on only user changes reach the
        ' handlers.
        m_bDuringLoad = False

        Me.ShowDialog(oParent)


        ' The check box values are written back whether the user changed anything or not; changing
        ' the make-valid box only sets the modified flag.
        oValRule.MakeFieldValid = chkMakeValid.Checked
        oValRule.IsTableRule = chkTableRule.Checked

        Return Me.m_bModified
    End Function

    ''' <summary>
    ''' Displays Dialog for a Validation Rule
    ''' </summary>
    ''' <param name="oValRule"></param>
    ''' <param name="oFolder"></param>
    ''' <param name="oProject"></param>
    ''' <param name="oParent"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DisplayValidationRule(ByVal oValRule As CscValidationRule, ByVal oFolder As CscFolderDef, ByVal oProject As CscProject, _
     ByVal oParent As IWin32Window) As Boolean
        Me.m_bDuringLoad = True
        Me.m_oProject = oProject
        Me.m_oValRule = oValRule
        ' Clearing m_oClass steers FillValMethodList, GetFieldList and the grid handlers to the
        ' folder-field branches.
        Me.m_oClass = Nothing
        Me.m_oFolder = oFolder
        Me.m_bModified = False

        Me.Height = 362

        If Me.m_oValRule.ValidationMethodCount > 0 Then
            Try
                Me.m_oValMethod = Me.m_oProject.ValidationMethods.ItemByName(Me.m_oValRule.ValidationMethodName(0))
            Catch ex As Exception
                Me.m_oValRule.RemoveValidationMethod(0)
            End Try
        End If

        FillValMethodList()
        FillTableNames()

        chkMakeValid.Checked = oValRule.MakeFieldValid
        chkTableRule.Checked = oValRule.IsTableRule
        If chkTableRule.Checked Then
            cmbTableNames.Enabled = True
        Else
            cmbTableNames.Enabled = False
        End If

        'Make sure whether Val Method has more dependent fields added than really needed
        AutorepairValRule()

        InitFieldGrid()
        FillFieldGrid()

        If oValRule.Derived Then
            Me.chkTableRule.Enabled = False
            Me.cmbTableNames.Enabled = False
        End If

        m_bDuringLoad = False

        Me.ShowDialog(oParent)

        oValRule.MakeFieldValid = chkMakeValid.Checked
        oValRule.IsTableRule = chkTableRule.Checked

        Return m_bModified
    End Function

    ''' <summary>
    ''' fills table names combobox
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FillTableNames()
        Dim i As Integer
        Dim oField As CscFieldDef
        Dim iCount As Integer = 0

        ' The empty first entry stands for no table and is selected when the rule has no table
        ' name.
        cmbTableNames.Items.Add("")
        If Len(m_oValRule.TableName) = 0 Then cmbTableNames.SelectedIndex = 0

        If m_oClass IsNot Nothing Then
            For i = 0 To m_oClass.Fields.Count - 1
                oField = m_oClass.Fields(i)
                ' Only table-type class fields become choices. A folder has no class, so iCount
                ' stays 0 and the table rule box is disabled for folder rules.
                If oField.FieldType = CscExtractionFieldType.CscFieldTable Then
                    cmbTableNames.Items.Add(oField.Name)
                    ' The entry matching the rule's table name is selected as soon as it is added,
                    ' so the existing setting shows when the form opens.
                    If m_oValRule.TableName = oField.Name Then cmbTableNames.SelectedIndex = cmbTableNames.Items.Count - 1
                    iCount += 1
                End If
            Next
        End If

        If iCount = 0 Then
            ' there are no table columns yet
            Me.chkTableRule.Enabled = False
            Me.chkTableRule.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' fills validation method list
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FillValMethodList()
        Dim i As Integer
        Dim sName As String = Nothing, iCount As Integer


        If Me.m_oValRule.ValidationMethodCount > 0 Then
            sName = Me.m_oValRule.ValidationMethodName(0)
        End If

        iCount = Me.m_oProject.ValidationMethods.Count
        cmbValMethods.Items.Clear()
        ' Single-field methods are never listed. Script validations are also filtered by event
        ' type, so the combo offers only methods that fit whether this rule belongs to a class or
        ' to a folder.
        For i = 0 To iCount - 1
            Dim oValidationMethod = Me.m_oProject.ValidationMethods.Item(i)
            If oValidationMethod.IsSingleFieldMethod = False Then
                Dim bIsAllowed = True
                If TypeOf oValidationMethod Is CscMultiFieldScriptValidation Then
                    Select Case DirectCast(oValidationMethod, CscMultiFieldScriptValidation).ScriptEventType
                        ' A document-event script is allowed only when a class is set; every other
                        ' script event type is allowed only when a folder is set.
                        Case CscScriptValidationEventType.CscScriptEventDocument
                            If m_oClass Is Nothing Then
                                ' document script cannot be used for a folder validation rule
                                bIsAllowed = False
                            End If
                        Case Else
                            If m_oFolder Is Nothing Then
                                ' multi folder script cannot be called for class validation rules
                                bIsAllowed = False
                            End If
                    End Select
                End If
                If bIsAllowed = True Then
                    cmbValMethods.Items.Add(oValidationMethod.Name)
                    ' The stored first method name is selected again by comparing names. During
                    ' load and in btnConfig_Click the load flag is up, so this selection does not
                    ' trigger the change handler.
                    If oValidationMethod.Name = sName Then cmbValMethods.SelectedIndex = cmbValMethods.Items.Count - 1
                End If
            End If
        Next i

    End Sub

    ''' <summary>
    ''' make sure the Validation is build appropriately based on the Validation Method
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AutorepairValRule()

        ' Pads the rule with empty dependent field names, or trims surplus ones from the end,
        ' until its count equals the method's FieldCount, so that grid row i always maps to
        ' dependent field i.
        If Not m_oValMethod Is Nothing Then
            If m_oValRule.DependentFieldsCount <> m_oValMethod.FieldCount Then
                Dim i As Integer
                If m_oValRule.DependentFieldsCount < m_oValMethod.FieldCount Then
                    For i = m_oValRule.DependentFieldsCount To m_oValMethod.FieldCount - 1
                        m_oValRule.AddDependentFieldName("")
                    Next
                ElseIf m_oValRule.DependentFieldsCount > m_oValMethod.FieldCount Then
                    ' Removal goes from the highest index down so the indices still to remove stay
                    ' valid; for example, 5 fields against a 3-field method removes index 4 and
                    ' then index 3.
                    For i = m_oValRule.DependentFieldsCount - 1 To m_oValMethod.FieldCount Step -1
                        m_oValRule.RemoveDependentField(i)
                    Next
                End If

            End If '<> valmethod field count

        End If
    End Sub

    ''' <summary>
    ''' gets the global column name by id
    ''' </summary>
    ''' <param name="GCID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetGlobalColumnName(GCID As Integer) As String
        ' Returns the default entry of the global column's localized display names; this text is
        ' used to build and store column references.
        Return m_oProject.GlobalColumns.ItemByID(GCID).DisplayNameLocalizations.[Default]
    End Function

    #Region "GUI controls"
    ''' <summary>
    ''' shows help
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InternalShowHelp()
        modMain.ShowHelp(HELP_CONTEXT_ID)
    End Sub

    ''' <summary>
    ''' If fields have been set the user is prompted whether to reset the current field mapping.
    ''' Returns whether field mapping has been reset
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ResetFieldMapping() As Boolean
        Dim bHasFields As Boolean = False
        Dim i As Integer


        ' Column 1 holds the mapped field text, so any non-empty cell counts as an existing
        ' mapping that the user must agree to discard.
        For i = 0 To Me.FieldGrid.Rows.Count - 1
            If Len(Me.FieldGrid.Rows(i).Cells(1).Text) > 0 Then
                bHasFields = True
            End If
        Next i

        If bHasFields = True Then
            ' Answering No or Cancel returns False and leaves both the rule and the grid as they
            ' were; callers then undo the control change that triggered the reset.
            If MsgBox(dlgMultiFieldValRule_lng.DelFieldMapping, MsgBoxStyle.YesNoCancel, modMain.MsgBoxTitle) <> MsgBoxResult.Yes Then
                Return False
            End If
        End If
        ' Only the names are blanked; the number of dependent fields stays the same, so the grid
        ' rebuild still produces one row per method field.
        For i = 0 To Me.m_oValRule.DependentFieldsCount - 1
            Me.m_oValRule.ChangeDependentField(i, "")
        Next i
        ClearFieldGrid()
        FillFieldGrid()

        Return True
    End Function

    ''' <summary>
    ''' returns the valuelist object containing the available field names to be used as dependent fields.
    ''' considers Me.m_oValRule.IsTableRule to determine to return either folder/class field names or column names
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetFieldList() As ValueList
        ' The empty item lets a row be unmapped. The list depends on chkTableRule.Checked, not on
        ' the rule's IsTableRule, because the rule's flag is only updated after the dialog closes.
        Dim oVL As New ValueList
        oVL.ValueListItems.Add("", "")
        Dim i As Integer

        If Not chkTableRule.Checked Then
            If m_oClass IsNot Nothing Then
                Dim oField As CscFieldDef
                For i = 0 To m_oClass.Fields.Count - 1
                    oField = m_oClass.Fields(i)
                    If oField.FieldType = CscExtractionFieldType.CscFieldNormal Then
                        oVL.ValueListItems.Add(oField.Name, oField.Name)
                    ElseIf oField.TableSumGlobalColumnID > 0 Then
                        ' the value needs to be filled with the class field and column name depending on the language
                        ' the real data in the grid will be correct anyhow as it is still issues non-localized
                        Dim sValue As String = String.Format(dlgMultiFieldValRule_lng.ColSum, oField.Name & "." & GetGlobalColumnName(oField.TableSumGlobalColumnID))
                        oVL.ValueListItems.Add(oField.Name, sValue)
                    End If
                Next i

            Else
                Dim oField As CscFolderFieldDef
                For i = 0 To Me.m_oFolder.FolderFields.Count - 1
                    oField = Me.m_oFolder.FolderFields(i)
                    If oField.Derived = False Then
                        oVL.ValueListItems.Add(oField.Name, oField.Name)
                    End If
                Next i
            End If
        Else 'table rule
            If Me.m_oClass IsNot Nothing Then
                Dim sTableName As String = cmbTableNames.Text

                ' With no table selected, or with a table whose model name is empty or unknown, no
                ' columns are added and only plain fields are offered.
                If Len(sTableName) > 0 Then
                    Dim oField As CscFieldDef = Me.m_oClass.Fields.Item(sTableName)

                    Dim oColModel As CscTableModel
                    Dim sModelName As String = oField.TableModelName
                    If Len(sModelName) > 0 AndAlso Me.m_oProject.TableModels.ItemExists(sModelName) Then
                        oColModel = Me.m_oProject.TableModels.ItemByName(sModelName)
                        Dim j As Integer
                        For j = 0 To oColModel.ModelColumns.Count - 1
                            ' Column entries use "Table.Column" as both key and display text; for
                            ' example, table "Items" with a column named "Amount" gives
                            ' "Items.Amount", which FieldGrid_AfterCellUpdate later splits at the
                            ' table prefix.
                            Dim sKey As String = sTableName & "." & GetGlobalColumnName(oColModel.ModelColumns.ItemByIndex(j).GlobalColumnID)
                            oVL.ValueListItems.Add(sKey, sKey)
                        Next j
                    End If
                End If
            End If

            ' Plain fields are offered in table mode as well, so a table rule can mix column
            ' references with ordinary class or folder fields.
            If Me.m_oClass IsNot Nothing Then
                Dim oField As CscFieldDef
                For i = 0 To Me.m_oClass.Fields.Count - 1
                    oField = Me.m_oClass.Fields(i)
                    If oField.FieldType = CscExtractionFieldType.CscFieldNormal Then
                        oVL.ValueListItems.Add(oField.Name, oField.Name)
                    End If
                Next i
            Else
                Dim oField As CscFolderFieldDef
                For i = 0 To Me.m_oFolder.FolderFields.Count - 1
                    oField = Me.m_oFolder.FolderFields.Item(i)
                    If oField.Derived = False Then
                        oVL.ValueListItems.Add(oField.Name, oField.Name)
                    End If
                Next i
            End If
        End If

        oVL.SortStyle = ValueListSortStyle.Ascending
        Return oVL
    End Function




    ''' <summary>
    ''' initializes the grid
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitFieldGrid()
        ' Builds a fresh two-column table named "Fields". Other code addresses the columns by
        ' index: 0 is the read-only method field name and 1 is the mapped field.
        Dim ds As DataSet = New DataSet
        ds = New DataSet
        ds.Tables.Add("Fields")

        Dim colsFields As DataColumnCollection = ds.Tables("Fields").Columns
        Dim col As DataColumn


        'Field Name column
        col = colsFields.Add(dlgMultiFieldValRule_lng.MethodField, Type.GetType("System.String"), "")
        col.ReadOnly = True

        ' Only the header of the editable column differs between class rules and folder rules.
        If m_oClass IsNot Nothing Then
            col = colsFields.Add(dlgMultiFieldValRule_lng.ClassField, Type.GetType("System.String"), "")
        Else
            col = colsFields.Add(dlgMultiFieldValRule_lng.FolderField, Type.GetType("System.String"), "")
        End If
        col.ReadOnly = False


        FieldGrid.DataSource = ds


    End Sub

    ''' <summary>
    ''' Clears from the grid 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearFieldGrid()
        Dim ds As DataSet = DirectCast(FieldGrid.DataSource, DataSet)
        ' Rows are removed but the columns and the grid binding stay, so FillFieldGrid can add
        ' rows to the same table.
        ds.Tables("Fields").Clear()
    End Sub

    ''' <summary>
    ''' fills the field mapping grid
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FillFieldGrid()
        If m_oValMethod IsNot Nothing Then

            ' Rows are appended, so the grid must be empty (just initialized or cleared) for grid
            ' row i to line up with method field i.
            Dim ds As DataSet = DirectCast(FieldGrid.DataSource, DataSet)
            Dim sFields() As String, sField As String, sAccessor As String, i As Integer

            Dim oVL As ValueList = GetFieldList()

            For i = 0 To m_oValMethod.FieldCount - 1
                sField = m_oValMethod.FieldName(i)
                sFields = New String(1) {}
                sFields(0) = sField
                sFields(1) = ""


                ' Method fields beyond the rule's dependent field count get an empty mapping;
                ' AutorepairValRule and the method change handler normally keep the two counts
                ' equal.
                If Me.m_oValRule.DependentFieldsCount > i Then
                    sAccessor = Me.m_oValRule.DependentFieldName(i)
                    ' The cell text is rebuilt in the same format GetFieldList shows: column
                    ' references get the table prefix, and table sums get the ColSum wrapper
                    ' around "Table.Column".
                    If Me.m_oValRule.IsTableRule Then
                        If Me.m_oValRule.IsTableColumn(i) Then
                            sFields(1) = Me.m_oValRule.TableName & "." & sAccessor
                        Else
                            sFields(1) = sAccessor
                        End If
                    Else
                        If Me.m_oValRule.IsTableSumField(i) = False Then
                            sFields(1) = sAccessor
                        Else
                            Dim sValue As String = String.Format(dlgMultiFieldValRule_lng.ColSum, Me.m_oValRule.TableName & "." & sAccessor)
                            sFields(1) = sValue
                        End If
                    End If
                End If

                ds.Tables("Fields").Rows.Add(sFields)
                ' Each row shares the same value list instance, built once before the loop.
                FieldGrid.Rows(i).Cells(1).ValueList = oVL

            Next i

        End If
    End Sub
#End Region

    ''' <summary>
    ''' sets the dependent field name in the validation rule
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FieldGrid_AfterCellUpdate(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles FieldGrid.AfterCellUpdate
        ' The edited row index is used directly as the dependent field index, relying on the grid
        ' having been built in method field order.
        Dim sCurrentTableName As String = cmbTableNames.Text

        Dim sValue As String = e.Cell.Text

        If Len(sValue) = 0 Then
            Me.m_oValRule.ChangeDependentField(e.Cell.Row.Index, "")
            Me.m_oValRule.IsTableSumField(e.Cell.Row.Index) = False
            Me.m_oValRule.IsTableColumn(e.Cell.Row.Index) = False
        ElseIf Me.chkTableRule.Checked Then
            ' A "Table.Column" entry is stored without its prefix and marked as a table column;
            ' for example, "Items.Amount" with table "Items" stores "Amount". Any other text is
            ' stored as a plain field.
            If sValue.StartsWith(sCurrentTableName + ".") Then
                Dim sFieldName As String = sValue.Substring(sCurrentTableName.Length + 1)
                Me.m_oValRule.ChangeDependentField(e.Cell.Row.Index, sFieldName)
                Me.m_oValRule.IsTableSumField(e.Cell.Row.Index) = False
                Me.m_oValRule.IsTableColumn(e.Cell.Row.Index) = True
            Else
                Me.m_oValRule.ChangeDependentField(e.Cell.Row.Index, sValue)
                Me.m_oValRule.IsTableSumField(e.Cell.Row.Index) = False
                Me.m_oValRule.IsTableColumn(e.Cell.Row.Index) = False
            End If
        Else
            Dim sFieldName As String
            ' The data value of the selected list item is read instead of the cell text, because
            ' for table-sum entries the displayed text is the localized sum label rather than the
            ' field name.
            sFieldName = e.Cell.ValueList.GetValue(e.Cell.ValueList.SelectedItemIndex)
            If Not Me.m_oClass Is Nothing Then
                Dim oField As CscFieldDef = Me.m_oClass.Fields.ItemByName(sFieldName)
                If oField.FieldType = CscExtractionFieldType.CscFieldNormal Then
                    Me.m_oValRule.ChangeDependentField(e.Cell.Row.Index, sValue)
                    Me.m_oValRule.IsTableSumField(e.Cell.Row.Index) = False
                Else
                    ' Choosing a table-sum field makes that field the rule's table name and stores
                    ' the global column's default display name as the dependent field, which
                    ' FillFieldGrid later wraps as "Field.Column".
                    Me.m_oValRule.IsTableSumField(e.Cell.Row.Index) = True
                    Me.m_oValRule.TableName = sFieldName
                    ' the real data in the grid will be correct anyhow as it is still issues non-localized
                    Me.m_oValRule.ChangeDependentField(e.Cell.Row.Index, m_oProject.GlobalColumns.ItemByID(oField.TableSumGlobalColumnID).DisplayNameLocalizations.[Default])
                End If
            Else
                Me.m_oValRule.ChangeDependentField(e.Cell.Row.Index, sValue)
                Me.m_oValRule.IsTableSumField(e.Cell.Row.Index) = False
            End If
        End If
        Me.m_bModified = True
    End Sub

    ''' <summary>
    ''' prepare grid layout
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FieldGrid_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles FieldGrid.InitializeLayout
        ' The method field column cannot be edited, and the mapping column is shown as a drop-down
        ' fed by the value list that FillFieldGrid attaches to each row.
        e.Layout.Bands(0).Columns(0).CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        e.Layout.Bands(0).Columns(1).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownValidate
        e.Layout.Bands(0).Columns(1).ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
    End Sub

    ''' <summary>
    ''' Handles changing validation method selection
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmbValMethods_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbValMethods.SelectionChanged
        ' Ignored while the code itself restores the selection, as in DisplayValidationRule and
        ' btnConfig_Click.
        If Me.m_bDuringLoad Then Exit Sub


        Dim sName As String = cmbValMethods.Text

        ' A rule keeps only one method here: every existing method name is removed before the
        ' selected one is added.
        Do While Me.m_oValRule.ValidationMethodCount > 0
            Me.m_oValRule.RemoveValidationMethod(0)
        Loop

        Me.m_oValRule.AddValidationMethodName(sName)
        Me.m_oValMethod = m_oProject.ValidationMethods.Item(sName)

        ' The field count is brought to the method's FieldCount the same way AutorepairValRule
        ' does it; existing mappings at indices that still exist are kept, not cleared.
        While Me.m_oValMethod.FieldCount < Me.m_oValRule.DependentFieldsCount
            Me.m_oValRule.RemoveDependentField(Me.m_oValRule.DependentFieldsCount - 1)
        End While

        While Me.m_oValMethod.FieldCount > Me.m_oValRule.DependentFieldsCount
            Me.m_oValRule.AddDependentFieldName("")
        End While

        ClearFieldGrid()
        FillFieldGrid()

        Me.m_bModified = True
        ' A method with no fields gives an empty grid, so the user is warned that nothing can be
        ' mapped.
        If Me.m_oValMethod.FieldCount = 0 Then
            MsgBox(dlgMultiFieldValRule_lng.WarningNoFields, MsgBoxStyle.Exclamation, modMain.MsgBoxTitle)
        End If

    End Sub

    ''' <summary>
    ''' Need to update LABEL Colors
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dlgMultiFieldValRule_SystemColorsChanged(sender As Object, e As System.EventArgs) Handles MyBase.SystemColorsChanged
        ' Styling is applied again so the grid follows the new system colors.
        RefreshUltraWinGrid(FieldGrid)
    End Sub

    Private Sub btnClose_Click(sender As Object, e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub chkTableRule_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkTableRule.CheckedChanged
        If Me.m_bDuringLoad Then Exit Sub

        ' When the user refuses to lose the mappings, the box is flipped back with the load flag
        ' raised, so the re-entrant CheckedChanged call returns at once.
        If Not ResetFieldMapping() Then
            Me.m_bDuringLoad = True
            chkTableRule.Checked = Not chkTableRule.Checked
            Me.m_bDuringLoad = False
        Else
            Me.m_bModified = True
        End If

        ' The combo's enabled state follows the final check state, whether the change was kept or
        ' reverted.
        If chkTableRule.Checked Then
            Me.cmbTableNames.Enabled = True
        Else
            Me.cmbTableNames.Enabled = False
        End If

    End Sub

    Private Sub cmbTableNames_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbTableNames.SelectionChanged
        If m_bDuringLoad Then Exit Sub

        ' The grid rebuild inside ResetFieldMapping already sees the new table, because
        ' GetFieldList reads cmbTableNames.Text; TableName is assigned only after the reset is
        ' accepted.
        If Not Me.ResetFieldMapping() Then
            Me.m_bDuringLoad = True
            ' On refusal the combo goes back to the rule's stored table name, with the load flag
            ' raised so this handler does not run again.
            cmbTableNames.Text = Me.m_oValRule.TableName
            Me.m_bDuringLoad = False
            Exit Sub
        End If


        Me.m_bModified = True
        Me.m_oValRule.TableName = cmbTableNames.Text
    End Sub

    Private Sub btnConfig_Click(sender As Object, e As System.EventArgs) Handles btnConfig.Click
        ' The list is rebuilt after the method configuration dialog closes, so methods added or
        ' renamed there appear; m_oValMethod and the grid are not refreshed.
        modInfo.pApplicationWindow.ShowValidationMethodsDialog()
        Me.m_bDuringLoad = True
        FillValMethodList()
        Me.m_bDuringLoad = False
    End Sub

    Private Sub dlgMultiFieldValRule_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then InternalShowHelp()
    End Sub

    Private Sub chkMakeValid_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkMakeValid.CheckedChanged
        If m_bDuringLoad Then Exit Sub
        ' Only the flag is set here; the check state reaches the rule when DisplayValidationRule
        ' copies it back after the form closes.
        m_bModified = True
    End Sub
End Class
