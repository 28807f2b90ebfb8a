' A modal dialog for editing a parameter range object made of on/off flags plus start, end and
' step values for several settings. DisplaySettings keeps a reference to the object, copies its
' values into the check boxes and text boxes, then blocks in ShowDialog until the form closes. OK
' first checks that every text field converts, then writes all flags and numbers back to that same
' stored reference and closes. Cancel closes without writing anything. Help opens from the Help
' button or F1 with a fixed context id. DisplaySettings must run before OK is clicked, since OK
' writes through the reference it stores.
Imports Galtarix.Cascade
Imports Galtarix.Shared
Imports Galtarix.ProjectExtension
Imports Infragistics.Win
Partial Friend Class frmAutoOptSettings
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Set only by DisplaySettings; btnOk_Click writes the edited values back through this
    ''' reference.
    ''' </summary>
    Private m_AFClsParamRange As Galtarix.Cascade.AFC.clsAFCParamRange
    ''' <summary>
    ''' Help context number passed to ShowHelp by both the Help button and the F1 key.
    ''' </summary>
    Private Const HELP_CONTEXT_ID As Integer = 3

    ''' <summary>
    ''' Loads the form from ParamRange and shows it modally, so it returns only after OK or Cancel
    ''' has closed the form.
    ''' </summary>
    Public Sub DisplaySettings(ByRef ParamRange As Galtarix.Cascade.AFC.clsAFCParamRange)
        m_AFClsParamRange = ParamRange
        If (ParamRange.m_bTestMaxFeatures) Then
            chkMaxFeatures.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            chkMaxFeatures.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        If (ParamRange.m_bTestMaxFeatureLen) Then
            chkMaxFeatureLen.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            chkMaxFeatureLen.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        If (ParamRange.m_bTestMinFeatureLen) Then
            chkMinFeatureLen.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            chkMinFeatureLen.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        If (ParamRange.m_bTestMinFeatureFreq) Then
            chkMinFeatureFreq.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            chkMinFeatureFreq.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        If (ParamRange.m_bTestMinClassEntropy) Then
            chkMinClassEntropy.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            chkMinClassEntropy.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        If (ParamRange.m_bTestUseWords) Then
            chkUseWords.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            chkUseWords.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        If (ParamRange.m_bTestFuzzyStringMatch) Then
            chkUseFuzzyMatch.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            chkUseFuzzyMatch.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        ' CStr formats with the current culture and CInt/CDbl in btnOk_Click parse with it too, so
        ' a value such as 0.5 round-trips within the same culture.
        txtMaxFeaturesStart.Text = CStr(ParamRange.m_MaxFeaturesStart)
        txtMaxFeaturesEnd.Text = CStr(ParamRange.m_MaxFeaturesEnd)
        txtMaxFeaturesStep.Text = CStr(ParamRange.m_MaxFeaturesStep)

        txtMinFeatureLenStart.Text = CStr(ParamRange.m_MinFeatureLenStart)
        txtMinFeatureLenEnd.Text = CStr(ParamRange.m_MinFeatureLenEnd)
        txtMinFeatureLenStep.Text = CStr(ParamRange.m_MinFeatureLenStep)

        txtMaxFeatureLenStart.Text = CStr(ParamRange.m_MaxFeatureLenStart)
        txtMaxFeatureLenEnd.Text = CStr(ParamRange.m_MaxFeatureLenEnd)
        txtMaxFeatureLenStep.Text = CStr(ParamRange.m_MaxFeatureLenStep)

        txtMinFeatureFreqStart.Text = CStr(ParamRange.m_MinFeatureFreqStart)
        txtMinFeatureFreqEnd.Text = CStr(ParamRange.m_MinFeatureFreqEnd)
        txtMinFeatureFreqStep.Text = CStr(ParamRange.m_MinFeatureFreqStep)

        txtMinClassEntrStart.Text = CStr(ParamRange.m_MinClassEntropyStart)
        txtMinClassEntrEnd.Text = CStr(ParamRange.m_MinClassEntropyEnd)
        txtMinClassEntrStep.Text = CStr(ParamRange.m_MinClassEntropyStep)

        ' Modal: the caller's code after DisplaySettings runs only once the form is closed.
        ShowDialog()

    End Sub

    Private Sub btnOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOk.Click

        ' Validation runs before any write, so a rejected OK leaves every flag and number in the
        ' object untouched and keeps the dialog open for correction.
        If Not RangeTextIsValid() Then
            MsgBox("Please enter a valid number in every range field.", , m_IOEM.MsgBoxTitle)
            Exit Sub
        End If

        ' Only Checked maps to True; Unchecked and Indeterminate both store False.
        If (chkMaxFeatures.CheckState = System.Windows.Forms.CheckState.Checked) Then
            m_AFClsParamRange.m_bTestMaxFeatures = True
        Else
            m_AFClsParamRange.m_bTestMaxFeatures = False
        End If
        If (chkMaxFeatureLen.CheckState = System.Windows.Forms.CheckState.Checked) Then
            m_AFClsParamRange.m_bTestMaxFeatureLen = True
        Else
            m_AFClsParamRange.m_bTestMaxFeatureLen = False
        End If
        If (chkMinFeatureLen.CheckState = System.Windows.Forms.CheckState.Checked) Then
            m_AFClsParamRange.m_bTestMinFeatureLen = True
        Else
            m_AFClsParamRange.m_bTestMinFeatureLen = False
        End If
        If (chkMinFeatureFreq.CheckState = System.Windows.Forms.CheckState.Checked) Then
            m_AFClsParamRange.m_bTestMinFeatureFreq = True
        Else
            m_AFClsParamRange.m_bTestMinFeatureFreq = False
        End If
        If (chkMinClassEntropy.CheckState = System.Windows.Forms.CheckState.Checked) Then
            m_AFClsParamRange.m_bTestMinClassEntropy = True
        Else
            m_AFClsParamRange.m_bTestMinClassEntropy = False
        End If
        If (chkUseWords.CheckState = System.Windows.Forms.CheckState.Checked) Then
            m_AFClsParamRange.m_bTestUseWords = True
        Else
            m_AFClsParamRange.m_bTestUseWords = False
        End If
        If (chkUseFuzzyMatch.CheckState = System.Windows.Forms.CheckState.Checked) Then
            m_AFClsParamRange.m_bTestFuzzyStringMatch = True
        Else
            m_AFClsParamRange.m_bTestFuzzyStringMatch = False
        End If

        ' RangeTextIsValid has already checked that every field converts, so nothing is written
        ' unless all values do. CInt also rounds to even, so "2.5" gives 2 and "3.5" gives 4.
        m_AFClsParamRange.m_MaxFeaturesStart = CInt(txtMaxFeaturesStart.Text)
        m_AFClsParamRange.m_MaxFeaturesEnd = CInt(txtMaxFeaturesEnd.Text)
        m_AFClsParamRange.m_MaxFeaturesStep = CInt(txtMaxFeaturesStep.Text)

        m_AFClsParamRange.m_MinFeatureLenStart = CInt(txtMinFeatureLenStart.Text)
        m_AFClsParamRange.m_MinFeatureLenEnd = CInt(txtMinFeatureLenEnd.Text)
        m_AFClsParamRange.m_MinFeatureLenStep = CInt(txtMinFeatureLenStep.Text)

        m_AFClsParamRange.m_MaxFeatureLenStart = CInt(txtMaxFeatureLenStart.Text)
        m_AFClsParamRange.m_MaxFeatureLenEnd = CInt(txtMaxFeatureLenEnd.Text)
        m_AFClsParamRange.m_MaxFeatureLenStep = CInt(txtMaxFeatureLenStep.Text)

        m_AFClsParamRange.m_MinFeatureFreqStart = CInt(txtMinFeatureFreqStart.Text)
        m_AFClsParamRange.m_MinFeatureFreqEnd = CInt(txtMinFeatureFreqEnd.Text)
        m_AFClsParamRange.m_MinFeatureFreqStep = CInt(txtMinFeatureFreqStep.Text)

        ' The entropy bounds are Doubles, so they are stored as typed with no rounding, unlike the
        ' integer fields above.
        m_AFClsParamRange.m_MinClassEntropyStart = CDbl(txtMinClassEntrStart.Text)
        m_AFClsParamRange.m_MinClassEntropyEnd = CDbl(txtMinClassEntrEnd.Text)
        m_AFClsParamRange.m_MinClassEntropyStep = CDbl(txtMinClassEntrStep.Text)

        ' Closing ends ShowDialog, so control returns to the caller of DisplaySettings.
        Close()

    End Sub

    ''' <summary>
    ''' Checks every range text box by doing the same conversions btnOk_Click does. It returns False
    ''' when any of them fails, and True only when all of them succeed. Fields are checked whether
    ''' or not their check box is ticked.
    ''' </summary>
    Private Function RangeTextIsValid() As Boolean
        Try
            ' The twelve integer fields go through CInt. An empty or non-numeric text throws
            ' InvalidCastException, and a value beyond the Integer range, such as "3000000000",
            ' throws OverflowException. The first failure stops the loop.
            For Each ctl As System.Windows.Forms.Control In New System.Windows.Forms.Control() {txtMaxFeaturesStart, txtMaxFeaturesEnd, txtMaxFeaturesStep, txtMinFeatureLenStart, txtMinFeatureLenEnd, txtMinFeatureLenStep, txtMaxFeatureLenStart, txtMaxFeatureLenEnd, txtMaxFeatureLenStep, txtMinFeatureFreqStart, txtMinFeatureFreqEnd, txtMinFeatureFreqStep}
                Dim i As Integer = CInt(ctl.Text)
            Next
            ' The three entropy fields must convert with CDbl, matching how btnOk_Click stores
            ' them.
            For Each ctl As System.Windows.Forms.Control In New System.Windows.Forms.Control() {txtMinClassEntrStart, txtMinClassEntrEnd, txtMinClassEntrStep}
                Dim d As Double = CDbl(ctl.Text)
            Next
            Return True
        Catch ex As InvalidCastException
            Return False
        Catch ex As OverflowException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Cancel closes without touching m_AFClsParamRange, so the object keeps the values it had when
    ''' DisplaySettings was called.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click

        Close()

    End Sub

    Private Shared Sub InternalShowHelp()
        ShowHelp(HELP_CONTEXT_ID)
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    ''' <summary>
    ''' Handles the form's own KeyDown. Whether keys pressed while a child control has focus reach
    ''' this handler depends on the form's KeyPreview setting.
    ''' </summary>
    Private Sub frmAutoOptSettings_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If (e.KeyCode = Keys.F1) Then
            InternalShowHelp()
        End If
    End Sub
End Class
