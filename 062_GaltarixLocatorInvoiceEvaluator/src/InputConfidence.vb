' A user control that edits one condition object in place: a percentage threshold, a use-condition
' flag and a bit mask of extraction algorithms, where bit 4 is generic, 2 is specific and 1 is
' rules-based. Init, or later RefreshSettings, copies the condition into the controls while
' _ignoreEvents is set, so the change handlers do not write the values back. After that, the
' handlers copy each user edit straight into the condition and raise Modified, and
' ConditionChanged for the use-condition box. The locator info decides which algorithm boxes are
' visible and enabled, and it clears mask bits for algorithms it does not support. Focus on any
' child raises Selected.
Imports Galtarix.Cascade.InvoiceEvaluator

Public Class InputConfidence

#Region "Fields"

    ''' <summary>
    ''' While True, the change handlers skip writing to _condition and raising events. It starts
    ''' True because _condition is Nothing until Init runs.
    ''' </summary>
    Private _ignoreEvents As Boolean = True
    ''' <summary>
    ''' Edited directly, with no copy kept. InputThreshold holds a fraction, while the spinner shows
    ''' that fraction times 100.
    ''' </summary>
    Private _condition As CscInvEvalEvalLoc
    Private _inputLocatorInfo As InputLocatorInfo

#End Region

#Region "Events"

    Public Event ConditionChanged()

    Public Event Modified()

    Public Event Selected()

#End Region

#Region "Public methods"

    Public Sub RefreshSettings()
        _ignoreEvents = True
        ' Reloads every control from the condition under the event guard. For example,
        ' ExtractionAlg 5 (4 Or 1) checks generic and rules-based and leaves specific unchecked.
        SetGeneric((_condition.ExtractionAlg And 4) = 4)
        SetSpecific((_condition.ExtractionAlg And 2) = 2)
        SetRulesBased((_condition.ExtractionAlg And 1) = 1)
        ' A stored threshold of 0.75 is shown as 75.
        Me.Threshold = _condition.InputThreshold * 100
        Me.UseCondition = _condition.Check
        _ignoreEvents = False
    End Sub

    Public Sub SetGeneric(ByVal bFlag As Boolean)
        chkGeneric.Checked = bFlag
    End Sub

    Public Sub SetSpecific(ByVal bFlag As Boolean)
        chkSpecific.Checked = bFlag
    End Sub

    Public Sub SetRulesBased(ByVal bFlag As Boolean)
        chkRulesBased.Checked = bFlag
    End Sub

    ''' <summary>
    ''' UpdateCondition reads _condition, so Init must have run first. The unsupported bits are
    ''' stripped from the mask, but the checkboxes are not updated here; RefreshSettings shows the
    ''' cleaned mask.
    ''' </summary>
    Public Sub SetInputLocatorInfo(ByVal oLocInfo As InputLocatorInfo)
        _inputLocatorInfo = oLocInfo
        UpdateCondition(oLocInfo)
        EnableControls()
    End Sub

    Public Function GetInputLocatorInfo() As InputLocatorInfo
        Return _inputLocatorInfo
    End Function

    ''' <summary>
    ''' Setting this while _ignoreEvents is False fires nudThreshold_ValueChanged, which writes
    ''' value / 100 back into the condition.
    ''' </summary>
    Public Property Threshold As Integer
        Get
            Return nudThreshold.Value
        End Get
        Set(ByVal value As Integer)
            nudThreshold.Value = value
        End Set
    End Property

    Public Property UseCondition As Boolean
        Get
            Return chkUseCondition.Checked
        End Get
        Set(ByVal value As Boolean)
            chkUseCondition.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' ShowCheck, ShowEqual and ShowNotUsed only swap the image (list entries 1, 2 and 3) and the
    ''' tooltip on the use-condition box. They leave its Checked state and the condition untouched.
    ''' </summary>
    Public Sub ShowCheck()
        chkUseCondition.Appearance.Image = iglStates.Images.Item(1)
        UltraToolTipManager1.SetUltraToolTip(chkUseCondition, GetToolTipInfo(Nothing, My.Resources.ctlInputConfidence_lng.ToolTip_UseConditionCheck))
        EnableControls()
    End Sub

    Public Sub ShowEqual()
        chkUseCondition.Appearance.Image = iglStates.Images.Item(2)
        UltraToolTipManager1.SetUltraToolTip(chkUseCondition, GetToolTipInfo(Nothing, My.Resources.ctlInputConfidence_lng.ToolTip_UseConditionEqual))
        EnableControls()
    End Sub
    
    Public Sub ShowNotUsed()
        chkUseCondition.Appearance.Image = iglStates.Images.Item(3)
        UltraToolTipManager1.SetUltraToolTip(chkUseCondition, GetToolTipInfo(Nothing, My.Resources.ctlInputConfidence_lng.ToolTip_UseConditionEmpty))
        EnableControls()
    End Sub

    ''' <summary>
    ''' Returns the same value as the UseCondition getter.
    ''' </summary>
    Public ReadOnly Property IsChecked() As Boolean
        Get
            Return chkUseCondition.Checked
        End Get
    End Property

    Public Sub Init(ByVal oCondition As CscInvEvalEvalLoc, ByVal oInputLocatorInfo As InputLocatorInfo)
        _inputLocatorInfo = oInputLocatorInfo
        _condition = oCondition
        _ignoreEvents = True
        ' Threshold and UseCondition are set under the guard, so the condition is not rewritten
        ' with the values it just supplied.
        Me.Threshold = oCondition.InputThreshold * 100
        Me.UseCondition = oCondition.Check
        EnableControls()
        ' The mask is cleaned before the checkboxes are set, so the boxes show only supported
        ' algorithms. For example, ExtractionAlg 7 with specific unsupported becomes 5, and
        ' chkSpecific is left unchecked.
        UpdateCondition(oInputLocatorInfo)
        SetGeneric((_condition.ExtractionAlg And 4) = 4)
        SetSpecific((_condition.ExtractionAlg And 2) = 2)
        SetRulesBased((_condition.ExtractionAlg And 1) = 1)
        _ignoreEvents = False
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Clears one bit per unsupported algorithm: 7 And Not 4 gives 3. If the locator supports none
    ''' of the three, the mask ends at 0.
    ''' </summary>
    Private Sub UpdateCondition(ByVal oInputLocatorInfo As InputLocatorInfo)
        ' when locator types change, fix the condition if necessary
        If oInputLocatorInfo.SupportGeneric = False Then
            _condition.ExtractionAlg = _condition.ExtractionAlg And Not 4
        End If
        If oInputLocatorInfo.SupportSpecific = False Then
            _condition.ExtractionAlg = _condition.ExtractionAlg And Not 2
        End If
        If oInputLocatorInfo.SupportRulesBased = False Then
            _condition.ExtractionAlg = _condition.ExtractionAlg And Not 1
        End If
    End Sub

    Private Sub nudThreshold_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudThreshold.ValueChanged
        If _ignoreEvents = True Then
            Exit Sub
        End If
        ' Stores the percentage back as a fraction, so 80 becomes 0.8.
        _condition.InputThreshold = CDbl(nudThreshold.Value) / 100
    End Sub

    ' enable / disable controls according to checked state (UseCondition)
    Private Sub EnableControls()
        ' Len of an empty or Nothing name is 0, which disables the whole control and the
        ' use-condition box.
        Me.Enabled = Len(_inputLocatorInfo.LocatorName) > 0
        chkUseCondition.Enabled = Len(_inputLocatorInfo.LocatorName) > 0
        ' The threshold and the algorithm boxes take part only when the use-condition box is both
        ' enabled and checked. Each algorithm box also needs its support flag.
        Dim bEnableThreshold As Boolean = chkUseCondition.Enabled And chkUseCondition.Checked
        ' The algorithm boxes are shown only for trainable locators, whatever their enabled state.
        chkGeneric.Visible = _inputLocatorInfo.IsTrainable
        chkGeneric.Enabled = _inputLocatorInfo.SupportGeneric And bEnableThreshold
        chkRulesBased.Visible = _inputLocatorInfo.IsTrainable
        chkRulesBased.Enabled = _inputLocatorInfo.SupportRulesBased And bEnableThreshold
        chkSpecific.Visible = _inputLocatorInfo.IsTrainable
        chkSpecific.Enabled = _inputLocatorInfo.SupportSpecific And bEnableThreshold
        nudThreshold.Enabled = bEnableThreshold
        If bEnableThreshold = True Then
            picThreshold.BackColor = Color.DarkOrange
            picThresholdBackground.BackColor = Color.SteelBlue
        Else
            picThreshold.BackColor = Color.LightGray
            picThresholdBackground.BackColor = Color.Gray
        End If
    End Sub

#End Region

#Region "Events handles"

    Private Sub chkUseCondition_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseCondition.CheckedChanged
        If _ignoreEvents = True Then
            Exit Sub
        End If
        ' ConditionChanged is raised after the flag is stored and before the controls are
        ' re-enabled; Modified comes last.
        _condition.Check = chkUseCondition.Checked
        RaiseEvent ConditionChanged()
        EnableControls()
        RaiseEvent Modified()
    End Sub

    Private Sub chkGeneric_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkGeneric.CheckedChanged
        ' Tooltips follow the checked state even while events are ignored, so Init and
        ' RefreshSettings also keep them current.
        If chkGeneric.Checked = True Then
            UltraToolTipManager1.SetUltraToolTip(chkGeneric, GetToolTipInfo(Nothing, My.Resources.ctlInputConfidence_lng.ToolTip_Generic_Activated))
        Else
            UltraToolTipManager1.SetUltraToolTip(chkGeneric, GetToolTipInfo(Nothing, My.Resources.ctlInputConfidence_lng.ToolTip_Generic_Deactivated))
        End If
        If _ignoreEvents = False Then
            If chkGeneric.Checked = True Then
                ' Or 4 sets the generic bit; for example, mask 1 becomes 5.
                _condition.ExtractionAlg = _condition.ExtractionAlg Or 4
            Else
                ' Unchecking the last checked algorithm is undone. Setting Checked re-enters this
                ' handler, and the guard makes that nested call skip the mask. Bit 4 was never
                ' cleared, so the mask stays as it was, but Modified is still raised.
                If chkRulesBased.Checked = False AndAlso chkSpecific.Checked = False Then
                    ' make sure that at least one algorithm is selected
                    _ignoreEvents = True
                    chkGeneric.Checked = True
                    UltraToolTipManager1.SetUltraToolTip(chkGeneric, GetToolTipInfo(Nothing, My.Resources.ctlInputConfidence_lng.ToolTip_Generic_Activated))
                    _ignoreEvents = False
                Else
                    ' 2147483643 has every bit of a non-negative Int32 set except 4, so mask 6
                    ' becomes 2.
                    _condition.ExtractionAlg = _condition.ExtractionAlg And 2147483643
                End If
            End If
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub chkSpecific_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSpecific.CheckedChanged
        If chkSpecific.Checked = True Then
            UltraToolTipManager1.SetUltraToolTip(chkSpecific, GetToolTipInfo(Nothing, My.Resources.ctlInputConfidence_lng.ToolTip_Specific_Activated))
        Else
            UltraToolTipManager1.SetUltraToolTip(chkSpecific, GetToolTipInfo(Nothing, My.Resources.ctlInputConfidence_lng.ToolTip_Specific_Deactivated))
        End If
        If _ignoreEvents = False Then
            If chkSpecific.Checked = True Then
                _condition.ExtractionAlg = _condition.ExtractionAlg Or 2
            Else
                ' Same at-least-one rule as for generic. Here the tooltip is set before the box is
                ' re-checked.
                If chkRulesBased.Checked = False AndAlso chkGeneric.Checked = False Then
                    ' make sure that at least one algorithm is selected
                    _ignoreEvents = True
                    UltraToolTipManager1.SetUltraToolTip(chkSpecific, GetToolTipInfo(Nothing, My.Resources.ctlInputConfidence_lng.ToolTip_Specific_Activated))
                    chkSpecific.Checked = True
                    _ignoreEvents = False
                Else
                    ' 2147483645 keeps every non-negative bit except 2; mask 7 becomes 5.
                    _condition.ExtractionAlg = _condition.ExtractionAlg And 2147483645
                End If
            End If
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub chkRulesBased_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRulesBased.CheckedChanged
        If chkRulesBased.Checked = True Then
            UltraToolTipManager1.SetUltraToolTip(chkRulesBased, GetToolTipInfo(Nothing, My.Resources.ctlInputConfidence_lng.ToolTip_RulesBased_Activated))
        Else
            UltraToolTipManager1.SetUltraToolTip(chkRulesBased, GetToolTipInfo(Nothing, My.Resources.ctlInputConfidence_lng.ToolTip_RulesBased_Deactivated))
        End If
        If _ignoreEvents = False Then
            If chkRulesBased.Checked = True Then
                _condition.ExtractionAlg = _condition.ExtractionAlg Or 1
            Else
                ' Re-checks rules-based when it would otherwise be the last algorithm cleared.
                If chkGeneric.Checked = False AndAlso chkSpecific.Checked = False Then
                    ' make sure that at least one algorithm is selected
                    _ignoreEvents = True
                    UltraToolTipManager1.SetUltraToolTip(chkRulesBased, GetToolTipInfo(Nothing, My.Resources.ctlInputConfidence_lng.ToolTip_RulesBased_Activated))
                    chkRulesBased.Checked = True
                    _ignoreEvents = False
                Else
                    ' 2147483646 keeps every non-negative bit except 1; mask 5 becomes 4.
                    _condition.ExtractionAlg = _condition.ExtractionAlg And 2147483646
                End If
            End If
            RaiseEvent Modified()
        End If
    End Sub

#End Region

#Region "Constructor/Destructor"

    Public Sub New()
        InitializeComponent()
        ' All three algorithm boxes start with their activated tooltips. Later CheckedChanged
        ' calls switch each one to match its state.
        UltraToolTipManager1.SetUltraToolTip(chkGeneric, GetToolTipInfo(Nothing, My.Resources.ctlInputConfidence_lng.ToolTip_Generic_Activated))
        UltraToolTipManager1.SetUltraToolTip(chkSpecific, GetToolTipInfo(Nothing, My.Resources.ctlInputConfidence_lng.ToolTip_Specific_Activated))
        UltraToolTipManager1.SetUltraToolTip(chkRulesBased, GetToolTipInfo(Nothing, My.Resources.ctlInputConfidence_lng.ToolTip_RulesBased_Activated))
        UltraToolTipManager1.SetUltraToolTip(nudThreshold, GetToolTipInfo(Nothing, My.Resources.ctlInputConfidence_lng.ToolTip_InputThreshold))
    End Sub

#End Region

    ''' <summary>
    ''' Every focusable child raises the same Selected event, so focus anywhere in the control
    ''' reaches listeners as one notification.
    ''' </summary>
    Private Sub chkGeneric_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkGeneric.GotFocus
        RaiseEvent Selected()
    End Sub

    Private Sub chkRulesBased_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRulesBased.GotFocus
        RaiseEvent Selected()
    End Sub

    Private Sub chkSpecific_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSpecific.GotFocus
        RaiseEvent Selected()
    End Sub

    Private Sub chkUseCondition_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUseCondition.GotFocus
        RaiseEvent Selected()
    End Sub

    Private Sub nudThreshold_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudThreshold.GotFocus
        RaiseEvent Selected()
    End Sub

    Private Sub picThreshold_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles picThreshold.GotFocus
        RaiseEvent Selected()
    End Sub

    Private Sub picThresholdBackground_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles picThresholdBackground.GotFocus
        RaiseEvent Selected()
    End Sub

End Class
