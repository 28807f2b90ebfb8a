' A WinForms tab page for editing the general settings of a format locator. It covers whether the
' locator reads its input from another document-level locator, whether OCR substitution is used,
' and four numeric limits of the format definitions. Init copies values from the CscLocatorDef and
' its CscFormatLocator into the controls while _onInit is set, so the change handlers do not write
' them back. After that, each handler writes its control's value into those shared objects and
' raises Modified. EnableTabFormatDefs and InputLocatorChanged tell the host when the other tab's
' availability or the chosen input locator changes. Init must run before any handler fires, since
' the handlers dereference both fields.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.FormatLoc
Imports Galtarix.Shared.modTooltip
Imports System.Windows.Forms

Public Class TabGeneral

    ''' <summary>
    ''' Definition being edited; its SourceLocator holds the name of the input locator, or an empty
    ''' string when none is used.
    ''' </summary>
    Private _locatorDef As CscLocatorDef
    ''' <summary>
    ''' The definition's locator method, cast once in Init; the OCR and numeric handlers write into
    ''' it directly.
    ''' </summary>
    Private _formatLocator As CscFormatLocator
    ''' <summary>
    ''' True only while Init runs, so that assigning Checked or Value there, which fires the change
    ''' handlers, neither writes back to the model nor raises Modified.
    ''' </summary>
    Private _onInit As Boolean

    ''' <summary>
    ''' The s parameter lists candidate locator names. Each name is looked up in oClass.Locators,
    ''' and only document-field locators are offered in the combo.
    ''' </summary>
    Public Sub Init(oClass As CscClass, s As List(Of String), oLocDef As CscLocatorDef)

        Dim i As Integer
        Dim locatorEnabled As Boolean

        _onInit = True

        ' Get method definition - intentionally declared as class member
        _locatorDef = oLocDef
        ' CType throws InvalidCastException if the definition's method is not a CscFormatLocator.
        _formatLocator = CType(_locatorDef.LocatorMethod, CscFormatLocator)

        ' Stays True unless the stored SourceLocator is found among the offered names.
        Dim NoneExists As Boolean = True

        Dim enableRegularSettings As Boolean

        ' Clearing first lets Init be called again without piling up duplicate items.
        cmbLocators.Text = String.Empty
        cmbLocators.Items.Clear()
        chkUseOtherLocator.Checked = False

        If s IsNot Nothing Then
            For i = 0 To s.Count - 1
                If oClass.Locators.ItemByName(s.Item(i)).FieldType = CscExtractionFieldType.eDocumentField Then
                    cmbLocators.Items.Add(s.Item(i))
                    If s.Item(i) = oLocDef.SourceLocator Then
                        NoneExists = False
                        chkUseOtherLocator.Checked = True
                        ' The matching name was just appended, so its index is Count - 1.
                        cmbLocators.SelectedIndex = cmbLocators.Items.Count - 1
                    End If
                End If
            Next
        End If

        ' Example with s = {A, B}, both document fields. If SourceLocator is "B", item 1 is
        ' selected and the box is checked. If it is empty, item 0 is preselected and the box stays
        ' unchecked. If no names qualify, the box is disabled.
        If cmbLocators.Items.Count > 0 Then
            If NoneExists Then
                cmbLocators.SelectedIndex = 0
            End If
            chkUseOtherLocator.Enabled = True
        Else
            chkUseOtherLocator.Enabled = False
        End If

        ' The combo's enabled state follows the stored name, not whether that name was found in
        ' the list.
        locatorEnabled = Not oLocDef.SourceLocator.Length = 0
        cmbLocators.Enabled = locatorEnabled

        ' The format definitions tab is enabled exactly when no input locator is set.
        RaiseEvent EnableTabFormatDefs(Not locatorEnabled)

        chkUseOcrSubstitution.Checked = _formatLocator.UseOCRErrors
        ' Assigning a Value outside the NumericUpDown's Minimum..Maximum throws
        ' ArgumentOutOfRangeException, so stored values must fit the designer ranges.
        nudAlternativeLength.Value = CDec(_formatLocator.FormatDefinitions.MaxAlternativeLength)
        nudCompareDistance.Value = CDec(_formatLocator.FormatDefinitions.MaxCompareDistance * 100.0)
        nudGapBetweenWords.Value = CDec(_formatLocator.FormatDefinitions.MaxGapBetweenWords)
        nudWordCount.Value = _formatLocator.FormatDefinitions.MaxWordCount

        ' When another locator supplies the input, both settings groups are disabled.
        enableRegularSettings = Not locatorEnabled
        grbRegularSettings.Enabled = enableRegularSettings
        grbNonRegularSettings.Enabled = enableRegularSettings

        ' (toolTips)***************************************************
        InitToolTips()
        ' (toolTips)***************************************************

        _onInit = False
    End Sub

    ''' <summary>
    ''' Each numeric control gets the same tip as its label, and so do its child controls, so the
    ''' tip also shows while the pointer is over the inner parts of the NumericUpDown.
    ''' </summary>
    Private Sub InitToolTips()
        SetTooltip(UltraToolTipManager1, Me.chkUseOtherLocator, Me.chkUseOtherLocator.Text, My.Resources.dlgLocFormat_lng.TTT_UseOtherLocator, Infragistics.Win.ToolTipImage.Info)
        ' The combo reuses the checkbox text as its tooltip title.
        SetTooltip(UltraToolTipManager1, Me.cmbLocators, Me.chkUseOtherLocator.Text, My.Resources.dlgLocFormat_lng.TTT_ComboOtherLocator, Infragistics.Win.ToolTipImage.Info)
        SetTooltip(UltraToolTipManager1, Me.chkUseOcrSubstitution, Me.chkUseOcrSubstitution.Text, My.Resources.dlgLocFormat_lng.TTT_UseOcrSubstitution, Infragistics.Win.ToolTipImage.Info)
        SetTooltip(UltraToolTipManager1, Me.btnOcrSubstitution, Me.btnOcrSubstitution.Text, My.Resources.dlgLocFormat_lng.TTT_ButtonOcrSubstitution, Infragistics.Win.ToolTipImage.Info)
        SetTooltip(UltraToolTipManager1, Me.lblMaxAlternativeLength, Me.lblMaxAlternativeLength.Text, My.Resources.dlgLocFormat_lng.TTT_MaxAlternativeLength, Infragistics.Win.ToolTipImage.Info)
        For Each ctlChild As Control In Me.nudAlternativeLength.Controls
            SetTooltip(UltraToolTipManager1, ctlChild, Me.lblMaxAlternativeLength.Text, My.Resources.dlgLocFormat_lng.TTT_MaxAlternativeLength, Infragistics.Win.ToolTipImage.Info)
        Next
        SetTooltip(UltraToolTipManager1, Me.nudAlternativeLength, Me.lblMaxAlternativeLength.Text, My.Resources.dlgLocFormat_lng.TTT_MaxAlternativeLength, Infragistics.Win.ToolTipImage.Info)
        SetTooltip(UltraToolTipManager1, Me.lblMaxCompareDistance, Me.lblMaxCompareDistance.Text, My.Resources.dlgLocFormat_lng.TTT_MaxCompareDistance, Infragistics.Win.ToolTipImage.Info)
        For Each ctlChild As Control In Me.nudCompareDistance.Controls
            SetTooltip(UltraToolTipManager1, ctlChild, Me.lblMaxCompareDistance.Text, My.Resources.dlgLocFormat_lng.TTT_MaxCompareDistance, Infragistics.Win.ToolTipImage.Info)
        Next
        SetTooltip(UltraToolTipManager1, Me.nudCompareDistance, Me.lblMaxCompareDistance.Text, My.Resources.dlgLocFormat_lng.TTT_MaxCompareDistance, Infragistics.Win.ToolTipImage.Info)
        SetTooltip(UltraToolTipManager1, Me.lblMaxGapBetweenWords, Me.lblMaxGapBetweenWords.Text, My.Resources.dlgLocFormat_lng.TTT_MaxGapBetweenWords, Infragistics.Win.ToolTipImage.Info)
        For Each ctlChild As Control In Me.nudGapBetweenWords.Controls
            SetTooltip(UltraToolTipManager1, ctlChild, Me.lblMaxGapBetweenWords.Text, My.Resources.dlgLocFormat_lng.TTT_MaxGapBetweenWords, Infragistics.Win.ToolTipImage.Info)
        Next
        SetTooltip(UltraToolTipManager1, Me.nudGapBetweenWords, Me.lblMaxGapBetweenWords.Text, My.Resources.dlgLocFormat_lng.TTT_MaxGapBetweenWords, Infragistics.Win.ToolTipImage.Info)
        SetTooltip(UltraToolTipManager1, Me.lblMaxWordCount, Me.lblMaxWordCount.Text, My.Resources.dlgLocFormat_lng.TTT_MaxWordCount, Infragistics.Win.ToolTipImage.Info)
        For Each ctlChild As Control In Me.nudWordCount.Controls
            SetTooltip(UltraToolTipManager1, ctlChild, Me.lblMaxWordCount.Text, My.Resources.dlgLocFormat_lng.TTT_MaxWordCount, Infragistics.Win.ToolTipImage.Info)
        Next
        SetTooltip(UltraToolTipManager1, Me.nudWordCount, Me.lblMaxWordCount.Text, My.Resources.dlgLocFormat_lng.TTT_MaxWordCount, Infragistics.Win.ToolTipImage.Info)
    End Sub

    Public Event EnableTabFormatDefs(flagEnable As Boolean)

    Public Event InputLocatorChanged()
    Public Event Modified()

    Private Sub chkUseOtherLocator_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseOtherLocator.CheckedChanged


        If _onInit Then Exit Sub

        If chkUseOtherLocator.Checked Then
            cmbLocators.Enabled = True
            ' Takes whatever the combo shows, which Init preselects to the matching or first item.
            _locatorDef.SourceLocator = cmbLocators.Text
        Else
            _locatorDef.SourceLocator = String.Empty
            cmbLocators.Enabled = False
        End If

        ' Hands the same format locator back to the definition after SourceLocator has changed.
        _locatorDef.AssignLocatorMethod(_formatLocator)

        RaiseEvent Modified()
        ' Keeps the other tab and both groups in step with the checkbox, as Init does on load.
        RaiseEvent EnableTabFormatDefs(Not chkUseOtherLocator.Checked)

        grbRegularSettings.Enabled = Not chkUseOtherLocator.Checked
        grbNonRegularSettings.Enabled = Not chkUseOtherLocator.Checked

    End Sub


    ''' <summary>
    ''' SelectionChangeCommitted fires only on a user selection, not on programmatic SelectedIndex
    ''' changes, so no _onInit guard is needed. InputLocatorChanged is raised only when the name
    ''' actually differs, while Modified is raised every time.
    ''' </summary>
    Private Sub cmbLocators_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLocators.SelectionChangeCommitted

        If _locatorDef.SourceLocator <> cmbLocators.GetItemText(cmbLocators.SelectedItem) Then RaiseEvent InputLocatorChanged()
        _locatorDef.SourceLocator = cmbLocators.GetItemText(cmbLocators.SelectedItem)
        RaiseEvent Modified()

    End Sub

    Private Sub btnOcrSubstitution_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOcrSubstitution.Click
        ' Opens the recognition profiles dialog through the application window; it changes nothing
        ' here and raises no event.
        Galtarix.Locator.modInfo.pApplicationWindow.ShowRecogProfilesDialog()
    End Sub

    Private Sub chkUseOcrSubstitution_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseOcrSubstitution.CheckedChanged

        If _onInit Then
            Exit Sub
        End If

        _formatLocator.UseOCRErrors = _chkUseOcrSubstitution.Checked

        RaiseEvent Modified()

    End Sub

    Private Sub nudAlternativeLength_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudAlternativeLength.ValueChanged

        If _onInit Then
            Exit Sub
        End If

        _formatLocator.FormatDefinitions.MaxAlternativeLength = CDbl(nudAlternativeLength.Value)
        RaiseEvent Modified()

    End Sub

    Private Sub nudCompareDistance_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudCompareDistance.ValueChanged

        If _onInit Then
            Exit Sub
        End If

        ' Converts the percentage back to a fraction, for example 25 becomes 0.25.
        _formatLocator.FormatDefinitions.MaxCompareDistance = CDbl(nudCompareDistance.Value / 100)
        RaiseEvent Modified()

    End Sub

    Private Sub nudGapBetweenWords_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudGapBetweenWords.ValueChanged

        If _onInit Then
            Exit Sub
        End If

        _formatLocator.FormatDefinitions.MaxGapBetweenWords = CDbl(nudGapBetweenWords.Value)
        RaiseEvent Modified()

    End Sub

    Private Sub nudWordCount_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudWordCount.ValueChanged

        If _onInit Then
            Exit Sub
        End If

        ' CInt on a Decimal uses banker's rounding, so a fractional value such as 2.5 would become
        ' 2.
        _formatLocator.FormatDefinitions.MaxWordCount = CInt(nudWordCount.Value)
        RaiseEvent Modified()

    End Sub

End Class
