' Edits one invoice evaluation subfield: up to three input locators picked in comboboxes, an
' optional field formatter, and an ordered stack of Evaluation controls in PanelEvaluation. Init
' must run first; it builds the candidate input list from the class's locators, blanks stored
' input names that are not candidates, fills the comboboxes and formatter list, then creates one
' Evaluation control per stored eval step. m_EvaluationControls is kept in the same order as
' m_oSubField.EvalSteps, so add, delete and move update both at the same index. m_bIgnoreEvents
' mutes the change handlers while comboboxes are filled by code, and user edits raise Modified to
' the host.
Imports Galtarix.Cascade.InvoiceEvaluator
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Shared
Imports Infragistics.Win.UltraWinEditors

Public Class SubFieldSettings

    Public Event Modified()
    ''' <summary>
    ''' Starts True so change handlers do nothing until Init has finished loading; Init sets it
    ''' False as its last step, and cmbInputLoc_ValueChanged raises it again while refilling the
    ''' other comboboxes.
    ''' </summary>
    Private m_bIgnoreEvents As Boolean = True
    Private m_oSubField As CscInvEvalSubField
    Private m_oProject As CscProject
    ''' <summary>
    ''' Only gates PanelEvaluation_SizeChanged: while True, every evaluation control is stretched to
    ''' the panel width. The host changes it through SetInitialization.
    ''' </summary>
    Private m_bOnInit As Boolean = True
    ''' <summary>
    ''' Filled in Init with cmbInput1..3 in order, so a combobox's position in this list is the
    ''' input index used with InputLocName and with SetInputLocatorInfo on the evaluation controls.
    ''' </summary>
    Private m_oInputLocComboBoxes As New List(Of UltraComboEditor)

    ''' <summary>
    ''' One entry per eval step, in the same order as m_oSubField.EvalSteps; the delete and move
    ''' handlers rely on that index match.
    ''' </summary>
    Private m_EvaluationControls As New List(Of Evaluation)
    Public Event ShowFormatter(ByVal sFormatterName As String)
    Public Event RefreshFormatters()
    ''' <summary>
    ''' Computed once in Init by GetLocatorSubFields; each input combobox offers entries from this
    ''' list.
    ''' </summary>
    Private m_oInputLocatorInfos As List(Of InputLocatorInfo)
    ''' <summary>
    ''' Vertical pixel spacing placed between stacked evaluation controls.
    ''' </summary>
    Private Const GAP As Integer = 2
    ''' <summary>
    ''' Subtracted from the panel width whenever an evaluation control is given an explicit width.
    ''' </summary>
    Private Const VERTICAL_SCROLL As Integer = 18


    ''' <summary>
    ''' Loads everything from the subfield with m_bIgnoreEvents held True, so setting SelectedIndex
    ''' and Text while filling controls never writes back into the subfield or raises Modified.
    ''' </summary>
    Public Sub Init(ByVal oSubField As CscInvEvalSubField, ByVal oClass As CscClass, ByVal oLocDef As CscLocatorDef, ByVal oProject As CscProject)
        m_oSubField = oSubField
        m_oProject = oProject
        m_bIgnoreEvents = True

        'Retrieving locator subfields as inputs of an eval step
        m_oInputLocatorInfos = GetLocatorSubFields(oClass, oLocDef)

        'Preparing a list of input locator comboboxes.
        m_oInputLocComboBoxes.Add(cmbInput1)
        m_oInputLocComboBoxes.Add(cmbInput2)
        m_oInputLocComboBoxes.Add(cmbInput3)

        'Filling input locator comboboxes
        For nInput As Integer = 0 To m_oInputLocComboBoxes.Count - 1
            ' FixInputLocators runs first so a stale stored name is already blank when
            ' FillInputCombobox looks for the selection; that combobox then shows None.
            FixInputLocators(nInput)
            FillInputCombobox(nInput)
        Next

        FillFormatterComboBox()

        'Loading evaluations
        Dim oInputLocatorsInfo As New List(Of InputLocatorInfo)
        For nInput As Integer = 0 To m_oInputLocComboBoxes.Count - 1
            ' Value is whatever FillInputCombobox selected: a candidate InputLocatorInfo or the
            ' empty None placeholder at index 0.
            oInputLocatorsInfo.Add(m_oInputLocComboBoxes.Item(nInput).Value)
        Next

        Dim nNextTopPosition As Integer = 0
        ' Both values are taken from the comboboxes so each evaluation control can line up its
        ' per-input cells under them. For example, cmbInput1.Left 120, PanelEvaluation.Left 20 and
        ' cmbInput2.Left 220 give a left position of 100 and a column offset of 100.
        Dim nLeftPosition As Integer = cmbInput1.Left - PanelEvaluation.Left
        Dim nHorizontalOffSet As Integer = cmbInput2.Left - cmbInput1.Left
        For nEvaluationIndex As Integer = 0 To oSubField.EvalSteps.Count - 1
            ' A width of -1 makes AddEvaluationControl keep the control's own width;
            ' PanelEvaluation_SizeChanged can stretch it later.
            Dim oEvaluation As Evaluation = AddEvaluationControl(oSubField.EvalSteps.ItemByIndex(nEvaluationIndex), oInputLocatorsInfo, True, nNextTopPosition, nLeftPosition, nHorizontalOffSet, -1)
            ' Stacks controls top-down: with heights of 40 the tops come out as 0, 42, 84.
            nNextTopPosition += oEvaluation.Height + GAP
        Next
        FixUpDownButtonState()

        m_bIgnoreEvents = False
    End Sub

    Public Sub SetInitialization(ByVal bFlag As Boolean)
        m_bOnInit = bFlag
    End Sub

    ''' <summary>
    ''' Entry 0 is always the None text; formatter names follow in project order. Public so the host
    ''' can reload the list, for instance after RefreshFormatters.
    ''' </summary>
    Public Sub FillFormatterComboBox()
        cbFormatters.SuspendLayout()
        cbFormatters.Items.Clear()
        cbFormatters.Items.Add(My.Resources.ctlSubFieldSettings_lng.None)
        For i As Integer = 0 To m_oProject.FieldFormatters.Count - 1
            cbFormatters.Items.Add(m_oProject.FieldFormatters.Item(i).Name)
        Next

        ' A stored formatter that no longer exists in the project is shown as None, but the
        ' Settings button is still enabled; ShowSettings ignores None, so pressing it then does
        ' nothing.
        If Len(m_oSubField.FormatterName) > 0 Then
            If m_oProject.FieldFormatters.ItemExists(m_oSubField.FormatterName) Then
                cbFormatters.Text = m_oSubField.FormatterName
            Else
                cbFormatters.Text = cbFormatters.Items(0).DisplayText
            End If
            btnSettings.Enabled = True
        Else
            cbFormatters.Text = cbFormatters.Items(0).DisplayText
            btnSettings.Enabled = False
        End If
        cbFormatters.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Creates a new eval step and its control below the lowest existing Evaluation. nTop becomes
    ''' the largest bottom edge plus GAP: controls at top 0 and 42, each 40 high, give 84; with no
    ''' controls it stays 0.
    ''' </summary>
    Private Function Evaluation_AddNew() As Evaluation
        Dim nTop As Integer = 0
        For i As Integer = 0 To PanelEvaluation.Controls.Count - 1
            Dim oControl As Control = PanelEvaluation.Controls(i)
            If TypeOf (oControl) Is Evaluation Then
                Dim oExistEvaluation As Evaluation = CType(oControl, Evaluation)
                If nTop < oExistEvaluation.Top + oExistEvaluation.Height Then
                    nTop = oExistEvaluation.Top + oExistEvaluation.Height + GAP
                End If
            End If
        Next

        Dim nLeftPosition As Integer = cmbInput1.Left - PanelEvaluation.Left
        Dim nHorizontalOffSet As Integer = cmbInput2.Left - cmbInput1.Left

        ' The step is appended to the subfield before its control is added to
        ' m_EvaluationControls, so both collections grow at the same index.
        Dim oNewEvalStep As CscInvEvalEvalStep = New CscInvEvalEvalStepClass()
        m_oSubField.EvalSteps.Append(oNewEvalStep)

        'Adding a new eval control.
        Dim oInputLocatorsInfo As New List(Of InputLocatorInfo)
        For nInput As Integer = 0 To m_oInputLocComboBoxes.Count - 1
            ' Anything other than an InputLocatorInfo is replaced by an empty placeholder, so the
            ' new control always receives one entry per input combobox.
            If TypeOf (m_oInputLocComboBoxes.Item(nInput).Value) Is InputLocatorInfo Then
                oInputLocatorsInfo.Add(CType(m_oInputLocComboBoxes.Item(nInput).Value, InputLocatorInfo))
            Else
                oInputLocatorsInfo.Add(New InputLocatorInfo(String.Empty, False, False, False))
            End If
        Next

        ' Unlike the controls created in Init, a new control is sized to the panel width right
        ' away.
        Dim oEvaluation As Evaluation = AddEvaluationControl(oNewEvalStep, oInputLocatorsInfo, True, nTop, nLeftPosition, nHorizontalOffSet, PanelEvaluation.Width - VERTICAL_SCROLL)

        Return oEvaluation
    End Function

    ''' <summary>
    ''' Selected keeps single selection across the stack, and Modified is forwarded to this
    ''' control's own Modified event. RemoveHandlerEvaluation must undo exactly these handlers
    ''' before a control is disposed.
    ''' </summary>
    Private Sub AddHandlerEvaluation(ByVal oEvaluation As Evaluation)
        AddHandler oEvaluation.Selected, AddressOf Evaluation_Selected
        AddHandler oEvaluation.Modified, AddressOf RaiseModified
    End Sub

    Private Sub RemoveHandlerEvaluation(ByVal oEvaluation As Evaluation)
        RemoveHandler oEvaluation.Selected, AddressOf Evaluation_Selected
        RemoveHandler oEvaluation.Modified, AddressOf RaiseModified
    End Sub

    ''' <summary>
    ''' With two or more controls and one selected, Up is enabled unless it is first and Down unless
    ''' it is last; for example, with 3 controls and index 2 selected, Up is on and Down is off.
    ''' With no selection or only one control, both are disabled.
    ''' </summary>
    Private Sub FixUpDownButtonState()
        For i As Integer = 0 To m_EvaluationControls.Count - 1
            Dim oEvaluation As Evaluation = m_EvaluationControls.Item(i)
            If oEvaluation.IsSelected And m_EvaluationControls.Count > 1 Then
                If i = 0 Then
                    btnUp.Enabled = False
                    btnDown.Enabled = True
                ElseIf i = m_EvaluationControls.Count - 1 Then
                    btnUp.Enabled = True
                    btnDown.Enabled = False
                Else
                    btnUp.Enabled = True
                    btnDown.Enabled = True
                End If
                Exit Sub
            End If
        Next
        btnUp.Enabled = False
        btnDown.Enabled = False
    End Sub

    ''' <summary>
    ''' Keeps at most one Evaluation selected: every control except the sender is unselected, then
    ''' the arrow buttons are updated for the new position.
    ''' </summary>
    Private Sub Evaluation_Selected(ByVal sender As Object)
        Dim oSelectedControl As Evaluation = CType(sender, Evaluation)
        For i As Integer = 0 To m_EvaluationControls.Count - 1
            If m_EvaluationControls.Item(i) IsNot oSelectedControl Then
                m_EvaluationControls.Item(i).SetUnselected()
            End If
        Next

        FixUpDownButtonState()
    End Sub

    Private Sub RaiseModified()
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' The control is added to the panel and the list before its Init runs, and handlers are
    ''' attached only after Init, so Selected or Modified events raised during Init are not handled
    ''' here.
    ''' </summary>
    Private Function AddEvaluationControl(ByVal oEvaluation As CscInvEvalEvalStep, ByVal oInputLocatorInfos As List(Of InputLocatorInfo), ByVal bShowAdd As Boolean, ByVal nOffSet As Integer, ByVal nLeftPosition As Integer, ByVal nHorizontalOffSet As Integer, ByVal nControlWidth As Integer) As Evaluation
        'Adding a new eval control.
        Dim oAddedEval As New Evaluation
        oAddedEval.Top = nOffSet
        If nControlWidth > -1 Then
            oAddedEval.Width = nControlWidth
        End If

        PanelEvaluation.Controls.Add(oAddedEval)
        m_EvaluationControls.Add(oAddedEval)
        oAddedEval.Init(oEvaluation, oInputLocatorInfos, nLeftPosition, nHorizontalOffSet)
        AddHandlerEvaluation(oAddedEval)
        Return oAddedEval
    End Function

    ''' <summary>
    ''' bZeroBase ends True only when the stored name for this input equals a candidate's
    ''' LocatorName; otherwise the stored name is cleared.
    ''' </summary>
    Private Sub FixInputLocators(ByVal nInputLocatorIndex As Integer)
        Dim bZeroBase As Boolean = False
        For i As Integer = 0 To m_oInputLocatorInfos.Count - 1
            If m_oInputLocatorInfos.Item(i).LocatorName = m_oSubField.InputLocName(nInputLocatorIndex) Then
                bZeroBase = True
                Exit For
            End If
        Next
        If bZeroBase = False Then
            'Invalid locator name so reset the locator name as empty for temporarily.
            Me.m_oSubField.InputLocName(nInputLocatorIndex) = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Walks the class's locators in order, skipping groups, and stops at the locator being edited,
    ''' so only locators listed before it become candidates. A locator with subfields contributes
    ''' one entry per subfield named Locator.SubField. For example, locators A, B (subfields X, Y),
    ''' current, D give A, B.X, B.Y.
    ''' </summary>
    Private Function GetLocatorSubFields(ByVal oClass As CscClass, ByVal oThisLocDef As CscLocatorDef) As List(Of InputLocatorInfo)
        Dim oInputLocatorInfos As New List(Of InputLocatorInfo)
        Dim oLocDef As CscLocatorDef
        Dim Value As String

        For nLocatorIndex As Integer = 0 To oClass.Locators.Count - 1
            oLocDef = oClass.Locators.ItemByIndex(nLocatorIndex)
            Value = oLocDef.Name

            If oLocDef.FieldType <> CscExtractionFieldType.kGroup Then
                If Not (Value = oThisLocDef.Name) Then
                    If oLocDef.SubFieldCount > 0 Then
                        'Add subfield info if the locator is a sub-field.
                        For nSubFieldIndex As Integer = 0 To oLocDef.SubFieldCount - 1
                            ' Locators that GetInputLocatorInfo rejects with Nothing are left out
                            ' of the list.
                            Dim oSubFieldInputLocatorInfo As InputLocatorInfo = GetInputLocatorInfo(oLocDef, nSubFieldIndex, Value & "." & oLocDef.SubFieldName(nSubFieldIndex))
                            If oSubFieldInputLocatorInfo IsNot Nothing Then
                                oInputLocatorInfos.Add(oSubFieldInputLocatorInfo)
                            End If
                        Next
                    Else
                        'Add locator info if the locator is a locator itself.
                        Dim oInputLocatorInfo As InputLocatorInfo = GetInputLocatorInfo(oLocDef, -1, Value)
                        If oInputLocatorInfo IsNot Nothing Then
                            oInputLocatorInfos.Add(oInputLocatorInfo)
                        End If
                    End If
                Else
                    'Skip add subfields of the current locator.
                    Return oInputLocatorInfos
                End If
            End If
        Next
        Return oInputLocatorInfos
    End Function

    ''' <summary>
    ''' fieldIndex is a subfield index, or -1 for the locator as a whole. With an extraction method,
    ''' the flags come from that method. Without one, a locator that fires the script event supports
    ''' rules only, a derived locator is resolved through GetDefinition recursively, and any other
    ''' locator returns Nothing.
    ''' </summary>
    Private Shared Function GetInputLocatorInfo(ByVal cscLocatorDef As CscLocatorDef, ByVal fieldIndex As Integer, ByVal locatorName As String) As InputLocatorInfo
        Dim bSupportTraining As Boolean = False
        Dim bSupportCustomTraining As Boolean = False
        Dim bSupportRules As Boolean

        If cscLocatorDef.LocatorMethod IsNot Nothing Then
            bSupportRules = cscLocatorDef.LocatorMethod.SupportRules(fieldIndex)
            If cscLocatorDef.LocatorMethod.SupportTraining(fieldIndex) Then
                ' The conversion to the trainable interface is reached only after SupportTraining
                ' returned True for this field index.
                Dim oTrainableExtraction As ICscTrainableExtractionMethod = cscLocatorDef.LocatorMethod
                bSupportTraining = oTrainableExtraction.SupportGenericTraining(fieldIndex)
                bSupportCustomTraining = oTrainableExtraction.SupportSpecificTraining(fieldIndex)
            End If
        Else
            If cscLocatorDef.FireScriptEvent Then
                bSupportRules = True
            ElseIf cscLocatorDef.Derived Then
                Return GetInputLocatorInfo(cscLocatorDef.GetDefinition, fieldIndex, locatorName)
            Else
                Return Nothing
            End If
        End If

        Return New InputLocatorInfo(locatorName, bSupportTraining, bSupportCustomTraining, bSupportRules)
    End Function

    ''' <summary>
    ''' Rebuilds one input combobox: the None placeholder at index 0, then every candidate not
    ''' already stored as the name of another input. bDontAdd is True when the candidate should be
    ''' added. For example, with inputs A, B and empty, refilling the third lists None plus all
    ''' candidates except A and B.
    ''' </summary>
    Private Sub FillInputCombobox(ByVal nInputIndex As Integer)
        m_oInputLocComboBoxes.Item(nInputIndex).Items.Clear()
        m_oInputLocComboBoxes.Item(nInputIndex).Items.Add(New InputLocatorInfo(String.Empty, False, False, False), My.Resources.ctlSubFieldSettings_lng.None)

        Dim sCurrentValue As String = m_oSubField.InputLocName(nInputIndex)
        Dim nSelectedIndex As Integer = 0

        For nLocatorIndex As Integer = 0 To m_oInputLocatorInfos.Count - 1
            Dim bDontAdd As Boolean = True
            For nSubFieldIndex As Integer = 0 To m_oSubField.InputLocatorCount - 1
                If nSubFieldIndex <> nInputIndex Then
                    If m_oSubField.InputLocName(nSubFieldIndex) = m_oInputLocatorInfos(nLocatorIndex).LocatorName Then
                        bDontAdd = False
                    End If
                End If
            Next
            If bDontAdd = True Then
                m_oInputLocComboBoxes.Item(nInputIndex).Items.Add(m_oInputLocatorInfos(nLocatorIndex), m_oInputLocatorInfos(nLocatorIndex).LocatorName)
                If m_oInputLocatorInfos(nLocatorIndex).LocatorName = sCurrentValue Then
                    ' Records the position of the stored name among the added items; if it was not
                    ' added, the selection stays on None.
                    nSelectedIndex = m_oInputLocComboBoxes.Item(nInputIndex).Items.Count - 1
                End If
            End If
        Next
        m_oInputLocComboBoxes.Item(nInputIndex).SelectedIndex = nSelectedIndex

        ' The direct call does nothing while m_bIgnoreEvents is True, which is the case during
        ' Init and during the refills made from cmbInputLoc_ValueChanged.
        If nSelectedIndex = 0 And Len(sCurrentValue) > 0 Then
            'ValueChangedHandler will be called (determine the eval properties),if SelectedIndex
            '0 and locator name is more than 0 else ValueChangedHandler will not be called.
            cmbInputLoc_ValueChanged(m_oInputLocComboBoxes(nInputIndex), New System.EventArgs())
        End If
    End Sub

    ''' <summary>
    ''' Matches the None entry by its display text; any other text is stored as the formatter name
    ''' and enables the Settings button.
    ''' </summary>
    Private Sub cbFormatters_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFormatters.ValueChanged
        If m_bIgnoreEvents Then Exit Sub
        If cbFormatters.Text = My.Resources.ctlSubFieldSettings_lng.None Then
            m_oSubField.FormatterName = String.Empty
            btnSettings.Enabled = False
        Else
            m_oSubField.FormatterName = cbFormatters.Text
            btnSettings.Enabled = True
        End If
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Stores the chosen input name, refills the other two comboboxes so none offers a locator
    ''' taken by another input, then pushes the selection to every evaluation control. Events stay
    ''' muted during the refill, so this handler does not run again for those comboboxes.
    ''' </summary>
    Private Sub cmbInputLoc_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbInput3.ValueChanged, cmbInput2.ValueChanged, cmbInput1.ValueChanged
        If m_bIgnoreEvents Then Exit Sub
        Dim cmbBox As UltraComboEditor = CType(sender, UltraComboEditor)
        Dim nInputIndex As Integer = m_oInputLocComboBoxes.IndexOf(cmbBox)
        Dim sItemText As String = cmbBox.Text
        If sItemText = My.Resources.ctlSubFieldSettings_lng.None Then
            Me.m_oSubField.InputLocName(nInputIndex) = String.Empty
        Else
            Me.m_oSubField.InputLocName(nInputIndex) = cmbBox.Text
        End If

        'fill the other comboboxes
        m_bIgnoreEvents = True
        For nBoxIndex As Integer = 0 To m_oInputLocComboBoxes.Count - 1
            If m_oInputLocComboBoxes.Item(nBoxIndex) IsNot cmbBox Then
                FillInputCombobox(nBoxIndex)
            End If
        Next
        m_bIgnoreEvents = False

        Dim oNewInputLocatorInfo As InputLocatorInfo = CType(cmbBox.Value, InputLocatorInfo)

        For i As Integer = 0 To PanelEvaluation.Controls.Count - 1
            ' DirectCast relies on every child of PanelEvaluation being an Evaluation control.
            DirectCast(PanelEvaluation.Controls.Item(i), Evaluation).SetInputLocatorInfo(nInputIndex, oNewInputLocatorInfo)
        Next

        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' The new step is appended last, then selected and scrolled into view.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim oEval As Evaluation = Evaluation_AddNew()
        oEval.SetSelected()
        PanelEvaluation.ScrollControlIntoView(oEval)
        RaiseEvent Modified()
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' The last remaining evaluation step cannot be deleted; a message is shown instead.
        If m_EvaluationControls.Count = 1 Then
            MessageBox.Show(My.Resources.ctlSubFieldSettings_lng.MsgCannotDelete, AppTitle, MessageBoxButtons.OK)
            Exit Sub
        End If

        Dim nSelectedEvaluationIndex As Integer = -1
        ' Iterates backwards so RemoveAt does not shift indexes not yet visited. Each selected
        ' control is confirmed, then removed from the handlers, the panel, the list and EvalSteps
        ' at the same index before being disposed.
        For i As Integer = m_EvaluationControls.Count - 1 To 0 Step -1
            If m_EvaluationControls.Item(i).IsSelected Then
                If MessageBox.Show(My.Resources.ctlSubFieldSettings_lng.MsgDelete, AppTitle, MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                    Dim oRemovedEvaluation As Evaluation = m_EvaluationControls.Item(i)
                    RemoveHandlerEvaluation(oRemovedEvaluation)
                    PanelEvaluation.Controls.Remove(oRemovedEvaluation)
                    m_EvaluationControls.RemoveAt(i)
                    m_oSubField.EvalSteps.Remove(i)
                    oRemovedEvaluation.Dispose()
                    nSelectedEvaluationIndex = i
                End If
            End If
        Next

        If nSelectedEvaluationIndex > -1 Then
            ' Restacks the remaining controls starting from AutoScrollPosition.Y, which is zero or
            ' negative when the panel is scrolled, so the tops stay correct in scrolled client
            ' coordinates.
            Dim nPosition As Integer = PanelEvaluation.AutoScrollPosition.Y
            For i As Integer = 0 To m_EvaluationControls.Count - 1
                m_EvaluationControls.Item(i).Top = nPosition
                nPosition += m_EvaluationControls.Item(i).Height + GAP
                ' Only controls at or after the removed index change position, so only their step
                ' labels are renumbered.
                If i >= nSelectedEvaluationIndex Then
                    m_EvaluationControls.Item(i).UpdateStepLabel()
                End If
            Next

            ' If the last control was removed, the selection moves to the new last one. For
            ' example, removing index 2 of 3 leaves 2 controls, so index 1 is selected.
            If m_EvaluationControls.Count = nSelectedEvaluationIndex Then
                nSelectedEvaluationIndex -= 1
            End If
            m_EvaluationControls.Item(nSelectedEvaluationIndex).SetSelected()
            PanelEvaluation.ScrollControlIntoView(m_EvaluationControls.Item(nSelectedEvaluationIndex))

            RaiseEvent Modified()
        End If
    End Sub

    ''' <summary>
    ''' If several controls report IsSelected, the last one found is moved.
    ''' </summary>
    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Dim nSelectedEvaluationIndex As Integer = -1
        For i As Integer = 0 To m_EvaluationControls.Count - 1
            If m_EvaluationControls.Item(i).IsSelected Then
                nSelectedEvaluationIndex = i
            End If
        Next

        If nSelectedEvaluationIndex > 0 Then
            ' SwitchPlaces swaps the controls visually; the list entries and EvalSteps are then
            ' swapped and moved to match, and both step labels are renumbered.
            m_EvaluationControls.Item(nSelectedEvaluationIndex).SwitchPlaces(m_EvaluationControls.Item(nSelectedEvaluationIndex - 1))

            Dim oTempEvaluationControl As Evaluation = m_EvaluationControls.Item(nSelectedEvaluationIndex - 1)
            m_EvaluationControls.Item(nSelectedEvaluationIndex - 1) = m_EvaluationControls.Item(nSelectedEvaluationIndex)
            m_EvaluationControls.Item(nSelectedEvaluationIndex) = oTempEvaluationControl

            m_oSubField.EvalSteps.Move(nSelectedEvaluationIndex, nSelectedEvaluationIndex - 1)
            m_EvaluationControls.Item(nSelectedEvaluationIndex - 1).UpdateStepLabel()
            m_EvaluationControls.Item(nSelectedEvaluationIndex).UpdateStepLabel()
            Me.Refresh()
        End If
        FixUpDownButtonState()

        ' Modified is raised even when nothing moved, such as when the first step is already
        ' selected.
        RaiseEvent Modified()
    End Sub

    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        Dim nSelectedEvaluationIndex As Integer = -1
        For i As Integer = 0 To m_EvaluationControls.Count - 1
            If m_EvaluationControls.Item(i).IsSelected Then
                nSelectedEvaluationIndex = i
            End If
        Next

        ' Moves the selected step one place down, but only when a step is selected and it is not
        ' already last; list, EvalSteps and labels are kept in step as in btnUp_Click.
        If nSelectedEvaluationIndex > -1 And nSelectedEvaluationIndex < m_EvaluationControls.Count - 1 Then
            m_EvaluationControls.Item(nSelectedEvaluationIndex).SwitchPlaces(m_EvaluationControls.Item(nSelectedEvaluationIndex + 1))

            Dim oTempEvaluationControl As Evaluation = m_EvaluationControls.Item(nSelectedEvaluationIndex + 1)
            m_EvaluationControls.Item(nSelectedEvaluationIndex + 1) = m_EvaluationControls.Item(nSelectedEvaluationIndex)
            m_EvaluationControls.Item(nSelectedEvaluationIndex) = oTempEvaluationControl
            m_oSubField.EvalSteps.Move(nSelectedEvaluationIndex, nSelectedEvaluationIndex + 1)
            m_EvaluationControls.Item(nSelectedEvaluationIndex + 1).UpdateStepLabel()
            m_EvaluationControls.Item(nSelectedEvaluationIndex).UpdateStepLabel()
            ' Focus goes to the moved control at its new index.
            m_EvaluationControls(nSelectedEvaluationIndex + 1).chkUseEval.Focus()
            Me.Refresh()
        End If
        FixUpDownButtonState()

        RaiseEvent Modified()
    End Sub

    Private Sub btnFormatting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFormatting.Click
        ' After the formatter dialog closes, RefreshFormatters lets the host reload the formatter
        ' list, for example through FillFormatterComboBox.
        modInfo.pApplicationWindow.ShowFormatterDialog()
        RaiseEvent RefreshFormatters()
    End Sub

    Private Sub btnSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSettings.Click
        ShowSettings()
    End Sub

    ''' <summary>
    ''' Raises ShowFormatter with the selected formatter's name; nothing happens when no item is
    ''' selected or None is selected.
    ''' </summary>
    Private Sub ShowSettings()
        If cbFormatters.SelectedItem Is Nothing Then
            Exit Sub
        End If

        If cbFormatters.SelectedItem.ToString = My.Resources.ctlSubFieldSettings_lng.None Then
            Exit Sub
        End If

        RaiseEvent ShowFormatter(cbFormatters.SelectedItem.ToString)
    End Sub

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        UltraToolTipManager1.SetUltraToolTip(btnAdd, modMain.GetToolTipInfo(Nothing, My.Resources.ctlSubFieldSettings_lng.ToolTip_New))
        ' Each button and the Use label gets a tooltip from the localized resources.
        UltraToolTipManager1.SetUltraToolTip(btnDelete, modMain.GetToolTipInfo(Nothing, My.Resources.ctlSubFieldSettings_lng.ToolTip_Delete))
        UltraToolTipManager1.SetUltraToolTip(btnDown, modMain.GetToolTipInfo(Nothing, My.Resources.ctlSubFieldSettings_lng.ToolTip_Down))
        UltraToolTipManager1.SetUltraToolTip(btnUp, modMain.GetToolTipInfo(Nothing, My.Resources.ctlSubFieldSettings_lng.ToolTip_Up))
        UltraToolTipManager1.SetUltraToolTip(btnSettings, modMain.GetToolTipInfo(Nothing, My.Resources.ctlSubFieldSettings_lng.ToolTip_FormatterProperties))
        UltraToolTipManager1.SetUltraToolTip(lblUse, modMain.GetToolTipInfo(Nothing, My.Resources.ctlSubFieldSettings_lng.ToolTip_Use))
    End Sub

    Private Sub PanelEvaluation_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelEvaluation.SizeChanged
        ' Resizing happens only while m_bOnInit is True, which is its starting value; after the
        ' host passes False, evaluation controls keep their width when the panel resizes.
        If m_bOnInit Then
            For i As Integer = 0 To m_EvaluationControls.Count - 1
                m_EvaluationControls.Item(i).Width = PanelEvaluation.Width - VERTICAL_SCROLL
            Next
        End If
    End Sub

End Class
