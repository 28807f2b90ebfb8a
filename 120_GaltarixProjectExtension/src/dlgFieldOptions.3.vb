' Loads one or more field definitions into the field-options dialog, keeps the confidence and
' distance controls consistent while the user edits them, and records which settings changed so
' they can be saved. Each setting is compared across m_FieldDefs, and the first definition stands
' for all of them. A mixed boolean shows as an indeterminate checkbox, and a differing value shows
' the first definition's value with a warning icon. Locator and reread confidences are multiplied
' by 100 for display; the minimum valid confidence is kept at or above the copy confidence, and
' the distance at or below the valid confidence. Handlers act only when m_bDuringLoad is False,
' and btnOK_Click ends in SaveChanges.
Imports Galtarix.Cascade.Project

Partial Public Class dlgFieldOptions
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Requires m_FieldDefs to hold at least one definition, since element 0 is read without a
    ''' check. SetupConfidenceValues runs first, the combo fill helpers run before their values are
    ''' chosen, and UpdateControls runs last, once every control holds its loaded value.
    ''' </summary>
    Private Sub InitControlsFromFieldDef()

        ' Despite their names, bAnyEqual and bAllEqual become True when some definition differs
        ' from the first one.
        Dim bAllEqual As Boolean
        Dim bAnyEqual As Boolean
        Dim iEqualCount As Integer = 0
        Dim iDifferCount As Integer = 0
        Dim oFieldDef As CscFieldDef
        Dim sDefaultValue, sGroupname As String
        Dim eVerificationMode As CscVerificationMode
        Dim eCorrectionMode As CscCorrectionMode
        Dim lCorrectionLimit As Integer

        '--------------------------
        ' setup min confidence, min distance 
        '--------------------------
        SetupConfidenceValues()

        '-------------------
        ' Show settings from FieldDefs
        '-------------------
        '-------------------
        ' default value
        '-------------------
        For Each oFieldDef In m_FieldDefs
            ' iEqualCount counts definitions with the flag set and iDifferCount those without. For
            ' example, three definitions with True, True, False give 2 and 1, which is a mixed
            ' state.
            If oFieldDef.UseDefaultResult = True Then
                iEqualCount += 1
            Else
                iDifferCount += 1
            End If
        Next
        ' Only when both counts are non-zero do the definitions disagree; otherwise all match, so
        ' the first definition's value stands for them all.
        If iEqualCount > 0 And iDifferCount > 0 Then
            chkDefault.CheckState = CheckState.Indeterminate
        Else
            chkDefault.Checked = m_FieldDefs(0).UseDefaultResult
        End If

        '-------------------
        ' force capital
        '-------------------
        iEqualCount = 0
        ' Both counters are reset before each flag is tallied, because the same variables are
        ' reused for every checkbox.
        iDifferCount = 0
        For Each oFieldDef In m_FieldDefs
            If oFieldDef.ForceCapital = True Then
                iEqualCount += 1
            Else
                iDifferCount += 1
            End If
        Next
        If iEqualCount > 0 And iDifferCount > 0 Then
            chkForceCapital.CheckState = CheckState.Indeterminate
        Else
            chkForceCapital.Checked = m_FieldDefs(0).ForceCapital
        End If

        '-------------------
        ' show in training dialog
        '-------------------
        iEqualCount = 0
        iDifferCount = 0
        For Each oFieldDef In m_FieldDefs
            If oFieldDef.ShowInTrainingDialog = True Then
                iEqualCount += 1
            Else
                iDifferCount += 1
            End If
        Next
        If iEqualCount > 0 And iDifferCount > 0 Then
            chkShowInTrainingDialog.CheckState = CheckState.Indeterminate
        Else
            ' allow special handling for derived fields
            If (chkShowInTrainingDialog.Enabled = True) Then
                ' The stored flag is copied only while the checkbox is enabled; a disabled
                ' checkbox is shown unchecked whatever the definitions hold.
                chkShowInTrainingDialog.Checked = m_FieldDefs(0).ShowInTrainingDialog
            Else
                chkShowInTrainingDialog.Checked = False
            End If
        End If

        '-------------------
        ' MustConfirmField
        '-------------------
        iEqualCount = 0
        iDifferCount = 0
        For Each oFieldDef In m_FieldDefs
            If oFieldDef.MustConfirmField = True Then
                iEqualCount += 1
            Else
                iDifferCount += 1
            End If
        Next
        If iEqualCount > 0 And iDifferCount > 0 Then
            chkMustConfirmField.CheckState = CheckState.Indeterminate
        Else
            chkMustConfirmField.Checked = m_FieldDefs(0).MustConfirmField
        End If

        '-------------------
        ' AlwaysValid
        '-------------------
        iEqualCount = 0
        iDifferCount = 0
        For Each oFieldDef In m_FieldDefs
            If oFieldDef.AlwaysValid = True Then
                iEqualCount += 1
            Else
                iDifferCount += 1
            End If
        Next
        If iEqualCount > 0 And iDifferCount > 0 Then
            chkAlwaysValid.CheckState = CheckState.Indeterminate
        Else
            chkAlwaysValid.Checked = m_FieldDefs(0).AlwaysValid
        End If


        '-------------------
        ' default value
        '-------------------
        bAnyEqual = False
        ' The first definition's DefaultResult is the reference; comparing it with itself on the
        ' first pass gives 0, so only later definitions can set the flag. String.Compare is
        ' case-sensitive here, so "abc" and "ABC" count as different.
        sDefaultValue = m_FieldDefs(0).DefaultResult
        For Each oFieldDef In m_FieldDefs
            If String.Compare(sDefaultValue, oFieldDef.DefaultResult) <> 0 Then
                bAnyEqual = True
                Exit For
            End If
        Next
        If bAnyEqual Then
            WarningProvider1.SetError(txtDefaultValue, m_oResMgr.GetString("WARNING_SettingsDiffer"))
        End If
        ' The first definition's text is shown even when the values differ; the warning icon is
        ' the only sign of disagreement.
        txtDefaultValue.Text = sDefaultValue

        '------------------------------------
        ' fill flags combo with group names of class
        '------------------------------------
        FillGroupNameCombo()
        bAnyEqual = False
        sGroupname = m_FieldDefs(0).GroupName
        For Each oFieldDef In m_FieldDefs
            If String.Compare(sGroupname, oFieldDef.GroupName) <> 0 Then
                bAnyEqual = True
                Exit For
            End If
        Next
        If bAnyEqual Then
            WarningProvider1.SetError(uceGroupName, m_oResMgr.GetString("WARNING_SettingsDiffer"))
        End If
        ' The group name is assigned after FillGroupNameCombo has filled the list, using the first
        ' definition's name with a warning if any differs.
        uceGroupName.Text = sGroupname

        '------------------------------------
        ' Display Name
        '------------------------------------
        If m_FieldDefs.Length = 1 Then
            ' The display name and its localizations can be edited only for a single definition
            ' that is not derived. With several definitions both stay disabled, because one
            ' display name cannot be shown for all of them.
            txtDisplayName.Enabled = (m_FieldDefs(0).Derived = False)
            btnLocalizations.Enabled = (m_FieldDefs(0).Derived = False)
            txtDisplayName.Text = m_FieldDefs(0).DisplayNameLocalizations.Default
            ToolTip.SetToolTip(btnLocalizations, String.Format(m_oResMgr.GetString("TOOLTIP_Localizations"), m_FieldDefs(0).Name))
        Else
            txtDisplayName.Enabled = False
            btnLocalizations.Enabled = False
        End If

        '----------------------
        ' Confidences for reading specification
        '----------------------

        '----------------------
        ' fill formatter combo
        '----------------------
        FillFormatterCombo()

        '----------------------
        ' fill OCR profiles in the Confidences for rereading combo box
        '----------------------
        bAnyEqual = False
        ' m_CurrentProfileId is a field rather than a local, and it is set before
        ' FillProfilesCombo runs.
        m_CurrentProfileId = m_FieldDefs(0).RereadProfileId

        For Each oFieldDef In m_FieldDefs
            If m_CurrentProfileId <> oFieldDef.RereadProfileId Then
                bAnyEqual = True
                Exit For
            End If
        Next

        ' show warning if they differ
        If bAnyEqual Then
            WarningProvider1.SetError(cmbOcrProfiles, m_oResMgr.GetString("WARNING_SettingsDiffer"))
        End If
        ' needs to be done after the WARNING has been set, so that the values in the combo can be loaded
        FillProfilesCombo()

        '----------------------
        ' Confidence for rereading
        '----------------------
        bAnyEqual = False
        ' The comparison runs on the stored values before scaling, so the warning reflects the
        ' definitions themselves; then the value is multiplied by 100 for the track bar and text
        ' box, for example 0.85 becomes 85.
        m_RereadMinConf = m_FieldDefs(0).RereadMinConf
        For Each oFieldDef In m_FieldDefs
            If m_RereadMinConf <> oFieldDef.RereadMinConf Then
                bAnyEqual = True
                Exit For
            End If
        Next
        If bAnyEqual Then
            WarningProvider2.SetError(txtRereadMinConf, m_oResMgr.GetString("WARNING_SettingsDiffer"))
        End If

        m_RereadMinConf *= 100
        tbRereadMinConf.Value = m_RereadMinConf
        txtRereadMinConf.Text = m_RereadMinConf.ToString()

        '-----------------------
        ' Correction settings
        '-----------------------

        '----------------------
        ' show in correction
        '----------------------
        iEqualCount = 0
        iDifferCount = 0
        For Each oFieldDef In m_FieldDefs
            If oFieldDef.ShowInCorrection = True Then
                iEqualCount += 1
            Else
                iDifferCount += 1
            End If
        Next
        If iEqualCount > 0 And iDifferCount > 0 Then
            chkCorrection.CheckState = CheckState.Indeterminate
        Else
            chkCorrection.Checked = m_FieldDefs(0).ShowInCorrection
        End If


        '----------------------
        ' correction mode 
        '----------------------
        bAnyEqual = False
        bAllEqual = False
        ' The mode and limit are checked in one loop. A mode difference ends the loop at once. A
        ' limit difference is only recorded and the loop goes on, so a later mode difference can
        ' still be found.
        lCorrectionLimit = m_FieldDefs(0).CorrectionLimit
        eCorrectionMode = m_FieldDefs(0).CorrectionMode
        For Each oFieldDef In m_FieldDefs

            If eCorrectionMode <> oFieldDef.CorrectionMode Then
                bAnyEqual = True
                Exit For
            End If
            If lCorrectionLimit <> oFieldDef.CorrectionLimit Then
                bAllEqual = True
            End If
        Next
        ' The enum's numeric value is used directly as the list index, so the combo items must be
        ' in the same order as CscCorrectionMode.
        uceCorrectionMode.SelectedIndex = eCorrectionMode

        ' A mode difference takes precedence; the limit warning is shown only when all modes
        ' agree.
        If bAnyEqual = True Then
            ' CorrectionMode differ
            WarningProvider1.SetError(uceCorrectionMode, m_oResMgr.GetString("WARNING_SettingsDiffer"))
        ElseIf bAllEqual = True Then
            ' CorrectionLimit differ
            If eCorrectionMode = CscCorrectionMode.Threshold Then
                ' In Threshold mode the limit is edited through the proportion controls; in any
                ' other mode it goes to nudValueN, so the warning is attached to whichever control
                ' shows it.
                WarningProvider1.SetError(uteProportion, m_oResMgr.GetString("WARNING_SettingsDiffer"))
            Else
                WarningProvider1.SetError(nudValueN, m_oResMgr.GetString("WARNING_SettingsDiffer"))
            End If
        End If

        ' CorrectionLimit and CorrectionMode  
        If eCorrectionMode = CscCorrectionMode.Threshold Then
            ' Only the control that matches the first definition's mode receives CorrectionLimit;
            ' the other control keeps whatever it held before.
            uteProportion.Text = m_FieldDefs(0).CorrectionLimit.ToString()
            tbProportion.Value = m_FieldDefs(0).CorrectionLimit
        Else
            nudValueN.Text = m_FieldDefs(0).CorrectionLimit.ToString()
        End If

        '----------------------
        ' verification 
        '----------------------
        iEqualCount = 0
        iDifferCount = 0
        For Each oFieldDef In m_FieldDefs
            ' Verification counts as on for any mode other than Disabled, so Standard and double
            ' keying fall in the same group here.
            If oFieldDef.VerificationMode <> CscVerificationMode.Disabled Then
                iEqualCount += 1
            Else
                iDifferCount += 1
            End If
        Next
        If iEqualCount > 0 And iDifferCount > 0 Then
            chkVerification.CheckState = CheckState.Indeterminate
        Else
            chkVerification.Checked = (m_FieldDefs(0).VerificationMode <> CscVerificationMode.Disabled)
        End If
        '----------------------
        ' verification mode
        '----------------------
        bAnyEqual = False
        eVerificationMode = m_FieldDefs(0).VerificationMode
        For Each oFieldDef In m_FieldDefs
            If eVerificationMode <> oFieldDef.VerificationMode Then
                bAnyEqual = True
                Exit For
            End If
        Next

        ' Set Verification Mode
        If chkVerification.CheckState = CheckState.Indeterminate Then
            ' Default: Disabled + ConfirmWithoutChange = 0
            optVerificationMode.CheckedIndex = 0
            ' Mixed on and off states put the warning on the checkbox itself, and the radio group
            ' falls back to index 0.
            WarningProvider1.SetIconAlignment(chkVerification, ErrorIconAlignment.MiddleLeft)
            WarningProvider1.SetError(chkVerification, m_oResMgr.GetString("WARNING_SettingsDiffer"))
        ElseIf bAnyEqual = True Then
            WarningProvider1.SetIconAlignment(optVerificationMode, ErrorIconAlignment.MiddleLeft)
            WarningProvider1.SetError(optVerificationMode, m_oResMgr.GetString("WARNING_SettingsDiffer"))
        Else
            ' here, VerficationMode combines VerificationMode and VerificationMode = ConfirmWithoutCange
            Select Case (eVerificationMode)
                Case CscVerificationMode.Standard
                    optVerificationMode.CheckedIndex = 0
                    chkConfirmWithoutChange.Checked = False
                    chkDoubleKeyingShowValues.Checked = False
                Case CscVerificationMode.DoubleKeyingShowingValues
                    optVerificationMode.CheckedIndex = 1
                    chkConfirmWithoutChange.Checked = False
                    chkDoubleKeyingShowValues.Checked = True
                Case CscVerificationMode.DoubleKeyingHiddenValues
                    optVerificationMode.CheckedIndex = 2
                    chkConfirmWithoutChange.Checked = False
                    chkDoubleKeyingShowValues.Checked = False
                Case CscVerificationMode.DoubleKeyingWithLTConfirmedValues
                    optVerificationMode.CheckedIndex = 1
                    chkConfirmWithoutChange.Checked = False
                    chkDoubleKeyingShowValues.Checked = False
                Case CscVerificationMode.ConfirmWithoutChange
                    optVerificationMode.CheckedIndex = 0
                    chkConfirmWithoutChange.Checked = True
                    chkDoubleKeyingShowValues.Checked = False
                Case Else
                    ' default to disabled
                    optVerificationMode.CheckedIndex = 0
                    chkConfirmWithoutChange.Checked = False
                    chkDoubleKeyingShowValues.Checked = False
            End Select
        End If

        '----------------------
        ' statistics
        '----------------------
        iEqualCount = 0
        iDifferCount = 0
        For Each oFieldDef In m_FieldDefs
            If oFieldDef.UseForStatistics = True Then
                iEqualCount += 1
            Else
                iDifferCount += 1
            End If
        Next

        If iEqualCount > 0 And iDifferCount > 0 Then
            chkUseForStatistics.CheckState = CheckState.Indeterminate
        Else
            chkUseForStatistics.Checked = m_FieldDefs(0).UseForStatistics
        End If

        '------------------------
        ' Accuracy monitoring
        '------------------------
        iEqualCount = 0
        iDifferCount = 0
        For Each oFieldDef In m_FieldDefs
            If oFieldDef.AutomaticTraining = True Then
                iEqualCount += 1
            Else
                iDifferCount += 1
            End If
        Next

        If iEqualCount > 0 And iDifferCount > 0 Then
            chkMonitorForAutoTraining.CheckState = CheckState.Indeterminate
        Else
            chkMonitorForAutoTraining.Checked = m_FieldDefs(0).AutomaticTraining
        End If

        ' UpdateControls runs after every value is loaded, because the checkbox handlers that
        ' would normally call it do nothing while m_bDuringLoad is set.
        UpdateControls()

    End Sub

    ''' <summary>
    ''' Loads the three locator thresholds into the m_MinValidConf, m_MinValidDist and m_MinCopyConf
    ''' fields. Each is compared across all definitions before scaling, then multiplied by 100. Only
    ''' after that are the dependencies enforced, so a warning reflects the stored values and not
    ''' the clamped ones.
    ''' </summary>
    Private Sub SetupConfidenceValues()
        Dim bAnyEqual As Boolean
        Dim oFieldDef As CscFieldDef

        '----------------------
        '  Min Confidence 
        '----------------------
        bAnyEqual = False
        m_MinValidConf = m_FieldDefs(0).LocatorThreshold
        For Each oFieldDef In m_FieldDefs
            If m_MinValidConf <> oFieldDef.LocatorThreshold Then
                bAnyEqual = True
                Exit For
            End If
        Next
        If bAnyEqual Then
            WarningProvider1.SetError(txtMinValidConf, m_oResMgr.GetString("WARNING_SettingsDiffer"))
        End If

        m_MinValidConf *= 100

        '----------------------
        '  Min distance
        '----------------------
        bAnyEqual = False
        m_MinValidDist = m_FieldDefs(0).LocatorDistance
        For Each oFieldDef In m_FieldDefs
            If m_MinValidDist <> oFieldDef.LocatorDistance Then
                bAnyEqual = True
                Exit For
            End If
        Next
        If bAnyEqual Then
            WarningProvider2.SetError(txtMinValidDist, m_oResMgr.GetString("WARNING_SettingsDiffer"))
        End If

        m_MinValidDist *= 100

        '----------------------
        '  Min Copy Confidence
        '----------------------
        bAnyEqual = False
        m_MinCopyConf = m_FieldDefs(0).LocatorCopyThreshold
        For Each oFieldDef In m_FieldDefs
            If m_MinCopyConf <> oFieldDef.LocatorCopyThreshold Then
                bAnyEqual = True
                Exit For
            End If
        Next
        If bAnyEqual Then
            WarningProvider1.SetError(txtMinCopyConf, m_oResMgr.GetString("WARNING_SettingsDiffer"))
        End If

        m_MinCopyConf *= 100

        '----------------
        '  Check dependencies
        '----------------
        If m_MinValidConf < m_MinCopyConf Then
            ' The valid confidence is raised to the copy confidence. For example, a threshold of
            ' 0.5 and a copy threshold of 0.7 give 50 and 70, and both boxes then show 70.
            m_MinValidConf = m_MinCopyConf
        End If

        If m_MinValidDist > m_MinValidConf Then
            ' The distance may not exceed the valid confidence. With the valid confidence at 70, a
            ' stored distance of 0.8 (80) is cut to 70.
            m_MinValidDist = m_MinValidConf
        End If

        '--------------------------
        ' initialize edit boxes
        '--------------------------
        tbMinValidConf.Minimum = 0
        tbMinValidConf.Maximum = 100
        tbMinValidConf.Value = m_MinValidConf
        txtMinValidConf.Text = m_MinValidConf.ToString()

        tbMinValidDist.Minimum = 0
        tbMinValidDist.Maximum = 100
        ' The distance track bar shows the valid confidence minus the distance, so moving it right
        ' lowers the distance. For example, confidence 70 and distance 10 put the bar at 60.
        tbMinValidDist.Value = m_MinValidConf - m_MinValidDist
        txtMinValidDist.Text = m_MinValidDist.ToString()

        tbMinCopyConf.Minimum = 0
        tbMinCopyConf.Maximum = 100
        tbMinCopyConf.Value = m_MinCopyConf
        txtMinCopyConf.Text = m_MinCopyConf.ToString()

    End Sub

    ''' <summary>
    ''' Scrolling snaps the valid confidence up to the copy confidence if it falls below it; for
    ''' example, with copy confidence 70, dragging to 60 resets the bar to 70. Setting
    ''' txtMinValidConf.Text here fires txtMinValidConf_TextChanged, which sets m_bChanged when the
    ''' text actually changes.
    ''' </summary>
    Private Sub tbMinValidConf_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbMinValidConf.Scroll
        If m_bDuringLoad = False Then
            Dim dMinValidConf As Double

            dMinValidConf = tbMinValidConf.Value

            If dMinValidConf < m_MinCopyConf Then
                dMinValidConf = m_MinCopyConf
                tbMinValidConf.Value = dMinValidConf
            End If
            m_MinValidConf = tbMinValidConf.Value

            If m_MinValidDist > m_MinValidConf Then
                m_MinValidDist = m_MinValidConf
                ' Assigning this text while m_bDuringLoad is False runs
                ' txtMinValidDist_TextChanged, which also marks the distance as changed.
                txtMinValidDist.Text = m_MinValidDist.ToString()
            End If

            txtMinValidConf.Text = tbMinValidConf.Value.ToString()
            ' The distance bar is refreshed because its position depends on both values, even when
            ' the distance itself did not change.
            tbMinValidDist.Value = m_MinValidConf - m_MinValidDist
            m_bMinValidConfChanged = True
        End If
    End Sub

    Private Sub txtMinValidConf_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinValidConf.TextChanged
        Dim sErrMsg As String
        Dim dVal As Double
        Dim bIsValid As Boolean

        If m_bDuringLoad = False Then
            Try
                bIsValid = True
                dVal = Convert.ToDouble(txtMinValidConf.Text)
                If dVal < m_MinCopyConf Or dVal > 100 Then
                    bIsValid = False
                    sErrMsg = m_oResMgr.GetString("InvalidConfidence")
                    ErrorProvider.SetError(txtMinValidConf, String.Format(sErrMsg, m_MinCopyConf, 100))
                End If

                If bIsValid = True Then
                    ErrorProvider.SetError(txtMinValidConf, "")
                    m_MinValidConf = Convert.ToDouble(txtMinValidConf.Text)
                    ' Convert.ToInt32 rounds half to even, so typing 72.5 moves the bar to 72
                    ' while m_MinValidConf keeps 72.5.
                    tbMinValidConf.Value = Convert.ToInt32(m_MinValidConf)
                    If m_MinValidDist > m_MinValidConf Then
                        m_MinValidDist = m_MinValidConf
                        txtMinValidDist.Text = m_MinValidDist.ToString()
                    End If

                    tbMinValidDist.Value = m_MinValidConf - m_MinValidDist

                    m_bChanged = True
                    m_bMinValidConfChanged = True
                End If
            Catch ex As Exception
                sErrMsg = m_oResMgr.GetString("InvalidConfidence")
                ErrorProvider.SetError(txtMinValidConf, sErrMsg)
            End Try
        Else
            ErrorProvider.SetError(txtMinValidConf, "")
        End If

    End Sub

    ''' <summary>
    ''' The distance is derived as confidence minus bar position; for example, confidence 70 and bar
    ''' 100 give −30, which is clamped to 0, and the bar is then moved back to 70. m_bDuringLoad is
    ''' raised for the duration, so the text update below only clears txtMinValidDist's error
    ''' instead of being parsed again.
    ''' </summary>
    Private Sub tbMinValidDist_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbMinValidDist.Scroll
        Dim bValueInvalid As Boolean
        Dim dCurrentDist As Double

        If m_bDuringLoad = False Then
            m_bDuringLoad = True

            bValueInvalid = False
            dCurrentDist = m_MinValidConf - tbMinValidDist.Value

            If dCurrentDist < 0 Then
                bValueInvalid = True
                dCurrentDist = 0
            End If

            If dCurrentDist > m_MinValidConf Then
                bValueInvalid = True
                dCurrentDist = m_MinValidConf
            End If

            m_MinValidDist = dCurrentDist

            If bValueInvalid Then
                ' The bar is moved only when clamping changed the value, so it always matches the
                ' stored distance.
                tbMinValidDist.Value = m_MinValidConf - m_MinValidDist
            End If

            txtMinValidDist.Text = m_MinValidDist.ToString()

            m_bDuringLoad = False
            m_bChanged = True
            m_bMinValidDistChanged = True
        End If
    End Sub

    ''' <summary>
    ''' The text is converted with Convert.ToInt32, so a fractional entry such as "10.5" throws and
    ''' is reported as invalid; the accepted range is 0 to the current valid confidence.
    ''' m_bDuringLoad is raised while the bar is updated, and the else branch handles text that
    ''' other handlers set while the flag was up.
    ''' </summary>
    Private Sub txtMinValidDist_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinValidDist.TextChanged
        Dim dVal As Double
        Dim bIsValid As Boolean
        Dim sErrMsg As String

        If m_bDuringLoad <> True Then
            m_bDuringLoad = True
            Try
                bIsValid = True
                dVal = Convert.ToInt32(txtMinValidDist.Text)

                If dVal < 0 Then
                    bIsValid = False
                End If
                If dVal > m_MinValidConf Then
                    bIsValid = False
                End If

                If bIsValid Then
                    m_MinValidDist = dVal
                    ' The bar is set to confidence minus distance to keep the same inverted layout
                    ' used everywhere else.
                    tbMinValidDist.Value = m_MinValidConf - m_MinValidDist
                    ErrorProvider.SetError(txtMinValidDist, "")
                    m_bChanged = True
                    m_bMinValidDistChanged = True
                Else
                    sErrMsg = m_oResMgr.GetString("InvalidDistance")
                    ErrorProvider.SetError(txtMinValidDist, String.Format(sErrMsg, 0, m_MinValidConf))
                End If
            Catch ex As Exception
                sErrMsg = m_oResMgr.GetString("InvalidDistance")
                ErrorProvider.SetError(txtMinValidDist, String.Format(sErrMsg, 0, m_MinValidConf))
            End Try
            m_bDuringLoad = False
        Else
            ErrorProvider.SetError(txtMinValidDist, "")
        End If
    End Sub

    ''' <summary>
    ''' Closing with OK first rejects an empty display name, but only if it was edited. A recursive
    ''' apply is offered only when something changed and the class has subclasses, or when its
    ''' ClassID is 0 and the project has classes.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim iAnswer As MsgBoxResult
        Dim bApplyRecursive As Boolean
        Dim bHasSubclasses As Boolean
        Dim bHasSiblingClasses As Boolean

        ' check if display name is filled, if necessary
        If m_bDisplayNameChanged Then
            If txtDisplayName.Text.Length = 0 Then
                MsgBox(m_oResMgr.GetString("ERROR_DisplayNameEmpty"), vbExclamation, oIApplication.MsgBoxTitle)
                Exit Sub
            End If
        End If

        bApplyRecursive = False
        If m_bChanged Then
            bHasSubclasses = m_oClass.SubClasses.Count > 0
            bHasSiblingClasses = m_oClass.ClassID = 0 AndAlso m_oProject.ClassCount > 0
            If bHasSubclasses Or bHasSiblingClasses Then
                ' vbOKCancel (1) Or vbAbortRetryIgnore (2) gives 3, which is vbYesNoCancel, so the
                ' box shows Yes, No and Cancel. Cancel keeps the dialog open, Yes applies
                ' recursively and No applies to this class only.
                iAnswer = MsgBox(m_oResMgr.GetString("ApplyChangesRecursive"), vbOKCancel Or vbAbortRetryIgnore Or vbInformation, oIApplication.MsgBoxTitle)
                Select Case iAnswer
                    Case MsgBoxResult.Cancel
                        ' do not close dialog
                        Exit Sub
                    Case MsgBoxResult.Yes
                        bApplyRecursive = True
                    Case Else
                        bApplyRecursive = False
                End Select
            End If
        End If
        ' SaveChanges runs even when nothing changed; in that case bApplyRecursive stays False.
        SaveChanges(bApplyRecursive)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closing through Cancel skips SaveChanges, so every edit made in the dialog is discarded.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Text edits only set change flags; programmatic assignments during load are ignored through
    ''' m_bDuringLoad.
    ''' </summary>
    Private Sub txtDefaultValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDefaultValue.TextChanged
        If m_bDuringLoad = False Then
            m_bChanged = True
            m_bDefaultValueChanged = True
        End If
    End Sub

    Private Sub txtDisplayName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDisplayName.TextChanged
        If m_bDuringLoad = False Then
            m_bChanged = True
            m_bDisplayNameChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Checkbox handlers also call UpdateControls, because other controls may depend on the new
    ''' check state.
    ''' </summary>
    Private Sub chkDefault_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDefault.CheckedChanged
        If m_bDuringLoad = False Then
            UpdateControls()
            m_bChanged = True
            m_bUseDefaultValueChanged = True
        End If
    End Sub

    Private Sub chkForceCaptial_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkForceCapital.CheckedChanged
        If m_bDuringLoad = False Then
            UpdateControls()
            m_bChanged = True
            m_bForceCapitalChanged = True
        End If
    End Sub

    ''' <summary>
    ''' The training-dialog flag is recorded twice, once as its own change and once in
    ''' m_bTrainingPropsChanged.
    ''' </summary>
    Private Sub chkShowInTrainingDialog_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowInTrainingDialog.CheckedChanged
        If m_bDuringLoad = False Then

            UpdateControls()

            m_bChanged = True
            m_bShowInTrainingDialogChanged = True
            m_bTrainingPropsChanged = True
        End If
    End Sub

End Class
