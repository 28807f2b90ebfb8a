' Edits the registration settings of an advanced zone locator: which registration modes are on,
' their minimum confidences and the limits for local image registration. UpdateData copies values
' between the locator and the controls in either direction, then works out which controls are
' enabled. Change handlers write back into the locator, raise Modified, and usually redraw the
' zone viewer and update the dialog's zones. The m_UpdateInProgress flag keeps handlers from
' saving while the control sets its own widgets. LocatorDef and AdvZoneLocDialog must be set
' before the first update, because UpdateData uses both.
Imports Galtarix.Cascade.AdvZoneLoc
Imports Galtarix.Cascade.Project
Imports Infragistics.Win.UltraWinEditors

Partial Public Class ctlRegistration
    Implements ILocZoneControl

    ''' <summary>
    ''' Set through LocatorDef; m_ZoneLoc is its LocatorMethod cast to the advanced zone locator.
    ''' </summary>
    Private m_LocatorDef As CscLocatorDef
    Private m_ZoneViewer As frmZoneView
    ''' <summary>
    ''' The locator whose registration fields are read and written; while it is Nothing, UpdateData
    ''' does nothing at all.
    ''' </summary>
    Private m_ZoneLoc As CscAdvZoneLocator
    Private m_dlgLocZone As dlgLocZone
    ''' <summary>
    ''' True while the control writes to its own widgets, so the CheckedChanged and ValueChanged
    ''' events this causes do not save a half-set state or raise Modified.
    ''' </summary>
    Private m_UpdateInProgress As Boolean = False
    ''' <summary>
    ''' Set when a numeric value changes, so that the slower viewer and zone refresh runs once when
    ''' focus leaves the field, not on every step.
    ''' </summary>
    Private m_UpdateRegistrationOnLeave As Boolean = False
    ''' <summary>
    ''' The meta mode as last loaded or accepted. optRegMode_ValueChanged needs it because
    ''' CheckedIndex already holds the new choice when that event fires.
    ''' </summary>
    Private m_OldRegMetaMode As CscRegMetaType

    ''' <summary>
    ''' Defaults in percent, applied when the meta mode changes. The layout value goes into the
    ''' image threshold.
    ''' </summary>
    Private Const MinRegistrationOcrConfidence As Integer = 50
    Private Const MinRegistrationLinesConfidence As Integer = 80
    Private Const MinRegistrationLayoutConfidence As Integer = 70

    ''' <summary>
    ''' With Save True, copies the controls into the locator; with False, copies the locator into
    ''' the controls. Both paths then recompute which controls are enabled from the resulting state.
    ''' </summary>
    Public Sub UpdateData(ByVal Save As Boolean)
        Dim l_GroupsEnabled As Boolean
        Dim l_AnyRegSelected As Boolean

        If (m_ZoneLoc IsNot Nothing) Then
            m_UpdateInProgress = True

            If (Save) Then
                With m_ZoneLoc
                    ' Stores the option index as the meta mode, so the option items must be in the
                    ' same order as the CscRegMetaType values.
                    .RegMetaMode = optRegMetaMode.CheckedIndex
                    ' RegModes is rebuilt from zero as bit flags; with Image and Lines checked it
                    ' ends as cscRegImage Or cscRegLines.
                    .RegModes = 0
                    If (chkRegImage.Checked) Then .RegModes = .RegModes Or CscRegMode.cscRegImage
                    If (chkRegLines.Checked) Then .RegModes = .RegModes Or CscRegMode.cscRegLines
                    If (chkRegOCR.Checked) Then .RegModes = .RegModes Or CscRegMode.cscRegOCR
                    If (chkRegAnchors.Checked) Then .RegModes = .RegModes Or CscRegMode.cscRegAnchors
                    ' The controls show percent and the locator stores fractions, so 80 becomes
                    ' 0.8. Max distances are stored unscaled, but max errors are divided by 100.
                    .RegMinConfImage = Convert.ToDouble(nudMinRegConfImage.Value) / 100
                    .RegMinConfLines = Convert.ToDouble(nudMinRegConfLines.Value) / 100
                    .RegMinConfOCR = Convert.ToDouble(nudMinRegConfOCR.Value) / 100
                    .RegMinConfAnchor = Convert.ToDouble(nudMinRegConfAnchors.Value) / 100
                    .RegLocalVectors = chkRegLocalVectors.Checked
                    .RegLocalImage = chkRegLocalImage.Checked
                    .RegLocalInvalidates = chkRegLocalInvalidates.Checked
                    .RegLocalImageMaxDistHor = Convert.ToDouble(nudRegMaxDistHor.Value)
                    .RegLocalImageMaxDistVer = Convert.ToDouble(nudRegMaxDistVer.Value)
                    .RegLocalImageMaxErrors = Convert.ToDouble(nudRegMaxErr.Value) / 100
                End With
            Else
                With m_ZoneLoc
                    ' Remembers the loaded mode so a later change can tell whether advanced
                    ' settings would be lost.
                    m_OldRegMetaMode = m_ZoneLoc.RegMetaMode
                    optRegMetaMode.CheckedIndex = .RegMetaMode
                    ' A checkbox is ticked when its flag's bit is set in RegModes, whatever other
                    ' bits are set.
                    chkRegImage.Checked = ((.RegModes And CscRegMode.cscRegImage) > 0)
                    chkRegLines.Checked = ((.RegModes And CscRegMode.cscRegLines) > 0)
                    chkRegOCR.Checked = ((.RegModes And CscRegMode.cscRegOCR) > 0)
                    chkRegAnchors.Checked = ((.RegModes And CscRegMode.cscRegAnchors) > 0)
                    ' The reverse of the save scaling: 0.7 in the locator shows as 70.
                    nudMinRegConfImage.Value = Convert.ToDecimal(.RegMinConfImage * 100)
                    nudMinRegConfLines.Value = Convert.ToDecimal(.RegMinConfLines * 100)
                    nudMinRegConfOCR.Value = Convert.ToDecimal(.RegMinConfOCR * 100)
                    nudMinRegConfAnchors.Value = Convert.ToDecimal(.RegMinConfAnchor * 100)
                    chkRegLocalVectors.Checked = .RegLocalVectors
                    chkRegLocalImage.Checked = .RegLocalImage
                    chkRegLocalInvalidates.Checked = .RegLocalInvalidates
                    nudRegMaxDistHor.Value = Convert.ToDecimal(.RegLocalImageMaxDistHor)
                    nudRegMaxDistVer.Value = Convert.ToDecimal(.RegLocalImageMaxDistVer)
                    nudRegMaxErr.Value = Convert.ToDecimal(.RegLocalImageMaxErrors * 100)
                End With
            End If

            ' The global and local groups can only be edited in advanced mode.
            l_GroupsEnabled = (optRegMetaMode.CheckedIndex = CscRegMetaType.cscRegAdvanced)
            grpGlobalReg.Enabled = l_GroupsEnabled
            grpLocalReg.Enabled = l_GroupsEnabled

            ' Each threshold is enabled only when its own mode is checked; with no mode checked,
            ' all of them are disabled.
            l_AnyRegSelected = chkRegImage.Checked Or chkRegLines.Checked Or chkRegOCR.Checked Or chkRegAnchors.Checked
            nudMinRegConfImage.Enabled = l_AnyRegSelected And chkRegImage.Checked
            nudMinRegConfLines.Enabled = l_AnyRegSelected And chkRegLines.Checked
            nudMinRegConfOCR.Enabled = l_AnyRegSelected And chkRegOCR.Checked
            nudMinRegConfAnchors.Enabled = l_AnyRegSelected And chkRegAnchors.Checked

            chkRegLocalImage.Enabled = l_AnyRegSelected
            ' Reads m_ZoneLoc.RegModes rather than the checkboxes, so it sees the just-saved or
            ' just-loaded value. RegModes equal to cscRegLines alone disables local vectors; Lines
            ' plus Image enables them.
            chkRegLocalVectors.Enabled = l_AnyRegSelected And (Not m_ZoneLoc.RegModes = CscRegMode.cscRegLines)
            ' The settings below depend on local image registration being both enabled and
            ' checked. Max errors and its label also need invalidates to be checked.
            chkRegLocalInvalidates.Enabled = chkRegLocalImage.Enabled And chkRegLocalImage.Checked
            nudRegMaxDistHor.Enabled = chkRegLocalImage.Enabled And chkRegLocalImage.Checked
            nudRegMaxDistVer.Enabled = chkRegLocalImage.Enabled And chkRegLocalImage.Checked
            nudRegMaxErr.Enabled = chkRegLocalInvalidates.Enabled And chkRegLocalInvalidates.Checked
            lblMaxHor.Enabled = chkRegLocalImage.Enabled And chkRegLocalImage.Checked
            lblMaxVer.Enabled = chkRegLocalImage.Enabled And chkRegLocalImage.Checked
            lblMaxFail.Enabled = chkRegLocalInvalidates.Enabled And chkRegLocalInvalidates.Checked

            ' Every load or save ends by having the owning dialog's anchors control update itself.
            m_dlgLocZone.CtlAnchors.UpdateAnchors()

            m_UpdateInProgress = False
        End If
    End Sub

    Private Sub chkRegLines_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRegLines.CheckedChanged
        HandleRegistrationTypeChanged()
    End Sub

    Private Sub chkRegOCR_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRegOCR.CheckedChanged
        HandleRegistrationTypeChanged()
    End Sub

    Private Sub chkRegImage_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRegImage.CheckedChanged
        HandleRegistrationTypeChanged()
    End Sub

    ''' <summary>
    ''' The anchors checkbox also re-checks the missing-anchors warning, which only shows while this
    ''' box is checked.
    ''' </summary>
    Private Sub chkRegAnchors_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRegAnchors.CheckedChanged
        HandleRegistrationTypeChanged()
        CheckMinimumAnchorsCountForRegistration()
    End Sub

    ''' <summary>
    ''' Shared by the four mode checkboxes. It saves, raises Modified, redraws the viewer page if a
    ''' viewer is set, then updates the dialog's zones. It is ignored during internal updates.
    ''' </summary>
    Private Sub HandleRegistrationTypeChanged()
        If Not m_UpdateInProgress Then
            UpdateData(True)
            RaiseEvent Modified()
            If m_ZoneViewer IsNot Nothing Then m_ZoneViewer.RefreshCurrentPage(False)
            m_dlgLocZone.UpdateZones(True, True)
        End If
    End Sub

    ''' <summary>
    ''' Same save and refresh sequence as a mode change.
    ''' </summary>
    Private Sub chkRegLocalVectors_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRegLocalVectors.CheckedChanged
        If Not m_UpdateInProgress Then
            UpdateData(True)
            RaiseEvent Modified()
            If m_ZoneViewer IsNot Nothing Then m_ZoneViewer.RefreshCurrentPage(False)
            m_dlgLocZone.UpdateZones(True, True)
        End If
    End Sub

    Private Sub chkRegLocalImage_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRegLocalImage.CheckedChanged
        If Not m_UpdateInProgress Then
            UpdateData(True)
            RaiseEvent Modified()
            If m_ZoneViewer IsNot Nothing Then m_ZoneViewer.RefreshCurrentPage(False)
            m_dlgLocZone.UpdateZones(True, True)
        End If
    End Sub

    ''' <summary>
    ''' Only saves and raises Modified, without redrawing the viewer or updating zones.
    ''' </summary>
    Private Sub chkRegLocalInvalidates_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRegLocalInvalidates.CheckedChanged
        If Not m_UpdateInProgress Then
            UpdateData(True)
            RaiseEvent Modified()
        End If
    End Sub

    ''' <summary>
    ''' Saves on every value change but leaves the refresh to the Leave handler.
    ''' </summary>
    Private Sub nudRegMaxDistHor_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudRegMaxDistHor.ValueChanged
        If Not m_UpdateInProgress Then
            UpdateData(True)
            RaiseEvent Modified()
            m_UpdateRegistrationOnLeave = True
        End If
    End Sub

    Private Sub nudRegMaxDistVer_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudRegMaxDistVer.ValueChanged
        If Not m_UpdateInProgress Then
            UpdateData(True)
            RaiseEvent Modified()
            m_UpdateRegistrationOnLeave = True
        End If
    End Sub

    ''' <summary>
    ''' Max errors is saved immediately, and no deferred refresh is scheduled for it.
    ''' </summary>
    Private Sub nudRegMaxErr_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudRegMaxErr.ValueChanged
        If Not m_UpdateInProgress Then
            UpdateData(True)
            RaiseEvent Modified()
        End If
    End Sub

    ''' <summary>
    ''' The distance and confidence fields share one Leave handler, which runs the refresh only if a
    ''' value changed since it last ran.
    ''' </summary>
    Private Sub nudRegMaxDistHor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudRegMaxDistHor.Leave
        HandleNumericUpDownLeave()
    End Sub

    Private Sub nudRegMaxDistVer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudRegMaxDistVer.Leave
        HandleNumericUpDownLeave()
    End Sub

    Private Sub nudMinRegConfImage_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudMinRegConfImage.Leave
        HandleNumericUpDownLeave()
    End Sub

    Private Sub nudMinRegConfOCR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudMinRegConfOCR.Leave
        HandleNumericUpDownLeave()
    End Sub

    Private Sub nudMinRegConfLines_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudMinRegConfLines.Leave
        HandleNumericUpDownLeave()
    End Sub

    Private Sub nudMinRegConfAnchors_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudMinRegConfAnchors.Leave
        HandleNumericUpDownLeave()
    End Sub

    ''' <summary>
    ''' Clears the flag before refreshing, so a second Leave without a new change does nothing.
    ''' </summary>
    Private Sub HandleNumericUpDownLeave()
        If m_UpdateRegistrationOnLeave Then
            m_UpdateRegistrationOnLeave = False
            If m_ZoneViewer IsNot Nothing Then m_ZoneViewer.RefreshCurrentPage(False)
            m_dlgLocZone.UpdateZones(True, True)
        End If
    End Sub

    Private Sub nudMinRegConfImage_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudMinRegConfImage.ValueChanged
        HandleConfidenceChanged()
    End Sub

    Private Sub nudMinRegConfLines_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudMinRegConfLines.ValueChanged
        HandleConfidenceChanged()
    End Sub

    Private Sub nudMinRegConfOCR_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudMinRegConfOCR.ValueChanged
        HandleConfidenceChanged()
    End Sub

    Private Sub nudMinRegConfAnchors_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudMinRegConfAnchors.ValueChanged
        HandleConfidenceChanged()
    End Sub

    ''' <summary>
    ''' Confidence changes are saved at once. The viewer and zone refresh waits until focus leaves
    ''' the field.
    ''' </summary>
    Private Sub HandleConfidenceChanged()
        If Not m_UpdateInProgress Then
            UpdateData(True)
            RaiseEvent Modified()
            m_UpdateRegistrationOnLeave = True
        End If
    End Sub

    ''' <summary>
    ''' When the previous mode was advanced, the user must confirm losing the advanced settings. On
    ''' Cancel, the selection is set back under the flag, so this handler does not run again for
    ''' that change.
    ''' </summary>
    Private Sub optRegMode_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optRegMetaMode.ValueChanged
        If Not m_UpdateInProgress Then
            If m_OldRegMetaMode = CscRegMetaType.cscRegAdvanced Then
                If MessageBox.Show(My.Resources.ctlRegistration_lng.LoseAdvancedChanges, Galtarix.Shared.modMain.AppTitle, MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.Cancel Then
                    m_UpdateInProgress = True
                    optRegMetaMode.CheckedIndex = CscRegMetaType.cscRegAdvanced
                    m_UpdateInProgress = False
                    Exit Sub
                End If
            End If
            ' Accepts the new mode, then resets all settings under the flag so the many change
            ' events don't each save and refresh.
            m_OldRegMetaMode = optRegMetaMode.CheckedIndex
            m_UpdateInProgress = True
            ' None turns every mode off. Any other mode turns on Image and Lines only.
            If optRegMetaMode.CheckedIndex = CscRegMetaType.cscRegNone Then
                chkRegImage.Checked = False
                chkRegLines.Checked = False
                chkRegOCR.Checked = False
                chkRegAnchors.Checked = False
            Else
                chkRegImage.Checked = True
                chkRegLines.Checked = True
                chkRegOCR.Checked = False
                chkRegAnchors.Checked = False
            End If
            nudMinRegConfImage.Value = MinRegistrationLayoutConfidence
            nudMinRegConfLines.Value = MinRegistrationLinesConfidence
            nudMinRegConfOCR.Value = MinRegistrationOcrConfidence
            chkRegLocalVectors.Checked = False
            chkRegLocalImage.Checked = True
            chkRegLocalInvalidates.Checked = True
            nudRegMaxDistHor.Value = 5
            nudRegMaxDistVer.Value = 5
            nudRegMaxErr.Value = 25
            ' With the flag cleared, a single save stores all the defaults, then one Modified and
            ' one refresh follow.
            m_UpdateInProgress = False
            UpdateData(True)
            RaiseEvent Modified()
            If m_ZoneViewer IsNot Nothing Then m_ZoneViewer.RefreshCurrentPage(False)
            m_dlgLocZone.UpdateZones(True, True)
        End If
    End Sub

    ''' <summary>
    ''' Shows one help picture and arrow pair while the global group is enabled (advanced mode) and
    ''' the other pair otherwise.
    ''' </summary>
    Private Sub grpGlobalReg_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grpGlobalReg.EnabledChanged
        If grpGlobalReg.Enabled Then
            picHelp.Visible = True
            picArrow.Visible = True
            picHelp2.Visible = False
            picArrow2.Visible = False
        Else
            picHelp2.Visible = True
            picArrow2.Visible = True
            picHelp.Visible = False
            picArrow.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Loads the controls from the locator first, then evaluates the anchor warning.
    ''' </summary>
    Public Sub InitialUpdate() Implements ILocZoneControl.InitialUpdate
        UpdateData(False)
        UpdateControls()
    End Sub

    Public Sub UpdateControls() Implements ILocZoneControl.UpdateControls
        CheckMinimumAnchorsCountForRegistration()
    End Sub

    Public Sub Activate(ByVal Activate As Boolean) Implements ILocZoneControl.Activate
        If Activate Then UpdateControls()
    End Sub

    ''' <summary>
    ''' Every handler has already written its change into the locator, so there is nothing left to
    ''' store.
    ''' </summary>
    Public Sub Save() Implements ILocZoneControl.Save
        'nothing done here
    End Sub

    Public Event Modified() Implements ILocZoneControl.Modified

    ''' <summary>
    ''' CType throws InvalidCastException if LocatorMethod is some other locator type, so this
    ''' control only accepts advanced zone locators.
    ''' </summary>
    Public WriteOnly Property LocatorDef() As CscLocatorDef
        Set(ByVal value As CscLocatorDef)
            m_LocatorDef = value
            m_ZoneLoc = CType(m_LocatorDef.LocatorMethod, CscAdvZoneLocator)
        End Set
    End Property

    Public WriteOnly Property AdvZoneLocDialog() As dlgLocZone
        Set(ByVal value As dlgLocZone)
            m_dlgLocZone = value
        End Set
    End Property

    Public WriteOnly Property ZoneViewer() As frmZoneView
        Set(ByVal value As frmZoneView)
            m_ZoneViewer = value
        End Set
    End Property

#Region "Anchor things"


    Private Const MinimumAnchorsRequiredForRegistration = 3

    Private ReadOnly _warningImage As Bitmap = My.Resources.Warning32
    ''' <summary>
    ''' A blank bitmap used as the off phase of the blinking warning and whenever the warning is
    ''' hidden.
    ''' </summary>
    Private ReadOnly _transparentImage As Bitmap = New Bitmap(16, 16)

    ''' <summary>
    ''' Flips on every call while the warning applies, so that successive timer ticks alternate
    ''' between the warning and blank images.
    ''' </summary>
    Private _toggleImageDisplayState As Boolean = True

    ''' <summary>
    ''' Hides the warning and stops the timer when anchors registration is off or the control is
    ''' hidden. Otherwise it shows the warning while dlgLocZone.GetAnchorsCountMissmatch reports a
    ''' mismatch for the locator.
    ''' </summary>
    Private Sub CheckMinimumAnchorsCountForRegistration()
        If Not chkRegAnchors.Checked Or Not Me.Visible Then
            PictureBox_WarningMissingAnchors.Visible = False
            PictureBox_WarningMissingAnchors.Image = _transparentImage
            TimerBlinkingWarning.Stop()
            Return
        End If

        If dlgLocZone.GetAnchorsCountMissmatch(m_ZoneLoc) Then
            PictureBox_WarningMissingAnchors.Visible = True

            If (_toggleImageDisplayState) Then
                PictureBox_WarningMissingAnchors.Image = _warningImage
            Else
                PictureBox_WarningMissingAnchors.Image = _transparentImage
            End If
            _toggleImageDisplayState = Not _toggleImageDisplayState
            ' The timer keeps calling back here, so each tick toggles the image until the mismatch
            ' clears or the box is unchecked.
            TimerBlinkingWarning.Start()
        Else
            PictureBox_WarningMissingAnchors.Visible = False
            PictureBox_WarningMissingAnchors.Image = _transparentImage
            TimerBlinkingWarning.Stop()
        End If
    End Sub

    ''' <summary>
    ''' Each tick re-runs the whole check, so the warning disappears on the first tick after its
    ''' condition no longer holds.
    ''' </summary>
    Private Sub TimerBlinkingWarning_Tick(sender As Object, e As EventArgs) Handles TimerBlinkingWarning.Tick
        CheckMinimumAnchorsCountForRegistration()
    End Sub

    ''' <summary>
    ''' Showing the control re-evaluates the warning; hiding it only stops the blinking timer.
    ''' </summary>
    Private Sub ctlRegistration_VisibleChanged(sender As Object, e As EventArgs) Handles MyClass.VisibleChanged
        If (Me.Visible) Then
            CheckMinimumAnchorsCountForRegistration()
            Return
        End If

        TimerBlinkingWarning.Stop()
    End Sub

#End Region
End Class
