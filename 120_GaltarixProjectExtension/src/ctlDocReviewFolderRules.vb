' Lets the user list, add, rename, delete and edit the folder structure rules of one folder
' definition. The rules appear in a two-column grid backed by a DataSet table, and grid row
' positions are used directly as indices into the folder's FolderStructureRules collection, so the
' table and the collection must stay in the same order. The host calls SetProject and
' SetEnableDisable(True) first. SetFolder then builds the table on first use and fills it, while
' switching to no folder or disabling empties it. Toolbar clicks go to the add, remove and
' properties handlers, in-place edits of the first column rename rules, and changes made here
' raise Changed.
Option Explicit On
Option Strict On

Imports Galtarix.Cascade.Project

Public Class ctlDocReviewFolderRules
#Region " Controls "
    ''' <summary>
    ''' Shared by every instance. All captions, column headers, header texts and messages are read
    ''' from it by key.
    ''' </summary>
    Private Shared m_oResMgr As New Resources.ResourceManager _
      ("Galtarix.ProjectExtension.ctlDocReviewFolderRules_lng", GetType(ctlDocumentReviewRules).Module.Assembly) ' Resource manager for localized text

    'method to initialize the toolbar
    Private Sub InitToolbar()
        ' Toolstrip items text
        utmDocReviewRules.Tools("AddDocReviewRule").SharedProps.Caption = m_oResMgr.GetString("TOOL_AddDocReviewRule")
        utmDocReviewRules.Tools("RenameDocReviewRule").SharedProps.Caption = m_oResMgr.GetString("TOOL_RenameDocReviewRule")
        utmDocReviewRules.Tools("DeleteDocReviewRule").SharedProps.Caption = m_oResMgr.GetString("TOOL_DeleteDocReviewRule")
        utmDocReviewRules.Tools("Properties").SharedProps.Caption = m_oResMgr.GetString("TOOL_Properties")
        utmDocReviewRules.Tools("Activate").SharedProps.Caption = m_oResMgr.GetString("TOOL_Activate")
        utmDocReviewRules.Tools("Deactivate").SharedProps.Caption = m_oResMgr.GetString("TOOL_Deactivate")

        ' The leading space pads the header text, and every other place that sets the header uses
        ' the same padding.
        lblHeader.Text = " " & m_oResMgr.GetString("DocReviewRulesHeader")

    End Sub
#End Region
#Region " Constants "
    ''' <summary>
    ''' Name given to the single table when it is created, and the key used everywhere afterwards to
    ''' find that table in the grid's DataSet.
    ''' </summary>
    Private Const DOCREVIEWRULESTABLE As String = "DocReviewFolderRules"
#End Region

#Region " Data "
    Private m_oProject As CscProject
    Private m_oFolder As CscFolderDef
    ''' <summary>
    ''' Set once InitializeDataSource has run, so later SetFolder calls reuse the same DataSet
    ''' instead of rebuilding it.
    ''' </summary>
    Private m_bDataSourceInitialized As Boolean = False
    Private m_bRuleCellListIsOpen As Boolean = False
    ''' <summary>
    ''' While False, SetFolder ignores every call, including header updates.
    ''' </summary>
    Private m_bEnabled As Boolean = False

    ''' <summary>
    ''' Raised after a rule is added, deleted, renamed, or reported as changed by the properties
    ''' dialog.
    ''' </summary>
    Public Event Changed()
#End Region

#Region " Public Methods "
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Colours can only be applied after InitializeComponent has created the label and grid.
        Call modColorLabel.RefreshUltraLabel(Me.lblHeader)
        Call modColorLabel.RefreshUltraWinGrid(Me.DocReviewRulesGrid)
    End Sub

    Public Sub SetFolder(ByVal oFolder As CscFolderDef, ByVal bCallingFromTopNode As Boolean)
        If m_bEnabled Then
            ' The header is refreshed before the same-folder check because bCallingFromTopNode can
            ' differ for the same folder. Selecting the same folder twice therefore updates the
            ' label but leaves the grid and its selection untouched.
            UpdateHeaderText(oFolder, bCallingFromTopNode)

            If oFolder Is m_oFolder Then Exit Sub

            m_oFolder = oFolder

            ' Do late initialization of the data source
            If Not (m_bDataSourceInitialized) Then
                ' The DataSet is created here, not in New, so the fill below and
                ' ClearFolderStructureRules can rely on the table existing from this point on.
                Call InitializeDataSource()
            End If

            If Not m_oFolder Is Nothing Then
                ' BeginUpdate and EndUpdate suspend grid painting while rows are rebuilt, and
                ' UpdateData then commits pending grid changes to the DataSet.
                DocReviewRulesGrid.BeginUpdate()

                Call FillFolderStructureRulesGrid()
                Call UpdateDocReviewRules()

                DocReviewRulesGrid.EndUpdate()
                DocReviewRulesGrid.UpdateData()
            Else
                ' With no folder there is nothing to add to, so the grid is emptied and Add,
                ' Delete and Properties are all disabled.
                Call ClearFolderStructureRules()
                Call ChangeToolbarButtonState(False, False)
            End If
        End If

    End Sub

    Public Sub SetProject(ByVal oProject As CscProject)
        m_oProject = oProject
    End Sub

    ''' <summary>
    ''' Disabling also forgets the current folder. A later enable followed by SetFolder with that
    ''' same folder then reloads the grid instead of stopping at the same-folder exit.
    ''' </summary>
    Public Sub SetEnableDisable(ByVal bEnabled As Boolean)
        m_bEnabled = bEnabled

        utmDocReviewRules.Enabled = bEnabled
        Me.DocReviewRulesGrid.Enabled = bEnabled

        If bEnabled = False Then
            m_oFolder = Nothing
            Call ClearFolderStructureRules()
            Call UpdateHeaderText(Nothing, False)
        End If
    End Sub

    ''' <summary>
    ''' Unlike SetEnableDisable(False), this leaves m_bEnabled unchanged and does not touch the
    ''' header.
    ''' </summary>
    Public Sub Clear()
        Call ClearFolderStructureRules()
        m_oFolder = Nothing
        Call ChangeToolbarButtonState(False, False)
    End Sub

    Public Sub SaveChanges()

    End Sub
#End Region

#Region " Private Methods "

#Region " Grid Population Methods "
    ''' <summary>
    ''' Does nothing until the grid has a DataSet. Otherwise it removes every row but keeps the
    ''' columns.
    ''' </summary>
    Private Sub ClearFolderStructureRules()
        Dim oDS As DataSet = DirectCast(Me.DocReviewRulesGrid.DataSource, DataSet)

        If Not (oDS Is Nothing) Then
            oDS.Tables(DOCREVIEWRULESTABLE).Clear()
        End If
    End Sub

    ''' <summary>
    ''' Builds one table with two string columns whose localized captions come from resources. The
    ''' rest of the code refers to these columns only by index: 0 holds the rule name and 1 its
    ''' fixed description. The empty third argument to Add means the columns have no computed
    ''' expression.
    ''' </summary>
    Private Sub InitializeDataSource()
        Dim oDS As New DataSet
        Dim oColumns As DataColumnCollection
        Dim oColumn As DataColumn

        oDS.Tables.Add(DOCREVIEWRULESTABLE)
        oColumns = oDS.Tables(DOCREVIEWRULESTABLE).Columns

        oColumn = oColumns.Add(m_oResMgr.GetString("COL_DocReviewRule"), System.Type.GetType("System.String"), "")
        oColumn.ReadOnly = False

        oColumn = oColumns.Add(m_oResMgr.GetString("COL_SelectedRuleType"), System.Type.GetType("System.String"), "")
        oColumn.ReadOnly = False

        ' Binding the DataSet makes the grid build its layout, which runs InitializeLayout to set
        ' how each column can be activated.
        DocReviewRulesGrid.DataSource = oDS

        m_bDataSourceInitialized = True
    End Sub

#End Region

#Region " Label "
    Private Sub lblHeader_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblHeader.SystemColorsChanged
        Call modColorLabel.RefreshUltraLabel(Me.lblHeader)
        Call modColorLabel.RefreshUltraWinGrid(Me.DocReviewRulesGrid)
    End Sub
#End Region

#Region " Double Click Handling "
    Private Sub DocReviewRulesGrid_DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles DocReviewRulesGrid.DoubleClickRow
        ' A double-click opens the properties for a row. The exception is a double-click on a
        ' first-column cell, which is left to in-place rename editing.
        If e.RowArea = Infragistics.Win.UltraWinGrid.RowArea.Cell OrElse _
            e.RowArea = Infragistics.Win.UltraWinGrid.RowArea.Row OrElse _
            e.RowArea = Infragistics.Win.UltraWinGrid.RowArea.RowSelectorArea Then
            If e.RowArea = Infragistics.Win.UltraWinGrid.RowArea.Cell Then
                If DocReviewRulesGrid.ActiveCell IsNot Nothing AndAlso DocReviewRulesGrid.ActiveCell.Column.Index = 0 Then Exit Sub
            End If
            Call OnFolderStructureRuleProperties()
        End If
    End Sub
#End Region

#Region " Grid Key Handling "
    Private Sub DocReviewRulesGrid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DocReviewRulesGrid.InitializeLayout
        ' Column 0 is editable so rules can be renamed in place. Column 1 is disabled because it
        ' only shows the description taken from the rule.
        e.Layout.Bands(0).Columns(0).CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
        e.Layout.Bands(0).Columns(1).CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
    End Sub

#End Region

#Region " Toolstrip Methods "
    ''' <summary>
    ''' bProjectOpen controls only Add, while bRulesExist controls Delete and Properties. Rename,
    ''' Activate and Deactivate are never enabled or disabled here.
    ''' </summary>
    Private Sub ChangeToolbarButtonState(ByVal bProjectOpen As Boolean, ByVal bRulesExist As Boolean)
        utmDocReviewRules.Tools("AddDocReviewRule").SharedProps.Enabled = bProjectOpen
        utmDocReviewRules.Tools("DeleteDocReviewRule").SharedProps.Enabled = bRulesExist
        utmDocReviewRules.Tools("Properties").SharedProps.Enabled = bRulesExist
    End Sub

#End Region

#Region " Control Methods "
    ''' <summary>
    ''' Picks one of three header texts: a generic one with no folder, a project-level one for the
    ''' root, or one formatted with the folder's name.
    ''' </summary>
    Private Sub UpdateHeaderText(ByVal oFolder As CscFolderDef, ByVal bRootFolder As Boolean)
        If oFolder Is Nothing Then
            Me.lblHeader.Text = " " & m_oResMgr.GetString("LBL_DocReviewRules")
        ElseIf bRootFolder Then
            Me.lblHeader.Text = " " & m_oResMgr.GetString("LBL_DocReviewRulesProject")
        Else
            Me.lblHeader.Text = " " & String.Format(m_oResMgr.GetString("LBL_DocReviewRulesFor"), oFolder.Name)
        End If
    End Sub

    Private Function GetDefaultFolderRuleName() As String
        Dim strDefaultFolderRuleName As String

        strDefaultFolderRuleName = m_oResMgr.GetString("LBL_DefaultFolderRuleName")

        Return strDefaultFolderRuleName
    End Function
#End Region

#Region " ProjExt Methods "
    Private Sub UpdateDocReviewRules()
        ' do nothing...
    End Sub

    Private Sub FillFolderStructureRulesGrid()
        ' The grid is always rebuilt from scratch, so row indices match collection indices again
        ' after every fill.
        Call ClearFolderStructureRules()

        If m_oFolder Is Nothing Then
            Call ChangeToolbarButtonState(False, False)
            Exit Sub
        End If

        If m_oFolder.FolderStructureRules.Count = 0 Then
            ' An empty folder still allows Add, but Delete and Properties are disabled.
            Call ChangeToolbarButtonState(True, False)
            Exit Sub
        End If

        Dim oFolderRule As ICscFolderStructureRule
        Dim oDS As DataSet = DirectCast(Me.DocReviewRulesGrid.DataSource, System.Data.DataSet)
        Dim iFolder As Integer
        For iFolder = 0 To m_oFolder.FolderStructureRules.Count - 1
            oFolderRule = m_oFolder.FolderStructureRules.ItemByIndex(iFolder)
            Dim arrFolder() As String = InitFolderStructureRulesGridRow(oFolderRule)
            oDS.Tables(DOCREVIEWRULESTABLE).Rows.Add(arrFolder)

            ' The table was emptied first and rows are appended in collection order, so grid row
            ' iFolder is the row just added. Its first cell's Tag keeps the rule object.
            DocReviewRulesGrid.Rows.Item(iFolder).Cells(0).Tag = oFolderRule
        Next

        Call ChangeToolbarButtonState(True, True)
    End Sub

    Private Function InitFolderStructureRulesGridRow(ByVal oFolderRule As ICscFolderStructureRule) As String()
        ' Declared with upper bound 1, so the array holds two elements, in the same order as the
        ' table's two columns.
        Dim str(1) As String

        str(0) = oFolderRule.Name
        str(1) = oFolderRule.FixedDescription

        Return str
    End Function

    Private Sub AddFolderStructureRule()
        ' The new rule gets a unique name built from the localized default, and its editable
        ' Description starts as its FixedDescription.
        Dim oFolderRule As New CscStandardFolderRule
        oFolderRule.Name = GetUniqueFolderRuleName(GetDefaultFolderRuleName)
        oFolderRule.Description = oFolderRule.FixedDescription

        m_oFolder.FolderStructureRules.Add(CType(oFolderRule, ICscFolderStructureRule))

        Dim oDS As DataSet = DirectCast(Me.DocReviewRulesGrid.DataSource, System.Data.DataSet)
        Dim NewGridRow As System.Data.DataRow
        Dim strNewGridText(1) As String

        strNewGridText = InitFolderStructureRulesGridRow(CType(oFolderRule, ICscFolderStructureRule))
        NewGridRow = oDS.Tables(DOCREVIEWRULESTABLE).Rows.Add(strNewGridText)

        Dim oldActiveRowIndex As Integer
        ' Add appends, so the new rule is the last item in the collection and its grid row is
        ' Count - 1. For example, with two existing rules the new row is index 2.
        oldActiveRowIndex = m_oFolder.FolderStructureRules.Count - 1

        DocReviewRulesGrid.ActiveRow = DocReviewRulesGrid.Rows(oldActiveRowIndex)

        DocReviewRulesGrid.Rows.Item(oldActiveRowIndex).Cells(0).Tag = oFolderRule
        Call ChangeToolbarButtonState(True, True)

        RaiseEvent Changed()

        ' Opens the properties dialog straight away so the user can configure the new rule.
        ' Activating the row above makes AfterRowActivate select it, which satisfies the selection
        ' check there.
        Call OnFolderStructureRuleProperties()
    End Sub

    Private Sub OnRemoveFolderStructureRule()
        ' A row must be both active and selected. AfterRowActivate and the right-click handler
        ' keep the two in step.
        If Me.DocReviewRulesGrid.ActiveRow Is Nothing OrElse Me.DocReviewRulesGrid.ActiveRow.Selected = False Then
            MsgBox(m_oResMgr.GetString("MSG_NoRuleSelectedOnDelete"), MsgBoxStyle.OkOnly, oIApplication.MsgBoxTitle)
            Exit Sub
        End If

        Dim iFolder As Integer
        iFolder = Me.DocReviewRulesGrid.ActiveRow.Index

        Dim oFolderRule As ICscFolderStructureRule
        oFolderRule = m_oFolder.FolderStructureRules.ItemByIndex(iFolder)

        Dim sConfirm As String
        sConfirm = m_oResMgr.GetString("MSG_ConfirmDeleteRule")

        ' Only Yes deletes. No and Cancel both leave everything unchanged.
        If MsgBox(sConfirm, MsgBoxStyle.YesNoCancel, oIApplication.MsgBoxTitle) = MsgBoxResult.Yes Then
            Try
                ' The rule is removed from the collection before the grid row. If the collection
                ' throws, the grid, the toolbar and the Changed event are all left alone.
                ' Delete(False) stops the grid from showing its own confirmation prompt.
                m_oFolder.FolderStructureRules.Remove(iFolder)

                DocReviewRulesGrid.Rows(iFolder).Delete(False)
                If DocReviewRulesGrid.Rows.Count > 0 Then
                    ' Picks a neighbour to select: the previous row if there is one, clamped to
                    ' the last row. With three rows, deleting index 2 selects index 1; deleting
                    ' index 0 keeps index 0, which is now the former second row.
                    If iFolder > 0 Then iFolder = iFolder - 1
                    If iFolder > DocReviewRulesGrid.Rows.Count - 1 Then iFolder = DocReviewRulesGrid.Rows.Count - 1
                    DocReviewRulesGrid.ActiveRow = DocReviewRulesGrid.Rows(iFolder)
                    DocReviewRulesGrid.Rows(iFolder).Selected = True
                End If

                RaiseEvent Changed()
            Catch e As Exception
                MsgBox(e.Message, MsgBoxStyle.Exclamation, oIApplication.MsgBoxTitle)
                Exit Sub
            End Try

            Call ChangeToolbarButtonState(True, (m_oFolder.FolderStructureRules.Count > 0))
        End If
    End Sub

    Private Sub OnFolderStructureRuleProperties()
        ' check bounds
        If (Me.DocReviewRulesGrid.ActiveRow Is Nothing) OrElse (Me.DocReviewRulesGrid.Rows(Me.DocReviewRulesGrid.ActiveRow.Index).Selected = False) Then
            MsgBox(m_oResMgr.GetString("MSG_NoRuleSelectedOnDelete"), MsgBoxStyle.OkOnly, oIApplication.MsgBoxTitle)
            Exit Sub
        End If

        Dim iFolder As Integer
        iFolder = Me.DocReviewRulesGrid.ActiveRow.Index

        Dim oFolderRule As ICscFolderStructureRule
        oFolderRule = m_oFolder.FolderStructureRules.ItemByIndex(iFolder)

        ShowFolderStructRuleProperties(oFolderRule, iFolder)

        ' Rebuilding picks up any name or description edits made in the dialog, but clearing the
        ' table drops the active row, so it is restored by index.
        FillFolderStructureRulesGrid()
        ' select the row again
        DocReviewRulesGrid.ActiveRow = DocReviewRulesGrid.Rows(iFolder)
    End Sub

    ''' <summary>
    ''' The dialog reports whether anything changed. If so, the description cell at the active row
    ''' index is reread from the collection item at that same index.
    ''' </summary>
    Private Sub ShowFolderStructRuleProperties(ByVal oFolderStructRule As ICscFolderStructureRule, ByVal FolderStructRuleIndex As Integer)
        Dim rowIndex As Integer
        rowIndex = Me.DocReviewRulesGrid.ActiveRow.Index
        Dim bChanged As Boolean

        bChanged = dlgFolderStructRule.ShowFolderStructRuleProperties(oFolderStructRule, _
            FolderStructRuleIndex, m_oFolder, m_oProject, Me)

        If bChanged = True Then
            Me.DocReviewRulesGrid.Rows(rowIndex).Cells(1).Value = m_oFolder.FolderStructureRules.ItemByIndex(rowIndex).FixedDescription
        End If

        If DocReviewRulesGrid.ActiveRow Is Nothing AndAlso Me.DocReviewRulesGrid.ActiveRow Is Nothing Then
            ' If the dialog left no active row, the row that was active before it opened is
            ' reactivated and selected.
            DocReviewRulesGrid.ActiveRow = DocReviewRulesGrid.Rows(rowIndex)

            DocReviewRulesGrid.ActiveRow.Selected = True
        End If

        If bChanged = True Then
            RaiseEvent Changed()
        End If
    End Sub

    ''' <summary>
    ''' Returns the name unchanged if it is free. Otherwise it appends 1, 2, 3 and so on until it
    ''' finds a free name. For example, if "Rule" and "Rule1" exist, it returns "Rule2".
    ''' </summary>
    Private Function GetUniqueFolderRuleName(ByVal FolderRuleName As String) As String
        Dim sUniqueName As String
        Dim iCounter As Integer
        Dim bItemExists As Boolean

        If Not (m_oFolder.FolderStructureRules.ItemExists(FolderRuleName)) Then
            Return (FolderRuleName)
        Else
            iCounter = 1
            bItemExists = False

            Do
                sUniqueName = FolderRuleName & iCounter.ToString
                iCounter = iCounter + 1
                bItemExists = m_oFolder.FolderStructureRules.ItemExists(sUniqueName)
            Loop While bItemExists = True

            Return (sUniqueName)
        End If
    End Function
#End Region

#Region " Events "
    Private Sub DocReviewRulesGrid_BeforeCellListDropDown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles DocReviewRulesGrid.BeforeCellListDropDown
        ' Records that a cell drop-down list is opening.
        m_bRuleCellListIsOpen = True
    End Sub

    Private Sub utmDocReviewRules_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmDocReviewRules.ToolClick
        ' Only Add, Delete and Properties are handled. Other tool keys, such as Rename, Activate
        ' and Deactivate, do nothing here.
        Select Case e.Tool.Key
            Case "AddDocReviewRule"
                Call AddFolderStructureRule()
            Case "DeleteDocReviewRule"
                Call OnRemoveFolderStructureRule()
            Case "Properties"
                Call OnFolderStructureRuleProperties()
        End Select
    End Sub

    Private Sub DocReviewRulesGrid_BeforeExitEditMode(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeExitEditModeEventArgs) Handles DocReviewRulesGrid.BeforeExitEditMode
        ' When the edit is being cancelled, the grid leaves edit mode and the rename logic below
        ' is skipped.
        If e.CancellingEditOperation = True Then
            DocReviewRulesGrid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
            Exit Sub
        End If

        ' Only first-column edits are renames. An empty name keeps the editor open, and an
        ' unchanged name needs no work.
        If DocReviewRulesGrid.ActiveCell.Column.Index = 0 Then
            If String.IsNullOrEmpty(DocReviewRulesGrid.ActiveCell.Text) = True Then
                e.Cancel = True
            ElseIf CType(DocReviewRulesGrid.ActiveCell.Value, String) = DocReviewRulesGrid.ActiveCell.Text Then
                Exit Sub
            Else
                Try
                    ' Before the edit is committed, Value still holds the old name and Text the
                    ' typed one, so editing "RuleA" to "RuleB" calls Rename("RuleA", "RuleB"). If
                    ' the collection rejects the name, its error is shown and the editor stays
                    ' open.
                    m_oFolder.FolderStructureRules.Rename(CType(DocReviewRulesGrid.ActiveCell.Value, String), DocReviewRulesGrid.ActiveCell.Text)
                    RaiseEvent Changed()
                Catch
                    MessageBox.Show(Err.Description, oIApplication.MsgBoxTitle)
                    e.Cancel = True
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' A right click activates the cell under the pointer, or failing that its row, so toolbar
    ''' actions then work on the clicked rule. The pointer is resolved through the grid's UI element
    ''' tree.
    ''' </summary>
    Private Sub DocReviewRulesGrid_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles DocReviewRulesGrid.MouseDown
        ' set cell as active on right mouse click
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Dim oGridCellUIElement As Infragistics.Win.UltraWinGrid.UltraGridUIElement = Me.DocReviewRulesGrid.DisplayLayout.UIElement
            Dim oPoint As New System.Drawing.Point(e.X, e.Y)
            Dim oUIElement As Infragistics.Win.UIElement = oGridCellUIElement.ElementFromPoint(oPoint)
            Dim oGridCell As Infragistics.Win.UltraWinGrid.UltraGridCell = CType(oUIElement.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridCell)), _
                                                                                    Infragistics.Win.UltraWinGrid.UltraGridCell)
            If Not oGridCell Is Nothing Then
                oGridCell.Activate()
            Else
                ' If not on a cell, try to activate the clicked row
                Dim oGridRow As Infragistics.Win.UltraWinGrid.UltraGridRow = CType(oUIElement.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridRow)), Infragistics.Win.UltraWinGrid.UltraGridRow)
                If Not oGridRow Is Nothing Then
                    oGridRow.Activate()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps exactly one selected row, the active one. The selection checks in the delete and
    ''' properties handlers depend on this.
    ''' </summary>
    Private Sub DocReviewRulesGrid_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles DocReviewRulesGrid.AfterRowActivate
        If Me.DocReviewRulesGrid.ActiveRow Is Nothing Then Exit Sub
        Dim selectedRowIndex As Integer = Me.DocReviewRulesGrid.ActiveRow.Index
        DocReviewRulesGrid.Selected.Rows.Clear()
        Me.DocReviewRulesGrid.Rows(selectedRowIndex).Selected = True
    End Sub

    Private Sub DocReviewRulesGrid_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles DocReviewRulesGrid.AfterSelectChange
        ' Add stays enabled. Delete and Properties follow whether the active row is selected.
        If Me.DocReviewRulesGrid.ActiveRow Is Nothing OrElse Me.DocReviewRulesGrid.ActiveRow.Selected = False Then
            Call ChangeToolbarButtonState(True, False)
        Else
            Call ChangeToolbarButtonState(True, True)
        End If
    End Sub

    Private Sub DocReviewRulesGrid_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles DocReviewRulesGrid.KeyPress
        If Not DocReviewRulesGrid.ActiveCell Is Nothing Then
            ' Enter commits the current edit. Periods and spaces are swallowed, so they cannot be
            ' typed into a cell, which keeps them out of rule names.
            If e.KeyChar = ControlChars.Cr Then
                DocReviewRulesGrid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
            ElseIf CType(e.KeyChar, String) = "." Or CType(e.KeyChar, String) = " " Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub ctlDocReviewFolderRules_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Captions are set on Load rather than in New.
        Call InitToolbar()
        Me.lblHeader.Text = " " & m_oResMgr.GetString("LBL_DocReviewRules")
    End Sub
#End Region

#End Region

#Region " Private Methods "
        ''' <summary>
        ''' Reapplies the label and grid colours when system colours change, as the label's own
        ''' handler does.
        ''' </summary>
        Private Sub ctlDocReviewFolderRules_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SystemColorsChanged
            'Label Refresh
            Call modColorLabel.RefreshUltraLabel(Me.lblHeader)
            Call modColorLabel.RefreshUltraWinGrid(Me.DocReviewRulesGrid)
        End Sub
#End Region

End Class
