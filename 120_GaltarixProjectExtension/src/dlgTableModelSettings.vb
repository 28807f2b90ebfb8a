' Modal dialog for editing a table model: which of the project's global columns it contains, their
' order, their visibility and their default values. Start stores the model, project and OEM
' builder, builds both grids, blocks in ShowDialog and then returns whether any edit happened.
' treeColumns lists the global columns not yet in the model, and treeTableModel lists the model's
' columns in model order. In both grids each row's ItemData holds the global column ID that links
' it back to the model. Edits are written straight into m_oTableModel while the dialog is open,
' and adds, removes, moves and swaps then rebuild the affected grid from the model.
Imports System.ComponentModel
Imports Galtarix.Cascade.Project
Imports Galtarix.OEM
Imports Galtarix.Shared.WPF.Services

Public Class dlgTableModelSettings
    '=======================================================================================
    ' dlgTableModelSettings.frm
    '
    ' Description: Implements the table model definition dialog.
    '
    '=======================================================================================

    '------------------------- Properties ------------------------------------------------

    Private m_bChanged As Boolean = False  ' Stores whether the table has been modified by the user
    ''' <summary>
    ''' Edited in place by every handler, so the caller's object already holds the changes when
    ''' Start returns.
    ''' </summary>
    Private m_oTableModel As CscTableModel  ' Table model to be edited
    Private m_oProject As CscProject ' Reference to the associated project
    Private Const HELP_CONTEXT_ID As Integer = 2018
    ''' <summary>
    ''' Column indexes into treeTableModel; COL_COL is also the single column of treeColumns.
    ''' </summary>
    Private Const COL_COL As Integer = 0  ' First column in tree
    Private Const COL_VIS As Integer = 1  ' Second column in tree
    Private Const COL_DEF As Integer = 2  ' Third column in tree
    ''' <summary>
    ''' May be Nothing; when set and IsTotalAgility is true, the visibility column is hidden and
    ''' added NoMatch columns keep their default visibility.
    ''' </summary>
    Private m_IOEM As IOEM_ProjectBuilder

    '========================================================================================

    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        modColorLabel.RefreshUltraLabel(Me.lblColumns)
        modColorLabel.RefreshUltraLabel(Me.lblModel)
        modColorLabel.RefreshUltraLabel(Me.UltraLabel1)
        modColorLabel.RefreshUltraLabel(Me.UltraLabel2)
        modColorLabel.RefreshUltraLabel(Me.UltraLabel3)

    End Sub

    ''' <summary>
    ''' Fields must be set before InitTree and InitControls, because the fill routines read
    ''' m_oProject and m_oTableModel.
    ''' </summary>
    Public Function Start(ByVal oParent As IMetaWindow, ByVal oTableModel As CscTableModel, ByVal oProj As CscProject, ByVal IOEM As IOEM_ProjectBuilder) As Boolean
        m_oProject = oProj
        Me.m_oTableModel = oTableModel
        Text = ProjectExt.PropertyDlgCaption(dlgTableModelSettings_lng.TypeName, m_oTableModel.Name)
        lblModel.Text = String.Format(dlgTableModelSettings_lng.lblModel, m_oTableModel.Name)

        m_IOEM = IOEM

        InitTree()
        InitControls()
        ShowDialog(Me.Owner)
        Return m_bChanged
    End Function

    ''' <summary>
    ''' Sets column counts and headers; it has to run before the fills, which address cells by these
    ''' column indexes.
    ''' </summary>
    Private Sub InitTree()
        ' Source tree
        treeTableModel.Columns = 3
        treeTableModel.ColumnText(COL_COL) = dlgTableModelSettings_lng.Columns
        treeTableModel.ColumnText(COL_VIS) = dlgTableModelSettings_lng.Visible
        treeTableModel.ColumnText(COL_DEF) = dlgTableModelSettings_lng._Default
        treeTableModel.RowHeaderAppearance = _
                Galtarix.Memphis.TreeGrid.RowHeaderAppearanceConstants.tgRowHeaderNone
        treeTableModel.OpenEnded = True
        ' Destination tree
        treeColumns.Columns = 1
        treeColumns.ColumnText(COL_COL) = dlgTableModelSettings_lng.colname
        treeColumns.RowHeaderAppearance = Galtarix.Memphis.TreeGrid.RowHeaderAppearanceConstants.tgRowHeaderNone
        treeColumns.OpenEnded = True
    End Sub

    Private Sub InitControls()
        ' Initializes the table model tree
        FillColumnTree()
        FillModelTree()
        AdjustControlsForBarracuda()
    End Sub

    ''' <summary>
    ''' Setting both the minimum and the actual width to 0 hides the visibility column;
    ''' FillModelTree skips MakeColumnOptimal on it in the same case, which would otherwise widen it
    ''' again.
    ''' </summary>
    Private Sub AdjustControlsForBarracuda()
        If m_IOEM IsNot Nothing Then
            If m_IOEM.IsTotalAgility Then
                treeTableModel.ColumnMinWidth(COL_VIS) = 0
                treeTableModel.ColumnWidth(COL_VIS) = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the list of global columns still available to add. Index -2 selects the last row
    ''' and any other negative value becomes 0; for example, Add on row 0 passes -1, which selects
    ''' row 0. A selection is made only when the list is not empty.
    ''' </summary>
    Private Sub FillColumnTree(Optional ByVal Index As Integer = -2)
        ' Removes the columns that already exist in the table model
        treeColumns.Clear()
        For i As Integer = 0 To m_oProject.GlobalColumns.Count - 1
            ' A global column is listed only when no model column refers to its ID. GetModelColumn
            ' scans the whole model for each global column.
            If GetModelColumn(m_oProject.GlobalColumns.ItemByIndex(i).ID) Is Nothing Then
                Dim newitem As Integer = treeColumns.AddItem(m_oProject.GlobalColumns.ItemByIndex(i).DisplayNameLocalizations.Default)
                If m_oProject.GlobalColumns.ItemByIndex(i).IsDefault Then
                    ' Default global columns get the same shaded background in both grids.
                    treeColumns.CellBackColor(newitem, COL_COL) = Convert.ToUInt32(RGB(247, 233, 194))
                End If
                ' The global column ID is what Add and Swap read back from the selected row.
                treeColumns.ItemData(newitem) = m_oProject.GlobalColumns.ItemByIndex(i).ID
            End If
        Next
        If Index = -2 Then
            Index = treeColumns.ListCount - 1
        Else
            If Index < 0 Then
                Index = 0
            End If
        End If
        If treeColumns.ListCount > 0 Then
            treeColumns.ListIndex = Index
            treeColumns.Selected(Index) = True
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the model grid in ModelColumns order. Model columns whose global column no longer
    ''' exists in the project get no row. Index -2 selects the last row; any other value is used as
    ''' given.
    ''' </summary>
    Private Sub FillModelTree(Optional ByVal Index As Integer = -2)
        ' Fills the second list view (the data model tree)
        Dim NewItem As Integer
        treeTableModel.Clear()

        For i As Integer = 0 To m_oTableModel.ModelColumns.Count - 1
            ' Casts the global column ID to Integer so that it matches the IDs stored in ItemData
            ' and compared in GetModelColumn.
            Dim GCID As Integer = CInt(m_oTableModel.ModelColumns.ItemByIndex(i).GlobalColumnID)
            If m_oProject.GlobalColumns.ItemExists(GCID) Then
                Dim GlobalColumn As CscGlobalColumn = m_oProject.GlobalColumns.ItemByID(GCID)
                NewItem = treeTableModel.AddItem(GlobalColumn.DisplayNameLocalizations.Default)
                If GlobalColumn.IsDefault Then
                    treeTableModel.CellBackColor(NewItem, COL_COL) = Convert.ToUInt32(RGB(247, 233, 194))
                End If

                If m_oTableModel.ModelColumns.ItemByIndex(i).Visible Then
                    ' Visibility is drawn as a checked or unchecked picture rather than a real
                    ' checkbox; treeTableModel_ItemClick toggles it.
                    treeTableModel.CellPicture(NewItem, COL_VIS) = picChecked.Image
                Else
                    treeTableModel.CellPicture(NewItem, COL_VIS) = picUnchecked.Image
                End If
                treeTableModel.CellText(NewItem, COL_DEF) = m_oTableModel.ModelColumns.ItemByIndex(i).DefaultValue
                treeTableModel.ItemData(NewItem) = GCID
            End If
        Next

        ' Sizes each column to its content after all rows exist.
        treeTableModel.MakeColumnOptimal(COL_COL)
        If m_IOEM Is Nothing OrElse Not m_IOEM.IsTotalAgility Then
            treeTableModel.MakeColumnOptimal(COL_VIS)
        End If
        treeTableModel.MakeColumnOptimal(COL_DEF)

        If Index = -2 Then
            Index = treeTableModel.ListCount - 1
        End If
        treeTableModel.Selected(Index) = True
        treeTableModel.ListIndex = Index
    End Sub

    ''' <summary>
    ''' Only the default value column is editable; a second click on any other column does nothing.
    ''' </summary>
    Private Sub treeTableModel_ItemClickAgain(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickAgainEvent) Handles treeTableModel.ItemClickAgain
        ' Handles the "click again" event for tree "SelectionTree"
        ' COL_DEF is the column that contains a changeable value
        If e.colNum = COL_DEF Then
            treeTableModel.StartEdit(e.index, COL_DEF)
        End If
    End Sub

    ''' <summary>
    ''' Finds the model column through the row's global column ID and stores the new text. The
    ''' change flag is set only when the text actually differs.
    ''' </summary>
    Private Sub treeTableModel_AfterEdit(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_AfterEditEvent) Handles treeTableModel.AfterEdit
        ' Handles the editing of a value (actually, the required item is edited directly
        ' within the tree)
        Dim MI As CscModelColumn
        If e.colNum = COL_DEF Then
            Dim GCID As Integer = treeTableModel.ItemData(e.index)
            MI = GetModelColumn(GCID)
            If MI IsNot Nothing Then
                If MI.DefaultValue <> e.newString Then
                    MI.DefaultValue = e.newString ' Store changed text
                    m_bChanged = True             ' Set "change" flag
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the grid row as the ModelColumns index; the two line up only while FillModelTree
    ''' skipped no model column. The argument to FillModelTree is evaluated before the grid is
    ''' cleared, so the selection follows the moved row, e.g. row 2 moves to 3 and row 3 is
    ''' selected.
    ''' </summary>
    Private Sub btnDown_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDown.Click
        ' Moves a selected item down in the table model
        If treeTableModel.ListIndex <> treeTableModel.ListCount - 1 Then
            m_oTableModel.ModelColumns.Move(treeTableModel.ListIndex, treeTableModel.ListIndex + 1)
            m_bChanged = True
            FillModelTree(treeTableModel.ListIndex + 1)
        End If
    End Sub

    ''' <summary>
    ''' Mirror of btnDown_Click; row 0 cannot move up, and the moved row stays selected one position
    ''' higher.
    ''' </summary>
    Private Sub btnUp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUp.Click
        ' Moves a selected item up in the table model
        If treeTableModel.ListIndex > 0 Then
            m_oTableModel.ModelColumns.Move(treeTableModel.ListIndex, treeTableModel.ListIndex - 1)
            m_bChanged = True
            FillModelTree(treeTableModel.ListIndex - 1)
        End If
    End Sub

    ''' <summary>
    ''' Only left-button clicks inside a cell of the visibility column toggle visibility; clicks in
    ''' other columns or areas are ignored.
    ''' </summary>
    Private Sub treeTableModel_ItemClick(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickEvent) Handles treeTableModel.ItemClick
        ' Is called by EVENT_ITEM_CLICK, handles changes of the visibility checkbox
        ' This is done by simply changing the appearance of the control in a row
        If e.button = Galtarix.Memphis.TreeGrid.ButtonConstants.tgLeftButton AndAlso e.areaType = Galtarix.Memphis.TreeGrid.AreaTypeConstants.tgCellArea AndAlso e.colNum = COL_VIS Then
            ' Column is visibility
            Dim GCID As Integer = treeTableModel.ItemData(e.index)
            Dim MI As CscModelColumn = GetModelColumn(GCID) ' Get the associated column
            If MI IsNot Nothing Then
                ' Refuses to hide a visible column when it is the only visible one. For example,
                ' with three columns of which one is visible, clicking that one shows the message.
                ' Hidden columns can always be made visible.
                If MI.Visible And VisibleCount() = 1 Then
                    ' Do not allow to remove the last visible column
                    MsgBox(dlgTableModelSettings_lng.One_visible, MsgBoxStyle.OkOnly, MsgBoxTitle)
                Else
                    MI.Visible = Not MI.Visible
                    m_bChanged = True
                    If MI.Visible Then
                        treeTableModel.CellPicture(e.index, COL_VIS) = picChecked.Image
                    Else
                        treeTableModel.CellPicture(e.index, COL_VIS) = picUnchecked.Image
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Linear search that returns the first model column with the given global column ID, or
    ''' Nothing when the model does not contain it.
    ''' </summary>
    Private Function GetModelColumn(ByVal GCID As Integer) As CscModelColumn
        ' Returns the CscModelColumn with the referenced global column ID (or nothing)
        For i As Integer = 0 To m_oTableModel.ModelColumns.Count - 1
            If CType(m_oTableModel.ModelColumns.ItemByIndex(i).GlobalColumnID, Integer) = GCID Then
                Return m_oTableModel.ModelColumns.ItemByIndex(i)
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Removes only the first match, then rebuilds the model grid, which selects its last row. Any
    ''' exception from the collection is shown in a message box and not rethrown.
    ''' </summary>
    Private Sub RemoveModelColumn(ByVal GCID As Integer)
        ' Removes the given Global Column from the TableModel
        Try
            For i As Integer = 0 To m_oTableModel.ModelColumns.Count - 1
                If CType(m_oTableModel.ModelColumns.ItemByIndex(i).GlobalColumnID, Integer) = GCID Then
                    m_oTableModel.ModelColumns.RemoveByIndex(i)
                    m_bChanged = True
                    FillModelTree()
                    Exit For
                End If
            Next
        Catch Ex As Exception
            MsgBox(Ex.Message, MsgBoxStyle.Exclamation, MsgBoxTitle)
        End Try
    End Sub

    ''' <summary>
    ''' Counts visible model columns; treeTableModel_ItemClick uses the count to keep at least one
    ''' column visible.
    ''' </summary>
    Private Function VisibleCount() As Integer
        Dim ResultCount As Integer = 0
        For i As Integer = 0 To m_oTableModel.ModelColumns.Count - 1
            If m_oTableModel.ModelColumns.ItemByIndex(i).Visible Then
                ResultCount += 1
            End If
        Next
        Return ResultCount
    End Function

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    ''' <summary>
    ''' Shared by the Help button and the F1 key so that both open the same help context.
    ''' </summary>
    Private Shared Sub InternalShowHelp()
        modMain.ShowHelp(HELP_CONTEXT_ID)
    End Sub

    ''' <summary>
    ''' Acts only when a model row is selected; Remove asks for confirmation before anything
    ''' changes.
    ''' </summary>
    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemove.Click
        If treeTableModel.ListIndex >= 0 Then
            Remove(treeTableModel.ListIndex)
        End If
    End Sub

    ''' <summary>
    ''' The change flag is set here rather than inside Add.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        If (treeColumns.ListIndex >= 0) Then
            Add(treeColumns.ListIndex)
            m_bChanged = True
        End If
    End Sub


    ''' <summary>
    ''' Needs a selected row in both grids. The model row is passed first and the available-column
    ''' row second.
    ''' </summary>
    Private Sub btnSwap_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSwap.Click
        'Swap selected columns of tables
        If treeColumns.ListIndex >= 0 AndAlso treeTableModel.ListIndex >= 0 Then
            Swap(treeTableModel.ListIndex, treeColumns.ListIndex)
            m_bChanged = True
        End If
    End Sub

    ''' <summary>
    ''' The first parameter indexes treeTableModel and the second indexes treeColumns. Both global
    ''' column IDs are read from ItemData before either grid is rebuilt. Afterwards the available
    ''' list is refilled to match the model, and the same model row stays selected.
    ''' </summary>
    Private Sub Swap(ByVal IndexCol As Integer, ByVal IndexModel As Integer)
        ' Replaces the selected model column by the selected "global" column
        Dim GCID As Integer
        GCID = treeTableModel.ItemData(IndexCol)
        Dim GCID2 As Integer = treeColumns.ItemData(IndexModel)

        Try
            m_oTableModel.ModelColumns.SwapGCID(GCID, GCID2)
        Catch Ex As Exception
            MsgBox(Ex.Message, MsgBoxStyle.Exclamation, MsgBoxTitle)
        End Try
        FillColumnTree()
        FillModelTree(IndexCol)
    End Sub

    ''' <summary>
    ''' Creates a model column for the selected global column, with a default value that depends on
    ''' its type; any ID not listed gets an empty string.
    ''' </summary>
    Private Sub Add(ByVal Index As Integer)
        ' Adds the selected "global" column to the table model
        Dim Itm As CscModelColumn = New CscModelColumnClass
        Dim GCID As Integer = treeColumns.ItemData(Index)
        ' The Integer ID from ItemData is converted back to the enum type that the model column
        ' expects.
        Itm.GlobalColumnID = CType(GCID, CscGlobalColumnIDs)
        Select Case CType(GCID, CscGlobalColumnIDs)
            Case CscGlobalColumnIDs.Global_Number
                Itm.DefaultValue = ""
            Case CscGlobalColumnIDs.Global_Quantity
                Itm.DefaultValue = "1"
            Case CscGlobalColumnIDs.Global_ProductCode
                Itm.DefaultValue = ""
            Case CscGlobalColumnIDs.Global_UnitPrice
                Itm.DefaultValue = "0.00"
            Case CscGlobalColumnIDs.Global_Total
                Itm.DefaultValue = "0.00"
            Case CscGlobalColumnIDs.Global_UnitMeasure
                Itm.DefaultValue = "0.00"
            Case CscGlobalColumnIDs.Global_Discount
                Itm.DefaultValue = "1"
            Case CscGlobalColumnIDs.Global_Description
                Itm.DefaultValue = ""
            Case CscGlobalColumnIDs.Global_ServiceYear
                Itm.DefaultValue = ""
            Case CscGlobalColumnIDs.Global_ServicePlan
                Itm.DefaultValue = ""
            Case CscGlobalColumnIDs.Global_Currency
                Itm.DefaultValue = ""
            Case CscGlobalColumnIDs.Global_Tax
                Itm.DefaultValue = "0.00"
            Case CscGlobalColumnIDs.Global_Amount
                Itm.DefaultValue = ""
            Case CscGlobalColumnIDs.Global_GrossAmount
                Itm.DefaultValue = "0.00"
            Case CscGlobalColumnIDs.Global_NetAmount
                Itm.DefaultValue = "0.00"
            ' NoMatch columns start hidden unless the builder reports TotalAgility.
            Case CscGlobalColumnIDs.Global_NoMatch
                Itm.DefaultValue = ""
                If m_IOEM Is Nothing OrElse Not m_IOEM.IsTotalAgility Then
                    Itm.Visible = False
                End If
            Case Else
                Itm.DefaultValue = ""
        End Select
        ' The new column is appended at the end, so FillModelTree with no argument selects it.
        ' FillColumnTree(Index - 1) selects the entry before the one just moved out of the
        ' available list.
        m_oTableModel.ModelColumns.Add(Itm)
        FillColumnTree(Index - 1)
        FillModelTree()
    End Sub

    ''' <summary>
    ''' The global column ID is read before removal, because the rows are rebuilt afterwards.
    ''' </summary>
    Private Sub Remove(ByVal Index As Integer)
        ' Removes a global column from the table model
        Dim GCID As Integer = treeTableModel.ItemData(Index)
        If AreYouSure() = DialogResult.Yes Then
            RemoveModelColumn(GCID)
            ' FillColumnTree first selects its last row; the loop then moves the selection to the
            ' column just removed, so it can be added back at once.
            FillColumnTree()
            'Re-select previous column
            For i As Integer = 0 To treeColumns.ListCount - 1
                If treeColumns.ItemData(i) = GCID Then
                    treeColumns.Selected(i) = True
                    treeColumns.ListIndex = i
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns Yes without asking when the registry value is nonzero; a missing value defaults to
    ''' "0", so the confirmation form is shown. The modal form is disposed explicitly, because a
    ''' form shown with ShowDialog is not disposed when it closes.
    ''' </summary>
    Private Shared Function AreYouSure() As DialogResult
        ' Confirms the deletion of a column if the user has not selected "Don't ask again"
        Dim Res As DialogResult
        If CLng(Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue(RegRoot & "\\Settings", "HideAreYouSureMessage", CStr(0L))) <> 0L Then
            Res = DialogResult.Yes
        Else
            Dim frm As New frmAreYouSure()
            Res = frm.ShowDialog
            frm.Dispose()
        End If
        Return Res
    End Function


    ''' <summary>
    ''' Double-clicking an available column adds it just like the Add button does.
    ''' </summary>
    Private Sub treeColumns_ItemDblClick(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemDblClickEvent) Handles treeColumns.ItemDblClick
        ' Is called by EVENT_ITEM_DBL_CLICK, adds the selected column like the add button
        If e.button = Galtarix.Memphis.TreeGrid.ButtonConstants.tgLeftButton Then
            Add(treeColumns.ListIndex)
            m_bChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking a model row removes it after the same confirmation as the Remove button.
    ''' </summary>
    Private Sub treeTableModel_ItemDblClick(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemDblClickEvent) Handles treeTableModel.ItemDblClick
        ' Is called by EVENT_ITEM_DBL_CLICK
        If e.button = Galtarix.Memphis.TreeGrid.ButtonConstants.tgLeftButton Then
            Remove(e.index)
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the same labels as the constructor so that they follow the new system colors.
    ''' </summary>
    Private Sub dlgTableModelSettings_SystemColorsChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.SystemColorsChanged
        'Handle_SystemColorsChanged
        modColorLabel.RefreshUltraLabel(lblColumns)
        modColorLabel.RefreshUltraLabel(lblModel)
        modColorLabel.RefreshUltraLabel(Me.UltraLabel1)
        modColorLabel.RefreshUltraLabel(Me.UltraLabel2)
        modColorLabel.RefreshUltraLabel(Me.UltraLabel3)
    End Sub

    Private Sub dlgTableModelSettings_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    ''' <summary>
    ''' Shows the edit hint only over the default value column; clearing the text elsewhere shows no
    ''' tooltip for those cells.
    ''' </summary>
    Private Sub treeTableModel_ToolTipCell(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ToolTipCellEvent) Handles treeTableModel.ToolTipCell
        If (e.column = COL_DEF) Then
            e.text = dlgTableModelSettings_lng.TOOLTIP_EditDefault
        Else
            e.text = ""
        End If
    End Sub
End Class
