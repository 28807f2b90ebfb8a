''' <summary>
''' A user control that edits one invoice evaluation step: it shows one InputConfidence child per
''' locator of the step in a horizontal row, plus a Use checkbox, an output-confidence spin box and
''' an overwrite checkbox. Init must run first; it fills every control from the step while
''' m_bIgnoreEvents is True, so the change handlers stay silent until setup ends. After that, each
''' edit is written straight into m_oEvaluation and raises Modified, and Modified events from the
''' children are passed on the same way. Clicks or focus on the panel, the label and most child
''' controls call SetSelected, which highlights the panel and raises Selected.
''' </summary>
Public Class Evaluation
    ''' <summary>
    ''' The step being edited; the change handlers write into it directly, so there is no separate
    ''' save step.
    ''' </summary>
    Private m_oEvaluation As Galtarix.Cascade.InvoiceEvaluator.CscInvEvalEvalStep
    ''' <summary>
    ''' Starts True so that events fired by InitializeComponent and by Init's own setup are not
    ''' written back; only the end of Init clears it.
    ''' </summary>
    Private m_bIgnoreEvents As Boolean = True
    Private m_bEnabled As Boolean = True
    ''' <summary>
    ''' Holds one child per locator, in the same order as oEvaluation.Locators, so index n here
    ''' matches locator n for SetInputLocatorInfo and GetInputConfidence.
    ''' </summary>
    Private m_oInputConfidences As New List(Of InputConfidence)
    Private m_oInputLocatorInfo As InputLocatorInfo
    ''' <summary>
    ''' Captured in Init before any selection, so that SetUnselected can restore the panel's
    ''' original color.
    ''' </summary>
    Private m_BackColor As Color
    Private m_SelectedBackColor As Color = Color.CornflowerBlue
    Private m_bSelected As Boolean = False
    ''' <summary>
    ''' Prefix for the child control names, giving Input0, Input1 and so on.
    ''' </summary>
    Private Const INPUTCONTROL As String = "Input"

    ''' <summary>
    ''' Raised by SetSelected with this control as sender; a child's Selected event also routes to
    ''' SetSelected.
    ''' </summary>
    Public Shadows Event Selected(ByVal sender As Object)
    Public Event Modified()

    ''' <summary>
    ''' oInputLocatorInfos is paired by index with the step's locators, so it needs at least
    ''' Locators.Count entries.
    ''' </summary>
    Public Sub Init(oEvaluation As Galtarix.Cascade.InvoiceEvaluator.CscInvEvalEvalStep, oInputLocatorInfos As List(Of InputLocatorInfo), nLeftPosition As Integer, nHorizontalOffSet As Integer)
        m_bIgnoreEvents = True
        m_oEvaluation = oEvaluation
        m_BackColor = PanelEvaluation.BackColor

        Dim nLeft As Integer = nLeftPosition

        ' OutputConf is a fraction shown as a percent: 0.85 becomes 85.
        nudOutConf.Value = CInt(m_oEvaluation.OutputConf * 100)
        chkUseOutConf.Checked = m_oEvaluation.OverwriteOutputConf

        ' Children are placed at nLeftPosition + n * nHorizontalOffSet; with 10 and 60 the lefts
        ' are 10, 70 and 130.
        For nNo As Integer = 0 To oEvaluation.Locators.Count - 1
            Dim oInput As New InputConfidence
            oInput.Name = INPUTCONTROL & nNo.ToString
            oInput.Init(oEvaluation.Locators.ItemByIndex(nNo), oInputLocatorInfos.Item(nNo))
            PanelEvaluation.Controls.Add(oInput)
            m_oInputConfidences.Add(oInput)
            AddHandlerInternal(oInput)
            oInput.ShowEqual()

            oInput.Top = 4
            oInput.Left = nLeft
            nLeft += nHorizontalOffSet
        Next

        ' UpdateControls sets what is enabled from the locator names, and Input_ConditionChanged
        ' then replaces the ShowEqual placeholder symbols set in the loop.
        UpdateControls()
        Input_ConditionChanged()

        ' This is set before the handlers are re-enabled. The designer default is checked, so a
        ' stored Use of False fires CheckStateChanged, which is ignored here and does not raise
        ' Modified.
        chkUseEval.Checked = m_oEvaluation.Use
        m_bIgnoreEvents = False

    End Sub

    ''' <summary>
    ''' Swaps Top and TabIndex with another step control to reorder them on screen; the step labels
    ''' are left alone and are changed by UpdateStepLabel.
    ''' </summary>
    Public Sub SwitchPlaces(oEvaluation As Evaluation)
        'Switch places
        Dim nPos As Integer = oEvaluation.Top
        oEvaluation.Top = Me.Top
        Me.Top = nPos
        Dim nIndex As Integer = Me.TabIndex
        Me.TabIndex = oEvaluation.TabIndex
        oEvaluation.TabIndex = nIndex
    End Sub

    ''' <summary>
    ''' Loops only over direct children and recolors the confidence bar; the value is kept in
    ''' m_bEnabled rather than in the base Enabled.
    ''' </summary>
    Public Shadows Property Enabled() As Boolean
        Get
            Return m_bEnabled
        End Get
        Set(ByVal bEnable As Boolean)
            m_bEnabled = bEnable
            For Each oControl As Control In Me.Controls
                oControl.Enabled = bEnable
            Next
            EnableConfidenceBar(bEnable)
        End Set

    End Property

    ''' <summary>
    ''' Replaces one child's locator info and rechecks whether any locator is named; an index
    ''' outside the list throws.
    ''' </summary>
    Public Sub SetInputLocatorInfo(nIndex As Integer, oInputLocator As InputLocatorInfo)
        m_oInputConfidences.Item(nIndex).SetInputLocatorInfo(oInputLocator)
        m_oInputConfidences.Item(nIndex).RefreshSettings()
        UpdateControls()
    End Sub


    ''' <summary>
    ''' Use, OutputConfidence and OverwriteOutputConf read the controls, not the step;
    ''' OutputConfidence is a percent, not a fraction.
    ''' </summary>
    Public ReadOnly Property Use As Boolean
        Get
            Return chkUseEval.Checked
        End Get
    End Property

    Public ReadOnly Property OutputConfidence As Integer
        Get
            Return CInt(nudOutConf.Value)
        End Get
    End Property

    Public ReadOnly Property OverwriteOutputConf As Boolean
        Get
            Return chkUseOutConf.Checked
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when Index is at or beyond the count; a negative index throws from the List.
    ''' </summary>
    Public Function GetInputConfidence(Index As Integer) As InputConfidence
        If Index < m_oInputConfidences.Count Then
            Return m_oInputConfidences.Item(Index)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Raises Selected on every call, even when the control is already selected.
    ''' </summary>
    Public Sub SetSelected()
        PanelEvaluation.BackColor = m_SelectedBackColor
        m_bSelected = True
        RaiseEvent Selected(Me)
    End Sub

    ''' <summary>
    ''' Restores the color without raising any event.
    ''' </summary>
    Public Sub SetUnselected()
        PanelEvaluation.BackColor = m_BackColor
        m_bSelected = False
    End Sub

    Public ReadOnly Property IsSelected() As Boolean
        Get
            Return m_bSelected
        End Get
    End Property

    ''' <summary>
    ''' Index is zero-based, while the label is one-based: Index 0 shows "1".
    ''' </summary>
    Public Sub UpdateStepLabel()
        lblStep.Text = (m_oEvaluation.Index + 1).ToString
    End Sub

#Region " Private "
    ''' <summary>
    ''' Routing a child's Selected to SetSelected makes a click on any input select the whole step.
    ''' </summary>
    Private Sub AddHandlerInternal(oInput As InputConfidence)
        AddHandler oInput.ConditionChanged, AddressOf Input_ConditionChanged
        AddHandler oInput.Modified, AddressOf RaiseModified
        AddHandler oInput.Selected, AddressOf SetSelected
        AddHandler oInput.MouseEnter, AddressOf InputMouseEnter
    End Sub
    Private Sub RemoveHandlerInternal(oInput As InputConfidence)
        RemoveHandler oInput.ConditionChanged, AddressOf Input_ConditionChanged
        RemoveHandler oInput.Modified, AddressOf RaiseModified
        RemoveHandler oInput.Selected, AddressOf SetSelected
        RemoveHandler oInput.MouseEnter, AddressOf InputMouseEnter
    End Sub

    ''' <summary>
    ''' The tooltip is set on each mouse enter, so it always shows the step's current ToolTip text.
    ''' </summary>
    Private Sub InputMouseEnter(sender As Object, e As System.EventArgs)
        Dim oInput As InputConfidence = CType(sender, InputConfidence)
        Me.UltraToolTipManager1.SetUltraToolTip(oInput, GetToolTipInfo(Nothing, m_oEvaluation.ToolTip))
    End Sub

    ''' <summary>
    ''' Reports through the ByRef argument whether exactly one input condition is checked.
    ''' </summary>
    Private Sub Checked(ByRef bTheOnlyOne As Boolean)
        bTheOnlyOne = False
        Dim nNumberOfChecks As Integer = 0

        For nNo As Integer = 0 To m_oInputConfidences.Count - 1
            If m_oInputConfidences.Item(nNo).chkUseCondition.Checked = True Then
                nNumberOfChecks += 1
            End If
        Next
        bTheOnlyOne = (nNumberOfChecks = 1)
    End Sub

    Private Sub RaiseModified()
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Len returns 0 for Nothing, so a missing locator name counts as empty; with no named locator
    ''' the Use and overwrite boxes are disabled.
    ''' </summary>
    Private Sub UpdateControls()
        Dim bAnyLocator As Boolean = False

        For nNo As Integer = 0 To m_oInputConfidences.Count - 1
            If Len(m_oInputConfidences.Item(nNo).GetInputLocatorInfo.LocatorName) > 0 Then
                bAnyLocator = True
                Exit For
            End If
        Next

        chkUseEval.Enabled = bAnyLocator
        chkUseOutConf.Enabled = bAnyLocator
        UpdateStepLabel()
    End Sub

    Private Sub EnableConfidenceBar(bEnable As Boolean)
        If bEnable Then
            Me.picOutputConfidence.BackColor = Color.DarkOrange
            Me.picOutputConfidenceBackground.BackColor = Color.SteelBlue
        Else
            Me.picOutputConfidence.BackColor = Drawing.Color.LightGray
            Me.picOutputConfidenceBackground.BackColor = Drawing.Color.Gray
        End If

    End Sub

    ''' <summary>
    ''' The three value handlers share one pattern: skip during Init, write into the step, then
    ''' raise Modified.
    ''' </summary>
    Private Sub chkUseEval_CheckStateChanged(sender As Object, e As System.EventArgs) Handles chkUseEval.CheckStateChanged
        If m_bIgnoreEvents Then Exit Sub
        m_oEvaluation.Use = chkUseEval.Checked
        RaiseEvent Modified()
    End Sub


    Private Sub chkUseOutConf_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkUseOutConf.CheckedChanged
        If m_bIgnoreEvents Then Exit Sub
        m_oEvaluation.OverwriteOutputConf = chkUseOutConf.Checked
        RaiseEvent Modified()
    End Sub

    Private Sub nudOutConf_ValueChanged(sender As Object, e As System.EventArgs) Handles nudOutConf.ValueChanged
        If m_bIgnoreEvents Then Exit Sub
        ' The percent goes back to a fraction: 85 becomes 0.85.
        m_oEvaluation.OutputConf = CDbl(nudOutConf.Value) / 100
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' With exactly one input checked it shows a check mark, with two or more each checked input
    ''' shows an equal sign, and every unchecked input shows not-used; for example, two checked out
    ''' of three gives two ShowEqual and one ShowNotUsed.
    ''' </summary>
    Private Sub Input_ConditionChanged()
        Dim nNumberOfChecks As Integer = 0
        For nNo As Integer = 0 To m_oInputConfidences.Count - 1
            If m_oInputConfidences.Item(nNo).chkUseCondition.Checked = True Then
                nNumberOfChecks += 1
            End If
        Next
        Dim bTheOnlyOne As Boolean = (nNumberOfChecks = 1)

        For nNo As Integer = 0 To m_oInputConfidences.Count - 1
            If m_oInputConfidences.Item(nNo).chkUseCondition.Checked = True Then
                If bTheOnlyOne Then
                    m_oInputConfidences.Item(nNo).ShowCheck()
                Else
                    m_oInputConfidences.Item(nNo).ShowEqual()
                End If
            Else
                m_oInputConfidences.Item(nNo).ShowNotUsed()
            End If
        Next
    End Sub

#End Region

    Private Sub PanelEvaluation_MouseEnter(sender As Object, e As System.EventArgs) Handles PanelEvaluation.MouseEnter
        Me.UltraToolTipManager1.SetUltraToolTip(PanelEvaluation, GetToolTipInfo(Nothing, m_oEvaluation.ToolTip))
    End Sub

    ''' <summary>
    ''' Tooltips on the fixed controls are set once here; tooltips that depend on the step are set
    ''' on mouse enter, because m_oEvaluation is only assigned in Init.
    ''' </summary>
    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        UltraToolTipManager1.SetUltraToolTip(Me.chkUseEval, GetToolTipInfo(Nothing, My.Resources.ctlEvalSet_lng.ToolTip_UseEvaluation))
        UltraToolTipManager1.SetUltraToolTip(Me.chkUseOutConf, GetToolTipInfo(Nothing, My.Resources.ctlEvalSet_lng.ToolTip_UseOutputConfidence))
        UltraToolTipManager1.SetUltraToolTip(Me.nudOutConf, GetToolTipInfo(Nothing, My.Resources.ctlEvalSet_lng.ToolTip_OutputConfidence))

    End Sub
    ''' <summary>
    ''' This handler and the click and focus handlers below all funnel into SetSelected.
    ''' </summary>
    Private Sub PanelEvaluation_Click(sender As Object, e As System.EventArgs) Handles PanelEvaluation.Click
        SetSelected()
    End Sub
    Private Sub chkUseEval_GotFocus(sender As Object, e As System.EventArgs) Handles chkUseEval.GotFocus
        SetSelected()
    End Sub
    Private Sub chkUseOutConf_GotFocus(sender As Object, e As System.EventArgs) Handles chkUseOutConf.GotFocus
        SetSelected()
    End Sub
    Private Sub picOutputConfidence_GotFocus(sender As Object, e As System.EventArgs) Handles picOutputConfidence.GotFocus
        SetSelected()
    End Sub
    Private Sub picOutputConfidenceBackground_GotFocus(sender As Object, e As System.EventArgs) Handles picOutputConfidenceBackground.GotFocus
        SetSelected()
    End Sub
    Private Sub nudOutConf_GotFocus(sender As Object, e As System.EventArgs) Handles nudOutConf.GotFocus
        SetSelected()
    End Sub
    Private Sub lblStep_Click(sender As Object, e As System.EventArgs) Handles lblStep.Click
        SetSelected()
    End Sub
End Class
