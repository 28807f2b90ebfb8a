' Manages part of a zone settings form: it enables or disables controls for the selected zones,
' caches zone images produced by a test registration, and fills the page, recognition profile and
' cleanup profile combos. Blankout regions are kept in three parallel places: the
' m_BlankoutRegions list, the viewer zones and the GridBOR rows. Each viewer zone's LongTag and
' each grid row index equal the region's list index. Regions are stored in millimetres in image
' orientation, while viewer zones are in rotated pixels. Each edit of a region refreshes the grid,
' cancels test mode and sets Modified.
Imports Galtarix.Cascade.AdvZoneLoc
Imports Galtarix.Locator.Viewer
Imports Galtarix.Memphis
Imports Galtarix.Memphis.Forms
Imports Galtarix.Memphis.FR
Imports Galtarix.Memphis.TreeGrid
Imports Galtarix.Memphis.Viewer

Partial Public Class dlgZoneSettings
	Inherits System.Windows.Forms.Form


	''' <summary>
	''' Visits each selected zone and runs each disable routine at most once per recognition type.
	''' The flags record which types were seen, and the final test reads those flags to decide
	''' whether the recognition profile combo can stay enabled.
	''' </summary>
	Private Sub DisableControls()
		Dim bDisabledInvalidTextZoneControls As Boolean
		Dim bDisabledInvalidOMRZoneControls As Boolean
		Dim bDisabledInvalidOMRGroupControls As Boolean
        Dim bDisabledInvalidGroupControls As Boolean
		bDisabledInvalidTextZoneControls = False
		bDisabledInvalidOMRZoneControls = False
		bDisabledInvalidOMRGroupControls = False
        bDisabledInvalidGroupControls = False

        For Each zone As CscAdvZoneLocZone In m_vSelectedZones
            Select Case GetRecProfileType(zone)
                Case RecTypeOfZone.TextZone
                    If bDisabledInvalidTextZoneControls = False Then
                        DisableInvalidTextZoneControlsInMultiSelectionMode()
                        bDisabledInvalidTextZoneControls = True
                    End If
                Case RecTypeOfZone.OMRZone
                    If bDisabledInvalidOMRZoneControls = False Then
                        DisableInvalidSingleOMRZoneControlsInMultiSelectionMode()
                        bDisabledInvalidOMRZoneControls = True
                    End If
				' A group member disables the single-OMR controls and the whole grpRecog box, and
				' marks both flags. The OMR zone flag is set so that a later plain OMR zone does
				' not disable the same controls again.
				Case RecTypeOfZone.OMRGroupMember
					If bDisabledInvalidOMRGroupControls = False Then
						DisableInvalidSingleOMRZoneControlsInMultiSelectionMode()
						grpRecog.Enabled = False
						bDisabledInvalidOMRZoneControls = True
						bDisabledInvalidOMRGroupControls = True
					End If
                Case RecTypeOfZone.OMRGroupZone
                    If bDisabledInvalidGroupControls = False Then
                        DisableInvalidGroupOMRZoneControlsInMultiSelectionMode()
                        bDisabledInvalidGroupControls = True
                    End If
            End Select
        Next

        ' The combo stays enabled only when all selected zones share one recognition type. The
        ' group member case also sets the OMR zone flag, so the last test ignores that flag. An
        ' empty selection sets no flag, so it also disables the combo and grpRecog.
        If (bDisabledInvalidTextZoneControls And Not bDisabledInvalidOMRZoneControls And Not bDisabledInvalidGroupControls And Not bDisabledInvalidOMRGroupControls) _
                Or Not bDisabledInvalidTextZoneControls And bDisabledInvalidOMRZoneControls And Not bDisabledInvalidGroupControls And Not bDisabledInvalidOMRGroupControls _
                Or Not bDisabledInvalidTextZoneControls And Not bDisabledInvalidOMRZoneControls And bDisabledInvalidGroupControls And Not bDisabledInvalidOMRGroupControls _
                Or Not bDisabledInvalidTextZoneControls And Not bDisabledInvalidGroupControls And bDisabledInvalidOMRGroupControls Then
            cmbRecogProfiles.Enabled = True
        Else
            ' For example, a selection of one text zone and one OMR zone sets two type flags, so
            ' no single-type term matches and both the combo and grpRecog are disabled.
            cmbRecogProfiles.Enabled = False
            grpRecog.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Hides tab 1 only when the selection holds at least one OMR group zone and no group zone's
    ''' cleanup profile has any preprocessing method. Zones of other types do not affect the result.
    ''' The tab is never made visible again here.
    ''' </summary>
    Private Sub HandleCleanupTab()
        Dim bIsGroup As Boolean = False
        Dim bIsCleanupEnabled As Boolean = False

        For Each zone As CscAdvZoneLocZone In m_vSelectedZones
            If GetRecProfileType(zone) = RecTypeOfZone.OMRGroupZone Then
                bIsGroup = True
                ' AndAlso skips the profile lookup once a group with cleanup has been found, so
                ' later group zones are not looked up.
                If bIsCleanupEnabled = False AndAlso (CType(_imageCleanupProfilesWrapper.ImageCleanupProfiles.ItemById(zone.CleanupProfileId).IPP, IMpsImagePreprocessing).GetPrepMethodCount > 0) Then
                    bIsCleanupEnabled = True
                End If
            End If
        Next

        If bIsGroup AndAlso Not bIsCleanupEnabled Then
            tabLocZone.Tabs(1).Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The setter is private, so only this class can mark the dialog changed. The region edit
    ''' routines set it to True.
    ''' </summary>
    Public Property Modified() As Boolean
        Get
            Return m_bModified
        End Get

        Private Set(ByVal Value As Boolean)
            m_bModified = Value
        End Set
    End Property

#Region "Update Controls"

    ''' <summary>
    ''' An empty selection leaves everything unchanged. A multi-selection only sets the explanatory
    ''' label text and leaves the viewer document alone.
    ''' </summary>
    Private Sub UpdateImage()
        If m_vSelectedZones.Count = 0 Then
            Return
        End If
        If m_vSelectedZones.Count > 1 Then
            lblImage.Text = My.Resources.dlgZoneSettings_lng.NoImageShownBecauseMultipleImages
        Else
            ' The viewer is detached before the cached images are reset and re-fetched, so it
            ' never holds an image that the test registration is replacing.
            Viewer.Clear()
            Viewer.Document = Nothing

            TestSingleZoneRegistration(False, False, False, False, False)

            Viewer.Document = m_ZoneImageSmallRotated
            Viewer.ZoomMode = MpsZoomMode.MpsDocFitToWindow
        End If
    End Sub

    ''' <summary>
    ''' useFormsOut picks which cached image set is rebuilt: only the forms-out small rotated image,
    ''' or the original, small and small rotated images. The other flags are passed straight to the
    ''' locator's test registration.
    ''' </summary>
    Private Sub TestSingleZoneRegistration(ByVal useFormsOut As Boolean, ByVal useBackgroundRemoval As Boolean, ByVal useImagePreprocessing As Boolean, ByVal useAutomaticBorderFitting As Boolean, ByVal useBlankOutRegions As Boolean)
        ' Fields are reset before the guard, so a missing document, parent or child leaves them
        ' Nothing. That makes BOR_UpdateControls show lblImage instead of the viewer.
        If useFormsOut = True Then
            m_ZoneImageFOSmallRotated = Nothing
        Else
            m_Image = Nothing
            m_ZoneImageSmall = Nothing
            m_ZoneImageSmallRotated = Nothing
        End If

        If m_XDoc Is Nothing OrElse (m_ZoneParent Is Nothing) Or (m_ZoneChild Is Nothing) Then Return

        ' Test the zone registration (image get cached)
        m_ZoneLoc.TestSingleZoneRegistration(m_XDoc, m_ZoneParent, True, useBackgroundRemoval, useImagePreprocessing, useAutomaticBorderFitting, useBlankOutRegions)

        If useFormsOut = True Then
            ' Images are read back from the locator's cache by parent zone Id, so they reflect the
            ' registration just run.
            m_ZoneImageFOSmallRotated = CType(m_ZoneLoc.GetCachedImage(m_ZoneParent.Id, CscCacheImageType.cscCacheImageOriginalSmallRotated), Galtarix.Cascade.Image.CscImage)
        Else
            m_Image = CType(m_ZoneLoc.GetCachedImage(m_ZoneParent.Id, CscCacheImageType.cscCacheImageOriginal), Galtarix.Cascade.Image.CscImage)
            m_ZoneImageSmall = CType(m_ZoneLoc.GetCachedImage(m_ZoneParent.Id, CscCacheImageType.cscCacheImageOriginalSmall), Galtarix.Cascade.Image.CscImage)
            m_ZoneImageSmallRotated = CType(m_ZoneLoc.GetCachedImage(m_ZoneParent.Id, CscCacheImageType.cscCacheImageOriginalSmallRotated), Galtarix.Cascade.Image.CscImage)
        End If
    End Sub

    ''' <summary>
    ''' Most editing controls follow m_bEditable. Child zones lose the general, dynamic adjustment,
    ''' blankout, background removal and anchor groups, and all viewer editing.
    ''' </summary>
    Private Sub UpdateControls()
        lblLeft.Enabled = m_bEditable
        nudLeft.Enabled = m_bEditable
        lblTop.Enabled = m_bEditable
        nudTop.Enabled = m_bEditable
        lblWidth.Enabled = m_bEditable
        nudWidth.Enabled = m_bEditable
        lblHeight.Enabled = m_bEditable
        nudHeight.Enabled = m_bEditable
        optRotation.Enabled = m_bEditable
        lblPage.Enabled = m_bEditable
        cmbPage.Enabled = m_bEditable

        BOR_UpdateControls()

        CheckBackgroundRemovalControls()
        GridBlankoutRegionUpdateAll()

        ' The recognition combo must be filled before grpRotation is evaluated below, because that
        ' line reads the combo's current value.
        InitRecogProfilesCombo()
        If m_vSelectedZones.Count > 1 Then
            InitCleanupProfilesCombo(False) 'for multiple zone selection we only show the global profiles
        Else
            InitCleanupProfilesCombo(True)
        End If

        btnTest.Enabled = True

        ' Rotation is offered only for non-child zones whose selected recognition profile has the
        ' handprint subtype.
        grpRotation.Enabled = Not m_IsChild And _recognitionProfilesWrapper.GetRecogProfileById(CInt(cmbRecogProfiles.Value)).Subtype = MpsRecogSubtype.MpsRecogSubtypeHandprint
        grpGeneral.Enabled = Not m_IsChild
        grpDynZoneAdj.Enabled = Not m_IsChild
        grpBORs.Enabled = Not m_IsChild
        grpBR.Enabled = Not m_IsChild
        _CtlAnchorMapping.Enabled = Not m_IsChild

        Viewer.AllowDeletion = Not m_IsChild And m_bEditable
        Viewer.AllowInsert = Not m_IsChild And m_bEditable
        Viewer.AllowMove = Not m_IsChild And m_bEditable
        Viewer.AllowResize = Not m_IsChild And m_bEditable
        Viewer.AllowSelection = Not m_IsChild And m_bEditable
    End Sub

	Private Sub BOR_UpdateControls()

		' The viewer is shown only when an original image was cached, and the label is shown in
		' its place otherwise.
		lblImage.Visible = m_Image Is Nothing
		Viewer.Visible = Not lblImage.Visible

		GridBOR.Enabled = m_bEditable
		btnBORAdd.Enabled = m_bEditable
		' Delete and Clear need at least one region, and every button here also requires the zone
		' to be editable.
		btnBORDelete.Enabled = (m_BlankoutRegions.Count > 0) And m_bEditable
		btnBORClear.Enabled = (m_BlankoutRegions.Count > 0) And m_bEditable
	End Sub

	''' <summary>
	''' Combo index 0 is "Last" and maps to page -1, and combo index i+1 maps to page i through
	''' m_HashComboPage. For example, metaPageIndex 2 with 5 pages selects index 3, shown as "3". A
	''' value of -1 selects "Last".
	''' </summary>
	Private Sub InitPageCombo(ByVal metaPageIndex As Integer)
		Dim lastPageID As Integer
		Dim pageCount As Integer

		' Without a document the combo lists CONST_DEF_PAGES pages instead of the real page count.
		If m_XDoc Is Nothing Then
			pageCount = CONST_DEF_PAGES
		Else
			pageCount = m_XDoc.CDoc.Pages.Count
		End If

		m_HashComboPage.Clear()
		cmbPage.Items.Clear()

		m_HashComboPage.Add(0, -1)
		cmbPage.Items.Add(My.Resources.dlgZoneSettings_lng.Last)

		' If metaPageIndex is neither -1 nor a listed page, lastPageID stays -1 and the combo ends
		' with no selection.
		lastPageID = -1
		If metaPageIndex = -1 Then
			lastPageID = 0
		End If

		For pageIndex As Integer = 0 To pageCount - 1
			m_HashComboPage.Add(pageIndex + 1, pageIndex)
			cmbPage.Items.Add((pageIndex + 1).ToString())
			If (pageIndex = metaPageIndex) Then
				lastPageID = pageIndex + 1
			End If
		Next

		cmbPage.SelectedIndex = lastPageID
	End Sub

	''' <summary>
	''' Builds the list from default entries and global ZR profiles, filtered by zone role. Parent
	''' and child zones get no OMR default and no form field profiles. Member and group zones get no
	''' OCR default and no handprint profiles.
	''' </summary>
	Private Sub InitRecogProfilesCombo()
		Dim blIsLoc As Boolean
		Dim blIsMemberOrGroup As Boolean
		Dim nIndex As Integer
		Dim strText As String

        cmbRecogProfiles.Items.Clear()
        If m_IsChild = True Or m_IsParent = True Then blIsLoc = True
        If m_IsMember = True Or m_IsGroup = True Then blIsMemberOrGroup = True

        ' Get Default profiles
		With _recognitionProfilesWrapper.RecognitionProfiles
			If blIsMemberOrGroup = False Then
				strText = String.Format("<{0}> ({1})", My.Resources.dlgZoneSettings_lng.DefaultOcr, .ItemById(.DefaultProfileIdZrOcr).Name)
				' Default entries use MpsDefaultRecogProfile values as their data value, and their
				' text also shows the name of the profile currently set as default.
				cmbRecogProfiles.Items.Add(MpsDefaultRecogProfile.MpsDefaultZrOcr, strText)
			End If

			If blIsLoc = False Then
				strText = String.Format("<{0}> ({1})", My.Resources.dlgZoneSettings_lng.DefaultOmr, .ItemById(.DefaultProfileIdZrOmr).Name)
				cmbRecogProfiles.Items.Add(MpsDefaultRecogProfile.MpsDefaultZrOmr, strText)
			End If

			' Get global recognition profiles
			For y As Integer = 0 To (.Count - 1)
				Dim recogProfile As IMpsRecogProfile = .Item(y)

                If (recogProfile.Type = MpsRecogType.MpsRecogTypeZr) Then
                    If ((recogProfile.Subtype = MpsRecogSubtype.MpsRecogSubtypeHandprint And blIsMemberOrGroup = False) _
                    Or (recogProfile.Subtype = MpsRecogSubtype.MpsRecogSubtypeFormfield And blIsLoc = False)) Then

                        strText = String.Format("{0} ({1})", recogProfile.Name, recogProfile.Displayname)
                        cmbRecogProfiles.Items.Add(recogProfile.ID, strText)
                    End If
                End If
            Next
        End With

        ' Select current recognition profile
        nIndex = -1
        ' The loop does not exit early, so if several entries carry the child's profile id the
        ' last one is selected. With no match the index stays -1 and nothing is selected.
        For y As Integer = 0 To (cmbRecogProfiles.Items.Count - 1)
            If CType(cmbRecogProfiles.Items(y).DataValue, Integer) = m_ZoneChild.RecogProfileId Then
                nIndex = y
            End If
        Next

        cmbRecogProfiles.SelectedIndex = nIndex
    End Sub

    ''' <summary>
    ''' addLocalProfiles is True only for a single selection. In that case the zone's own local
    ''' profile is listed first, ahead of all non-local profiles.
    ''' </summary>
    Private Sub InitCleanupProfilesCombo(addLocalProfiles As Boolean)
        Dim strText As String
        Dim nIndex As Integer
        Dim locProfile As MpsImageCleanupProfile = Nothing

        btnCopyCleanupProfile.Enabled = False
        cmbCleanupProfiles.Items.Clear()
        If addLocalProfiles Then
            'add local profile
            m_LocalCleanupProfileName = _imageCleanupProfilesWrapper.GetLocalImageCleanupProfileName(m_ZoneLoc.GUID, m_ZoneParent.Id)
            If _imageCleanupProfilesWrapper.ImageCleanupProfiles.ItemExistsByName(m_LocalCleanupProfileName) = True Then
                locProfile = _imageCleanupProfilesWrapper.ImageCleanupProfiles.ItemByName(m_LocalCleanupProfileName)
            Else
                locProfile = New MpsImageCleanupProfile
                locProfile.Name = m_LocalCleanupProfileName
                locProfile.ID = _imageCleanupProfilesWrapper.ImageCleanupProfiles.GetNextId(True)
                _imageCleanupProfilesWrapper.ImageCleanupProfiles.Append(locProfile)
            End If
            strText = String.Format("<{0}> ({1})", My.Resources.dlgZoneSettings_lng.LocalProfileName, _imageCleanupProfilesWrapper.GetCleanupDescription(locProfile, My.Resources.dlgZoneSettings_lng.NoCleanupMethods))
            cmbCleanupProfiles.Items.Add(locProfile.ID, strText)
        End If

        'add global profiles
        For y As Integer = 0 To _imageCleanupProfilesWrapper.ImageCleanupProfiles.Count - 1
            Dim ImageCleanupProfile As MpsImageCleanupProfile = _imageCleanupProfilesWrapper.ImageCleanupProfiles.Item(y)
            ' Local profiles, including the one just added, are skipped here so that no zone's
            ' local profile appears as a global entry. The copy button is enabled once at least
            ' one global profile is listed.
            If _imageCleanupProfilesWrapper.IsImageCleanupProfileLocal(ImageCleanupProfile.Name) = False Then
                strText = String.Format("{0} ({1})", ImageCleanupProfile.Name, _imageCleanupProfilesWrapper.GetCleanupDescription(ImageCleanupProfile, My.Resources.dlgZoneSettings_lng.NoCleanupMethods))
                cmbCleanupProfiles.Items.Add(ImageCleanupProfile.ID, strText)
                btnCopyCleanupProfile.Enabled = True
            End If
        Next

        ' Select current cleanup profile
        nIndex = -1
        ' The first entry whose id matches the parent zone's cleanup profile is selected.
        For y As Integer = 0 To (cmbCleanupProfiles.Items.Count - 1)
            If CType(cmbCleanupProfiles.Items(y).DataValue, Integer) = m_ZoneParent.CleanupProfileId Then
                nIndex = y
                Exit For
            End If
        Next
        If addLocalProfiles Then
            If nIndex = -1 Then
                ' When the zone's profile id matches nothing, the parent zone is reassigned to its
                ' local profile and that entry is selected, which changes the zone data. In
                ' multi-selection mode no fallback exists and the index may stay -1.
                m_ZoneParent.CleanupProfileId = locProfile.ID
                nIndex = cmbCleanupProfiles.Items.IndexOf(cmbCleanupProfiles.Items.ValueList.FindByDataValue(m_ZoneParent.CleanupProfileId))
            End If
        End If
        cmbCleanupProfiles.SelectedIndex = nIndex

        ' Copying a cleanup profile is never offered for a multi-selection, whatever the loop
        ' above enabled.
        If m_vSelectedZones.Count > 1 Then
            btnCopyCleanupProfile.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Update the blankout region viewer zones
    ''' </summary>
    Private Sub UpdateViewerZones()
        Dim blankoutRegionIndex As Integer

        If Not m_BlankoutRegions Is Nothing Then
            ' m_UpdateViewerZones is True only while the viewer zones are being rebuilt from the
            ' region list.
            m_UpdateViewerZones = True

            ' Zones are rebuilt in list order, so viewer zone i gets LongTag i.
            Viewer.Zones.Clear()
            For blankoutRegionIndex = 0 To m_BlankoutRegions.Count - 1
                AddViewerZone(blankoutRegionIndex)
            Next

            m_UpdateViewerZones = False
        End If
    End Sub

    ''' <summary>
    ''' Add a blankout region
    ''' </summary>
    ''' <param name="viewerZoneIndex">Viewer Zone index</param>
    Private Sub AddZone(ByVal viewerZoneIndex As Integer)
        Dim viewerZone As MpsSelectionZone
        Dim X As Integer
        Dim Y As Integer
        Dim W As Integer
        Dim H As Integer
        Dim blankoutRegion As New CscAdvZoneLocBlankoutRegion

        viewerZone = Viewer.Zones.Item(viewerZoneIndex)

        ' Set viewer zone properties
        viewerZone.BackgroundColor = ZoneBackColor
        viewerZone.BorderColor = ZoneBorderColor
        ' The tag is taken before Append, so it equals the new region's list index. With 3
        ' regions, the new zone is tagged 3 and the region lands at index 3.
        viewerZone.LongTag = m_BlankoutRegions.Count

        ' Rotate the coordinates
        X = viewerZone.Left
        Y = viewerZone.Top
        W = viewerZone.Width
        H = viewerZone.Height
        ' Passing False to RotateCoords turns viewer orientation back to image orientation before
        ' the pixel values are converted to millimetres.
        RotateCoords(False, X, Y, W, H)

        ' Translate viewer coordinates to image coordinates
        blankoutRegion.Left = UnitOfMeasurementConverter.ToMillimeter(X, GetXResolution())
        blankoutRegion.Top = UnitOfMeasurementConverter.ToMillimeter(Y, GetYResolution())
        blankoutRegion.Width = UnitOfMeasurementConverter.ToMillimeter(W, GetXResolution())
        blankoutRegion.Height = UnitOfMeasurementConverter.ToMillimeter(H, GetYResolution())

        ' Append the blankout region as well
        m_BlankoutRegions.Append(blankoutRegion)

        ' The grid is rebuilt and the new zone selected before UpdateControls, so the Delete and
        ' Clear buttons see the larger region count.
        GridBlankoutRegionUpdateAll()
        Viewer.Zones.SelectZone(viewerZoneIndex, True)
        UpdateControls()
        CancelTestMode()
        Modified = True
    End Sub

    ''' <summary>
    ''' Reposition a blankout region
    ''' </summary>
    ''' <param name="viewerZoneIndex">Viewer zone index</param>
    Private Sub RepositionZone(ByVal viewerZoneIndex As Integer)
        Dim X As Integer
        Dim Y As Integer
        Dim W As Integer
        Dim H As Integer

        Dim blankoutRegionIndex As Integer
        Dim viewerZone As MpsSelectionZone
        Dim blankoutRegion As CscAdvZoneLocBlankoutRegion

        viewerZone = Viewer.Zones.Item(viewerZoneIndex)
        ' The region is found through the zone's LongTag, not through the viewer index. If that
        ' slot is Nothing, coordinates are skipped but the grid is still refreshed and the dialog
        ' is still marked modified.
        blankoutRegionIndex = viewerZone.LongTag
        blankoutRegion = m_BlankoutRegions(blankoutRegionIndex)

        If Not blankoutRegion Is Nothing Then
            ' Rotate coordinates
            X = viewerZone.Left
            Y = viewerZone.Top
            W = viewerZone.Width
            H = viewerZone.Height
            RotateCoords(False, X, Y, W, H)

            ' Translate viewer coordinates to image coordinates
            blankoutRegion.Left = UnitOfMeasurementConverter.ToMillimeter(X, GetXResolution())
            blankoutRegion.Top = UnitOfMeasurementConverter.ToMillimeter(Y, GetYResolution())
            blankoutRegion.Width = UnitOfMeasurementConverter.ToMillimeter(W, GetXResolution())
            blankoutRegion.Height = UnitOfMeasurementConverter.ToMillimeter(H, GetYResolution())
        End If

        GridBlankoutRegionUpdateAll()

        CancelTestMode()
        Modified = True
    End Sub

    ''' <summary>
    ''' Translate a blankout region's image coordinates to viewer coordinates. They are converted
    ''' to pixels first and then rotated into the viewer orientation, which is the reverse of
    ''' AddZone.
    ''' </summary>
    Private Sub ToViewerCoords(ByVal blankoutRegion As CscAdvZoneLocBlankoutRegion, ByRef X As Integer, ByRef Y As Integer, ByRef W As Integer, ByRef H As Integer)
        X = UnitOfMeasurementConverter.ToPixel(blankoutRegion.Left, Viewer.DocProps.XRes)
        Y = UnitOfMeasurementConverter.ToPixel(blankoutRegion.Top, Viewer.DocProps.YRes)
        W = UnitOfMeasurementConverter.ToPixel(blankoutRegion.Width, Viewer.DocProps.XRes)
        H = UnitOfMeasurementConverter.ToPixel(blankoutRegion.Height, Viewer.DocProps.YRes)
        RotateCoords(True, X, Y, W, H)
    End Sub

    ''' <summary>
    ''' Add a viewer zone
    ''' </summary>
    ''' <param name="blankoutRegionIndex"></param>
    Private Sub AddViewerZone(ByVal blankoutRegionIndex As Integer)
        Dim X As Integer
        Dim Y As Integer
        Dim W As Integer
        Dim H As Integer
        Dim viewerZone As MpsSelectionZone
        Dim blankoutRegion As CscAdvZoneLocBlankoutRegion

        ' With no document shown, no viewer zone is created for the region, so the region exists
        ' only in the list and the grid.
        If Not Viewer.Document Is Nothing Then
            blankoutRegion = m_BlankoutRegions(blankoutRegionIndex)

            ToViewerCoords(blankoutRegion, X, Y, W, H)

            ' Create a new viewer zone
            viewerZone = Viewer.Zones.Append(X, Y, W, H, "")

            ' Set viewer zone properties
            viewerZone.BackgroundColor = ZoneBackColor
            viewerZone.BorderColor = ZoneBorderColor
            ' The tag links the viewer zone back to its region for RepositionZone.
            viewerZone.LongTag = blankoutRegionIndex

            CancelTestMode()
        End If
    End Sub

    ''' <summary>
    ''' After removal, selection moves to the zone now at the same index, or to the previous one
    ''' when the last zone was removed. For example, removing index 2 of 3 zones selects index 1.
    ''' </summary>
    Private Sub DeleteViewerZone(ByVal viewerZoneIndex As Integer)
        If Not Viewer.Document Is Nothing Then
            Viewer.Zones.Remove(viewerZoneIndex)
            If Viewer.Zones.Count > 0 Then
                If viewerZoneIndex >= Viewer.Zones.Count Then
                    Viewer.Zones.SelectZone(viewerZoneIndex - 1, True)
                Else
                    Viewer.Zones.SelectZone(viewerZoneIndex, True)
                End If
            End If
            CancelTestMode()
        End If
    End Sub

    ''' <summary>
    ''' Reposition a viewer zone
    ''' </summary>
    ''' <param name="blankoutRegionIndex">Blankout Region index</param>
    Private Sub RepositionViewerZone(ByVal blankoutRegionIndex As Integer)
        If Not Viewer.Document Is Nothing Then
            Dim viewerZone As MpsSelectionZone
            Dim blankoutRegion As CscAdvZoneLocBlankoutRegion
            Dim X As Integer
            Dim Y As Integer
            Dim W As Integer
            Dim H As Integer

            ' The viewer zone is looked up by region index. Nothing is moved and Modified is not
            ' set when no zone is found.
            viewerZone = (GetViewerZone(blankoutRegionIndex))
            If Not viewerZone Is Nothing Then
                blankoutRegion = m_BlankoutRegions(blankoutRegionIndex)

                If Not viewerZone Is Nothing Then
                    ToViewerCoords(blankoutRegion, X, Y, W, H)
                    viewerZone.Left = X
                    viewerZone.Top = Y
                    viewerZone.Width = W
                    viewerZone.Height = H
                End If
                Modified = True
                CancelTestMode()
            End If
        End If
    End Sub

#End Region

#Region "Grid Handling"

    ''' <summary>
    ''' Four columns hold left, top, width and height, each given 25 units of padding beyond its
    ''' optimal width.
    ''' </summary>
    Private Sub GridBlankoutRegionsInit()
        GridBOR.Clear()
        GridBOR.Columns = 4
        GridBOR.ColumnText(0) = My.Resources.dlgZoneSettings_lng.HeaderLeft
        GridBOR.ColumnText(1) = My.Resources.dlgZoneSettings_lng.HeaderTop
        GridBOR.ColumnText(2) = My.Resources.dlgZoneSettings_lng.HeaderWidth
        GridBOR.ColumnText(3) = My.Resources.dlgZoneSettings_lng.HeaderHeight
        GridBOR.ColumnWidth(0) = GridBOR.CalcOptimalColumnWidth(0) + 25
        GridBOR.ColumnWidth(1) = GridBOR.CalcOptimalColumnWidth(1) + 25
        GridBOR.ColumnWidth(2) = GridBOR.CalcOptimalColumnWidth(2) + 25
        GridBOR.ColumnWidth(3) = GridBOR.CalcOptimalColumnWidth(3) + 25
        GridBOR.RowHeaderAppearance = RowHeaderAppearanceConstants.FlatMatrix
        GridBOR.NoFocusStyle = NoFocusStyleConstants.HighLight
    End Sub

    Private Sub GridBlankoutRegionUpdateAll()
        Dim listIndex As Integer
        Dim index As Integer

        If Not m_BlankoutRegions Is Nothing Then
            ' The current row is saved before the grid is cleared and restored afterwards. With no
            ' previous selection, row 0 is selected.
            listIndex = GridBOR.ListIndex

            GridBOR.Clear()
            ' Rows are appended in list order, so grid row i always shows region i.
            For index = 0 To m_BlankoutRegions.Count - 1
                GridBlankoutRegionUpdate(index, True)
            Next

            ' Restore the list index
            If listIndex = -1 Then
                GridBOR.ListIndex = 0
                GridBOR.Selected(0) = True
            Else
                GridBOR.ListIndex = listIndex
                GridBOR.Selected(listIndex) = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' isNew appends a row that starts with the Left value. Otherwise row blankoutRegionIndex is
    ''' overwritten in place, which relies on row and list index matching.
    ''' </summary>
    Private Sub GridBlankoutRegionUpdate(ByVal blankoutRegionIndex As Integer, ByVal isNew As Boolean)
        Dim blankoutRegion As CscAdvZoneLocBlankoutRegion
        Dim index As Integer

        blankoutRegion = m_BlankoutRegions(blankoutRegionIndex)
        If isNew = True Then
            index = GridBOR.AddItem(blankoutRegion.Left.ToString("0.0"))
        Else
            index = blankoutRegionIndex
            GridBOR.CellText(index, 0) = blankoutRegion.Left.ToString("0.0")
        End If
        ' Values are shown with one decimal, so 12.34 mm appears as "12.3".
        GridBOR.CellText(index, 1) = blankoutRegion.Top.ToString("0.0")
        GridBOR.CellText(index, 2) = blankoutRegion.Width.ToString("0.0")
        GridBOR.CellText(index, 3) = blankoutRegion.Height.ToString("0.0")
        ' The row keeps a reference to the region object in its data tag.
        GridBOR.ItemDataTag(index) = blankoutRegion
    End Sub

#End Region

End Class
