' Fills a zone settings dialog from one or more selected advanced zones, and for a multi-selection
' marks settings that differ among them. Init must run first. It stores the zone list, locator,
' document, project and owning dialog in form fields and classifies the first zone as child or
' parent and as member or group. It then builds the profile wrappers and refreshes the image,
' controls, viewer and blankout grid. After that, DifferentSettingsInMultipleZones overwrites
' values for the selection, and the anchor mapping control is initialised last. m_bInit stays True
' during this sequence, and m_bModified is cleared only at its end.
Imports Galtarix.Cascade.AdvZoneLoc
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Memphis.Forms
Imports Galtarix.Locator.AdvZone.Converter
Imports Galtarix.Locator.AdvZone.Globals

Partial Public Class dlgZoneSettings
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Receives the locator and the same zone list as the dialog, in the last step of Init.
    ''' </summary>
    Protected WithEvents CtlAnchorMapping As Galtarix.Locator.AdvZone.ctlAnchorMapping

#Region "Event"

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Resets the controls to single-zone defaults, then branches on the selection count. Each zone
    ''' is compared with the first, and only where the matching control is still enabled. A
    ''' differing setting is blanked and gets a warning icon. Nullable doubles as the "values
    ''' differ" marker that the final fill-in reads. The list is never empty here, because Init
    ''' throws on an empty one.
    ''' </summary>
    Private Sub DifferentSettingsInMultipleZones()

        nudTop.Nullable = False
        nudLeft.Nullable = False
        nudWidth.Nullable = False
        nudHeight.Nullable = False
        cmbPage.Nullable = False
        optRotation.Value = "0"
        chkABFTop.Checked = False
        chkABFLeft.Checked = False
        chkABFRight.Checked = False
        chkABFTop.Checked = False
        ' at least 1 element --> there must be a first element
        Dim FirstZone As CscAdvZoneLocZone = m_vSelectedZones.Item(0)

        ' The profile combos and cleanup tab are prepared before the branch so that both paths can
        ' clear or keep their selections.
        CheckBackgroundRemovalControls()
        InitRecogProfilesCombo()
        HandleCleanupTab()

        If m_vSelectedZones.Count > 1 Then
            Me.Text = String.Format(My.Resources.dlgZoneSettings_lng.SettingsForZones, m_vSelectedZones.Count)
            ' Disabling runs before the loop, so the Enabled checks below skip settings that
            ' cannot be edited for this selection.
            DisableControls()
            InitCleanupProfilesCombo(False)

            ' Top, left and page are never filled for several zones, so these controls may stay
            ' empty.
            nudTop.Nullable = True
            nudLeft.Nullable = True
            cmbPage.Nullable = True

            ' One flag covers all four border checkboxes, since they are cleared, warned and
            ' restored together.
            Dim sameABF As Boolean = True
            For Each Zone As CscAdvZoneLocZone In m_vSelectedZones
                ' The first zone is skipped by reference, not by value.
                If Zone Is FirstZone Then Continue For

                ' For example, widths 100, 100 and 120 leave nudWidth Nullable and empty, so the
                ' fill-in below does not write 100.
                If ((FirstZone.Width <> Zone.Width) And (nudWidth.Enabled)) Then
                    nudWidth.Nullable = True
                    nudWidth.Value = Nothing
                    ErrorProvider.SetError(nudWidth, My.Resources.dlgZoneSettings_lng.WARNING_SettingsDiffer)
                End If
                If ((FirstZone.Height <> Zone.Height) And (nudHeight.Enabled)) Then
                    nudHeight.Nullable = True
                    nudHeight.Value = Nothing
                    ErrorProvider.SetError(nudHeight, My.Resources.dlgZoneSettings_lng.WARNING_SettingsDiffer)
                End If
                ' Setting Value to Nothing is what the rotation check after the loop tests.
                If ((FirstZone.Rotation <> Zone.Rotation) And (optRotation.Enabled)) Then
                    optRotation.Value = Nothing
                    ErrorProvider.SetError(optRotation, My.Resources.dlgZoneSettings_lng.WARNING_SettingsDiffer)
                    ErrorProvider.SetIconAlignment(optRotation, ErrorIconAlignment.TopRight)
                End If
                ' A difference on any one edge clears all four boxes. A single warning icon is
                ' placed on the left box for the group.
                If ((FirstZone.ABFTop <> Zone.ABFTop) And chkABFTop.Enabled) Or
                    ((FirstZone.ABFLeft <> Zone.ABFLeft) And chkABFLeft.Enabled) Or
                    ((FirstZone.ABFRight <> Zone.ABFRight) And chkABFRight.Enabled) Or
                    ((FirstZone.ABFBottom <> Zone.ABFBottom) And chkABFBottom.Enabled) Then
                    chkABFTop.Checked = False
                    chkABFLeft.Checked = False
                    chkABFRight.Checked = False
                    chkABFBottom.Checked = False

                    ErrorProvider.SetError(chkABFLeft, My.Resources.dlgZoneSettings_lng.WARNING_SettingsDiffer)
                    ErrorProvider.SetIconAlignment(chkABFLeft, ErrorIconAlignment.TopRight)
                    sameABF = False
                End If
                ' Index -1 clears the selection, and the warning goes on the profile button beside
                ' the combo.
                If ((FirstZone.RecogProfileId <> Zone.RecogProfileId) And cmbRecogProfiles.Enabled) Then
                    cmbRecogProfiles.SelectedIndex = -1
                    ErrorProvider.SetError(btnRecogProfiles, My.Resources.dlgZoneSettings_lng.WARNING_SettingsDiffer)
                    ErrorProvider.SetIconAlignment(btnRecogProfiles, ErrorIconAlignment.TopRight)
                End If

                ' The combo is cleared when this zone has no cleanup profile (-1) or a different
                ' id than the first zone. For example, first 3 and this zone -1 clears it, while 3
                ' and 3 keeps it. Editing is then blocked.
                If Not (Zone.CleanupProfileId <> -1 And FirstZone.CleanupProfileId = Zone.CleanupProfileId) And cmbCleanupProfiles.Enabled Then
                    cmbCleanupProfiles.SelectedIndex = -1
                    btnEditCleanupProfile.Enabled = False
                    ErrorProvider.SetError(cmbCleanupProfiles, My.Resources.dlgZoneSettings_lng.WARNING_SettingsDiffer)
                    ErrorProvider.SetIconAlignment(cmbCleanupProfiles, ErrorIconAlignment.TopRight)
                End If
            Next

            ' A control still non-nullable had the same value in every zone, so the first zone's
            ' value applies to all of them.
            If (Not nudWidth.Nullable) Then
                nudWidth.Value = FirstZone.Width
            End If
            If (Not nudHeight.Nullable) Then
                nudHeight.Value = FirstZone.Height
            End If
            ' Rotation indexes 0 to 3 map to degree strings. Any other index keeps "0" from the
            ' reset at the top.
            If (Not optRotation.Value Is Nothing) Then
                Select Case FirstZone.Rotation
                    Case 0
                        optRotation.Value = "0"
                    Case 1
                        optRotation.Value = "90"
                    Case 2
                        optRotation.Value = "180"
                    Case 3
                        optRotation.Value = "270"
                End Select
            End If
            If (sameABF) Then
                chkABFTop.Checked = FirstZone.ABFTop
                chkABFLeft.Checked = FirstZone.ABFLeft
                chkABFRight.Checked = FirstZone.ABFRight
                chkABFBottom.Checked = FirstZone.ABFBottom
            End If
        Else
            ' Single Zone selected
            Me.Text = String.Format(My.Resources.dlgZoneSettings_lng.SettingsForZone, m_ZoneName)

            InitCleanupProfilesCombo(True)

            ' A member zone hides the recognition profile combo and shows the name of its group,
            ' found through GroupId in the locator's zones.
            If (m_IsMember) Then
                cmbRecogProfiles.Visible = False
                ' Zeigt die Gruppe an, in der diese Zone aufgenommen wurde.
                Dim Zone As CscAdvZoneLocZone = m_ZoneLoc.Zones.ItemById(m_vSelectedZones.Item(0).GroupId)
                lblGroup.Text = My.Resources.dlgZoneSettings_lng.ZoneIsMemberOf + Zone.Name
            End If

            tbName.Text = m_vSelectedZones.Item(0).Name

            chkBREnable.Checked = m_vSelectedZones.Item(0).PerformBR

            Select Case m_vSelectedZones.Item(0).Rotation
                Case 0
                    optRotation.Value = "0"
                Case 1
                    optRotation.Value = "90"
                Case 2
                    optRotation.Value = "180"
                Case 3
                    optRotation.Value = "270"
            End Select

            nudLeft.Value = m_vSelectedZones.Item(0).Left
            nudTop.Value = m_vSelectedZones.Item(0).Top
            nudWidth.Value = m_vSelectedZones.Item(0).Width
            nudHeight.Value = m_vSelectedZones.Item(0).Height

            chkABFLeft.Checked = m_vSelectedZones.Item(0).ABFLeft
            chkABFTop.Checked = m_vSelectedZones.Item(0).ABFTop
            chkABFRight.Checked = m_vSelectedZones.Item(0).ABFRight
            chkABFBottom.Checked = m_vSelectedZones.Item(0).ABFBottom
            chkUsePDFTextIfAvailable.Checked = m_vSelectedZones.Item(0).UsePDFTextIfAvailable
            ' The owning dialog formats the page number for display before the page combo is built
            ' around it.
            cmbPage.Text = m_dlgLocZone.PageToStringGUI(m_vSelectedZones.Item(0).PageNr)
            InitPageCombo(m_vSelectedZones.Item(0).PageNr)
        End If
    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Requires a non-empty zone list and a project. Either missing one throws; for a missing
    ''' project, the sample path is set empty and editing is disabled first. Only the first zone
    ''' decides the child, parent, member and group flags for the whole selection.
    ''' </summary>
    Public Sub Init(ByVal advZones As List(Of CscAdvZoneLocZone), ByVal zoneLoc As CscAdvZoneLocator, _
                    ByVal xDoc As CscXDocument, ByVal cscProject As CscProject, _
                    ByVal dlgLocZone As dlgLocZone, ByVal isNewZone As Boolean)
        m_bInit = True

        If advZones.Count = 0 Then
            Throw New Exception("empty list of zones in init zonesettings")
        End If

        m_vSelectedZones = advZones
        m_ZoneLoc = zoneLoc

        Dim zone As CscAdvZoneLocZone = m_vSelectedZones.Item(0)

        ' determines if a member or a higher zone in view mode is selected.
        If AdvancedZoneConverter.IsChildZone(zone) Then
            ' For a child zone the parent is looked up by ParentId. In the other cases, parent and
            ' child both refer to the zone itself.
            m_ZoneParent = m_ZoneLoc.Zones.ItemById(zone.ParentId)
            m_ZoneChild = zone

            m_IsChild = True
            m_IsParent = False
        ElseIf AdvancedZoneConverter.IsParentZone(zone) Then
            m_ZoneParent = zone
            m_ZoneChild = zone

            m_IsChild = False
            m_IsParent = True
        Else
            m_ZoneParent = zone
            m_ZoneChild = zone

            m_IsChild = False
            m_IsParent = False
        End If

        ' Determine which type is current zone (Group, Single).
        If AdvancedZoneConverter.IsMemberZone(zone) Then
            m_IsMember = True
            m_IsGroup = False
        ElseIf AdvancedZoneConverter.IsGroupZone(zone) Then
            m_IsMember = False
            m_IsGroup = True
        Else
            m_IsMember = False
            m_IsGroup = False
        End If

        m_XDoc = xDoc
        m_Project = cscProject
        m_dlgLocZone = dlgLocZone
        m_bIsNewZone = isNewZone
        ' Blankout regions come from the parent, so editing a child works on its parent's regions.
        ' The caption name comes from the child.
        m_BlankoutRegions = m_ZoneParent.BlankoutRegions
        m_ZoneName = m_ZoneChild.Name

        If m_Project Is Nothing Then
            m_SamplePath = ""
            m_bEditable = False

            Throw New Exception(My.Resources.dlgZoneSettings_lng.NoSampleProjectDefined)
        End If

        ' These wrappers resolve profile ids, for example in GetRecProfileType.
        _recognitionProfilesWrapper = New RecognitionProfilesWrapper(m_Project.RecogProfiles)
        _imageCleanupProfilesWrapper = New ImageCleanupProfilesWrapper(m_Project.ImageCleanupProfiles)

        m_SamplePath = m_dlgLocZone.GetSamplePath(m_ZoneLoc.ClassId)
        ' Editing is allowed only for the class's first sample document. If GetSamplePath returns
        ' P, xDoc.FileName must equal P followed by \Sample0.xdc exactly.
        m_bEditable = ((Not (xDoc Is Nothing)) AndAlso xDoc.FileName = m_SamplePath + "\Sample0.xdc")

        m_UpdateData = False

        ' set the text before the switch to the present form
        tabLocZone.Tabs(1).Text = My.Resources.dlgZoneSettings_lng.dlgIPPPreviewTitle

        ' Tab captions are set before the form switches to its present layout.
        tabLocZone.Tabs(2).Text = My.Resources.dlgZoneSettings_lng.Anchors

        tabLocZone.Tabs(0).Text = My.Resources.dlgZoneSettings_lng.General

        ' Background removal is loaded before the image and control updates that follow.
        LoadBackgroundRemoval()

        UpdateImage()
        UpdateControls()
        UpdateViewerZones()

        GridBlankoutRegionsInit()
        GridBlankoutRegionUpdateAll()
        ' Runs after UpdateControls, so its per-selection values and warnings override the general
        ' control state.
        DifferentSettingsInMultipleZones()
        CtlAnchorMapping.Init(m_ZoneLoc, advZones)

        ' Clearing m_bModified last discards changes raised by the control updates during setup.
        m_bInit = False
        m_bModified = False
    End Sub

#End Region

#Region "Private Method"

    ''' <summary>
    ''' Finds RecTypeOfZone of a zone by its recogProfileId.
    ''' </summary>
    ''' <param name="advZone">CscAdvZoneLocZone</param>
    ''' <returns>RecTypeOfZone</returns>
    Private Function GetRecProfileType(ByRef advZone As CscAdvZoneLocZone) As RecTypeOfZone

        ' The profile's subtype decides the result. A standard text subtype gives TextZone. OMR
        ' gives member, group or single OMR, checked in that order. Any other subtype throws.
        Dim recogSubType As Galtarix.Memphis.FR.MpsRecogSubtype = _recognitionProfilesWrapper.GetRecogProfile(advZone.RecogProfileId).Subtype

        If recogSubType = Galtarix.Memphis.FR.MpsRecogSubtype.mpsSubTypeTextStandard Then
            Return RecTypeOfZone.TextZone
        ElseIf recogSubType = Galtarix.Memphis.FR.MpsRecogSubtype.mpsSubTypeOMR Then
            If AdvancedZoneConverter.IsMemberZone(advZone) Then Return RecTypeOfZone.OMRGroupMember
            If AdvancedZoneConverter.IsGroupZone(advZone) Then Return RecTypeOfZone.OMRGroupZone
            Return RecTypeOfZone.OMRZone
        Else
            Throw New Exception("unknown type of RecProfile")
        End If
    End Function

    ''' <summary>
    ''' Disables default controls that can not be set in multi-selection mode.
    ''' </summary>
    Private Sub DisableDefaultControlsInMultiSelectionMode()
        ' Name, position, page, blankout regions, tests and profile copy are per-zone settings, so
        ' they cannot be applied to several zones at once.
        tbName.Enabled = False

        nudLeft.Enabled = False
        nudTop.Enabled = False
        cmbPage.Enabled = False

        grpBORs.Enabled = False

        chkABFTest.Enabled = False
        chkBREnable.Enabled = False
        chkBRTest.Enabled = False
        chkIPPTest.Enabled = False

        btnTest.Enabled = False
        btnCopyCleanupProfile.Enabled = False
    End Sub

    ''' <summary>
    ''' Disables general text zone controls that can not be modified in multi selection mode.
    ''' </summary>
    Private Sub DisableInvalidTextZoneControlsInMultiSelectionMode()
        ' Text zones lock only the defaults, so rotation and size remain editable for several
        ' zones.
        DisableDefaultControlsInMultiSelectionMode()
    End Sub

    ''' <summary>
    ''' Disables general single OMR or OMR Zone group memeber zone controls that can not be set in multi-selection mode.
    ''' </summary>
    Private Sub DisableInvalidSingleOMRZoneControlsInMultiSelectionMode()
        DisableDefaultControlsInMultiSelectionMode()

        ' OMR zones also lock rotation.
        optRotation.Enabled = False
    End Sub

    ''' <summary>
    ''' Disables OMR Zone group controls that can not be modified in multi-selection mode.
    ''' </summary>
    Private Sub DisableInvalidGroupOMRZoneControlsInMultiSelectionMode()
        DisableDefaultControlsInMultiSelectionMode()
        ' Group zones also lock width and height, on top of the single OMR restrictions.
        DisableInvalidSingleOMRZoneControlsInMultiSelectionMode()

        nudHeight.Enabled = False
        nudWidth.Enabled = False
    End Sub


#End Region
End Class
