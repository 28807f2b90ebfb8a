' Shows a modal property dialog for one document structure rule of a class. In it the user can
' switch the rule between a standard page-count rule and a script-method rule, and edit its
' settings. ShowDocRevRuleProperties creates the form, and DisplayDocReviewRule loads the fields,
' fills the combos and selects the rule type. The selection handler then toggles the controls and
' copies the rule's values into them. A type change after loading replaces the rule in the class's
' rule list at once, while edited values are written back to the rule only in FormClosing, after
' validation passes.
Imports Galtarix.Cascade.Project

Public Class dlgDocReviewRule


    ''' <summary>
    ''' Creates the dialog, runs it and disposes it. The returned value is the dialog's modified
    ''' flag, and oDocReviewRule comes back as the rule object the dialog ended with, which is a new
    ''' object when the user switched rule types.
    ''' </summary>
    Public Shared Function ShowDocRevRuleProperties(ByRef oDocReviewRule As ICscDocStructureRule, ByVal nRuleIndex As Integer, ByVal oClass As CscClass, ByVal oProject As CscProject, ByVal oParent As IWin32Window) As Boolean
        ' Return True if OK, False if cancelled
        ' This function displays the rule's properties modally

        Dim dlgPrps As New dlgDocReviewRule
        dlgPrps.Text = ProjectExt.PropertyDlgCaption(oDocReviewRule.Name)

        ShowDocRevRuleProperties = dlgPrps.DisplayDocReviewRule(oDocReviewRule, nRuleIndex, oClass, oProject, oParent)

        dlgPrps.Dispose()
    End Function

    ''' <summary>
    ''' Stores the context in fields, then selects the rule-type entry whose text matches the rule's
    ''' FixedDescription. That selection drives the handler that shows the matching controls and
    ''' fills them. ShowDialog blocks until FormClosing has validated the input and written it back.
    ''' </summary>
    Private Function DisplayDocReviewRule(ByRef oDocRule As ICscDocStructureRule, ByVal nRuleIndex As Integer, ByVal oClass As CscClass, ByVal oProject As CscProject, ByVal oParent As IWin32Window) As Boolean
        ' This function fills all fields from the oDocRule object's data

        m_bDuringLoad = True
        m_oProject = oProject
        m_oClass = oClass
        m_nRuleIndex = nRuleIndex

        m_RuleName = oDocRule.Name()
        Dim RuleDescription As String = oDocRule.FixedDescription

        m_oDocRule = oDocRule
        m_bModified = False

        ' Must run before the selection below, because SelectRuleFromComboBox matches against the
        ' display texts these calls add.
        InitialiseComboBoxes()
        SelectRuleFromComboBox(RuleDescription)

        ToolTip.SetToolTip(btnLocalizations, String.Format(dlgDocReviewRule_lng.TOOLTIP_Localizations, m_RuleName))

        ' Cleared only after the initial selection and filling are done; from here on any control
        ' change counts as an edit, and a type change replaces the rule.
        m_bDuringLoad = False
        ShowDialog(oParent)

        ' Hands the possibly replaced rule back through the ByRef parameter.
        oDocRule = m_oDocRule
        DisplayDocReviewRule = m_bModified
    End Function


    ''' <summary>
    ''' Used as the DataValue of the rule-type combo items, so the selected item can be cast back to
    ''' choose a branch.
    ''' </summary>
    Private Enum DocRuleType
        StandardDocRule = 0
        ScriptDocRule = 1
    End Enum

    Private m_oProject As CscProject
    Private m_oClass As CscClass
    Private m_RuleName As String
    Private m_oDocRule As ICscDocStructureRule
    Private m_nRuleIndex As Integer
    ''' <summary>
    ''' Starts True so that value-change events raised before loading finishes are not taken as user
    ''' edits.
    ''' </summary>
    Private m_bDuringLoad As Boolean = True
    Private m_bModified As Boolean
    Private m_bAutomaticUpdate As Boolean = False
    Private HELP_CONTEXT_ID As Int32 = 5001


    ''' <summary>
    ''' Lists only project structure methods whose ScriptEventType is 0, storing each method object
    ''' as the item value and its name as the text. The list is rebuilt from scratch on each call.
    ''' </summary>
    Private Sub FillMethodCombo()
        m_bAutomaticUpdate = True
        uceMethods.Items.Clear()

        Dim nCount As Integer
        Dim i As Integer

        nCount = m_oProject.StructureMethods.Count
        For i = 0 To nCount - 1
            Dim oMethod As CscStructureMethod
            oMethod = m_oProject.StructureMethods.Item(i)
            If oMethod.ScriptEventType = 0 Then
                uceMethods.Items.Add(oMethod, oMethod.Name)
            End If
        Next

        m_bAutomaticUpdate = False
    End Sub

    Private Sub InitialiseComboBoxes()

        FillMethodCombo()

        ' These instances exist only to read each type's FixedDescription, which becomes the combo
        ' text that SelectRuleFromComboBox later compares with a rule's own FixedDescription.
        Dim oSelectStdRule As CscStandardDocRule = New CscStandardDocRule
        Dim oSelectScriptRule As CscScriptDocRule = New CscScriptDocRule

        uceSelectRule.Items.Add(DocRuleType.StandardDocRule, oSelectStdRule.FixedDescription)
        uceSelectRule.Items.Add(DocRuleType.ScriptDocRule, oSelectScriptRule.FixedDescription)

        ' The item order Exact, MostLikely, LeastLikely must stay in step with the indexes 0, 1
        ' and 2 that SetComparativeFromCombobox selects.
        uceComparative.Items.Clear()
        uceComparative.Items.Add(CscComparative.CscComparative_Exact, dlgDocReviewRule_lng.MSG_Exact)
        uceComparative.Items.Add(CscComparative.CscComparative_MostLikely, dlgDocReviewRule_lng.MSG_Most)
        uceComparative.Items.Add(CscComparative.CscComparative_LeastLikely, dlgDocReviewRule_lng.MSG_Least)
    End Sub

    Private Sub PopulateRuleProperties(ByVal SetRuleByFixedDescription As String)
        ' This function sets the rule type and fills all fields with the data of the rule selected 
        ' It is called whenever a different rule type is selected in the combo box

        'Select the rule type. If a specific Description is passed, use it to select the Combobox
        If Not String.IsNullOrEmpty(SetRuleByFixedDescription) Then
            SelectRuleFromComboBox(SetRuleByFixedDescription)
        End If

        'Fill in the values for this rule based on the rule type
        If CType(uceSelectRule.SelectedItem.DataValue, DocRuleType) = DocRuleType.ScriptDocRule Then
            SelectMethodFromComboBox()
        Else
            'Set the failure message to the Default or the Fixed Description, if it is empty
            Dim sFailureMessage As String = m_oDocRule.DescriptionLocalizations.Default
            ' For example, an empty Default shows the type's FixedDescription as the message, so
            ' the blank-message check on close fails only if the user clears the field.
            If String.IsNullOrEmpty(sFailureMessage) Then sFailureMessage = m_oDocRule.FixedDescription
            txtRuleFailureMessage.Text = sFailureMessage
            nudNumPages.Value = CType(m_oDocRule, CscStandardDocRule).NumberOfPages
            SetComparativeFromCombobox()
        End If

    End Sub


    ''' <summary>
    ''' Returns the matching index. When no display text equals the description, the selection is
    ''' left unchanged and the function's default value 0 is returned.
    ''' </summary>
    Private Function SelectRuleFromComboBox(ByVal FindByFixedDescription As String) As Integer
        Dim i As Integer
        Dim DocRule As Infragistics.Win.ValueListItem

        For i = 0 To uceSelectRule.Items.Count - 1
            DocRule = uceSelectRule.Items.Item(i)
            If FindByFixedDescription.Equals(DocRule.DisplayText) Then
                uceSelectRule.SelectedIndex = i
                Return i
            End If

        Next
    End Function

    ''' <summary>
    ''' Returns -1 and leaves the selection as it was when no listed method has the rule's
    ''' StructureMethod name, for example when that method has a nonzero ScriptEventType.
    ''' </summary>
    Private Function SelectMethodFromComboBox() As Integer
        Dim i As Integer

        For i = 0 To uceMethods.Items.Count - 1
            If CType(uceMethods.Items.Item(i).DataValue, CscStructureMethod).Name = m_oDocRule.StructureMethod Then
                uceMethods.SelectedIndex = i
                Return i
            End If
        Next

        Return -1
    End Function


    ''' <summary>
    ''' A Comparative value outside the three cases leaves the combo selection untouched.
    ''' </summary>
    Private Sub SetComparativeFromCombobox()

        ' Select the Comparative Option
        Select Case CType(m_oDocRule, CscStandardDocRule).Comparative
            Case CscComparative.CscComparative_Exact
                uceComparative.SelectedIndex = 0
            Case CscComparative.CscComparative_MostLikely
                uceComparative.SelectedIndex = 1
            Case CscComparative.CscComparative_LeastLikely
                uceComparative.SelectedIndex = 2
        End Select

    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub

    Private Sub uceSelectRule_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uceSelectRule.SelectionChanged
        ' Select a different rule type. Changes the object type in the project, if needed.

        Dim OldDescription As String

        ' After loading, any selection, even of the current type, discards the old rule. A fresh
        ' default rule of the chosen type, keeping only the name, replaces the entry at
        ' m_nRuleIndex in the class right away, before the dialog closes.
        If Not m_bDuringLoad Then
            Select Case CType(uceSelectRule.SelectedItem.DataValue, DocRuleType)
                Case DocRuleType.StandardDocRule
                    Dim oNewDocRule As CscStandardDocRule = New CscStandardDocRule
                    oNewDocRule.Name = m_RuleName
                    m_oClass.DocStructureRules.Replace(m_nRuleIndex, oNewDocRule)
                    m_oDocRule = oNewDocRule
                Case DocRuleType.ScriptDocRule
                    Dim oNewDocRule As CscScriptDocRule = New CscScriptDocRule
                    oNewDocRule.Name = m_RuleName
                    m_oClass.DocStructureRules.Replace(m_nRuleIndex, oNewDocRule)
                    m_oDocRule = oNewDocRule
            End Select

        End If

        ' Make sure the old description is ignored
        OldDescription = String.Empty

        ' A standard rule shows the page-count, comparative, message and localization controls,
        ' and a script rule shows the method combo and settings button. Label5 serves as the
        ' caption for whichever input is shown.
        Select Case CType(uceSelectRule.SelectedItem.DataValue, DocRuleType)
            Case DocRuleType.StandardDocRule
                uceMethods.Visible = False
                btnProjSettings.Visible = False
                Label5.Text = dlgDocReviewRule_lng.Rule_failure_message_
                lblNumPages.Visible = True
                lblComparative.Visible = True
                txtRuleFailureMessage.Visible = True
                nudNumPages.Visible = True
                uceComparative.Visible = True
                btnLocalizations.Visible = True
                OldDescription = m_oDocRule.FixedDescription
            Case DocRuleType.ScriptDocRule
                uceMethods.Visible = True
                btnProjSettings.Visible = True
                Label5.Text = dlgDocReviewRule_lng.Select_script_method_
                lblNumPages.Visible = False
                lblComparative.Visible = False
                txtRuleFailureMessage.Visible = False
                nudNumPages.Visible = False
                uceComparative.Visible = False
                btnLocalizations.Visible = False
                OldDescription = m_oDocRule.FixedDescription

        End Select

        ' Rebuilt so the method list reflects the current project before PopulateRuleProperties
        ' looks up the rule's method.
        FillMethodCombo()

        ' Passing the rule's FixedDescription reselects the entry already chosen, then copies the
        ' rule's values into the visible controls.
        PopulateRuleProperties(OldDescription)

        If Not m_bDuringLoad Then
            m_bModified = True
        End If

    End Sub


    ''' <summary>
    ''' Runs only from FormClosing after ValidateProperties has passed, so the comparative or method
    ''' item read here is selected.
    ''' </summary>
    Private Sub UpdateProject()
        ' Updates the project when properties are changed
        If TypeOf m_oDocRule Is CscStandardDocRule Then
            CType(m_oDocRule, CscStandardDocRule).NumberOfPages = nudNumPages.Value
            CType(m_oDocRule, CscStandardDocRule).Comparative = CType(uceComparative.SelectedItem.DataValue, CscComparative)
            If Not txtRuleFailureMessage.Text Is Nothing Then m_oDocRule.DescriptionLocalizations.Default = txtRuleFailureMessage.Text
        ElseIf TypeOf m_oDocRule Is CscScriptDocRule Then
            m_oDocRule.StructureMethod = CType(uceMethods.SelectedItem.DataValue, CscStructureMethod).Name
        Else
            Throw New ArgumentException("Unknown Doc structure rule passed to function PopulateRuleProperties.")
        End If
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub InternalShowHelp()
        modMain.ShowHelp(HELP_CONTEXT_ID)
    End Sub

    ''' <summary>
    ''' Runs on every close, whether by btnClose or the title bar, so every successful close writes
    ''' the values back. Invalid input cancels the close and keeps the dialog open.
    ''' </summary>
    Private Sub dlgDocReviewRule_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'MsgBox is needed here to show the warning message properly when closing
        'using the X in the title bar
        Dim sWarningMessage As String = String.Empty
        If Not ValidateProperties(sWarningMessage) Then
            MsgBox(sWarningMessage, MsgBoxStyle.OkOnly, modMain.MsgBoxTitle)
            e.Cancel = True
        Else
            UpdateProject()
        End If
    End Sub

    ''' <summary>
    ''' Sets sMessage to the first problem found and returns False. The problems are a blank failure
    ''' message or no comparative for a standard rule, or no method for a script rule.
    ''' </summary>
    Private Function ValidateProperties(ByRef sMessage As String) As Boolean
        If TypeOf m_oDocRule Is CscStandardDocRule Then
            'If a Standard Doc Rule, display warnings if necessary
            If String.IsNullOrEmpty(txtRuleFailureMessage.Text) Then
                sMessage = dlgDocReviewRule_lng.MSG_BlankRuleFailure
                Return False
            End If

            If uceComparative.SelectedItem Is Nothing Then
                sMessage = dlgDocReviewRule_lng.MSG_NoComp
                Return False
            End If
        End If

        If TypeOf m_oDocRule Is CscScriptDocRule Then
            'If there is no method selected for a Script Doc Rule, display warning
            If uceMethods.SelectedItem Is Nothing Then
                sMessage = dlgDocReviewRule_lng.MSG_NoMethod
                Return False
            End If
        End If

        Return True
    End Function

    Private Sub dlgDocReviewRule_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then InternalShowHelp()
    End Sub

    ''' <summary>
    ''' The settings dialog can change the project's structure methods, so the list is rebuilt and
    ''' the rule's stored method is reselected if it is still listed.
    ''' </summary>
    Private Sub btnProjSettings_Click(sender As Object, e As EventArgs) Handles btnProjSettings.Click
        Locator.modInfo.pApplicationWindow.ShowDocReviewSettingsDialog()
        FillMethodCombo()
        SelectMethodFromComboBox()
    End Sub

    ''' <summary>
    ''' Copies the text box into Default before the localization dialog opens, so that dialog starts
    ''' from the unsaved text. On OK the edited Default goes back into the text box; on cancel the
    ''' previous Default is restored.
    ''' </summary>
    Private Sub btnLocalizations_Click(sender As Object, e As EventArgs) Handles btnLocalizations.Click
        Dim sCaption As String = String.Format(dlgDocReviewRule_lng.CAPTION_DlgLocalizations, m_oDocRule.Name)
        Dim sPromptMessage As String = Label5.Text

        ' Save the current Default value
        Dim sPreviousDefault As String = m_oDocRule.DescriptionLocalizations.Default

        ' Update the current Default value
        m_oDocRule.DescriptionLocalizations.Default = txtRuleFailureMessage.Text

        Dim dlgLang As New dlgLocalizations

        ' Routes help requests from the localization dialog to modMain.ShowHelp; the handler is
        ' removed below before the dialog is disposed.
        AddHandler dlgLang.ShowHelp, New dlgLocalizations.ShowHelpEventHandler(AddressOf modMain.ShowHelp)
        If dlgLang.Start(Me, m_oProject, m_oDocRule.DescriptionLocalizations, modMain.MsgBoxTitle, sCaption, sPromptMessage) Then
            txtRuleFailureMessage.Text = m_oDocRule.DescriptionLocalizations.Default
            m_bModified = True
        Else
            'Undo the change
            m_oDocRule.DescriptionLocalizations.Default = sPreviousDefault
        End If
        RemoveHandler dlgLang.ShowHelp, New dlgLocalizations.ShowHelpEventHandler(AddressOf modMain.ShowHelp)
        dlgLang.Dispose()
    End Sub

    ''' <summary>
    ''' This and the next three handlers mark the dialog modified only after loading, so
    ''' programmatic filling during load does not count as an edit.
    ''' </summary>
    Private Sub uceMethods_ValueChanged(sender As Object, e As EventArgs) Handles uceMethods.ValueChanged
        If Not m_bDuringLoad Then
            m_bModified = True
        End If
    End Sub

    Private Sub txtRuleFailureMessage_ValueChanged(sender As Object, e As EventArgs) Handles txtRuleFailureMessage.ValueChanged
        If Not m_bDuringLoad Then
            m_bModified = True
        End If
    End Sub

    Private Sub nudNumPages_ValueChanged(sender As Object, e As EventArgs) Handles nudNumPages.ValueChanged
        If Not m_bDuringLoad Then
            m_bModified = True
        End If
    End Sub

    Private Sub uceComparative_ValueChanged(sender As Object, e As EventArgs) Handles uceComparative.ValueChanged
        If Not m_bDuringLoad Then
            m_bModified = True
        End If
    End Sub
End Class
