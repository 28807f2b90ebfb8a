' A user control that shows and edits one document class's minimum classification confidences and
' its group-value field. InitializeControlItems must run first: it stores the project and class,
' fills the controls, and sets which ones are enabled. SaveChanges later writes the control values
' back to the class. Every handler shares the m_bDuringLoad flag, so changes made by code between
' a trackbar and its text box neither loop nor raise SettingsChanged. Which controls are enabled
' depends on project-level settings read in SetControlsStatus.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc

Public Class ctlClassAdvancedOptions

    Private m_Project As CscProject
    Private m_DocClass As CscClass
    ''' <summary>
    ''' True while the code itself changes controls; handlers check it so they don't raise
    ''' SettingsChanged or push a value back into the control that just set it.
    ''' </summary>
    Private m_bDuringLoad As Boolean
    ''' <summary>
    ''' This flag is ANDed into every threshold control's enabled state; InitializeControlItems
    ''' overwrites it from the class.
    ''' </summary>
    Private m_bEnabledAll As Boolean = True
    ''' <summary>
    ''' Holds the localized "InvalidValue" format string, which is filled with a trackbar's minimum
    ''' and maximum.
    ''' </summary>
    Private m_oResMgr As System.Resources.ResourceManager = New System.Resources.ResourceManager("Galtarix.ProjectBuilder.ctlClassAdvancedOptions_lng", GetType(frmMain).Module.Assembly)

    Public Event SettingsChanged()

    ''' <summary>
    ''' The setter recomputes enablement at once, so m_Project must already be assigned by
    ''' InitializeControlItems.
    ''' </summary>
    Public WriteOnly Property EnabledAll() As Boolean
        Set(ByVal value As Boolean)
            m_bEnabledAll = value
            SetControlsStatus()
        End Set
    End Property

    Private Sub cboFieldGroupValue_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFieldGroupValue.SelectedValueChanged
        If m_bDuringLoad Then Exit Sub
        RaiseEvent SettingsChanged()
    End Sub

    Private Sub chkUseProjectLevelThreshold_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUseProjectLevelThreshold.CheckedChanged
        If m_bDuringLoad Then Exit Sub
        m_bDuringLoad = True
        SetControlsStatus()
        RaiseEvent SettingsChanged()
        m_bDuringLoad = False
    End Sub

    Private Sub tbLayoutClassification_Scroll(ByVal sender As Object, ByVal e As EventArgs) Handles tbLayoutClassification.Scroll
        If m_bDuringLoad Then Exit Sub
        ' Setting the text fires txtLayoutClassification_TextChanged; because the flag is set,
        ' that call only clears the error instead of moving the trackbar again and raising a
        ' second SettingsChanged.
        m_bDuringLoad = True
        txtLayoutClassification.Text = tbLayoutClassification.Value.ToString
        RaiseEvent SettingsChanged()
        m_bDuringLoad = False
    End Sub

    Private Sub tbContentClassification_Scroll(ByVal sender As Object, ByVal e As EventArgs) Handles tbContentClassification.Scroll
        If m_bDuringLoad Then Exit Sub
        m_bDuringLoad = True
        txtContentClassification.Text = tbContentClassification.Value.ToString
        RaiseEvent SettingsChanged()
        m_bDuringLoad = False
    End Sub

    Private Sub tbTDS_Scroll(ByVal sender As Object, ByVal e As EventArgs) Handles tbTDS.Scroll
        If m_bDuringLoad Then Exit Sub
        m_bDuringLoad = True
        txtTDS.Text = tbTDS.Value.ToString
        RaiseEvent SettingsChanged()
        m_bDuringLoad = False
    End Sub

    ''' <summary>
    ''' Typed text goes through validation before the trackbar moves.
    ''' </summary>
    Private Sub txtLayoutClassification_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLayoutClassification.TextChanged
        SetTrackBarByTextBoxValue(txtLayoutClassification, tbLayoutClassification)
    End Sub

    Private Sub txtContentClassification_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContentClassification.TextChanged
        SetTrackBarByTextBoxValue(txtContentClassification, tbContentClassification)
    End Sub

    Private Sub txtTDS_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTDS.TextChanged
        SetTrackBarByTextBoxValue(txtTDS, tbTDS)
    End Sub

    ''' <summary>
    ''' When DocClass is Nothing, the references are stored but no control is loaded.
    ''' </summary>
    Public Sub InitializeControlItems(ByVal Project As CscProject, ByVal DocClass As CscClass)
        Me.m_Project = Project
        Me.m_DocClass = DocClass

        If Not DocClass Is Nothing Then
            m_bDuringLoad = True

            ' The class's ValidClassificationResult replaces any value set earlier through
            ' EnabledAll.
            m_bEnabledAll = DocClass.ValidClassificationResult

            ' Values are set before status because SetControlsStatus reads the checkbox state.
            SetControlsValues()
            SetControlsStatus()

            m_bDuringLoad = False
        End If
    End Sub

    Public Sub SaveChanges()
        m_DocClass.UseProjectThresholdsOnly = chkUseProjectLevelThreshold.Checked
        ' Trackbars hold percentages; dividing by 100 stores a fraction, so 75 becomes 0.75.
        m_DocClass.MinClsConfidenceLayout = tbLayoutClassification.Value / 100
        m_DocClass.MinClsConfidenceContent = tbContentClassification.Value / 100
        m_DocClass.MinClsConfidenceTDS = tbTDS.Value / 100

        ' The "<inherited>" entry is stored as an empty field name.
        If cboFieldGroupValue.Text = "<inherited>" Then
            m_DocClass.FieldUsedAsGroupValue = ""
        Else
            m_DocClass.FieldUsedAsGroupValue = cboFieldGroupValue.Text
        End If
    End Sub

    Private Sub SetControlsValues()
        chkUseProjectLevelThreshold.Checked = m_DocClass.UseProjectThresholdsOnly
        tbLayoutClassification.Minimum = 0
        tbLayoutClassification.Maximum = 100
        ' Minimum and Maximum are set before Value so the scaled value falls in range. CInt rounds
        ' half to even, so 0.755 gives 75.5 and then 76.
        tbLayoutClassification.Value = CInt(m_DocClass.MinClsConfidenceLayout * 100)
        txtLayoutClassification.Text = CStr(tbLayoutClassification.Value)
        tbContentClassification.Minimum = 0
        tbContentClassification.Maximum = 100

        tbContentClassification.Value = CInt(m_DocClass.MinClsConfidenceContent * 100)
        txtContentClassification.Text = CStr(tbContentClassification.Value)

        tbTDS.Minimum = 0
        tbTDS.Maximum = 100
        tbTDS.Value = CInt(m_DocClass.MinClsConfidenceTDS * 100)
        txtTDS.Text = CStr(tbTDS.Value)

        ' Index 0 is the "<inherited>" entry. It stays selected when the class inherits its group
        ' value or no listed field matches.
        Dim nCurrentIndex As Integer = 0
        cboFieldGroupValue.Items.Add("<inherited>")
        For i As Integer = 0 To m_DocClass.Fields.Count - 1
            Dim field As CscFieldDef = m_DocClass.Fields.ItemByIndex(i)

            ' Only single-string fields are offered as group values.
            If field.FieldType = CscExtractionFieldType.FLD_EXT_SINGLESTRING Then
                cboFieldGroupValue.Items.Add(field.Name)
                If m_DocClass.FieldUsedAsGroupValueIsInherited = False Then
                    If field.Name = m_DocClass.FieldUsedAsGroupValue Then
                        ' Count - 1 is the index of the name just added.
                        nCurrentIndex = cboFieldGroupValue.Items.Count - 1
                    End If
                End If
            End If
        Next

        cboFieldGroupValue.SelectedIndex = nCurrentIndex
    End Sub

    Private Sub SetControlsStatus()
        ' The checkbox needs the project's AutoXDocClassification and the master flag.
        chkUseProjectLevelThreshold.Enabled = (m_Project.AutoXDocClassification = True) AndAlso m_bEnabledAll
        ' Per-class thresholds can be edited only when the checkbox is enabled and project
        ' thresholds are not being forced.
        lblSelectConfidence.Enabled = chkUseProjectLevelThreshold.Enabled AndAlso Not chkUseProjectLevelThreshold.Checked
        ' Layout and content are disabled when ADS is on with a non-blank import path, or when
        ' their classification type is None. TDS, in the next line, is enabled only in that ADS
        ' case, so the two groups never overlap.
        tbLayoutClassification.Enabled = lblSelectConfidence.Enabled AndAlso Not (m_Project.ADSEnabled And m_Project.ADSImportPath.Trim.Length > 0) AndAlso m_Project.LayoutClassificationType <> CscLayoutClassificatonType.DocMinerLayoutClassificatonType_None
        tbContentClassification.Enabled = lblSelectConfidence.Enabled AndAlso Not (m_Project.ADSEnabled And m_Project.ADSImportPath.Trim.Length > 0) AndAlso m_Project.ContentClassificationType <> CscContentClassificationType.DocMinerContentClassificatonType_None
        tbTDS.Enabled = lblSelectConfidence.Enabled AndAlso m_Project.ADSEnabled AndAlso m_Project.ADSImportPath.Trim.Length > 0
        ' Each text box and label follows the enabled state of its trackbar.
        txtLayoutClassification.Enabled = tbLayoutClassification.Enabled
        txtContentClassification.Enabled = tbContentClassification.Enabled
        txtTDS.Enabled = tbTDS.Enabled
        lblLayoutClassification.Enabled = tbLayoutClassification.Enabled
        lblContentClassification.Enabled = tbContentClassification.Enabled
        lblTDS.Enabled = tbTDS.Enabled

        ' The field chooser is active only when reporting uses a group value that is not taken
        ' from the classification result.
        lblFieldGroupValue.Enabled = m_Project.UseGroupValueForReporting AndAlso Not m_Project.UseClsResultAsGroupValueForReporting
        cboFieldGroupValue.Enabled = m_Project.UseGroupValueForReporting AndAlso Not m_Project.UseClsResultAsGroupValueForReporting
    End Sub

    ''' <summary>
    ''' Checks the text against the fixed range 0 to 100, which matches the bounds set in
    ''' SetControlsValues. The error message shows the trackbar's own Minimum and Maximum.
    ''' </summary>
    Private Sub SetTrackBarByTextBoxValue(ByVal currentTextBox As Infragistics.Win.UltraWinEditors.UltraTextEditor, ByVal currentTrackBar As Galtarix.Shared.TrackBar)
        If m_bDuringLoad = False Then
            Dim nValue As Integer
            Dim bIsValueCorrect As Boolean
            Try
                m_bDuringLoad = True
                bIsValueCorrect = True
                ' Non-numeric, empty or overflowing text throws here and falls to the Catch, which
                ' shows the same error.
                nValue = Convert.ToInt32(currentTextBox.Text)
                ' For example, "120" sets the error and leaves the trackbar where it was.
                If nValue < 0 Or nValue > 100 Then
                    bIsValueCorrect = False
                    ErrorProvider1.SetError(currentTextBox, String.Format(m_oResMgr.GetString("InvalidValue"), currentTrackBar.Minimum.ToString, currentTrackBar.Maximum.ToString))
                End If
                If bIsValueCorrect Then
                    ErrorProvider1.SetError(currentTextBox, "")
                    currentTrackBar.Value = nValue
                End If
            Catch ex As Exception
                ErrorProvider1.SetError(currentTextBox, String.Format(m_oResMgr.GetString("InvalidValue"), currentTrackBar.Minimum.ToString, currentTrackBar.Maximum.ToString))
            End Try
            ' This is raised even when the text was rejected.
            RaiseEvent SettingsChanged()
            m_bDuringLoad = False
        Else
            ' During guarded updates the text came from the trackbar, so any earlier error is
            ' cleared.
            ErrorProvider1.SetError(currentTextBox, "")
        End If
    End Sub
End Class
