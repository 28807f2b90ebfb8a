' Lets the user edit one folder structure rule of a project folder definition in a modal dialog,
' as a standard rule, a class rule or a script rule. ShowFolderStructRuleProperties builds the
' dialog, and DisplayDocReviewRule loads the state and shows it. The rule type selected in
' uceSelectRule decides which controls are visible and how they are filled. Switching the type
' replaces the rule at its index in the folder definition at once, while the other control values
' are written into the rule only when the form closes, after validation. While m_bDuringLoad is
' set, filling the controls from code neither replaces the rule nor sets m_bModified.
Imports Galtarix.Cascade.Project
Imports Galtarix.Shared
Imports Galtarix.Locator
Imports Galtarix.Locator.modInfo
Imports Galtarix.Mailroom.Common.modMain
Imports Galtarix.Mailroom.Common
Imports Galtarix.Cascade.XDoc
Imports System.Resources

Public Class dlgFolderStructRule
    ''' <summary>
    ''' Shared by all instances; supplies the localized captions, tooltips, combo texts and messages
    ''' by resource key.
    ''' </summary>
    Private Shared m_oResMgr As ResourceManager = _
        New ResourceManager("Galtarix.ProjectExtension.dlgFolderStructRule_lng", GetType(dlgFolderStructRule).Module.Assembly)

    Private m_oProject As CscProject
    ''' <summary>
    ''' Rule being edited. A type switch replaces it with a new object, and at close it is handed
    ''' back to the caller through the ByRef parameter.
    ''' </summary>
    Private m_oFolderRule As ICscFolderStructureRule
    Private m_oFolderDef As CscFolderDef
    Private m_RuleName As String
    ''' <summary>
    ''' Position of the rule in the folder definition's FolderStructureRules, used by Replace when
    ''' the type is switched.
    ''' </summary>
    Private m_RuleIndex As Integer
    ''' <summary>
    ''' True while controls are filled by code. Change handlers then neither replace the rule nor
    ''' mark the dialog as modified.
    ''' </summary>
    Private m_bDuringLoad As Boolean
    ''' <summary>
    ''' Set by user edits and returned to the caller as the dialog result.
    ''' </summary>
    Private m_bModified As Boolean
    Private m_bAutomaticUpdate as Boolean = false

    ''' <summary>
    ''' Help context id passed to ShowWebHelp.
    ''' </summary>
    Private nCONTEXTID As Integer = 5000

    ''' <summary>
    ''' Stored as the DataValue of each uceSelectRule item; the code casts DataValue to Integer and
    ''' compares it with these values, which also match the items' add order.
    ''' </summary>
    Private Enum FolderRuleType
        FolderStructureRule
        ClassFolderRule
        ScriptFolderRule
    End Enum

    ''' <summary>
    ''' Returns True when the user changed something. oFolderRule receives the rule object current
    ''' at close, which is a different object when the type was switched. The dialog is disposed
    ''' before returning.
    ''' </summary>
    Public Shared Function ShowFolderStructRuleProperties(ByRef oFolderRule As ICscFolderStructureRule, ByVal FolderStructRuleIndex As Integer, _
                                                          ByVal oFolderDef As CscFolderDef, ByVal oProject As CscProject, _
                                                          ByVal oParent As IWin32Window) As Boolean

        Dim oDocRevDlg As New dlgFolderStructRule
        ShowFolderStructRuleProperties = False

        oDocRevDlg.Text = ProjectExt.PropertyDlgCaption(oFolderRule.Name)
        ShowFolderStructRuleProperties = oDocRevDlg.DisplayDocReviewRule(oFolderRule, FolderStructRuleIndex, oFolderDef, oProject, oParent)

        oDocRevDlg.Dispose()
        oDocRevDlg = Nothing
    End Function

    Private Function DisplayDocReviewRule(ByRef oFolderRule As ICscFolderStructureRule, ByVal FolderStructRuleIndex As Integer, _
                                          ByVal oFolderDef As CscFolderDef, ByVal oProject As CscProject, ByVal oParent As IWin32Window) As Boolean

        Dim OrigFixedDescription As String

        ' Must be set before the combos are filled, because setting uceSelectRule.SelectedIndex
        ' raises SelectionChanged. Without it, that event would replace the rule with a blank one
        ' and mark the dialog as modified.
        m_bDuringLoad = True

        m_oProject = oProject
        m_oFolderRule = oFolderRule
        m_oFolderDef = oFolderDef
        m_RuleName = oFolderRule.Name
        m_RuleIndex = FolderStructRuleIndex

        m_bModified = False

        OrigFixedDescription = oFolderRule.FixedDescription

        ' Set ToolTips
        ToolTip.SetToolTip(btnLocalizations, String.Format(m_oResMgr.GetString("TOOLTIP_Localizations"), m_RuleName))

        InitialiseComboBoxes()

        ' Selecting the matching type raises SelectionChanged, which lays out the controls and
        ' fills them from the rule through PopulateRuleProperties.
        SelectRuleFromComboBox(OrigFixedDescription)

        m_bDuringLoad = False

        ' Modal. It returns only after FormClosing accepts the close, and by then UpdateProject
        ' has written the control values into m_oFolderRule.
        Me.ShowDialog(oParent)

        oFolderRule = m_oFolderRule

        DisplayDocReviewRule = m_bModified
    End Function

    ''' <summary>
    ''' Lists only methods whose event type is cssmeDetermineNewFolderStructure. Each item keeps the
    ''' method object as DataValue and shows its name. Clearing drops the current selection, so
    ''' callers reselect with SelectMethodFromComboBox.
    ''' </summary>
    Private Sub FillMethodCombo()
        m_bAutomaticUpdate = True

        ' Get any script methods that have been defined in the project.
        Me.uceMethods.Items.Clear()
        For nMethod As Integer = 0 To m_oProject.StructureMethods.Count - 1
            Dim StrMethod As CscStructureMethod = m_oProject.StructureMethods(nMethod)
            If StrMethod.ScriptEventType = CscScriptStructureMethodEventType.cssmeDetermineNewFolderStructure Then
                uceMethods.Items.Add(StrMethod, StrMethod.Name)
            End If
        Next

        m_bAutomaticUpdate = False
    End Sub

    Private Sub InitialiseComboBoxes()
        Dim nCount As Integer
        ' These instances are created only to read each type's FixedDescription. That text becomes
        ' the item display text that SelectRuleFromComboBox matches against.
        Dim sFolderStructureRule As New CscStandardFolderRule
        Dim sClassFolderRule As New CscClassFolderRule
        Dim sScriptFolderRule As New CscScriptFolderRule

        FillMethodCombo()

        ' Load the Rule selection combo box.
        uceSelectRule.Items.Add(FolderRuleType.FolderStructureRule, sFolderStructureRule.FixedDescription)
        uceSelectRule.Items.Add(FolderRuleType.ClassFolderRule, sClassFolderRule.FixedDescription)
        uceSelectRule.Items.Add(FolderRuleType.ScriptFolderRule, sScriptFolderRule.FixedDescription)

        ' Load the classes.
        nCount = m_oProject.ClassCount
        ' Class names in project order. Index 0 is the default shown for a class rule that has no
        ' class yet.
        For nClass As Integer = 0 To nCount - 1
            uceDocumentClass.Items.Add(m_oProject.ClassByIndex(nClass).Name)
        Next

        'Load the comparative values.
        uceComparative.Items.Clear()

        ' The add order gives indexes 0, 1 and 2, which SetComparativeCombobox uses directly.
        uceComparative.Items.Add(CscComparative.cscEqualTo, m_oResMgr.GetString("MSG_Exact"))
        uceComparative.Items.Add(CscComparative.cscGreaterThanOrEqualTo, m_oResMgr.GetString("MSG_Most"))
        uceComparative.Items.Add(CscComparative.cscLessThanOrEqualTo, m_oResMgr.GetString("MSG_Least"))
    End Sub

    ''' <summary>
    ''' Fills the controls for the selected type from m_oFolderRule. The message box shows the
    ''' default localization, falling back to FixedDescription when that is empty. For example, a
    ''' freshly switched class rule with no localized text shows the class rule's fixed text.
    ''' </summary>
    Private Sub PopulateRuleProperties(ByVal SetRuleByFixedDescription As String)
        Dim szText As String

        If Not String.IsNullOrEmpty(SetRuleByFixedDescription) Then
            SelectRuleFromComboBox(SetRuleByFixedDescription)
        End If

        szText = m_oFolderRule.DescriptionLocalizations.Default
        If String.IsNullOrEmpty(szText) Then
            szText = m_oFolderRule.FixedDescription
        End If
        txtRuleFailureMessage.Text = szText

        ' Casts m_oFolderRule to the concrete class for the selected type, so the selected item
        ' and the rule object must agree or the cast fails.
        Select Case CInt(uceSelectRule.SelectedItem.DataValue)

            Case FolderRuleType.ClassFolderRule
                nudNumDocs.Value = (CType(m_oFolderRule, CscClassFolderRule)).NumberOfDocuments
                SetComparativeCombobox()
                ' A rule with no class name shows the first project class.
                If String.IsNullOrEmpty(CType(m_oFolderRule, CscClassFolderRule).ClassName) Then
                    uceDocumentClass.SelectedIndex = 0
                Else
                    SelectDocClassFromComboBox(CType(m_oFolderRule, CscClassFolderRule).ClassName)
                End If

            Case FolderRuleType.FolderStructureRule
                nudNumDocs.Value = (CType(m_oFolderRule, CscStandardFolderRule)).NumberOfDocuments
                SetComparativeCombobox()

            Case FolderRuleType.ScriptFolderRule
                SelectMethodFromComboBox()

        End Select
    End Sub

    ''' <summary>
    ''' Compares the current rule's FixedDescription with each item's display text, selects the
    ''' first match and returns its index. With no match the selection is unchanged and the function
    ''' returns 0, the VB default.
    ''' </summary>
    Private Function SelectRuleFromComboBox(ByVal FindByFixedDescription As String) As Integer
        Dim iFound As Integer
        Dim sItem As Infragistics.Win.ValueListItem

        For iFound = 0 To uceSelectRule.Items.Count - 1
            sItem = uceSelectRule.Items(iFound)
            If m_oFolderRule.FixedDescription.Equals(sItem.DisplayText) Then
                uceSelectRule.SelectedIndex = iFound
                Return iFound
            End If
        Next
    End Function

    ''' <summary>
    ''' Selects the item whose method name equals the rule's StructureMethod. It returns -1 when
    ''' none matches and leaves no selection, which ValidateProperties then rejects.
    ''' </summary>
    Private Function SelectMethodFromComboBox() As Integer
        Dim iFound As Integer
        Dim sItem As Infragistics.Win.ValueListItem
        Dim sNextMethod As CscStructureMethod

        For iFound = 0 To uceMethods.Items.Count - 1
            sItem = uceMethods.Items(iFound)
            sNextMethod = sItem.DataValue
            If sNextMethod.Name = m_oFolderRule.StructureMethod Then
                uceMethods.SelectedIndex = iFound
                Return iFound
            End If
        Next
        ' Selected item not found return -1.
        Return -1
    End Function

    ''' <summary>
    ''' Exact, case-sensitive compare. With no match the selection is unchanged and the function
    ''' returns 0.
    ''' </summary>
    Private Function SelectDocClassFromComboBox(ByVal sClass As String) As Integer
        Dim iFound As Integer
        Dim sItem As Infragistics.Win.ValueListItem

        For iFound = 0 To uceDocumentClass.Items.Count - 1
            sItem = uceDocumentClass.Items(iFound)
            If sItem.DisplayText.Equals(sClass) Then
                uceDocumentClass.SelectedIndex = iFound
                Return iFound
            End If
        Next
    End Function

    ''' <summary>
    ''' Maps the stored comparative to the combo index given by the InitialiseComboBoxes add order;
    ''' for example, cscLessThanOrEqualTo selects index 2, the MSG_Least item. Script rules have no
    ''' comparative, so the method exits.
    ''' </summary>
    Private Sub SetComparativeCombobox()
        Dim nCompVal As CscComparative

        Select Case CInt(uceSelectRule.SelectedItem.DataValue)

            Case FolderRuleType.FolderStructureRule
                nCompVal = (CType(m_oFolderRule, CscStandardFolderRule)).Comparative

            Case FolderRuleType.ClassFolderRule
                nCompVal = (CType(m_oFolderRule, CscClassFolderRule)).Comparative
            Case Else
                Exit Sub
        End Select

        Select Case nCompVal
            Case CscComparative.cscEqualTo
                uceComparative.SelectedIndex = 0
            Case CscComparative.cscGreaterThanOrEqualTo
                uceComparative.SelectedIndex = 1
            Case CscComparative.cscLessThanOrEqualTo
                uceComparative.SelectedIndex = 2
        End Select
    End Sub

    ''' <summary>
    ''' Closing goes through FormClosing, where validation and saving happen. The dialog has no
    ''' separate discard path.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub dlgFolderStructRule_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    ''' <summary>
    ''' Opens web help at nCONTEXTID, using the application's help module and registry settings.
    ''' </summary>
    Private Sub InternalShowHelp()
        ShowWebHelp(nCONTEXTID, oIApplication.WebHelp_Modulename, Galtarix.Mailroom.Common.modMain.GetWebHelpRegistryPath(oIApplication.WebHelp_RegRoot), oIApplication.WebHelp_ValueName, oIApplication.MsgBoxTitle)
    End Sub

    ''' <summary>
    ''' Runs both for the layout at load time and for a type switch by the user.
    ''' </summary>
    Private Sub uceSelectRule_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uceSelectRule.SelectionChanged
        Dim szFixedDescription As String
        Dim sFolderStruct As New CscStandardFolderRule
        Dim sClassFolder As New CscClassFolderRule

        ' On a user switch, a blank rule of the chosen type keeps the old name and replaces the
        ' entry at m_RuleIndex in the folder definition immediately. The previous rule's settings
        ' are discarded.
        If Not m_bDuringLoad Then
            Select Case CInt(uceSelectRule.SelectedItem.DataValue)

                Case FolderRuleType.FolderStructureRule
                    sFolderStruct = New CscStandardFolderRule
                    sFolderStruct.Name = m_RuleName
                    m_oFolderDef.FolderStructureRules.Replace(m_RuleIndex, sFolderStruct)
                    m_oFolderRule = sFolderStruct
                Case FolderRuleType.ClassFolderRule
                    sClassFolder = New CscClassFolderRule
                    sClassFolder.Name = m_RuleName
                    m_oFolderDef.FolderStructureRules.Replace(m_RuleIndex, sClassFolder)
                    m_oFolderRule = sClassFolder
                Case FolderRuleType.ScriptFolderRule
                    Dim sScriptFolderRule As New CscScriptFolderRule
                    sScriptFolderRule.Name = m_RuleName
                    m_oFolderDef.FolderStructureRules.Replace(m_RuleIndex, sScriptFolderRule)
                    m_oFolderRule = sScriptFolderRule
            End Select
        End If

        ' Read after any replacement, so it holds the fixed text of the type now in m_oFolderRule.
        szFixedDescription = m_oFolderRule.FixedDescription

        Select Case CInt(uceSelectRule.SelectedItem.DataValue)

            Case FolderRuleType.FolderStructureRule
                uceMethods.Visible = False
                btnProjSettings.Visible = False
                Label5.Text = m_oResMgr.GetString("Rule failure message:")

                lblNumDocs.Visible = True
                lblComparative.Visible = True
                txtRuleFailureMessage.Visible = True
                nudNumDocs.Visible = True
                uceComparative.Visible = True
                uceDocumentClass.Visible = True
                lblClass.Visible = True
                ' A standard rule still shows the class combo, but disabled and empty.
                uceDocumentClass.Enabled = False
                lblClass.Enabled = False
                uceDocumentClass.Text = String.Empty

                btnLocalizations.Visible = True

            Case FolderRuleType.ClassFolderRule
                uceMethods.Visible = False
                btnProjSettings.Visible = False
                Label5.Text = m_oResMgr.GetString("Rule failure message:")

                lblNumDocs.Visible = True
                lblComparative.Visible = True
                txtRuleFailureMessage.Visible = True
                nudNumDocs.Visible = True
                uceComparative.Visible = True
                uceDocumentClass.Visible = True
                lblClass.Visible = True
                uceDocumentClass.Enabled = True
                lblClass.Enabled = True
                ' Defaults to the first class; PopulateRuleProperties below replaces this with the
                ' rule's stored class when it has one.
                uceDocumentClass.SelectedIndex = 0

                btnLocalizations.Visible = True

            ' A script rule hides the count, comparative, class and message controls, and shows
            ' the method picker and the settings button.
            Case FolderRuleType.ScriptFolderRule
                uceMethods.Visible = True
                btnProjSettings.Visible = True
                Label5.Text = m_oResMgr.GetString("Select script method:")

                lblNumDocs.Visible = False
                lblComparative.Visible = False
                txtRuleFailureMessage.Visible = False
                nudNumDocs.Visible = False
                uceComparative.Visible = False
                uceDocumentClass.Visible = False
                lblClass.Visible = False

                btnLocalizations.Visible = False

        End Select

        ' Update methods combo to reflect any new methods and the currently selected method.
        FillMethodCombo()

        ' Fills the controls only after the layout for the type is set.
        PopulateRuleProperties(szFixedDescription)

        ' Passes at load time do not count as user changes.
        If Not m_bDuringLoad Then
            m_bModified = True
        End If
    End Sub

    ''' <summary>
    ''' Writes the control values into m_oFolderRule for the selected type. It returns False only
    ''' for a script rule with no method, which keeps the form open. It relies on ValidateProperties
    ''' having already ensured that a comparative is selected.
    ''' </summary>
    Private Function UpdateProject() As Boolean
        Select Case CInt(uceSelectRule.SelectedItem.DataValue)

            Case FolderRuleType.FolderStructureRule
                CType(m_oFolderRule, CscStandardFolderRule).NumberOfDocuments = nudNumDocs.Value
                CType(m_oFolderRule, CscStandardFolderRule).Comparative = uceComparative.SelectedItem.DataValue
                If txtRuleFailureMessage.Text IsNot Nothing Then
                    CType(m_oFolderRule, CscStandardFolderRule).Description = txtRuleFailureMessage.Text
                End If

            Case FolderRuleType.ClassFolderRule
                CType(m_oFolderRule, CscClassFolderRule).NumberOfDocuments = nudNumDocs.Value
                CType(m_oFolderRule, CscClassFolderRule).Comparative = uceComparative.SelectedItem.DataValue
                If txtRuleFailureMessage.Text IsNot Nothing Then
                    CType(m_oFolderRule, CscClassFolderRule).Description = txtRuleFailureMessage.Text
                End If
                ' Stores the class name exactly as displayed in the combo.
                CType(m_oFolderRule, CscClassFolderRule).ClassName = uceDocumentClass.Text

            Case FolderRuleType.ScriptFolderRule
                If uceMethods.SelectedItem Is Nothing Then
                    'There are no methods defined.
                    MsgBox(m_oResMgr.GetString("MSG_NoMethod"), MsgBoxStyle.OkOnly, oIApplication.MsgBoxTitle)
                    Return False
                Else
                    CType(m_oFolderRule, CscScriptFolderRule).StructureMethod = CType(uceMethods.SelectedItem.DataValue, CscStructureMethod).Name
                End If

            Case Else
                ' Any other type value raises an ArgumentException instead of saving.
                Throw New ArgumentException("Unknown Folder structure rule passed to function PopulateRuleProperties.")
        End Select

        Return True
    End Function

    ''' <summary>
    ''' Every close path, including the title bar, passes through here. Invalid input shows the
    ''' message and cancels the close; otherwise the rule is updated, and the close is cancelled if
    ''' UpdateProject fails.
    ''' </summary>
    Private Sub dlgFolderStructRule_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim szMessage As String = String.Empty

        If Not ValidateProperties(szMessage) Then
            MsgBox(szMessage, MsgBoxStyle.OkOnly, oIApplication.MsgBoxTitle)
            e.Cancel = True
            Exit Sub
        End If

        e.Cancel = Not UpdateProject()
    End Sub

    ''' <summary>
    ''' Checks in order: a non-empty failure message, a selected comparative, and a selected class
    ''' for class rules; for script rules, a selected method. The first failure puts its resource
    ''' text in sMessage. When no type is selected, validation passes.
    ''' </summary>
    Private Function ValidateProperties(ByRef sMessage As String) As Boolean
        Dim nIndex As FolderRuleType

        If uceSelectRule.SelectedItem Is Nothing Then
            Return True
        End If

        nIndex = uceSelectRule.SelectedItem.DataValue
        Select Case nIndex

            Case FolderRuleType.FolderStructureRule, FolderRuleType.ClassFolderRule
                If String.IsNullOrEmpty(txtRuleFailureMessage.Text) Then
                    sMessage = m_oResMgr.GetString("MSG_BlankRuleFailure")
                    Return False
                End If
                If uceComparative.SelectedItem Is Nothing Then
                    sMessage = m_oResMgr.GetString("MSG_NoComp")
                    Return False
                End If
                If nIndex = FolderRuleType.ClassFolderRule AndAlso uceDocumentClass.SelectedItem Is Nothing Then
                    sMessage = m_oResMgr.GetString("MSG_NoClass")
                    Return False
                End If

            Case FolderRuleType.ScriptFolderRule
                If uceMethods.SelectedItem Is Nothing Then
                    sMessage = m_oResMgr.GetString("MSG_NoMethod")
                    Return False
                End If
        End Select

        Return True
    End Function

    ''' <summary>
    ''' If no listed method has the name stored in the rule afterwards, the selection stays empty
    ''' and closing is blocked until a method is chosen.
    ''' </summary>
    Private Sub btnProjSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProjSettings.Click
        ' Call Project Settings dialog so a new method can be defined.
        pApplicationWindow.ShowDocReviewSettingsDialog()

        ' Update method combo as new method may have been added.
        FillMethodCombo()

        ' Current method may have changed it's name so update the selected item based on information in
        ' the project file.
        SelectMethodFromComboBox()
    End Sub

	''' <summary>
	''' Copies the unsaved message text into the default localization before opening, so the
	''' localization dialog starts with the current edit. On OK, the default is read back and the
	''' dialog is marked modified. On cancel, the previous default is restored, so the unsaved text
	''' does not stay in the rule.
	''' </summary>
	Private Sub btnLocalizations_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLocalizations.Click
        Dim bOK As Boolean
        Dim sTitle As String
        Dim sCaption As String
        Dim sPrompt As String
        Dim sOrigDefaultText As String
        Dim oDlgLocalizations As New Galtarix.Mailroom.Common.dlgLocalizations

        'Get dialog parameters
        sCaption = String.Format(m_oResMgr.GetString("CAPTION_DlgLocalizations"), m_oFolderRule.Name)
        ' The prompt reuses the label text that was set for the current rule type.
        sPrompt = Label5.Text

        sTitle = oIApplication.MsgBoxTitle

        'Preserve the current default text
        sOrigDefaultText = m_oFolderRule.DescriptionLocalizations.Default

        'Update project localization default text item with form data
        m_oFolderRule.DescriptionLocalizations.Default = txtRuleFailureMessage.Text

        bOK = oDlgLocalizations.Start(Me, m_oProject, _
                    m_oFolderRule.DescriptionLocalizations, sTitle, sCaption, sPrompt)
        If (bOK) Then
            txtRuleFailureMessage.Text = m_oFolderRule.DescriptionLocalizations.Default
            m_bModified = True
        Else
            'Restore default localization value if user hit "cancel"
            m_oFolderRule.DescriptionLocalizations.Default = sOrigDefaultText
        End If

        'Cleanup
        oDlgLocalizations.Dispose()
        oDlgLocalizations = Nothing
    End Sub

    ''' <summary>
    ''' This and the other ValueChanged handlers follow one pattern: user edits set m_bModified, and
    ''' changes made during load are ignored.
    ''' </summary>
    Private Sub uceMethods_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uceMethods.ValueChanged
        If m_bDuringLoad Then
            Exit Sub
        End If

        m_bModified = True
    End Sub

    Private Sub txtRuleFailureMessage_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRuleFailureMessage.ValueChanged
        If m_bDuringLoad Then
            Exit Sub
        End If

        m_bModified = True
    End Sub

    Private Sub nudNumDocs_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudNumDocs.ValueChanged
        If m_bDuringLoad Then
            Exit Sub
        End If

        m_bModified = True
    End Sub

    Private Sub uceComparative_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uceComparative.ValueChanged
        If m_bDuringLoad Then
            Exit Sub
        End If

        m_bModified = True
    End Sub

    ''' <summary>
    ''' DisplayDocReviewRule has already cleared the flag before ShowDialog, so this only sets it
    ''' false again.
    ''' </summary>
    Private Sub dlgDocReviewRule_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_bDuringLoad = False
    End Sub

    Private Sub uceDocumentClass_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uceDocumentClass.ValueChanged
        If m_bDuringLoad Then
            Exit Sub
        End If

        m_bModified = True
    End Sub
End Class
