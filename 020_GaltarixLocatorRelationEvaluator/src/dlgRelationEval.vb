' Provides the settings and test dialog for a relation evaluator locator, which relates two other
' locators' results by direction, line and distance. Start loads the evaluator's current settings
' into the controls. Once loading ends, each control's change handler writes straight back to the
' shared evaluator object and raises Modified. SetDocNode supplies the document the Test tab runs
' against. Test runs the locators on that document, then highlights the first locator's best
' result and lists this locator's alternatives in the viewer. The window size is read from the
' registry on start and written back on close.
Option Explicit On
Option Strict On
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.StandardEvaluator
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Transformation
Imports Galtarix.Transformation.Shared
Imports Galtarix.Shared

Public Class dlgRelationEval
    Implements ILocatorDialog

    Private ReadOnly m_oResMgr As Resources.ResourceManager =
       New Resources.ResourceManager("Galtarix.Locator.RelationEvaluator.dlgRelationEval_lng", GetType(dlgRelationEval).Module.Assembly)
    ''' <summary>
    ''' Starts True, so control events raised before Start finishes are ignored. It stays True while
    ''' Start fills the controls, so that loading does not write back to the evaluator or raise
    ''' Modified.
    ''' </summary>
    Private m_bDuringLoad As Boolean = True
    Private m_oLocatorDef As CscLocatorDef
    ''' <summary>
    ''' This is the same object as m_oLocatorDef.LocatorMethod, cast once. All change handlers edit
    ''' it directly.
    ''' </summary>
    Private m_oRelationEval As CscRelationEvaluator
    Private m_oClass As CscClass
    Private m_oXDoc As Galtarix.Cascade.XDoc.CscXDocument
    Private m_oViewer As IDocumentViewer
    Private m_oDocNode As CscDocNode
    ''' <summary>
    ''' These are the locator names offered as sources. InitCombos looks each one up in m_oClass and
    ''' may expand it into name.subfield entries.
    ''' </summary>
    Private m_Locators As List(Of String)
    Private m_oProject As CscProject

    Private Const TAB_SETTINGS As Integer = 0
    Private Const TAB_TEST As Integer = 1

    Private Const HELP_CONTEXT_ID_FORMATS As Integer = 1140

    Private Const REG_LOCNAME As String = "LocRelationEval"

    Public Event DialogGotFocus() Implements ILocatorDialog.DialogGotFocus
    Public Event DialogLostFocus() Implements ILocatorDialog.DialogLostFocus
    Public Event Modified() Implements ILocatorDialog.Modified
    Public Event SubfieldsChanged(ByVal oldSubfieldName As String, ByVal newSubfieldName As String) Implements ILocatorDialog.SubfieldsChanged
    Public Event SubfieldDeleted(ByVal subfieldName As String) Implements ILocatorDialog.SubfieldDeleted
    Public Event ShowFormatter(ByVal formatterName As String) Implements ILocatorDialog.ShowFormatter
    Public Event ShowHelp(ByVal HelpContextID As Integer) Implements ILocatorDialog.ShowHelp


    Public Sub SaveChanges() Implements ILocatorDialog.SaveChanges
    End Sub

    Public Sub SetDocNode(oDocNode As CscDocNode, bTextEditable As Boolean) Implements ILocatorDialog.SetDocNode
        Dim oXDocRep As CscXDocNode

        ' The previous document is dropped first, so Test does nothing unless the new node has an
        ' XDoc representation.
        m_oXDoc = Nothing
        m_oDocNode = oDocNode
        CtlLocatorTest1.Clear(m_oLocatorDef)
        If m_oDocNode IsNot Nothing Then
            oXDocRep = CType(m_oDocNode.GetRepresentation("XDoc"), CscXDocNode)
            If Not (oXDocRep Is Nothing) Then
                m_oXDoc = CType(oXDocRep.XDoc, Galtarix.Cascade.XDoc.CscXDocument)
                Call EnableTestResults(True)
            Else
                Call EnableTestResults(False)
            End If
        Else
            Call EnableTestResults(False)
        End If
        ' The test mode is reset to the current document for every new node, including a null one.
        TestBar.SetTestExecutionMode(ILocatorDialog.eTestExecutionMode.testTestCurrentDocument)
    End Sub
    Private Sub EnableTestResults(ByVal bFlag As Boolean)
        TestBar.Enabled = bFlag
        ' If the Test tab is currently selected, the dialog switches to Settings before hiding the
        ' Test tab, so a hidden tab is never left selected.
        If (Not bFlag) AndAlso Me.tabStdEval.SelectedTab Is Me.tabStdEval.Tabs(TAB_TEST) Then _
           Me.tabStdEval.Tabs(TAB_SETTINGS).Selected = True
        Me.tabStdEval.Tabs(TAB_TEST).Visible = bFlag
    End Sub
    Public Sub Start(oProj As CscProject,
                     oClass As CscClass,
                     ByVal s As System.Collections.Generic.List(Of String),
                     oLocDef As CscLocatorDef,
                     oDocView As IDocumentViewer,
                     extTrainingSet As Galtarix.Transformation.IDocumentSetReadOnly) Implements ILocatorDialog.Start
        ' Load mode is set first, so the control assignments below do not fire the change
        ' handlers' write-back logic.
        m_bDuringLoad = True
        m_oProject = oProj
        m_oLocatorDef = oLocDef
        ' The cast assumes the locator method is a relation evaluator. Any other method type makes
        ' CType throw here.
        m_oRelationEval = CType(m_oLocatorDef.LocatorMethod, CscRelationEvaluator)
        m_oClass = oClass
        m_Locators = s
        Me.SetViewer(oDocView)
        Me.Text = LocatorExt.PropertyDlgCaption(oLocDef.LocatorMethod.DisplayName, oLocDef.Name)

        Icon = Icon.FromHandle(oLocDef.LocatorMethod.DisplayIcon(True))

        ' Restore form size
        Dim sHeight As String = Me.Height.ToString
        Dim sWidth As String = Me.Width.ToString
        Dim iHeight As Integer = CInt(Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue(modInfo.REG_ROOT & "\\" & modInfo.REG_SEC_SETTINGS, REG_LOCNAME & ".Height", sHeight))
        Dim iWidth As Integer = CInt(Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue(modInfo.REG_ROOT & "\\" & modInfo.REG_SEC_SETTINGS, REG_LOCNAME & ".Width", sWidth))

        If (Not Me.Height = iHeight) Then
            Me.Height = iHeight
        End If

        If (Not Me.Width = iWidth) Then
            Me.Width = iWidth
        End If

        TestBar.Init(oLocDef.Name)
        ' SameLine is loaded before CheckSameLine runs. For an above or below relation,
        ' CheckSameLine then clears and disables the box. Because m_bDuringLoad is still True,
        ' that forced change does not reach the evaluator's stored SameLine.
        chkSameLine.Checked = m_oRelationEval.SameLine

        InitCombos()
        CheckSameLine()

        Me.numReturns.Value = m_oRelationEval.NumberOfAlternatives
        ' Options 0, 1 and 2 map to alwaysFirst, best and alwaysZero, the same mapping
        ' optConfidence_ValueChanged uses in reverse. Any other confidence type leaves the option
        ' control unchanged.
        Select Case m_oRelationEval.ConfidenceType
            Case CscRelationEvaluatorConfidenceType.alwaysFirst
                Me.optConfidence.Value = 0
            Case CscRelationEvaluatorConfidenceType.best
                Me.optConfidence.Value = 1
            Case CscRelationEvaluatorConfidenceType.alwaysZero
                Me.optConfidence.Value = 2
        End Select

        Me.chkDistance.Checked = m_oRelationEval.UseDistance
        ' The distance box is enabled only while distance is in use, matching
        ' chkDistance_CheckedChanged.
        Me.numMM.Enabled = m_oRelationEval.UseDistance
        Me.numMM.Value = m_oRelationEval.Distance
        CtlLocatorTest1.Clear(oLocDef)

        m_bDuringLoad = False

        MyBase.Show()
    End Sub
    Private Sub SetViewer(ByVal oViewer As IDocumentViewer)
        m_oViewer = oViewer
    End Sub
    Private Sub InitCombos()
        Me.cmbRelation.Items.Clear()
        ' Each item stores the enum value as its data and a localized caption. The SelectedIndex
        ' values below rely on this add order: left 0, right 1, above 2, below 3.
        cmbRelation.Items.Add(CscRelationEvaluatorRelation.left, m_oResMgr.GetString("left"))
        cmbRelation.Items.Add(CscRelationEvaluatorRelation.right, m_oResMgr.GetString("right"))
        cmbRelation.Items.Add(CscRelationEvaluatorRelation.above, m_oResMgr.GetString("above"))
        cmbRelation.Items.Add(CscRelationEvaluatorRelation.below, m_oResMgr.GetString("below"))

        Select Case m_oRelationEval.Relation
            Case CscRelationEvaluatorRelation.left
                cmbRelation.SelectedIndex = 0
            Case CscRelationEvaluatorRelation.right
                cmbRelation.SelectedIndex = 1
            Case CscRelationEvaluatorRelation.above
                cmbRelation.SelectedIndex = 2
            Case CscRelationEvaluatorRelation.below
                cmbRelation.SelectedIndex = 3
        End Select
        Me.cmbLocator1.Items.Clear()
        Dim sName As String
        Dim oSelLocDef As CscLocatorDef

        If m_Locators IsNot Nothing Then
            For i As Integer = 0 To m_Locators.Count - 1 Step 1
                sName = m_Locators(i)
                ' The entries list the name from m_Locators, but subfields and the method are read
                ' from the resolved definition. For a derived locator, that is the parent class's
                ' definition.
                oSelLocDef = m_oClass.Locators.ItemByName(sName)
                'If locatorDef is derived from an other, get LocatorMethod from parent definition
                If oSelLocDef.Derived Then
                    oSelLocDef = GetParentLocDef(oSelLocDef, m_oClass)
                End If
                ' Only select locators which have alternatives for this field
                If Not oSelLocDef.LocatorMethod Is Nothing AndAlso oSelLocDef.LocatorMethod.Name <> "Tables" AndAlso oSelLocDef.LocatorMethod.Name <> "LineItemMatchingLocator" Then
                    If oSelLocDef.SubFieldCount > 0 Then
                        Dim sSubField As String

                        For k As Integer = 0 To oSelLocDef.SubFieldCount - 1 Step 1
                            sSubField = oSelLocDef.SubFieldName(k)
                            ' A locator with subfields adds one entry per subfield, such as
                            ' Name.Sub for a locator Name with subfield Sub. A locator without
                            ' subfields adds just its name. Either way, the same text is compared
                            ' with the evaluator's stored Locator1 and Locator2 to restore the
                            ' selection.
                            Dim sItem As String = sName & "." & sSubField

                            cmbLocator1.Items.Add(sItem)
                            cmbLocator2.Items.Add(sItem)
                            If sItem = m_oRelationEval.Locator1 Then
                                cmbLocator1.SelectedIndex = cmbLocator1.Items.Count - 1
                            End If
                            If sItem = m_oRelationEval.Locator2 Then
                                cmbLocator2.SelectedIndex = cmbLocator2.Items.Count - 1
                            End If

                        Next
                    Else
                        cmbLocator1.Items.Add(sName)
                        cmbLocator2.Items.Add(sName)
                        If sName = m_oRelationEval.Locator1 Then
                            cmbLocator1.SelectedIndex = cmbLocator1.Items.Count - 1
                        End If
                        If sName = m_oRelationEval.Locator2 Then
                            cmbLocator2.SelectedIndex = cmbLocator2.Items.Count - 1
                        End If
                    End If

                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Walks up the class hierarchy until a class holds a non-derived definition of this locator
    ''' name. If the top class is reached and it still holds a derived one, the root class's
    ''' definition is used when it has that name. Otherwise the top class's own derived definition
    ''' is returned.
    ''' </summary>
    Private Function GetParentLocDef(ByVal oLocDef As CscLocatorDef, ByVal oclass As CscClass) As CscLocatorDef
        Dim oLocatorDef As CscLocatorDef
        If Not oclass.Locators.ItemByName(oLocDef.Name).Derived Then
            oLocatorDef = oclass.Locators.ItemByName(oLocDef.Name)
        ElseIf (oclass.ParentClass Is Nothing) Then
            If m_oProject.RootClass.Locators.ItemExists(oLocDef.Name) Then
                oLocatorDef = m_oProject.RootClass.Locators.ItemByName(oLocDef.Name)
            Else
                oLocatorDef = oclass.Locators.ItemByName(oLocDef.Name)
            End If
        Else
            oLocatorDef = GetParentLocDef(oLocDef, oclass.ParentClass)
        End If
        Return oLocatorDef
    End Function
    Private Sub TestBar_CloseClicked() Handles TestBar.CloseClicked
        Close()
    End Sub
    Private Sub TestBar_TestClicked(ByVal eMode As ILocatorDialog.eTestExecutionMode) Handles TestBar.TestClicked
        Call Test(eMode)
        ' After a test run, the dialog switches to the Test tab so the results are visible.
        Me.tabStdEval.SelectedTab = Me.tabStdEval.Tabs(TAB_TEST)
    End Sub
    Private Sub TestBar_HelpClicked() Handles TestBar.HelpClicked
        InternalShowHelp()
    End Sub
    Private Sub InternalShowHelp()
        ' The help topic follows the selected tab. Settings uses HELP_CONTEXT_ID_FORMATS and Test
        ' uses 1002. Any other tab raises no event.
        Dim iSelTab As Integer = Me.tabStdEval.SelectedTab.Index
        Select Case iSelTab
            Case TAB_SETTINGS
                RaiseEvent ShowHelp(HELP_CONTEXT_ID_FORMATS)
            Case TAB_TEST
                RaiseEvent ShowHelp(1002)
        End Select
    End Sub
    Private Sub Test(ByVal testExecutionMode As ILocatorDialog.eTestExecutionMode)
        ' Without an XDoc, set only by SetDocNode, the test silently does nothing.
        If m_oXDoc IsNot Nothing Then
            Try
                Cursor = Cursors.WaitCursor

                ' The input locators run first, then the class locates up to this locator's index.
                ' This fills m_oXDoc.Locators with the results read below.
                Call Testing.ExecuteInputLocators(testExecutionMode, m_oClass, m_oLocatorDef, CType(m_oXDoc, Galtarix.Cascade.XDoc.CscXDocument))
                m_oClass.Locate(CType(m_oXDoc, Galtarix.Cascade.XDoc.CscXDocument), m_oLocatorDef.Index)
                ' Only the first chosen locator is highlighted, and only when it produced a result
                ' with at least one alternative.
                If m_oXDoc.Locators.get_Exists(m_oRelationEval.Locator1) Then
                    Dim oXDocField As Galtarix.Cascade.XDoc.CscXDocField
                    oXDocField = m_oXDoc.Locators.get_ItemByName(m_oRelationEval.Locator1)
                    If oXDocField.Alternatives.Count > 0 Then
                        Dim oAlt As Galtarix.Cascade.XDoc.CscXDocFieldAlternative
                        Dim sCommand As String

                        oAlt = oXDocField.Alternatives.ItemByIndex(0)
                        ' The highlight command is a fixed prefix followed by semicolon-separated
                        ' fields. These are the page index, left, top, width and height of the
                        ' first alternative, then a localized label. An alternative on page 0 at
                        ' 10,20 sized 30x40 gives the prefix then "0;10;20;30;40;" and the label.
                        sCommand = "146:229:182:"
                        sCommand &= oAlt.PageIndex.ToString & ";"
                        sCommand &= oAlt.Left.ToString & ";"
                        sCommand &= oAlt.Top.ToString & ";"
                        sCommand &= oAlt.Width.ToString & ";"
                        sCommand &= oAlt.Height.ToString & ";"
                        sCommand &= m_oResMgr.GetString("BestAlt")
                        m_oViewer.HighlightSpecialRects(sCommand)
                    End If
                End If

                ' The lookup assumes this locator's own result exists in the XDoc after Locate.
                ' Any exception is reported by the Catch below.
                CtlLocatorTest1.DisplayAlternatives(m_oViewer, m_oLocatorDef, m_oXDoc.Locators.get_ItemByName(m_oLocatorDef.Name))

                m_oViewer.HighlightSpecialRects("")
            Catch f As Exception
                ' The cursor is reset before the error box opens so it does not stay busy while
                ' the message is shown. Finally resets it again on every path.
                Me.Cursor = Cursors.Default
                dlgErrorMessage.ShowErrorEx(f, Me, AppTitle, "")
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
    Private Sub cmbRelation_ValueChanged(sender As Object, e As System.EventArgs) Handles cmbRelation.ValueChanged
        If m_bDuringLoad Then Exit Sub
        ' CStr of an enum yields its numeric text, which matches the numeric data values stored by
        ' InitCombos. The matching picture is brought to the front to show the chosen relation.
        Select Case CStr(cmbRelation.Value)
            Case CStr(CscRelationEvaluatorRelation.left)
                Me.picLeft.BringToFront()
            Case CStr(CscRelationEvaluatorRelation.right)
                Me.picRight.BringToFront()
            Case CStr(CscRelationEvaluatorRelation.above)
                Me.picAbove.BringToFront()
            Case CStr(CscRelationEvaluatorRelation.below)
                Me.picBelow.BringToFront()
        End Select
        m_oRelationEval.Relation = CType(cmbRelation.Value, CscRelationEvaluatorRelation)
        ' When the relation changes to above or below, CheckSameLine unchecks the box. That fires
        ' chkSameLine_CheckedChanged, which saves SameLine as False and raises Modified again.
        Call CheckSameLine()
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Same-line matching is offered only for left and right. Above and below force it off and lock
    ''' the checkbox.
    ''' </summary>
    Private Sub CheckSameLine()
        If (m_oRelationEval.Relation = CscRelationEvaluatorRelation.above) Or
           (m_oRelationEval.Relation = CscRelationEvaluatorRelation.below) Then
            chkSameLine.Checked = False
            chkSameLine.Enabled = False
        Else
            chkSameLine.Enabled = True
        End If
    End Sub

    Private Sub cmbLocator1_SelectionChangeCommitted(sender As Object, e As System.EventArgs) Handles cmbLocator1.SelectionChangeCommitted
        If m_bDuringLoad Then Exit Sub
        ' The stored value is the combo item's text, either the locator name or name.subfield, as
        ' built in InitCombos.
        m_oRelationEval.Locator1 = CStr(cmbLocator1.Value)
        RaiseEvent Modified()

    End Sub

    Private Sub cmbLocator2_SelectionChangeCommitted(sender As Object, e As System.EventArgs) Handles cmbLocator2.SelectionChangeCommitted
        If m_bDuringLoad Then Exit Sub

        m_oRelationEval.Locator2 = CStr(cmbLocator2.Value)
        RaiseEvent Modified()
    End Sub

    Private Sub numReturns_ValueChanged(sender As Object, e As System.EventArgs) Handles numReturns.ValueChanged
        If m_bDuringLoad Then Exit Sub
        m_oRelationEval.NumberOfAlternatives = CInt(numReturns.Value)
        RaiseEvent Modified()
    End Sub

    Private Sub optConfidence_ValueChanged(sender As Object, e As System.EventArgs) Handles optConfidence.ValueChanged
        If m_bDuringLoad Then Exit Sub
        ' The option values are compared as text because the control's value is untyped. The
        ' mapping mirrors the one in Start.
        Select Case CStr(optConfidence.Value)
            Case "0"
                m_oRelationEval.ConfidenceType = CscRelationEvaluatorConfidenceType.alwaysFirst
            Case "1"
                m_oRelationEval.ConfidenceType = CscRelationEvaluatorConfidenceType.best
            Case "2"
                m_oRelationEval.ConfidenceType = CscRelationEvaluatorConfidenceType.alwaysZero
        End Select
        RaiseEvent Modified()
    End Sub

    Private Sub dlgRelationEval_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        RaiseEvent DialogGotFocus()
    End Sub

    Private Sub dlgRelationEval_Deactivate(sender As Object, e As System.EventArgs) Handles Me.Deactivate
        RaiseEvent DialogLostFocus()
    End Sub

    Private Sub dlgRelationEval_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The size is saved on every close, under the same keys Start reads, so the next open
        ' restores it.
        Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.SetValue(modInfo.REG_ROOT & "\\" & modInfo.REG_SEC_SETTINGS, REG_LOCNAME & ".Height", Me.Height.ToString)
        Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.SetValue(modInfo.REG_ROOT & "\\" & modInfo.REG_SEC_SETTINGS, REG_LOCNAME & ".Width", Me.Width.ToString)

    End Sub

    Private Sub dlgRelationEval_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    Private Sub dlgRelationEval_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' The option captions and tab titles are filled from localized resources on load. This
        ' relies on the option list having at least three items and the tab control having both
        ' tabs.
        optConfidence.ValueList.ValueListItems(0).DisplayText = m_oResMgr.GetString("opt0")
        optConfidence.ValueList.ValueListItems(1).DisplayText = m_oResMgr.GetString("opt1")
        optConfidence.ValueList.ValueListItems(2).DisplayText = m_oResMgr.GetString("opt2")
        Me.tabStdEval.Tabs(TAB_SETTINGS).Text = m_oResMgr.GetString("TabSettings")
        Me.tabStdEval.Tabs(TAB_TEST).Text = m_oResMgr.GetString("TabTest")

    End Sub

    Private Sub chkDistance_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkDistance.CheckedChanged
        If m_bDuringLoad Then Exit Sub
        m_oRelationEval.UseDistance = chkDistance.Checked
        ' The distance value is editable only while the distance check is on. The stored Distance
        ' value is kept when the check is turned off.
        Me.numMM.Enabled = chkDistance.Checked
        RaiseEvent Modified()

    End Sub

    Private Sub numMM_ValueChanged(sender As Object, e As System.EventArgs) Handles numMM.ValueChanged
        If m_bDuringLoad Then Exit Sub
        ' The value is converted from the numeric control to a double and stored as the
        ' evaluator's distance.
        m_oRelationEval.Distance = CDbl(numMM.Value)
        RaiseEvent Modified()

    End Sub

    Private Sub chkSameLine_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkSameLine.CheckedChanged
        If m_bDuringLoad Then Exit Sub
        m_oRelationEval.SameLine = chkSameLine.Checked
        RaiseEvent Modified()
    End Sub
End Class
