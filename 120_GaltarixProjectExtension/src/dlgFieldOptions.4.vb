' Keeps the field options dialog's controls consistent with each other and records which settings
' the user changed, so the rest of the form knows what to apply. Nearly every handler first checks
' m_bDuringLoad, so values written while the form fills itself are not counted as edits. Outside
' loading, a handler sets m_bChanged plus a flag for its own setting, and many then call
' UpdateControls to recompute which controls are enabled. The fill routines rebuild the formatter,
' group name and recognition profile lists from the project and restore the selection after an
' external dialog has edited them. Track bars and text boxes mirror each other, and the reread
' handlers reuse m_bDuringLoad as a guard so that mirroring one control into the other is not
' handled twice.
#Region "Imports"

Imports System
Imports System.Collections.Generic
Imports System.Resources
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinTabControl

Imports Galtarix.Cascade.Project
Imports Galtarix.Locator
Imports Galtarix.Memphis.Forms
Imports Galtarix.Memphis.FR
Imports Galtarix.Mailroom.Common
Imports Galtarix.Recognizer
Imports Galtarix.Shared

#End Region

Partial Public Class dlgFieldOptions
    Inherits System.Windows.Forms.Form

#Region "Variables"


#End Region

#Region "Functions and Subs"

    ''' <summary>
    ''' Recomputes enabled states from the current check states on every call. The order matters:
    ''' the first block sets the threshold controls from chkDefault, and the later blocks only
    ''' disable. So must-confirm, always-valid and m_bDisable override it. For example, with
    ''' chkDefault unchecked and chkAlwaysValid checked, the threshold group stays enabled but the
    ''' min-valid track bars, text boxes and labels are disabled.
    ''' </summary>
    Private Sub UpdateControls()

        ' Indeterminate is handled like Checked, so a mixed default state also enables the default
        ' value box and disables the thresholds.
        If (chkDefault.CheckState = Windows.Forms.CheckState.Checked) OrElse (chkDefault.CheckState = Windows.Forms.CheckState.Indeterminate) Then
            Me.grpLocatorThreshold.Enabled = False
            Me.txtDefaultValue.Enabled = True
            Me.tbMinValidConf.Enabled = False
            Me.tbMinValidDist.Enabled = False
            Me.txtMinValidConf.Enabled = False
            Me.txtMinValidDist.Enabled = False
            Me.lblMinValidConf.Enabled = False
            Me.lblMinValidDist.Enabled = False
        Else
            Me.grpLocatorThreshold.Enabled = True
            Me.txtDefaultValue.Enabled = False
            Me.tbMinValidConf.Enabled = True
            Me.tbMinValidDist.Enabled = True
            Me.txtMinValidConf.Enabled = True
            Me.txtMinValidDist.Enabled = True
            Me.lblMinValidConf.Enabled = True
            Me.lblMinValidDist.Enabled = True
        End If

        If Me.chkMustConfirmField.Checked OrElse Me.chkAlwaysValid.Checked Then
            Me.tbMinValidConf.Enabled = False
            Me.tbMinValidDist.Enabled = False
            Me.txtMinValidConf.Enabled = False
            Me.txtMinValidDist.Enabled = False
            Me.lblMinValidConf.Enabled = False
            Me.lblMinValidDist.Enabled = False
        End If

        ' Applied last so it wins over both blocks above; it leaves txtDefaultValue as the first
        ' block set it.
        If m_bDisable Then
            Me.grpLocatorThreshold.Enabled = False
            Me.tbMinValidConf.Enabled = False
            Me.tbMinValidDist.Enabled = False
            Me.txtMinValidConf.Enabled = False
            Me.txtMinValidDist.Enabled = False
            Me.lblMinValidConf.Enabled = False
            Me.lblMinValidDist.Enabled = False
        End If

        If chkCorrection.Checked Then
            Me.lblWholeField.Enabled = True
            Me.uceCorrectionMode.Enabled = True

            ' Index -1 (nothing selected) behaves like modes 0 and 1. Mode 2 enables only the N
            ' value and mode 3 only the proportion controls. Any other index leaves these controls
            ' as they were.
            Select Case Me.uceCorrectionMode.SelectedIndex
                Case -1, 0, 1
                    Me.lblValueN.Enabled = False
                    Me.nudValueN.Enabled = False
                    Me.lblProportion.Enabled = False
                    Me.tbProportion.Enabled = False
                    Me.uteProportion.Enabled = False

                Case 2
                    Me.lblValueN.Enabled = True
                    Me.nudValueN.Enabled = True
                    Me.lblProportion.Enabled = False
                    Me.tbProportion.Enabled = False
                    Me.uteProportion.Enabled = False

                Case 3
                    Me.lblValueN.Enabled = False
                    Me.nudValueN.Enabled = False
                    Me.lblProportion.Enabled = True
                    Me.tbProportion.Enabled = True
                    Me.uteProportion.Enabled = True
            End Select
        Else
            Me.lblWholeField.Enabled = False
            Me.uceCorrectionMode.Enabled = False
            Me.lblValueN.Enabled = False
            Me.nudValueN.Enabled = False
            Me.lblProportion.Enabled = False
            Me.tbProportion.Enabled = False
            Me.uteProportion.Enabled = False

        End If

        ' Only a fully Checked state enables verification; unlike chkDefault, Indeterminate falls
        ' into the Else branch.
        If chkVerification.CheckState = Windows.Forms.CheckState.Checked Then
            Me.optVerificationMode.Enabled = True

            ' A CheckedIndex outside 0..2, such as -1 with no option picked, leaves both
            ' sub-option check boxes in their previous enabled state.
            Select Case Me.optVerificationMode.CheckedIndex
                Case 0
                    Me.chkConfirmWithoutChange.Enabled = True
                    Me.chkDoubleKeyingShowValues.Enabled = False

                Case 1
                    Me.chkConfirmWithoutChange.Enabled = False
                    Me.chkDoubleKeyingShowValues.Enabled = True

                Case 2
                    Me.chkConfirmWithoutChange.Enabled = False
                    Me.chkDoubleKeyingShowValues.Enabled = False
            End Select
        Else
            Me.optVerificationMode.Enabled = False
            Me.chkConfirmWithoutChange.Enabled = False
            Me.chkDoubleKeyingShowValues.Enabled = False
        End If

    End Sub

    Private Sub btnDefineFormats_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDefineFormats.Click
        ' The name is captured before the formatter dialog opens, because FillFormatterCombo
        ' clears the list and reselects the first field's formatter. Looking the name up again
        ' keeps the user's pick if that formatter still exists. If it was renamed or removed, the
        ' selection FillFormatterCombo made stays.
        Dim sSelectedFormatter As String = Me.uceFieldFormatting.Text
        modInfo.pApplicationWindow.ShowFormatterDialog()
        Me.FillFormatterCombo()
        Dim nSelectedIndex As Integer = Me.uceFieldFormatting.FindStringExact(sSelectedFormatter)
        If nSelectedIndex >= 0 Then
            Me.uceFieldFormatting.SelectedIndex = nSelectedIndex
        End If
    End Sub

    Private Sub FillGroupNameCombo()
        Dim ngj As Integer, sGroupName As String

        ' Adds each distinct non-empty group name used by any field of m_oClass. Entries already
        ' in the combo are kept, and an exact-match lookup skips duplicates.
        For ngj = 0 To m_oClass.Fields.Count - 1
            sGroupName = m_oClass.Fields.Item(ngj).GroupName
            If Len(sGroupName) > 0 Then
                If Me.uceGroupName.FindStringExact(sGroupName) = -1 Then
                    Me.uceGroupName.Items.Add(sGroupName)
                End If

            End If

        Next ngj
    End Sub


    ''' <summary>
    ''' Uses the first entry of m_FieldDefs as the reference, so m_FieldDefs must hold at least one
    ''' field definition. When several fields are edited together and their formatters differ, the
    ''' warning is shown but the first field's formatter is still preselected.
    ''' </summary>
    Private Sub FillFormatterCombo()
        Dim bDiffer As Boolean
        Dim sFormatterName As String
        Dim nCount As Integer
        Dim ngj As Integer
        Dim nIndex As Integer

        bDiffer = False
        ' -- set up the best field
        Dim sBestFormatterName As String = m_FieldDefs(0).FieldFormatter

        For Each Field As CscFieldDef In m_FieldDefs
            ' String.Compare here is case-sensitive, so formatter names differing only in case
            ' count as different; the loop stops at the first mismatch.
            If String.Compare(sBestFormatterName, Field.FieldFormatter) <> 0 Then
                bDiffer = True
                Exit For

            End If

        Next
        If bDiffer Then
            ' The warning is only ever set here, never cleared, so refilling the list does not
            ' remove it.
            Me.WarningProvider1.SetError(Me.uceFieldFormatting, m_oResMgr.GetString("WARNING_SettingsDiffer"))

        End If

        ' Index 0 is always the no-formatting entry and project formatters follow in project
        ' order, so formatter k lands at index k + 1.
        Me.uceFieldFormatting.Items.Clear()
        Me.uceFieldFormatting.Items.Add(m_oResMgr.GetString("NoFieldFormatting"))


        nCount = m_oProject.FieldFormatters.Count

        For ngj = 0 To nCount - 1
            sFormatterName = m_oProject.FieldFormatters.Item(ngj).Name
            Me.uceFieldFormatting.Items.Add(sFormatterName)

        Next ngj

        nIndex = Me.uceFieldFormatting.FindStringExact(sBestFormatterName)
        ' The test is > 0, not >= 0, so both a failed lookup (-1) and a match on the no-formatting
        ' text itself end on index 0.
        If nIndex > 0 Then
            Me.uceFieldFormatting.SelectedIndex = nIndex

        Else
            Me.uceFieldFormatting.SelectedIndex = 0

        End If

    End Sub

    Private Sub uceFieldFormatting_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uceFieldFormatting.ValueChanged
        If m_bDuringLoad = False Then
            m_bChanged = True
            m_bFormatterChanged = True

        End If
    End Sub

    ''' <summary>
    ''' Both typing a name and picking one from the list also set m_bTrainingPropsChanged, so a
    ''' group name edit always marks the training properties as changed.
    ''' </summary>
    Private Sub uceGroupName_TextChanged(ByVal sender As System.Object, e As System.EventArgs) Handles uceGroupName.TextChanged

        If m_bDuringLoad = False Then
            m_bChanged = True
            m_bGroupNameChanged = True
            m_bTrainingPropsChanged = True

        End If
    End Sub
    Private Sub uceGroupName_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uceGroupName.ValueChanged
        If m_bDuringLoad = False Then
            m_bChanged = True
            m_bGroupNameChanged = True
            m_bTrainingPropsChanged = True

        End If

    End Sub

    ''' <summary>
    ''' Must-confirm and always-valid are kept mutually exclusive. Unchecking chkAlwaysValid here
    ''' raises its own handler, which sets m_bAlwaysValidChanged and calls UpdateControls before
    ''' this handler calls it again.
    ''' </summary>
    Private Sub chkMustConfirmField_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMustConfirmField.CheckedChanged
        If m_bDuringLoad = False Then
            m_bChanged = True
            m_bManualConfirmationChanged = True
            If Me.chkMustConfirmField.Checked Then
                Me.chkAlwaysValid.Checked = False
            End If
            UpdateControls()
        End If
    End Sub

    ''' <summary>
    ''' Mirror of chkMustConfirmField_CheckedChanged: checking this box clears must-confirm, which
    ''' then raises that box's handler as well.
    ''' </summary>
    Private Sub chkAlwaysValid_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAlwaysValid.CheckedChanged
        If m_bDuringLoad = False Then
            m_bChanged = True
            m_bAlwaysValidChanged = True

            If chkAlwaysValid.Checked Then
                Me.chkMustConfirmField.Checked = False

            End If

            UpdateControls()

        End If
    End Sub

    ''' <summary>
    ''' Keeps m_MinValidConf at or above m_MinCopyConf. For example, dragging copy confidence to 80
    ''' while valid confidence is 70 raises valid confidence to 80 and shows it in txtMinValidConf.
    ''' This handler does not set m_bChanged itself.
    ''' </summary>
    Private Sub tbMinCopyConf_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbMinCopyConf.Scroll
        If m_bDuringLoad = False Then
            m_MinCopyConf = tbMinCopyConf.Value
            If m_MinCopyConf > m_MinValidConf Then
                m_MinValidConf = m_MinCopyConf
                Me.txtMinValidConf.Text = m_MinValidConf.ToString

            End If

            Me.txtMinCopyConf.Text = tbMinCopyConf.Value.ToString
            m_bMinCopyConfChanged = True

        End If
    End Sub

    Private Sub txtMinCopyConf_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMinCopyConf.ValueChanged
        If m_bDuringLoad = False Then
            Try
                Dim bValid As Boolean = True
                Dim sError As String
                Dim minValue As Double = Convert.ToDouble(txtMinCopyConf.Text)
                If (minValue < 0) Or (minValue > 100) Then
                    bValid = False
                    sError = m_oResMgr.GetString("InvalidConfidence")
                    Me.ErrorProvider.SetError(Me.txtMinCopyConf, String.Format(sError, 0, 100))

                End If

                If bValid = True Then
                    Me.ErrorProvider.SetError(Me.txtMinCopyConf, "")
                    m_MinCopyConf = Convert.ToDouble(txtMinCopyConf.Text)
                    tbMinCopyConf.Value = Convert.ToInt32(m_MinCopyConf)

                    If m_MinCopyConf > m_MinValidConf Then
                        m_MinValidConf = m_MinCopyConf
                        Me.txtMinValidConf.Text = m_MinValidConf.ToString

                    End If

                    m_bChanged = True
                    m_bMinCopyConfChanged = True
                End If
            Catch ex As Exception
                Me.ErrorProvider.SetError(Me.txtMinCopyConf, m_oResMgr.GetString("InvalidConfidence"))
            End Try
        Else
            ' While loading, any error left over from earlier input is cleared instead of
            ' validating.
            Me.ErrorProvider.SetError(Me.txtMinCopyConf, "")
        End If

    End Sub


    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    ''' <summary>
    ''' The help topic follows the visible tab: index 0 gives the general topic, index 1 the
    ''' correction topic, and any other tab keeps the general default. Both the Help button and F1
    ''' come here.
    ''' </summary>
    Private Sub InternalShowHelp()
        Dim nTopic As Integer = nHELP_GENERAL

        Select Case Me.TabOptions.SelectedTab.Index
            Case 0
                nTopic = nHELP_GENERAL

            Case 1
                nTopic = nHELP_CORRECTION

        End Select

        ShowWebHelp(nTopic, oIApplication.WebHelp_Modulename, GetWebHelpRegistryPath(oIApplication.WebHelp_RegRoot), oIApplication.WebHelp_ValueName, oIApplication.MsgBoxTitle)

    End Sub

    ''' <summary>
    ''' Returns True only when the field has an assigned locator and GetTrainableSrcLocators finds
    ''' at least one trainable source locator. A field with a non-empty TableModelName is passed as
    ''' a subfield.
    ''' </summary>
    Private Function isFieldLocatorTrainable(ByVal oClass As CscClass, ByVal oField As CscFieldDef) As Boolean
        Dim bResult As Boolean = False
        Dim oSrcFieldLoc As LocatorInfo
        Dim bIsSubfield As Boolean
        Dim trainableSrcLocList As List(Of LocatorInfo) = Nothing

        oSrcFieldLoc = GetAssignedLocator(oClass, oField.Index)

        If (oSrcFieldLoc IsNot Nothing) Then
            bIsSubfield = Len(oField.TableModelName) > 0
            ' trainableSrcLocList starts as Nothing and its Count is read right after, so this
            ' call must assign the list.
            GetTrainableSrcLocators(oClass, oSrcFieldLoc.Name, oSrcFieldLoc.SubFieldName, True, trainableSrcLocList, bIsSubfield)

            If trainableSrcLocList.Count > 0 Then
                bResult = True

            End If

        End If

        Return bResult

    End Function

    Private Sub dlgFieldOptions_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()

        End If

    End Sub

    Private Sub cmbOcrProfiles_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOcrProfiles.SelectionChanged
        If (m_bDuringLoad = False) Then
            ' The item's DataValue is converted through Long to Integer. Int32.MinValue marks the
            ' none entry and MpsDefaultZrOcr marks the project default entry; other values are
            ' real profile ids.
            m_CurrentProfileId = CInt(CLng(cmbOcrProfiles.SelectedItem.DataValue))
            m_bChanged = True
            m_bRereadChanged = True

        End If

        ' Runs even while loading, so the edit button always matches the selected entry; only the
        ' none entry disables it.
        btnEditProfile.Enabled = m_CurrentProfileId <> Int32.MinValue

    End Sub

    Private Sub btnOCR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOCR.Click
        modInfo.pApplicationWindow.ShowRecogProfilesDialog()
        FillProfilesCombo()

    End Sub

    ''' <summary>
    ''' Rebuilds the list as: index 0 none (Int32.MinValue), index 1 the project default, then
    ''' zone-type profiles only. nItem tracks the combo index of each added profile. For example,
    ''' with profiles [page, zoneA, zoneB] and the current id equal to zoneB's, zoneA lands at 2,
    ''' zoneB at 3, and index 3 is selected.
    ''' </summary>
    Private Sub FillProfilesCombo()
        Dim nItem As Integer
        Dim nSelectedItem As Integer
        Dim i As Integer
        Dim oProfile As Galtarix.Memphis.FR.IMpsRecogProfile

        cmbOcrProfiles.Items.Clear()

        Dim text As String = "<" & m_oResMgr.GetString("UseProfileNone") & ">"
        cmbOcrProfiles.Items.Add(Int32.MinValue, text)

        ' The default entry carries the MpsDefaultZrOcr marker rather than a real id. Its label
        ' shows the name of the profile the project currently names as its default zone profile.
        text = "<" & m_oResMgr.GetString("UseProfileDefault") & "> (" & m_oProject.RecogProfiles.ItemById(m_oProject.RecogProfiles.DefaultProfileIdZrOcr).Name & ")"
        cmbOcrProfiles.Items.Add(Galtarix.Memphis.Forms.MpsDefaultRecogProfile.MpsDefaultZrOcr, text)

        nItem = 2      ' The default position for the currently Selected Profile

        For i = 0 To m_oProject.RecogProfiles.Count - 1
            oProfile = m_oProject.RecogProfiles.Item(i)

            If oProfile.Type = Galtarix.Memphis.FR.MpsRecogType.MpsRecogTypeZone Then
                text = oProfile.Name & " (" & oProfile.Displayname & ")"
                cmbOcrProfiles.Items.Add(oProfile.Id, text)

                If oProfile.Id = m_CurrentProfileId Then
                    nSelectedItem = nItem

                End If

                nItem = nItem + 1

            End If

        Next

        If m_CurrentProfileId = Int32.MinValue Then
            cmbOcrProfiles.SelectedIndex = 0

        ElseIf m_CurrentProfileId = Galtarix.Memphis.Forms.MpsDefaultRecogProfile.MpsDefaultZrOcr Then
            cmbOcrProfiles.SelectedIndex = 1

        Else
            ' If the current id matches none of the listed zone profiles, nSelectedItem keeps its
            ' initial 0, so the none entry is shown.
            cmbOcrProfiles.SelectedIndex = nSelectedItem

        End If

    End Sub

    ''' <summary>
    ''' For the default entry, the project's current default zone profile is edited.
    ''' m_ZoneRecognizing, m_ZoneRecogProfileRegistry and m_Profiles are created or assigned the
    ''' first time this runs and reused afterwards.
    ''' </summary>
    Private Sub btnEditProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditProfile.Click
        If m_CurrentProfileId = Int32.MinValue Then
            Exit Sub

        End If

        Dim newZoneRecogDlg As Galtarix.Recognizer.dlgZoneRecogProfile

        newZoneRecogDlg = New Recognizer.dlgZoneRecogProfile

        If m_ZoneRecognizing Is Nothing Then
            m_ZoneRecognizing = New MpsZoneRecognizingClass

        End If

        If m_ZoneRecogProfileRegistry Is Nothing Then
            m_ZoneRecogProfileRegistry = New MpsZoneRecogProfileRegistryClass

        End If

        ' Initialize profiles
        If m_Profiles Is Nothing Then
            m_Profiles = m_oProject.RecogProfiles

        End If

        Dim OriginalProfile As IMpsZoneRecogProfile

        ' Load the original profile
        If m_CurrentProfileId = Int32.MinValue OrElse m_CurrentProfileId = Galtarix.Memphis.Forms.MpsDefaultRecogProfile.MpsDefaultZrOcr Then
            OriginalProfile = m_Profiles.ItemById(m_Profiles.DefaultProfileIdZrOcr)

        Else
            OriginalProfile = m_Profiles.ItemById(m_CurrentProfileId)

        End If

        newZoneRecogDlg.Init(m_ZoneRecogProfileRegistry, OriginalProfile, False, False, False, "")

        newZoneRecogDlg.ShowDialog()

        If newZoneRecogDlg.Modified Then
            Dim newProfile As IMpsZoneRecogProfile

            ' get new edited data
            newProfile = newZoneRecogDlg.Profile

            ' The edited profile takes the original's name and id, so the combo and anything
            ' holding that id still find it after the swap.
            newProfile.Name = OriginalProfile.Name
            newProfile.Id = OriginalProfile.Id

            ' Removing and then appending moves the profile to the end of the collection. Its
            ' combo index can change, but FillProfilesCombo reselects it by id.
            m_Profiles.RemoveById(OriginalProfile.Id)
            m_Profiles.Append(newProfile)
            FillProfilesCombo()

        End If

        newZoneRecogDlg.Dispose()

    End Sub

    ''' <summary>
    ''' m_bDuringLoad is set as a re-entry guard: writing txtRereadMinConf.Text raises
    ''' txtMinRereadConf_TextChanged, which sees the flag and returns, so the two controls do not
    ''' update each other twice. The flag must be reset at the end.
    ''' </summary>
    Private Sub tbRereadMinConf_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbRereadMinConf.Scroll
        If m_bDuringLoad = False Then
            m_bDuringLoad = True

            m_RereadMinConf = tbRereadMinConf.Value
            Me.txtRereadMinConf.Text = tbRereadMinConf.Value.ToString()
            m_bRereadMinConfChanged = True
            m_bChanged = True

            m_bDuringLoad = False

        End If

    End Sub

    ''' <summary>
    ''' Text that is not an integer is ignored and the old value stays. If assigning the track bar
    ''' throws, for instance for a value outside its range, the exception is swallowed before
    ''' m_RereadMinConf is set, so the stored value is kept. Finally always releases the guard.
    ''' </summary>
    Private Sub txtMinRereadConf_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRereadMinConf.TextChanged
        If m_bDuringLoad = False Then
            Dim nRereadMinConf As Integer

            If Not Integer.TryParse(txtRereadMinConf.Text, nRereadMinConf) Then
                Exit Sub

            End If

            m_bDuringLoad = True

            Try
                tbRereadMinConf.Value = nRereadMinConf
                m_RereadMinConf = nRereadMinConf

                m_bRereadMinConfChanged = True
                m_bChanged = True
            Catch ex As Exception
            Finally
                m_bDuringLoad = False
            End Try

        End If

    End Sub

    Private Sub chkCorrection_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCorrection.CheckedChanged
        If m_bDuringLoad = False Then
            UpdateControls()
            m_bChanged = True
            m_bCorrectThisFieldChanged = True

        End If

    End Sub

    Private Sub uceCorrectionMode_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uceCorrectionMode.ValueChanged
        If m_bDuringLoad = False Then
            UpdateControls()
            m_bChanged = True
            m_bCorrectionModeChanged = True

        End If

        ' This runs whether or not the form is loading. Whenever mode 2 is selected, the N box
        ' gets focus with all its digits selected (value 12 selects 2 characters), so typing
        ' replaces the value.
        If Me.uceCorrectionMode.SelectedIndex = 2 Then
            Me.nudValueN.Focus()
            Me.nudValueN.Select(0, Me.nudValueN.Value.ToString().Length)

        End If

    End Sub

    Private Sub chkVerification_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkVerification.CheckedChanged
        If m_bDuringLoad = False Then
            UpdateControls()
            m_bChanged = True
            m_bVerificationModeChanged = True

        End If

    End Sub

    Private Sub optVerificationMode_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optVerificationMode.ValueChanged
        ' The sub-options are reset on every mode change, even during load: mode 1 (show values)
        ' checks chkDoubleKeyingShowValues, and the other modes clear both boxes. A Checked value
        ' that actually changes raises that box's own handler.
        Select Case Me.optVerificationMode.CheckedIndex
            Case 0
                Me.chkDoubleKeyingShowValues.Checked = False
                Me.chkConfirmWithoutChange.Checked = False

            Case 1
                Me.chkDoubleKeyingShowValues.Checked = True
                Me.chkConfirmWithoutChange.Checked = False

            Case 2
                Me.chkDoubleKeyingShowValues.Checked = False
                Me.chkConfirmWithoutChange.Checked = False

        End Select
        If m_bDuringLoad = False Then
            UpdateControls()
            m_bChanged = True
            m_bVerificationModeChanged = True

        End If

    End Sub

    ''' <summary>
    ''' Only m_bChanged is set here; the proportion text box handler clamps the value and sets
    ''' m_bCorrectionValueChanged.
    ''' </summary>
    Private Sub tbProportion_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbProportion.ValueChanged
        If m_bDuringLoad = False Then
            Me.uteProportion.Text = Me.tbProportion.Value.ToString
            m_bChanged = True

        End If

    End Sub

    ''' <summary>
    ''' Normalizes the proportion: empty text becomes "0", and text that is not a number or does not
    ''' fit a Short becomes 0. The result is then clamped to 0..100 and written back to both
    ''' controls. For example, "250" gives 100, "-5" gives 0, and "40000" overflows Short and gives
    ''' 0.
    ''' </summary>
    Private Sub uteProportion_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uteProportion.ValueChanged
        If m_bDuringLoad = False Then
            If Me.uteProportion.Text = "" Then
                Me.uteProportion.Text = "0"

            End If

            Dim value As Integer

            Try
                value = Short.Parse(Me.uteProportion.Text)

            Catch ex As Exception
                value = 0

            End Try

            If value < 0 Then
                value = 0

            End If

            If value > 100 Then
                value = 100

            End If

            Me.tbProportion.Value = value
            Me.uteProportion.Text = value.ToString

            m_bChanged = True
            m_bCorrectionValueChanged = True

        End If

    End Sub

    ''' <summary>
    ''' Same normalization as the proportion, but with only a lower bound of 0. Any value that fits
    ''' a Short is kept, and "40000" still falls back to 0.
    ''' </summary>
    Private Sub nudValueN_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudValueN.ValueChanged
        If (m_bDuringLoad = False) Then
            If (Me.nudValueN.Text = "") Then
                nudValueN.Text = "0"

            End If

            Dim value As Integer

            Try
                value = Short.Parse(Me.nudValueN.Text)
            Catch ex As Exception
                value = 0

            End Try

            If value < 0 Then
                value = 0

            End If

            Me.nudValueN.Text = value.ToString

            m_bChanged = True
            m_bCorrectionValueChanged = True

        End If

    End Sub

    Private Sub chkConfirmWithoutChange_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkConfirmWithoutChange.CheckedChanged
        If m_bDuringLoad = False Then
            UpdateControls()
            m_bChanged = True
            m_bVerificationModeChanged = True

        End If

    End Sub

    Private Sub chkDoubleKeyingShowValues_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDoubleKeyingShowValues.CheckedChanged
        If m_bDuringLoad = False Then
            UpdateControls()
            m_bChanged = True
            m_bVerificationModeChanged = True

        End If

    End Sub

    ''' <summary>
    ''' Besides the flag, this also re-runs UpdateControls, although the enabled states computed
    ''' there do not read chkUseForStatistics.
    ''' </summary>
    Private Sub chkUseForStatistics_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseForStatistics.CheckedChanged
        If m_bDuringLoad = False Then
            UpdateControls()
            m_bChanged = True
            m_bUseForStatisticsChanged = True

        End If

    End Sub


    ''' <summary>
    ''' Edits the display-name localizations of the first field definition in place, even when
    ''' several fields are selected. A pending display-name edit is pushed in as the default first
    ''' so the dialog shows it; if the dialog is cancelled, the old default is restored.
    ''' </summary>
    Private Sub btnLocalizations_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLocalizations.Click
        Dim dlgLocalizations As New dlgLocalizations
        Dim bOK As Boolean
        Dim sDialogTitle As String
        Dim sColumnText As String
        Dim BestField As CscFieldDef
        Dim sOldDefaultDisplayName As String

        BestField = m_FieldDefs(0)
        sOldDefaultDisplayName = BestField.DisplayNameLocalizations.Default

        If m_bDisplayNameChanged Then
            BestField.DisplayNameLocalizations.Default = txtDisplayName.Text

        End If

        sDialogTitle = String.Format(m_oResMgr.GetString("CAPTION_DlgLocalizations"), BestField.Name)
        sColumnText = m_oResMgr.GetString("DisplayName")

        bOK = dlgLocalizations.Start(Me, m_oProject, m_FieldDefs(0).DisplayNameLocalizations, oIApplication.MsgBoxTitle, sDialogTitle, sColumnText)

        If bOK Then
            ' After OK the Cancel button is disabled, so the in-place change to the localizations
            ' cannot be abandoned through Cancel. The text box then shows whatever default the
            ' dialog left.
            Me.btnCancel.Enabled = False
            Me.txtDisplayName.Text = m_FieldDefs(0).DisplayNameLocalizations.Default
            m_bChanged = True

        ElseIf m_bDisplayNameChanged Then
            BestField.DisplayNameLocalizations.Default = sOldDefaultDisplayName

        End If

        dlgLocalizations.Dispose()
        dlgLocalizations = Nothing

    End Sub

    ''' <summary>
    ''' Like the statistics box, this re-runs UpdateControls even though none of the states computed
    ''' there depend on this check box.
    ''' </summary>
    Private Sub chkMonitorForAutoTraining_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMonitorForAutoTraining.CheckedChanged
        If m_bDuringLoad = False Then
            UpdateControls()
            m_bChanged = True
            m_bMonitorForAutoTrainingChanged = True

        End If

    End Sub

#End Region

End Class
