' A modal dialog for the table settings of one field definition: its table model, per-column
' formatter, confirm, always-valid and reread-profile options, the table-sum column, whether empty
' tables are allowed, and a minimum reread confidence. Start fills the controls from the field and
' shows the dialog. While it is open, event handlers only record pending edits in flags and in
' sorted lists keyed by column display name; the field is not touched. On OK, SaveChanges writes
' those edits to the field and to the matching field, by index, in descendant classes. The
' m_bDuringLoad flag stops change tracking while the code itself sets control values.
Imports Galtarix.Cascade.Project
Imports Infragistics.Win.Misc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Galtarix.Shared


Public Class dlgFieldOptionsTable
    'All strings now generated from the resource file
    Private m_FieldDef As CscFieldDef
    ''' <summary>
    ''' Starts True so that the ValueChanged, CheckedChanged and AfterCellUpdate handlers fired
    ''' while Start fills the controls are ignored. Start clears it before ShowDialog, and handlers
    ''' set it again briefly around their own programmatic updates.
    ''' </summary>
    Private m_bDuringLoad As Boolean = True
    ''' <summary>
    ''' Set by any tracked edit. It is reported to the caller through bSettingsChanged, and
    ''' btnOK_Click uses it to decide whether to ask about applying changes recursively.
    ''' </summary>
    Private m_bChanged As Boolean = False
    Private m_oProject As CscProject
    Private m_oClass As CscClass
    Private m_bModelChanged As Boolean = False
    Private m_bRereadChanged As Boolean = False
    Private m_bAllowEmptyChanged As Boolean = False
    Private m_bSumChanged As Boolean = False
    Private m_bTableSumColNameChanged As Boolean
    ''' <summary>
    ''' These four lists hold only the columns the user actually touched, keyed by the display name
    ''' stored in the Tag of grid cell 0. SaveChanges writes exactly these keys and leaves every
    ''' other column's setting as it is.
    ''' </summary>
    Private m_bColumnConfirmChanged As New SortedList(Of String, Boolean)
    Private m_bColumnAlwaysValidChanged As New SortedList(Of String, Boolean)
    ''' <summary>
    ''' Values are reread profile IDs from GetRereadList, where Integer.MinValue stands for the
    ''' "none" entry.
    ''' </summary>
    Private m_bColumnRereadProfileChanged As New SortedList(Of String, Integer)
    Private m_bColumnFormattingChanged As New SortedList(Of String, String)
    Private m_oResMgr As Resources.ResourceManager =
    New System.Resources.ResourceManager("Galtarix.ProjectExtension.dlgFieldOptionsTable_lng", GetType(dlgFieldOptionsTable).Module.Assembly)
    ''' <summary>
    ''' Help context ID passed to ShowWebHelp from both the Help button and the F1 key.
    ''' </summary>
    Private nCONTEXTID As Integer = 2016

    ''' <summary>
    ''' bSettingsChanged is assigned only when the dialog ends with OK; otherwise the caller's
    ''' variable keeps its value.
    ''' </summary>
    Public Function Start(Owner As System.Windows.Forms.IWin32Window,
                          FieldDef As CscFieldDef,
                          oClass As CscClass,
                          Models As String(),
                          bReadOnly As Boolean,
                          ByVal oProj As CscProject,
                          ByRef bSettingsChanged As Boolean) As DialogResult
        m_FieldDef = FieldDef
        m_oProject = oProj
        m_oClass = oClass
        Me.Text = String.Format(m_oResMgr.GetString("FieldProps_1"), FieldDef.Name)
        ' Runs before m_bDuringLoad is cleared, so the control events raised by filling the
        ' controls are not recorded as user edits.
        InitControlsFromFieldDef(Models, bReadOnly)
        m_bDuringLoad = False
        Dim result As DialogResult = Me.ShowDialog(Owner)
        If result = DialogResult.OK Then
            bSettingsChanged = m_bChanged
        End If
        Return result
    End Function

    ''' <summary>
    ''' The mandatory part always walks the whole class hierarchy below m_oClass. bRecursive only
    ''' decides whether the remaining settings also reach the descendants.
    ''' </summary>
    Private Sub SaveChanges(bRecursive As Boolean)
        SaveMandatoryRecursiveChanges(Me.m_oClass, Me.m_FieldDef)
        SaveChangesRecursive(m_oClass, m_FieldDef, bRecursive)
    End Sub

    ''' <summary>
    ''' Writes the model name, always-valid flags and table-sum column to oFieldDef, then recurses
    ''' into child classes. A class with ClassID above 0 recurses into its SubClasses; any other
    ''' ClassID recurses into the project's BaseClasses. In each child, the field is found by
    ''' oFieldDef.Index. Recursion stops at classes that have no subclasses.
    ''' </summary>
    Private Sub SaveMandatoryRecursiveChanges(oClass As CscClass, ByVal oFieldDef As CscFieldDef)
        Dim strKey As String
        ' Each level compares its own model name with the combo value, so a descendant is
        ' rewritten only where it differs. The "none" entry is stored as an empty model name.
        If m_bModelChanged AndAlso oFieldDef.TableModelName <> cmbModels.Value.ToString Then
            Try
                If cmbModels.Value.ToString = m_oResMgr.GetString("none") Then
                    If oFieldDef.TableModelName <> "" Then
                        oFieldDef.TableModelName = ""
                    End If
                Else
                    oFieldDef.TableModelName = cmbModels.Value.ToString
                End If
            Catch ex As Exception
                ' After a failed model assignment, this node's always-valid and sum settings are
                ' not written, and its descendants are not visited.
                MessageBox.Show(ex.Message, oIApplication.MsgBoxTitle)
                Exit Sub
            End Try
        End If

        For Each strKey In m_bColumnAlwaysValidChanged.Keys
            oFieldDef.ColumnAlwaysValid(strKey) = m_bColumnAlwaysValidChanged(strKey)
        Next

        ' The "no table sum" item carries DataValue -1, so choosing it stores -1 as the column ID.
        If m_bTableSumColNameChanged AndAlso
            cmbTableSumColumnName.SelectedItem IsNot Nothing Then

            oFieldDef.TableSumGlobalColumnID = cmbTableSumColumnName.SelectedItem.DataValue
        End If


        Dim i As Integer
        If oClass.ClassID > 0 Then
            For i = 1 To oClass.SubClasses.Count
                Dim oCscClass As CscClass = oClass.SubClasses.Item(i)
                Dim oCscFieldDef As CscFieldDef = oCscClass.Fields.ItemByIndex(oFieldDef.Index)
                SaveMandatoryRecursiveChanges(oCscClass, oCscFieldDef)
            Next
        Else
            For i = 1 To m_oProject.BaseClasses.Count
                Dim oCscClass As CscClass = m_oProject.BaseClasses.Item(i)
                Dim oCscFieldDef As CscFieldDef = oCscClass.Fields.ItemByIndex(oFieldDef.Index)
                SaveMandatoryRecursiveChanges(oCscClass, oCscFieldDef)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Writes the confirm, formatting and reread-profile entries plus the allow-empty and
    ''' minimum-confidence settings to oFieldDef. It descends the same way as
    ''' SaveMandatoryRecursiveChanges, but only when bRecursive is True.
    ''' </summary>
    Private Sub SaveChangesRecursive(ByVal oClass As CscClass, ByVal oFieldDef As CscFieldDef, ByVal bRecursive As Boolean)
        Dim strKey As String
        For Each strKey In m_bColumnConfirmChanged.Keys
            oFieldDef.ColumnConfirm(strKey) = m_bColumnConfirmChanged(strKey)
        Next

        For Each strKey In m_bColumnFormattingChanged.Keys
            ' "none" removes any existing formatting for the column. Any other formatter name
            ' either replaces the existing entry or adds a new one.
            If m_bColumnFormattingChanged(strKey) = m_oResMgr.GetString("none") Then
                If oFieldDef.ColumnFormattingExists(strKey) Then
                    oFieldDef.DeleteColumnFormatting(strKey)
                End If
            Else
                If oFieldDef.ColumnFormattingExists(strKey) Then
                    oFieldDef.SetColumnFormatting(strKey, m_bColumnFormattingChanged(strKey))
                Else
                    oFieldDef.AddColumnFormatting(strKey, m_bColumnFormattingChanged(strKey))
                End If
            End If
        Next

        ' The value is written as is, including Integer.MinValue when the user picked the "none"
        ' reread entry.
        For Each strKey In m_bColumnRereadProfileChanged.Keys
            If oFieldDef.ColumnRereadProfileIdExists(strKey) Then
                oFieldDef.SetColumnRereadProfileId(strKey, m_bColumnRereadProfileChanged(strKey))
            Else
                oFieldDef.AddColumnRereadProfileId(strKey, m_bColumnRereadProfileChanged(strKey))
            End If
        Next

        If m_bAllowEmptyChanged Then
            oFieldDef.AllowEmptyTables = uceAllowEmptyTables.Checked
        End If

        If m_bRereadChanged Then
            ' The trackbar works in percent while the field stores a fraction; for example, 85
            ' becomes 0.85. This is the inverse of the multiplication in InitControlsFromFieldDef.
            oFieldDef.RereadMinConf = (Me.tbRereadMinConf.Value / 100)
        End If

        If bRecursive Then

            Dim i As Integer
            If oClass.ClassID > 0 Then
                For i = 1 To oClass.SubClasses.Count
                    Dim oCscClass As CscClass = oClass.SubClasses.Item(i)
                    Dim oCscFieldDef As CscFieldDef = oCscClass.Fields.ItemByIndex(oFieldDef.Index)
                    SaveChangesRecursive(oCscClass, oCscFieldDef, bRecursive)
                Next
            Else
                For i = 1 To m_oProject.BaseClasses.Count
                    Dim oCscClass As CscClass = m_oProject.BaseClasses.Item(i)
                    Dim oCscFieldDef As CscFieldDef = oCscClass.Fields.ItemByIndex(oFieldDef.Index)
                    SaveChangesRecursive(oCscClass, oCscFieldDef, bRecursive)
                Next
            End If
        End If
    End Sub

    Private Sub InitControlsFromFieldDef(Models As String(), bReadOnly As Boolean)
        ' With no model list, only "none" is offered and the grid is left empty. This early exit
        ' skips the table-sum combo, the allow-empty checkbox and the reread controls.
        If Models Is Nothing Then
            Me.ErrorProvider1.SetError(cmbModels, m_oResMgr.GetString("No Models"))
            Me.ErrorProvider1.SetIconAlignment(cmbModels, System.Windows.Forms.ErrorIconAlignment.MiddleRight)
            UpdateGrid("")
            cmbModels.Clear()
            cmbModels.Items.Add(m_oResMgr.GetString("none"))
            cmbModels.SelectedIndex = 0
            cmbModels.ReadOnly = bReadOnly
            Exit Sub
        End If
        cmbModels.Clear()

        cmbModels.Items.Add(m_oResMgr.GetString("none"))
        Dim i As Integer
        ' A zero-length Models array gives UBound -1, so the loop adds nothing and only "none"
        ' remains.
        For i = 0 To UBound(Models)
            cmbModels.Items.Add(Models(i))
        Next

        If m_FieldDef.TableModelName = "" Then
            cmbModels.Value = m_oResMgr.GetString("none")
        Else
            cmbModels.Value = m_FieldDef.TableModelName
        End If
        If bReadOnly Then
            cmbModels.ReadOnly = True
            If m_FieldDef.Derived Then
                Me.ErrorProvider1.SetError(cmbModels, m_oResMgr.GetString("Cant change Model derived"))
                Me.ErrorProvider1.SetIconAlignment(cmbModels, System.Windows.Forms.ErrorIconAlignment.MiddleRight)
            Else
                Me.ErrorProvider1.SetError(cmbModels, m_oResMgr.GetString("Cant change Model"))
                Me.ErrorProvider1.SetIconAlignment(cmbModels, System.Windows.Forms.ErrorIconAlignment.MiddleRight)

            End If

        Else
            cmbTableSumColumnName.ReadOnly = False
            Me.ErrorProvider1.SetError(cmbModels, "")
        End If
        ' A derived field cannot change its sum column, whatever bReadOnly says; this overrides
        ' the setting made in the Else branch above.
        If m_FieldDef.Derived Then
            cmbTableSumColumnName.ReadOnly = True
        Else
            cmbTableSumColumnName.ReadOnly = False
        End If
        uceAllowEmptyTables.Checked = m_FieldDef.AllowEmptyTables
        ' The stored fraction is shown as a percent; for example, 0.7 appears as 70 on both the
        ' trackbar and the text box.
        tbRereadMinConf.Value = m_FieldDef.RereadMinConf * 100
        txtRereadMinConf.Text = m_FieldDef.RereadMinConf * 100
        FillTableSumCombo()
        UpdateGrid()

    End Sub

    ''' <summary>
    ''' "none" clears the grid. A model without columns triggers a warning and a revert to the
    ''' field's stored model, with no change flagged by this handler. Any other model rebuilds the
    ''' grid and the sum combo and marks the model as changed.
    ''' </summary>
    Private Sub cmbModels_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmbModels.SelectionChangeCommitted

        If cmbModels.Text = m_oResMgr.GetString("none") Then
            Grid.DataSource = Nothing
            Grid.UpdateData()
            ' Called without a name, FillTableSumCombo falls back to the field's stored model
            ' name.
            FillTableSumCombo()
            m_bChanged = True
            m_bModelChanged = True
            Exit Sub
        End If

        Dim TM As CscTableModel = m_oProject.TableModels.ItemByName(cmbModels.Text)
        If TM.ModelColumns.Count = 0 Then
            MsgBox(m_oResMgr.GetString("No columns"), MsgBoxStyle.Exclamation, oIApplication.MsgBoxTitle)
            If m_FieldDef.TableModelName = "" Then
                cmbModels.Value = m_oResMgr.GetString("none")
                Grid.DataSource = Nothing
                Grid.UpdateData()
                FillTableSumCombo()
            Else
                cmbModels.Value = m_FieldDef.TableModelName
                ' The grid is rebuilt with m_bDuringLoad set, so AfterCellUpdate does not record
                ' the cell values UpdateGrid writes as user edits.
                m_bDuringLoad = True
                UpdateGrid(cmbModels.Text)
                m_bDuringLoad = False
                FillTableSumCombo(cmbModels.Text)
            End If
        Else
            m_bDuringLoad = True
            UpdateGrid(cmbModels.Text)
            m_bDuringLoad = False
            FillTableSumCombo(cmbModels.Text)
            m_bChanged = True
            m_bModelChanged = True

        End If

    End Sub
    ''' <summary>
    ''' Builds a five-column DataTable, binds it to the grid, and then fills per-row tags, value
    ''' lists and values from m_FieldDef. An empty ModelName falls back to the field's stored model.
    ''' An empty table is bound if there is no project, no model name, or a model without columns.
    ''' Row N corresponds to ModelColumns.ItemByIndex(N), and the other grid code relies on that
    ''' order.
    ''' </summary>
    Private Sub UpdateGrid(Optional ModelName As String = "")
        Dim iGlobalColID As Integer
        Dim t As New DataTable
        Dim ds As New DataSet()
        ds.Tables.Clear()
        ds.Tables.Add(t)

        t.Columns.Add("Model Colums", System.Type.GetType("System.String"), "")
        t.Columns.Add("Formators", System.Type.GetType("System.String"), "")
        t.Columns.Add("Confirm", System.Type.GetType("System.Boolean"), "")
        t.Columns.Add("Always valid", System.Type.GetType("System.Boolean"), "")
        t.Columns.Add("Reread", System.Type.GetType("System.Int32"), "")

        If m_oProject Is Nothing Then
            Grid.DataSource = ds
            Exit Sub
        End If
        If ModelName = "" Then
            ModelName = m_FieldDef.TableModelName
        End If

        If ModelName = "" Then
            Grid.DataSource = ds
            Exit Sub
        End If

        Dim TM As CscTableModel = m_oProject.TableModels.ItemByName(ModelName)

        If TM.ModelColumns.Count = 0 Then
            Grid.DataSource = ds
            Exit Sub
        End If

        ' Four values for five columns: the Reread column gets no value here and is filled in the
        ' last loop below.
        Dim arrRow(3) As String

        Dim Count As Integer

        For Count = 0 To TM.ModelColumns.Count - 1

            iGlobalColID = TM.ModelColumns.ItemByIndex(Count).GlobalColumnID
            arrRow(0) = m_oProject.GlobalColumns.ItemByID(iGlobalColID).DisplayNameLocalizations.Default
            arrRow(1) = m_oResMgr.GetString("none")
            arrRow(2) = False.ToString
            arrRow(3) = False.ToString
            t.Rows.Add(arrRow)
        Next
        Grid.DataSource = ds
        For Count = 0 To Grid.Rows.Count - 1
            iGlobalColID = TM.ModelColumns.ItemByIndex(Count).GlobalColumnID
            ' The display name kept in the Tag is the key for every per-column setting on
            ' m_FieldDef and in the pending-change lists.
            Grid.Rows(Count).Cells(0).Tag = m_oProject.GlobalColumns.ItemByID(iGlobalColID).DisplayNameLocalizations.Default
            ' For a MatchRemark column, every option cell except the name is disabled.
            If iGlobalColID = GlobalColumnID.MatchRemark Then
                'Line Column
                Grid.Rows(Count).Cells(1).Activation = Activation.Disabled
                Grid.Rows(Count).Cells(2).Activation = Activation.Disabled
                Grid.Rows(Count).Cells(3).Activation = Activation.Disabled
                Grid.Rows(Count).Cells(4).Activation = Activation.Disabled
            End If
        Next
        Dim vlfor As Infragistics.Win.ValueList
        vlfor = GetFormatorList()

        For Count = 0 To Grid.Rows.Count - 1
            Grid.Rows(Count).Cells(1).ValueList = vlfor
        Next

        Dim vlreread As Infragistics.Win.ValueList
        vlreread = GetRereadList()

        For Count = 0 To Grid.Rows.Count - 1
            Grid.Rows(Count).Cells(4).ValueList = vlreread
        Next

        For Count = 0 To Grid.Rows.Count - 1

            If m_FieldDef.ColumnFormattingExists(Grid.Rows(Count).Cells(0).Tag.ToString) Then
                Dim str As String = m_FieldDef.GetColumnFormatting(Grid.Rows(Count).Cells(0).Tag.ToString)
                ' Length is converted to Boolean, so any non-empty name passes. A formatter name
                ' that no longer exists in the project leaves the cell at "none".
                If str.Length Then
                    If m_oProject.FieldFormatters.ItemExists(str) Then
                        Grid.Rows(Count).Cells(1).Value = str
                    End If
                End If
            End If

            If m_FieldDef.ColumnConfirm(Grid.Rows(Count).Cells(0).Tag.ToString) = True Then
                Grid.Rows(Count).Cells(2).Value = True
            Else
                Grid.Rows(Count).Cells(2).Value = False

            End If

            iGlobalColID = TM.ModelColumns.ItemByIndex(Count).GlobalColumnID
            If m_FieldDef.ColumnAlwaysValid(Grid.Rows(Count).Cells(0).Tag.ToString) = True Then
                Grid.Rows(Count).Cells(3).Value = True
            Else
                ' MatchRemark columns are forced to always-valid and recorded as pending, so the
                ' value is saved on OK even though the user did not edit it and m_bChanged stays
                ' unset.
                If iGlobalColID = GlobalColumnID.MatchRemark Then
                    m_bColumnAlwaysValidChanged(Grid.Rows(Count).Cells(0).Tag.ToString) = True
                    Grid.Rows(Count).Cells(3).Value = True
                Else
                    Grid.Rows(Count).Cells(3).Value = False

                End If

            End If
            ' Disables the whole always-valid column, not just this row, for derived fields.
            If m_FieldDef.Derived Then
                Grid.DisplayLayout.Bands(0).Columns(3).CellActivation = Activation.Disabled
            End If
            If m_FieldDef.ColumnRereadProfileIdExists(Grid.Rows(Count).Cells(0).Tag.ToString) Then
                Grid.Rows(Count).Cells(4).Value = m_FieldDef.GetColumnRereadProfileId(Grid.Rows(Count).Cells(0).Tag.ToString)
            Else
                ' Integer.MinValue matches the "Reread_None" item in GetRereadList, so the cell
                ' shows that entry.
                Grid.Rows(Count).Cells(4).Value = Integer.MinValue
            End If

        Next
        Grid.UpdateData()
    End Sub

    ''' <summary>
    ''' The -1 "NoTableSum" item is always added first. It is selected unless a model column's
    ''' GlobalColumnID equals the field's TableSumGlobalColumnID. The early exits return before any
    ''' SelectedItem is assigned.
    ''' </summary>
    Private Sub FillTableSumCombo(Optional ByVal ModelName As String = "")
        Me.cmbTableSumColumnName.Items.Clear()

        Dim displayedItem As ValueListItem
        Dim text As String = m_oResMgr.GetString("NoTableSum")
        displayedItem = cmbTableSumColumnName.Items.Add(-1, text)

        If m_oProject Is Nothing Then
            Exit Sub
        End If

        If ModelName = "" Then
            ModelName = m_FieldDef.TableModelName
        End If

        If ModelName = "" Then
            Exit Sub
        End If

        Dim currentModel As CscTableModel = m_oProject.TableModels.ItemByName(ModelName)
        Dim modelColumnsCount As Integer = currentModel.ModelColumns.Count
        Dim columnIdx As Integer

        For columnIdx = 0 To modelColumnsCount - 1

            Dim globCol As Integer = currentModel.ModelColumns.ItemByIndex(columnIdx).GlobalColumnID
            text = m_oProject.GlobalColumns.ItemByID(globCol).DisplayNameLocalizations.Default
            Dim loopItem As ValueListItem = cmbTableSumColumnName.Items.Add(globCol, text)
            If globCol = m_FieldDef.TableSumGlobalColumnID Then
                displayedItem = loopItem
            End If
        Next

        cmbTableSumColumnName.SelectedItem = displayedItem
    End Sub

    ''' <summary>
    ''' Offers the project's formatter names, with each name used as both value and display text,
    ''' plus a "none" entry inserted at index 0.
    ''' </summary>
    Private Function GetFormatorList() As Infragistics.Win.ValueList
        Dim list As New Infragistics.Win.ValueList

        Dim i As Integer
        For i = 0 To m_oProject.FieldFormatters.Count - 1
            list.ValueListItems.Add(m_oProject.FieldFormatters.Item(i).Name, m_oProject.FieldFormatters.Item(i).Name)
        Next
        list.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        list.ValueListItems.Insert(0, m_oResMgr.GetString("none"), m_oResMgr.GetString("none"))
        Return (list)
    End Function

    ''' <summary>
    ''' Offers the "none" entry (Integer.MinValue), then the default zone OCR entry labelled with
    ''' the project's default profile name, then every recognition profile of zone type keyed by its
    ''' ID.
    ''' </summary>
    Private Function GetRereadList() As Infragistics.Win.ValueList
        Dim List As New Infragistics.Win.ValueList
        List.ValueListItems.Add(Integer.MinValue, m_oResMgr.GetString("Reread_None"))
        Dim profile As IMpsRecogProfile = m_oProject.RecogProfiles.ItemByID(m_oProject.RecogProfiles.DefaultProfileIdZrOcr)
        List.ValueListItems.Add(Galtarix.Memphis.Forms.MpsDefaultRecogProfile.MpsDefaultZrOcr, m_oResMgr.GetString("Reread_Default") & " (" & profile.Name & ")")
        Dim i As Integer
        For i = 0 To m_oProject.RecogProfiles.Count - 1
            profile = m_oProject.RecogProfiles.Item(i)
            If profile.Type = Galtarix.Memphis.FR.MpsRecogType.MpsRecogTypeZone Then
                List.ValueListItems.Add(profile.ID, profile.Name & " (" & profile.Displayname & ")")
            End If
        Next

        Return List
    End Function

    ''' <summary>
    ''' Records formatter (column 1) and reread (column 4) choices, reading the chosen value from
    ''' the cell's ValueList selection. Ignored during load so that UpdateGrid's own fills are not
    ''' taken as edits.
    ''' </summary>
    Private Sub Grid_AfterCellUpdate(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles Grid.AfterCellUpdate
        If m_bDuringLoad Then Exit Sub


        If (e.Cell.Column.Index = 1) Then
            If m_bColumnFormattingChanged.ContainsKey(e.Cell.Row.Cells(0).Tag.ToString) Then
                m_bColumnFormattingChanged(e.Cell.Row.Cells(0).Tag.ToString) = e.Cell.ValueList.GetValue(e.Cell.ValueList.SelectedItemIndex).ToString
                m_bChanged = True
            Else
                m_bColumnFormattingChanged.Add(e.Cell.Row.Cells(0).Tag.ToString, e.Cell.ValueList.GetValue(e.Cell.ValueList.SelectedItemIndex).ToString)
                m_bChanged = True
            End If

        ElseIf (e.Cell.Column.Index = 4) Then
            If m_bColumnRereadProfileChanged.ContainsKey(e.Cell.Row.Cells(0).Tag.ToString) Then
                m_bColumnRereadProfileChanged(e.Cell.Row.Cells(0).Tag.ToString) = e.Cell.ValueList.GetValue(e.Cell.ValueList.SelectedItemIndex)
                m_bChanged = True
            Else
                m_bColumnRereadProfileChanged.Add(e.Cell.Row.Cells(0).Tag.ToString, e.Cell.ValueList.GetValue(e.Cell.ValueList.SelectedItemIndex))
                m_bChanged = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Records the checkbox columns (2 confirm, 3 always valid) as they change, parsing the cell
    ''' text as a Boolean. Unlike AfterCellUpdate, this handler has no m_bDuringLoad check.
    ''' </summary>
    Private Sub Grid_CellChange(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles Grid.CellChange
        If (e.Cell.Column.Index = 2) Then
            If m_bColumnConfirmChanged.ContainsKey(e.Cell.Row.Cells(0).Tag.ToString) Then
                m_bColumnConfirmChanged(e.Cell.Row.Cells(0).Tag.ToString) = System.Boolean.Parse(e.Cell.Text)
                m_bChanged = True
            Else
                m_bColumnConfirmChanged.Add(e.Cell.Row.Cells(0).Tag.ToString, System.Boolean.Parse(e.Cell.Text))
                m_bChanged = True
            End If
        End If

        If (e.Cell.Column.Index = 3) Then
            If m_bColumnAlwaysValidChanged.ContainsKey(e.Cell.Row.Cells(0).Tag.ToString) Then
                m_bColumnAlwaysValidChanged(e.Cell.Row.Cells(0).Tag.ToString) = System.Boolean.Parse(e.Cell.Text)
                m_bChanged = True
            Else
                m_bColumnAlwaysValidChanged.Add(e.Cell.Row.Cells(0).Tag.ToString, System.Boolean.Parse(e.Cell.Text))
                m_bChanged = True
            End If
        End If
    End Sub

    Private Sub Grid_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles Grid.InitializeLayout
        ' Column indices 0 to 4 follow the column order built in UpdateGrid, and the cell handlers
        ' depend on those indices.
        e.Layout.Bands(0).Columns(0).CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

        e.Layout.Bands(0).Columns(1).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        e.Layout.Bands(0).Columns(1).ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        e.Layout.Bands(0).Columns(2).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
        e.Layout.Bands(0).Columns(3).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
        e.Layout.Bands(0).Columns(4).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        e.Layout.Bands(0).Columns(4).ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always

        e.Layout.Bands(0).Columns(0).Header.Caption = m_oResMgr.GetString("ColHeader_ModelColumn")
        e.Layout.Bands(0).Columns(1).Header.Caption = m_oResMgr.GetString("ColHeader_Formator")
        e.Layout.Bands(0).Columns(2).Header.Caption = m_oResMgr.GetString("ColHeader_Confirm")
        e.Layout.Bands(0).Columns(3).Header.Caption = m_oResMgr.GetString("ColHeader_AlwaysValid")
        e.Layout.Bands(0).Columns(4).Header.Caption = m_oResMgr.GetString("ColHeader_Reread")

    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub InternalShowHelp()
        Galtarix.Shared.modHelp.ShowWebHelp(nCONTEXTID, oIApplication.WebHelp_Modulename, Galtarix.Mailroom.Common.modMain.GetWebHelpRegistryPath(oIApplication.WebHelp_RegRoot), oIApplication.WebHelp_ValueName, oIApplication.MsgBoxTitle)
    End Sub


    Private Sub dlgFieldOptions_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    Private Sub cmbTableSumColumnName_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmbTableSumColumnName.SelectionChangeCommitted
        m_bChanged = True
        m_bSumChanged = True
    End Sub

    Private Sub uceAllowEmptyTables_CheckedChanged(sender As Object, e As EventArgs) Handles uceAllowEmptyTables.CheckedChanged
        If m_bDuringLoad Then Exit Sub
        m_bChanged = True
        m_bAllowEmptyChanged = True
    End Sub

    Private Sub dlgFieldOptionsTable_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Any close that does not come from OK, such as the title-bar button, becomes Cancel, so
        ' Start does not report changes.
        If Me.DialogResult <> DialogResult.OK Then Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub tbMinRereadConf_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbRereadMinConf.Scroll
        If m_bDuringLoad Then Exit Sub
        ' m_bDuringLoad is set around the text update so that txtRereadMinConf_ValueChanged does
        ' not feed the value back into the trackbar.
        m_bDuringLoad = True
        txtRereadMinConf.Text = tbRereadMinConf.Value.ToString
        m_bDuringLoad = False
        m_bChanged = True
        m_bRereadChanged = True
    End Sub
    Private Sub txtRereadMinConf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRereadMinConf.KeyPress
        ' allow numbers only
        If Not IsNumeric(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            ' Control characters such as backspace are still let through.
            e.Handled = True
        End If
    End Sub
    Private Sub txtRereadMinConf_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRereadMinConf.ValueChanged
        If m_bDuringLoad Then Exit Sub
        m_bDuringLoad = True
        Dim nValue As Integer
        ' The typed value is clamped to the trackbar range; with a range of 0 to 100, typing 150
        ' moves the trackbar to 100. Saving reads the trackbar, not the text. Text that does not
        ' parse leaves the trackbar unchanged but is still flagged as a change.
        If Integer.TryParse(txtRereadMinConf.Text, nValue) Then
            tbRereadMinConf.Value = Math.Min(Math.Max(nValue, tbRereadMinConf.Minimum), tbRereadMinConf.Maximum)
        End If
        m_bDuringLoad = False
        m_bChanged = True
        m_bRereadChanged = True
    End Sub

    Private Sub btnOCR_Click(sender As Object, e As EventArgs) Handles btnOCR.Click
        Galtarix.Locator.modInfo.pApplicationWindow.ShowRecogProfilesDialog()
    End Sub

    Private Sub cmbTableSumColumnName_ValueChanged(sender As Object, e As System.EventArgs) Handles cmbTableSumColumnName.ValueChanged
        If m_bDuringLoad Then Exit Sub
        m_bChanged = True
        ' This flag, not m_bSumChanged, is what SaveMandatoryRecursiveChanges checks before
        ' writing the sum column.
        m_bTableSumColNameChanged = True
    End Sub

    Private Sub cmbModels_ValueChanged(sender As Object, e As System.EventArgs) Handles cmbModels.ValueChanged
        If m_bDuringLoad Then Exit Sub
        m_bChanged = True
        ' SaveMandatoryRecursiveChanges checks this flag before comparing the model names.
        m_bModelChanged = True
    End Sub

    Private Sub btnOK_Click(sender As Object, e As System.EventArgs) Handles btnOK.Click
        Dim bRecurse As Boolean = False

        If Me.m_bChanged = True Then
            ' The question is asked only when there is something to propagate: the class has
            ' subclasses, or it is the root (ClassID 0) and the project has classes. Cancel
            ' returns without saving and keeps the dialog open, and No saves without recursion.
            If m_oClass.SubClasses.Count > 0 Or (m_oClass.ClassID = 0 AndAlso m_oProject.ClassCount > 0) Then
                Dim response As MsgBoxResult = MsgBox(m_oResMgr.GetString("ApplyChangesRecursive"), _
                    MsgBoxStyle.YesNoCancel + MsgBoxStyle.Information, oIApplication.MsgBoxTitle)

                Select Case response

                    Case MsgBoxResult.Cancel
                        Exit Sub
                    Case MsgBoxResult.Yes
                        bRecurse = True
                    Case Else
                        bRecurse = False

                End Select
            End If
        End If
        ' Runs even when nothing changed; the mandatory part still visits every descendant but
        ' rewrites nothing whose flags are unset.
        SaveChanges(bRecurse)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As System.EventArgs) Handles btnCancel.Click
        ' Nothing has been written to the field before OK, so closing here discards all pending
        ' edits.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
