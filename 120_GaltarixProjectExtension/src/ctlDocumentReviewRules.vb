Public Class ctlDocumentReviewRules
    Private m_oProject As Galtarix.Cascade.Project.CscProject
    Private m_oClass As Galtarix.Cascade.Project.CscClass
    Private m_bDataSourceInitialized As Boolean = False
    Private m_bRuleCellListIsOpen As Boolean = False
    Private m_bEnabled As Boolean = False
    Private Const DOCREVIEWRULESTABLE As String = "DocReviewRules"
    Private ReadOnly DOC_CLASS_RULE_AUTO_DESCRIPTION As String = m_oResMgr.GetString("RULE_EveryDocNpages")
    Private Const DOCRULES As String = "DocRules"

    'ResourceManager to load strings from lng-file
    Private Shared m_oResMgr As System.Resources.ResourceManager = New System.Resources.ResourceManager("Galtarix.ProjectExtension.ctlDocumentReviewRules_lng", GetType(ctlDocumentReviewRules).Module.Assembly)

    'SUBROUTINE:    InitToolbar
    '
    'PURPOSE:       Initialize the toolbar button caption in the users language
    Private Sub InitToolbar()
        ' These keys must match the tool keys created in InitializeComponent.
        utmDocReviewRules.Tools("AddDocReviewRule").SharedProps.Caption = m_oResMgr.GetString("TOOL_AddDocReviewRule")
        utmDocReviewRules.Tools("RenameDocReviewRule").SharedProps.Caption = m_oResMgr.GetString("TOOL_RenameDocReviewRule")
        utmDocReviewRules.Tools("DeleteDocReviewRule").SharedProps.Caption = m_oResMgr.GetString("TOOL_DeleteDocReviewRule")
        utmDocReviewRules.Tools("Properties").SharedProps.Caption = m_oResMgr.GetString("TOOL_Properties")
        utmDocReviewRules.Tools("Activate").SharedProps.Caption = m_oResMgr.GetString("TOOL_Activate")
        utmDocReviewRules.Tools("Deactivate").SharedProps.Caption = m_oResMgr.GetString("TOOL_Deactivate")

        'Label for user control
        lblHeader.Text = " " & m_oResMgr.GetString("DocReviewRulesHeader")
    End Sub

    'SUBROUTINE:    ClearDocReviewRules
    '
    'PURPOSE:       Clear the DocReviewRulesGrid DataTable
    Private Sub ClearDocReviewRules()
        Dim DocReviewRulesDataSet As DataSet
        DocReviewRulesDataSet = DocReviewRulesGrid.DataSource

        ' DataSource is Nothing until InitializeDataSource has run. Clear removes rows but keeps
        ' the columns.
        If Not DocReviewRulesDataSet Is Nothing Then
            DocReviewRulesDataSet.Tables(DOCREVIEWRULESTABLE).Clear()
        End If
    End Sub

    'SUBROUTINE:    InitializeDataSource
    '
    'PURPOSE:       Initialize the DataSource of the DocReviewRulesGrid
    Private Sub InitializeDataSource()
        Dim oDocReviewRulesDataSet As DataSet
        Dim oColumn As DataColumn
        oDocReviewRulesDataSet = New DataSet

        oDocReviewRulesDataSet.Tables.Add(DOCREVIEWRULESTABLE)
        Dim oColl As DataColumnCollection = oDocReviewRulesDataSet.Tables(DOCREVIEWRULESTABLE).Columns

        ' Column captions come from resources, so code reaches the columns by position: 0 is the
        ' name and 1 is the description. This order must match InitDocReviewRulesGridRow.
        oColumn = oColl.Add(m_oResMgr.GetString("COL_DocReviewRule"), System.Type.GetType("System.String"), "")
        oColumn.ReadOnly = False
        oColumn = oColl.Add(m_oResMgr.GetString("COL_SelectedRuleType"), System.Type.GetType("System.String"), "")
        oColumn.ReadOnly = False
        DocReviewRulesGrid.DataSource = oDocReviewRulesDataSet
        m_bDataSourceInitialized = True
    End Sub

    Private Sub lblHeader_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblHeader.SystemColorsChanged
        modColorLabel.RefreshUltraLabel(Me.lblHeader)
        modColorLabel.RefreshUltraWinGrid(Me.DocReviewRulesGrid)
    End Sub

    Private Sub DocReviewRulesGrid_DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles DocReviewRulesGrid.DoubleClickRow
        If e.RowArea = Infragistics.Win.UltraWinGrid.RowArea.Cell OrElse _
            e.RowArea = Infragistics.Win.UltraWinGrid.RowArea.DataArea OrElse _
            e.RowArea = Infragistics.Win.UltraWinGrid.RowArea.Row Then
            ' Column 0 holds the editable name, so a double click there is left to cell editing
            ' and does not open the dialog.
            If e.RowArea = Infragistics.Win.UltraWinGrid.RowArea.Cell AndAlso DocReviewRulesGrid.ActiveCell IsNot Nothing AndAlso DocReviewRulesGrid.ActiveCell.Column.Index = 0 Then
                Exit Sub
            End If
            OnDocReviewRuleProperties()
        End If
    End Sub

    Private Sub DocReviewRulesGrid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DocReviewRulesGrid.InitializeLayout
        ' Only the name column can be edited, which is how rules are renamed. The description
        ' column is display only and is set from FixedDescription.
        e.Layout.Bands(0).Columns(0).CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
        e.Layout.Bands(0).Columns(1).CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
    End Sub

    Private Sub ChangeToolbarButtonState(ByVal bProjectOpen As Boolean, ByVal bRulesExist As Boolean)

        ' The Rename, Activate and Deactivate tools are not changed here.
        utmDocReviewRules.Tools("AddDocReviewRule").SharedProps.Enabled = bProjectOpen
        utmDocReviewRules.Tools("DeleteDocReviewRule").SharedProps.Enabled = bRulesExist
        utmDocReviewRules.Tools("Properties").SharedProps.Enabled = bRulesExist
    End Sub

    Public Event Changed()

    'CONSTRUCTOR: ctlDocumentReviewRules
    '
    'PURPOSE:     Create the form
    Public Sub New()

        'Call required by form designer
        InitializeComponent()

        modColorLabel.RefreshUltraLabel(Me.lblHeader)
        modColorLabel.RefreshUltraWinGrid(Me.DocReviewRulesGrid)
    End Sub

    'SUBROUTINE:    SetClass
    '
    'PURPOSE:       Set document review rules to corresponding class        
    Public Sub SetClass(ByVal oClass As Galtarix.Cascade.Project.CscClass)
        ' While the control is disabled the call is ignored entirely, so m_oClass and the header
        ' keep their previous state.
        If m_bEnabled Then
            ' The header is updated before the same-class check, so it follows renames of the
            ' current class even when the grid is not refilled.
            Me.UpdateHeaderText(oClass)
            If oClass Is Me.m_oClass Then
                Exit Sub
            End If

            Me.m_oClass = oClass

            'DataSource is initialized only once after instantiation of the user control
            If Not Me.m_bDataSourceInitialized Then
                InitializeDataSource()
            End If

            If Not Me.m_oClass Is Nothing Then
                DocReviewRulesGrid.BeginUpdate()
                FillDocReviewRulesGrid()
                UpdateDocReviewRules()
                DocReviewRulesGrid.EndUpdate()
                DocReviewRulesGrid.UpdateData()

                ' This overrides the state set in FillDocReviewRulesGrid. For a class with a
                ' positive ClassID that already holds a rule, Add stays disabled. And evaluates
                ' both sides.
                If (Me.m_oClass.ClassID > 0 And _
                    Me.m_oClass.DocStructureRules.Count >= 1) Then
                    Me.ChangeToolbarButtonState(False, True)
                End If
            Else
                ClearDocReviewRules()
                Me.ChangeToolbarButtonState(False, False)
            End If
        End If
    End Sub

    'SUBROUTINE:    SetProject
    '
    'PURPOSE:       Set document review rules to corresponding project
    Public Sub SetProject(ByVal oProject As Galtarix.Cascade.Project.CscProject)
        Me.m_oProject = oProject
    End Sub

    'SUBROUTINE:    SetEnableDisable
    '
    'PURPOSE:       Enable or disable user control
    Public Sub SetEnableDisable(ByVal bEnabled As Boolean)
        m_bEnabled = bEnabled
        utmDocReviewRules.Enabled = bEnabled
    End Sub

    'SUBROUTINE:    Clear
    '
    'PURPOSE:       Clear current document review rules
    Public Sub Clear()
        ClearDocReviewRules()
        ' Dropping the class reference makes the next SetClass refill the grid, even for the same
        ' class.
        m_oClass = Nothing
        ChangeToolbarButtonState(False, False)
    End Sub

    'SUBROUTINE:    SaveChanges
    '
    'PURPOSE:       Save current document review rules
    Public Sub SaveChanges()
        'There is no special checking needed
    End Sub

    'SUBROUTINE:    UpdateHeaderText
    '
    'PURPOSE:       Update header text
    Private Sub UpdateHeaderText(ByVal oClass As Galtarix.Cascade.Project.CscClass)
        If oClass Is Nothing Then
            lblHeader.Text = " " & m_oResMgr.GetString("LBL_DocReviewRules")
        ElseIf oClass.ClassID = 0 Then
            lblHeader.Text = " " & m_oResMgr.GetString("LBL_DocReviewRulesProject")
        Else
            lblHeader.Text = " " & String.Format(m_oResMgr.GetString("LBL_DocReviewRulesFor"), oClass.Name)
        End If
    End Sub

    'SUBROUTINE:    OnDocReviewRuleProperties
    '
    'PURPOSE:       Open dialog dlgDocReviewRule for the selected rule
    Private Sub OnDocReviewRuleProperties()
        If Me.DocReviewRulesGrid.ActiveRow Is Nothing OrElse Not Me.DocReviewRulesGrid.Rows(Me.DocReviewRulesGrid.ActiveRow.Index).Selected Then
            MsgBox(m_oResMgr.GetString("MSG_NoRuleSelectedOnDelete"), MsgBoxStyle.OkOnly, modMain.oIApplication.MsgBoxTitle)
        Else
            Dim iIndex As Integer = Me.DocReviewRulesGrid.ActiveRow.Index
            ' The grid row index is used directly as the index into DocStructureRules. This holds
            ' only while the grid rows stay in the same order as the rule collection, with none
            ' added or removed on one side alone.
            Dim oDocReviewRule As Galtarix.Cascade.Project.ICscDocStructureRule = Me.m_oClass.DocStructureRules.ItemByIndex(iIndex)
            ShowDocRevRuleProperties(oDocReviewRule)
        End If
    End Sub

    'FUNCTION:      GetDefaultDocumentRuleName
    '
    'PURPOSE:       Create default name for document structure rule
    '
    'RETURN:        Name of document structure rule
    Private Function GetDefaultDocumentRuleName() As String

        Dim sDefaultDocumentRuleName As String
        ' Spaces are replaced with underscores. For example, the class "Credit Note" gives
        ' "Credit_Note_" followed by the localized postfix.
        Dim sClassName As String = m_oClass.Name.Replace(" ", "_")
        Dim sDefaultDocRulePostFixName As String = m_oResMgr.GetString("LBL_DefaultDocRuleName")
        sDefaultDocumentRuleName = sClassName & "_" & sDefaultDocRulePostFixName

        Return sDefaultDocumentRuleName
    End Function

    'SUBROUTINE:    ShowDocRevRuleProperties
    '
    'PURPOSE:       Open Dialog dlgDocReviewRule
    '
    'PARAMETER:     oDocRevRule : Transmitted document review rule
    Private Sub ShowDocRevRuleProperties(ByVal oDocRevRule As Galtarix.Cascade.Project.ICscDocStructureRule)
        Dim bModified As Boolean
        ' Read the index before the dialog opens, because the dialog may change or clear the
        ' active row. The index is used afterwards to refresh the row and to reactivate it.
        Dim iIndex As Integer = Me.DocReviewRulesGrid.ActiveRow.Index
        bModified = dlgDocReviewRule.ShowDocRevRuleProperties(oDocRevRule, iIndex, Me.m_oClass, Me.m_oProject, Me)
        If bModified Then
            ' Only the description cell is refreshed from the rule; the name cell keeps its
            ' current text.
            Me.DocReviewRulesGrid.Rows(iIndex).Cells(1).Value = Me.m_oClass.DocStructureRules.ItemByIndex(iIndex).FixedDescription
        End If
        If Me.DocReviewRulesGrid.ActiveRow Is Nothing AndAlso Me.DocReviewRulesGrid.ActiveRow Is Nothing Then
            Me.DocReviewRulesGrid.ActiveRow = Me.DocReviewRulesGrid.Rows(iIndex)
            Me.DocReviewRulesGrid.ActiveRow.Selected = True
        End If
        If bModified Then
            RaiseEvent Changed()
        End If
    End Sub

    'SUBROUTINE:    UpdateDocReviewRules
    '
    'PURPOSE:       To update the document review rule information
    Private Sub UpdateDocReviewRules()
    End Sub

    'SUBROUTINE:    FillDocReviewRulesGrid
    '
    'PURPOSE:       Update the document review rules grid using the current class
    Private Sub FillDocReviewRulesGrid()
        Dim oDataSet As DataSet
        Dim oDocReviewRule As Galtarix.Cascade.Project.ICscDocStructureRule
        Dim oDataRowArray() As String
        Dim iRuleIndex As Integer

        ' The table is cleared first so that refilling does not add the rules a second time.
        ClearDocReviewRules()
        If Me.m_oClass Is Nothing Then  'Project is selected
            ChangeToolbarButtonState(False, False)
            Exit Sub
        Else
            If Me.m_oClass.DocStructureRules.Count = 0 Then  'Project is open but no rules exist
                ChangeToolbarButtonState(True, False)
                Exit Sub
            End If
        End If


        oDataSet = DocReviewRulesGrid.DataSource
        For iRuleIndex = 0 To Me.m_oClass.DocStructureRules.Count - 1
            oDocReviewRule = Me.m_oClass.DocStructureRules.ItemByIndex(iRuleIndex)
            oDataRowArray = Me.InitDocReviewRulesGridRow(oDocReviewRule)
            ' Rows are appended in rule order, so grid row iRuleIndex is the rule at iRuleIndex.
            ' The rule object is kept in the name cell's Tag.
            oDataSet.Tables(DOCREVIEWRULESTABLE).Rows.Add(oDataRowArray)
            Me.DocReviewRulesGrid.Rows(iRuleIndex).Cells(0).Tag = oDocReviewRule
        Next

        ChangeToolbarButtonState(True, True)
    End Sub

    'FUNCTION:      InitDocReviewRulesGridRow
    '
    'PURPOSE:       Initialize the document review rules grid row
    '
    'PARAMETERS:    oDocReviewRule : The transmitted rule
    '
    'RETURN:        Array of elements to fill a row of the DocReviewRulesGrid
    Private Function InitDocReviewRulesGridRow(ByVal oDocReviewRule As Galtarix.Cascade.Project.ICscDocStructureRule) As String()

        ' A declared upper bound of 1 gives two elements, one for each grid column.
        Dim oElements(1) As String

        oElements(0) = oDocReviewRule.Name
        oElements(1) = oDocReviewRule.FixedDescription

        Return oElements
    End Function

    'SUBROUTINE:    AddDocReviewRule
    '
    'PURPOSE:       Add a new document review rule
    '               This subroutine is called when the add toolbar button is clicked
    Private Sub AddDocReviewRule()
        Dim oDocReviewRule As New Galtarix.Cascade.Project.CscStandardDocRule

        'Add document review rule to current class      
        oDocReviewRule.Name = GetUniqueDocRuleName(Me.GetDefaultDocumentRuleName())
        ' A new rule starts with its fixed description as its description.
        oDocReviewRule.Description = oDocReviewRule.FixedDescription
        Me.m_oClass.DocStructureRules.Add(oDocReviewRule)

        'Add document review rule to the grid
        Dim oDocReviewRulesDataSet As DataSet
        Dim oDataRowArray(1) As String
        Dim oRow As DataRow

        oDocReviewRulesDataSet = Me.DocReviewRulesGrid.DataSource
        oDataRowArray = Me.InitDocReviewRulesGridRow(oDocReviewRule)
        oRow = oDocReviewRulesDataSet.Tables(DOCREVIEWRULESTABLE).Rows.Add(oDataRowArray)

        ' The new grid row is at Count - 1 only while DocStructureRules.Add appends to the end,
        ' matching Rows.Add on the table.
        Dim iRuleIndex As Integer = Me.m_oClass.DocStructureRules.Count - 1
        ' Setting ActiveRow fires AfterRowActivate, which selects the row.
        ' OnDocReviewRuleProperties below needs that selection, or it shows the "no rule selected"
        ' message.
        Me.DocReviewRulesGrid.ActiveRow = Me.DocReviewRulesGrid.Rows(iRuleIndex)
        Me.DocReviewRulesGrid.Rows(iRuleIndex).Cells(0).Tag = oDocReviewRule
        ChangeToolbarButtonState(True, True)
        ' Changed is raised before the dialog opens, so the host learns about the new rule even if
        ' the dialog reports no modification.
        RaiseEvent Changed()

        ' Show dialog to edit properties of the new rule
        Me.OnDocReviewRuleProperties()
    End Sub

    'SUBROUTINE:    OnRemoveDocReviewRule
    '
    'PURPOSE:       Remove selected document review rule from project and grid
    Private Sub OnRemoveDocReviewRule()
        If Me.DocReviewRulesGrid.ActiveRow Is Nothing OrElse Not Me.DocReviewRulesGrid.ActiveRow.Selected Then
            MsgBox(m_oResMgr.GetString("MSG_NoRuleSelectedOnDelete"), MsgBoxStyle.OkOnly, modMain.oIApplication.MsgBoxTitle)
            Exit Sub
        End If

        Dim iRuleIndex As Integer = Me.DocReviewRulesGrid.ActiveRow.Index
        Dim oDocReviewRule As Galtarix.Cascade.Project.ICscDocStructureRule = Me.m_oClass.DocStructureRules.ItemByIndex(iRuleIndex)

        'Delete rule ?
        Dim sMsg As String = m_oResMgr.GetString("MSG_ConfirmDeleteRule")
        ' Only Yes deletes the rule; No and Cancel both leave it in place.
        Dim eResult As MsgBoxResult = MsgBox(sMsg, MsgBoxStyle.YesNoCancel, modMain.oIApplication.MsgBoxTitle)
        If eResult = MsgBoxResult.Yes Then 'Delete the rule and update grid
            Try
                ' Remove the rule from the class before deleting the grid row, so both lists
                ' shrink at the same index. Delete(False) removes the row without showing the
                ' grid's own confirmation prompt.
                Me.m_oClass.DocStructureRules.Remove(iRuleIndex)
                Me.DocReviewRulesGrid.Rows(iRuleIndex).Delete(False)

                'Make the previous rule the selected one
                If Me.DocReviewRulesGrid.Rows.Count > 0 Then
                    If iRuleIndex > 0 Then
                        iRuleIndex -= 1
                    End If
                    If iRuleIndex > (Me.DocReviewRulesGrid.Rows.Count - 1) Then
                        iRuleIndex = Me.DocReviewRulesGrid.Rows.Count - 1
                    End If
                    Me.DocReviewRulesGrid.ActiveRow = Me.DocReviewRulesGrid.Rows(iRuleIndex)
                    Me.DocReviewRulesGrid.Rows(iRuleIndex).Selected = True
                End If

                RaiseEvent Changed()
            Catch ex As Exception
                ' After a failure the method exits without refreshing the toolbar state.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, modMain.oIApplication.MsgBoxTitle)
                Exit Sub
            End Try
            ChangeToolbarButtonState(True, (Me.m_oClass.DocStructureRules.Count > 0))
        End If
    End Sub

    'FUNCTION:      GetUniqueDocRuleName
    '
    'PURPOSE:       Returns a unique document review rule name. 
    '
    'PARAMETERS:    DocRuleName : Suggestion for a document review rule name
    '
    'RETURN:        Name which is unique in the current class
    Private Function GetUniqueDocRuleName(ByVal DocRuleName As String) As String
        If Not Me.m_oClass.DocStructureRules.ItemExists(DocRuleName) Then
            Return DocRuleName
        Else
            Dim iSuffix As Integer = 1
            Dim bUniqueNameNotFound As Boolean = False
            Dim sNewDocRuleName As String

            Do
                ' The digit is appended with no separator. For example, if "Invoice_Rule" exists,
                ' the loop tries "Invoice_Rule1", then "Invoice_Rule2", and so on, until
                ' ItemExists returns False.
                sNewDocRuleName = DocRuleName & iSuffix.ToString()
                iSuffix += 1
                bUniqueNameNotFound = Me.m_oClass.DocStructureRules.ItemExists(sNewDocRuleName)
            Loop Until (Not bUniqueNameNotFound)
            Return sNewDocRuleName
        End If
    End Function

    'SUBROUTINE:    ctlDocumentReviewRules_Load
    '
    'PURPOSE:       Load handler for user control
    Private Sub ctlDocumentReviewRules_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.InitToolbar()
        ' This replaces the header text set in InitToolbar. SetClass later replaces it again
        ' through UpdateHeaderText.
        Me.lblHeader.Text = " " & m_oResMgr.GetString("LBL_DocReviewRules")       'Label for user control     
    End Sub

    Private Sub DocReviewRulesGrid_BeforeCellListDropDown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles DocReviewRulesGrid.BeforeCellListDropDown
        m_bRuleCellListIsOpen = True
    End Sub

    'SUBROUTINE:    utmDocReviewRules_ToolClick
    '
    'PURPOSE:       Toolbar event handler
    Private Sub utmDocReviewRules_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmDocReviewRules.ToolClick
        Select Case e.Tool.Key
            Case "AddDocReviewRule"
                Me.AddDocReviewRule()
            Case "DeleteDocReviewRule"
                Me.OnRemoveDocReviewRule()
            Case "Properties"
                Me.OnDocReviewRuleProperties()

        End Select
    End Sub

    'SUBROUTINE:    DocReviewRulesGrid_BeforeExitEditMode
    '
    'PURPOSE:       Handles the changes in the grid
    Private Sub DocReviewRulesGrid_BeforeExitEditMode(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeExitEditModeEventArgs) Handles DocReviewRulesGrid.BeforeExitEditMode
        ' When the edit is being cancelled, edit mode is left without renaming, and the cell
        ' returns to its committed value.
        If e.CancellingEditOperation Then
            Me.DocReviewRulesGrid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
        Else
            If Me.DocReviewRulesGrid.ActiveCell.Column.Index = 0 Then
                ' An empty name is refused by keeping the cell in edit mode.
                If String.IsNullOrEmpty(Me.DocReviewRulesGrid.ActiveCell.Text) Then
                    e.Cancel = True
                    Exit Sub
                Else
                    ' Value still holds the committed old name and Text holds the edited name.
                    ' When they are equal, nothing is renamed.
                    If CStr(Me.DocReviewRulesGrid.ActiveCell.Value) = Me.DocReviewRulesGrid.ActiveCell.Text Then
                        Exit Sub
                    Else
                        Try
                            ' The rule is found by its old name. If Rename throws, the message is
                            ' shown and e.Cancel keeps the cell in edit mode with the rejected
                            ' text.
                            Me.m_oClass.DocStructureRules.Rename(CStr(Me.DocReviewRulesGrid.ActiveCell.Value), Me.DocReviewRulesGrid.ActiveCell.Text)
                            RaiseEvent Changed()
                        Catch
                            System.Windows.Forms.MessageBox.Show(Err.Description, modMain.oIApplication.MsgBoxTitle)
                            e.Cancel = True
                        End Try
                    End If
                End If
            End If
        End If
    End Sub

    'SUBROUTINE:    DocReviewRulesGrid_MouseDown
    '
    'PURPOSE:       Handles the right click in the grid
    Private Sub DocReviewRulesGrid_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DocReviewRulesGrid.MouseDown
        ' handle right clicks in the grid, select the cell or row on which the user right clicks
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' A right click activates the cell or row under the pointer, so the context menu acts
            ' on that rule. Row activation also selects it through AfterRowActivate.
            Dim oUIElement As Infragistics.Win.UIElement = Me.DocReviewRulesGrid.DisplayLayout.UIElement
            Dim oElement As Infragistics.Win.UIElement = oUIElement.ElementFromPoint(New Point(e.X, e.Y))

            Dim oCell As Infragistics.Win.UltraWinGrid.UltraGridCell = CType(oElement.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridCell)), Infragistics.Win.UltraWinGrid.UltraGridCell)
            If oCell IsNot Nothing Then
                oCell.Activate()
            Else
                Dim oRow As Infragistics.Win.UltraWinGrid.UltraGridRow = CType(oElement.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridRow)), Infragistics.Win.UltraWinGrid.UltraGridRow)
                If oRow IsNot Nothing Then
                    oRow.Activate()
                End If
            End If
        End If
    End Sub

    'SUBROUTINE:    DocReviewRulesGrid_AfterRowActivate
    '
    'PURPOSE:       Handles the selection of rows
    Private Sub DocReviewRulesGrid_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles DocReviewRulesGrid.AfterRowActivate
        If Me.DocReviewRulesGrid.ActiveRow Is Nothing Then
            Exit Sub
        End If
        Dim iIndex As Integer = Me.DocReviewRulesGrid.ActiveRow.Index
        ' This keeps at most one row selected: the active one.
        Me.DocReviewRulesGrid.Selected.Rows.Clear()
        Me.DocReviewRulesGrid.Rows(iIndex).Selected = True
    End Sub

    'SUBROUTINE:    DocReviewRulesGrid_AfterSelectChange
    '
    'PURPOSE:       Handles the change of selection
    Private Sub DocReviewRulesGrid_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles DocReviewRulesGrid.AfterSelectChange
        ' Delete and Properties need a selected active row, not just an active one. Add is always
        ' enabled here.
        If DocReviewRulesGrid.ActiveRow Is Nothing OrElse Not DocReviewRulesGrid.ActiveRow.Selected Then
            Me.ChangeToolbarButtonState(True, False)
        Else
            Me.ChangeToolbarButtonState(True, True)
        End If
    End Sub

    Private Sub DocReviewRulesGrid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DocReviewRulesGrid.KeyPress
        If DocReviewRulesGrid.ActiveCell IsNot Nothing Then
            ' Enter commits the edit, which runs BeforeExitEditMode and its rename.
            If e.KeyChar = Chr(13) Then
                DocReviewRulesGrid.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
            ElseIf e.KeyChar = "." Or e.KeyChar = " " Then
                e.Handled = True
            End If
        End If
    End Sub

    'SUBROUTINE:    ctlDocumentReviewRules_SystemColorsChanged
    '
    'PURPOSE:       Refresh the userControl appearance if system colors have changed
    '                (high contrast was switched on or off, or colors have been
    '                changed in Control Panel)
    Private Sub ctlDocumentReviewRules_SystemColorsChanged(sender As Object, e As EventArgs) Handles Me.SystemColorsChanged
        modColorLabel.RefreshUltraLabel(Me.lblHeader)
        modColorLabel.RefreshUltraWinGrid(Me.DocReviewRulesGrid)
    End Sub

End Class
