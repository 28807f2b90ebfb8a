' Provides the General page for editing an advanced zone locator anchor: its name, position and
' size in millimetres, page, reference point and image cleanup profile. Initialize loads the
' values from an AnchorZoneProxy into the controls, and the control event handlers then write each
' edit back to that proxy. After an edit, the handlers raise events for the hosting dialog and
' call Find on the active anchor type control. That control can also narrow the size limits
' through GetAnchorMinMax and decides whether the cleanup group is shown. _isInitializing stops
' the handlers from writing back while the controls are being filled.
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinToolTip
Imports Galtarix.Cascade.AdvZoneLoc
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.Project
Imports Galtarix.IPP
Imports Galtarix.Locator.Common
Imports Galtarix.Locator.AdvZone.Globals
Imports Galtarix.Locator.Viewer
Imports Galtarix.Memphis.Forms
Imports Galtarix.Shared
Public Class ctlAnchorGeneral

   Implements IAnchorPropertiesControl

#Region " Class level variables"

	''' <summary>
	''' Set by Initialize. Every property and handler reads or writes through it, so none of them
	''' may be used before Initialize has run.
	''' </summary>
	Private _anchorZoneProxy As AnchorZoneProxy = Nothing
	''' <summary>
	''' The viewer's Document is the image shown now, and its Tag is read as a second CscImage that
	''' gives the full page size for the position limits.
	''' </summary>
	Private _viewer As Galtarix.Memphis.Viewer.AxMpsViewer = Nothing
	''' <summary>
	''' Provides a way for control event handlers to check if they should be ignored.
	''' All event handlers should use this variable.
	''' </summary>
	''' <remarks></remarks>
	Private _isInitializing As Boolean = True
	''' <summary>
	''' Maps a page combo index to a page index. Index 0 maps to -1, which means the last page, and
	''' index k maps to page k-1.
	''' </summary>
	Private ReadOnly _hashComboPage As New Hashtable()
	''' <summary>
	''' Zero means the page count is unknown, and InitPageCombo then lists 10 pages.
	''' </summary>
	Private _numberOfPages As Integer = 0
	''' <summary>
	''' Created in Initialize from the project's cleanup profiles; all profile lookups, additions
	''' and descriptions go through it.
	''' </summary>
	Private _imageCleanupProfilesWrapper As ImageCleanupProfilesWrapper
	' Shows local profile name.
	Private _localCleanupProfileName As String = ""
	''' <summary>
	''' Must be set before InitCleanupProfilesCombo runs, because its GUID is part of the local
	''' profile name.
	''' </summary>
	Private _advZoneLoc As CscAdvZoneLocator = Nothing

    ''' <summary>
    ''' General page of the Advanced Zone Anchor is static and needs to be updated based on the nature of the anchor
    ''' being shown. The Active Anchor Type Control helps in making those updates transparent in nature. 
    ''' </summary>
    ''' <remarks></remarks>
    Private _activeAnchorTypeControl As IAnchorPropertiesControl = Nothing
	' IPP properties form.
	Private _dlgImagePreProcessingProperties As dlgIPPPreview

       ''' <summary>
       ''' The same prefix is used to load and to save the preview dialog's size, so the size set by
       ''' the user is kept between openings.
       ''' </summary>
       Private Const REGISTRY_KEY_PREFIX As String = "LocAdvZoneLoc.IPPProperties"

#End Region ' end - Class level variables

#Region "Public Class level Events"
   ''' <summary>
   ''' Recomputes the limits of the position and size controls when the viewer shows a new document.
   ''' Left and Top may go up to the full image size minus the shown image size. Width may go up to
   ''' the full image width minus the zone's Left, so if the full width converts to 210 mm and Left
   ''' is 10, the maximum width is 200. The active anchor type control then receives all four bounds
   ''' ByRef and may change them before they are applied.
   ''' </summary>
   Public Sub OnViewerDocumentChanged()

      Dim image As CscImage = _viewer.Document
      If image IsNot Nothing Then
			Dim img2 As CscImage = _viewer.Tag
         numLeft.Maximum = CType(UnitOfMeasurementConverter.ToMillimeter(img2.Width - image.Width, _anchorZoneProxy.XRes), Decimal)
         numTop.Maximum = CType(UnitOfMeasurementConverter.ToMillimeter(img2.Height - image.Height, _anchorZoneProxy.YRes), Decimal)
         Dim minWidthMM As Double = Convert.ToDouble(numWidth.Minimum)
         Dim maxWidthMM As Double = UnitOfMeasurementConverter.ToMillimeter(img2.Width, _anchorZoneProxy.XRes) - _anchorZoneProxy.Left
         Dim minHeightMM As Double = Convert.ToDouble(numHeight.Minimum)
         Dim maxHeightMM As Double = UnitOfMeasurementConverter.ToMillimeter(img2.Height, _anchorZoneProxy.YRes) - _anchorZoneProxy.Top


         If (_activeAnchorTypeControl IsNot Nothing) Then
            _activeAnchorTypeControl.GetAnchorMinMax(minWidthMM, maxWidthMM, minHeightMM, maxHeightMM)
         End If

         ' Set the control min/max values.
         numWidth.Minimum = CType(minWidthMM, Decimal)
         numWidth.Maximum = CType(maxWidthMM, Decimal)
         numHeight.Minimum = CType(minHeightMM, Decimal)
         numHeight.Maximum = CType(maxHeightMM, Decimal)
		End If
	End Sub

   ''' <summary>
   ''' Attached only while the preview dialog is open, so its size is written to the registry each
   ''' time the dialog closes.
   ''' </summary>
   Private Sub OnImagePreProcessingPropertiesFormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
	DialogSizeFromUserRegistry.Save(_dlgImagePreProcessingProperties, REG_ROOT, REG_SEC_SETTINGS, REGISTRY_KEY_PREFIX)

	End Sub
#End Region ' end -Class level Events

#Region " Class methods "

	#Region "Public Delegates"
      Public Delegate Sub CleanupProfileChangedEventHandler()
      ''' <summary>
      ''' pageIndex is the proxy's page, where -1 stands for the last page.
      ''' </summary>
      Public Delegate Sub PageChangedEventHandler(pageIndex As Integer)
      Public Delegate Sub AnchorZonePositionChangedEventHandler()
#End Region

   #Region "Public Events"
      Public Event CleanupProfileChanged As CleanupProfileChangedEventHandler
      Public Event PageChanged As PageChangedEventHandler
      Public Event AnchorZonePositionChanged As AnchorZonePositionChangedEventHandler
      Public Event ShowHelp As IAnchorPropertiesControl.ShowHelpEventHandler Implements IAnchorPropertiesControl.ShowHelp
   #End Region

   #Region "Public Properties"
      ''' <summary>
      ''' Returns Nothing when the proxy's profile id is not in the project's profiles.
      ''' </summary>
      Public ReadOnly Property CleanupProfile As MpsImageCleanupProfile
			Get
            If _imageCleanupProfilesWrapper.ImageCleanupProfiles.ItemExistsById(_anchorZoneProxy.CleanupProfileId) Then
               Dim tmp As MpsImageCleanupProfile = _imageCleanupProfilesWrapper.ImageCleanupProfiles.ItemById(_anchorZoneProxy.CleanupProfileId)
               Return tmp
            End If

            Return Nothing
			End Get
		End Property
		Public ReadOnly Property CleanupProfileId As Integer
			Get
				Return _anchorZoneProxy.CleanupProfileId
			End Get
		End Property
      ''' <summary>
      ''' Read only by InitPageCombo, so it must be set before Initialize to take effect. Setting it
      ''' later does not rebuild the page combo.
      ''' </summary>
      Public Property CountPages As Integer
         Set(value As Integer)
            _numberOfPages = value
         End Set
			Get
            Return _numberOfPages
			End Get
		End Property
      ''' <summary>
      ''' Setting it also shows or hides the cleanup group straight away through UpdateControls.
      ''' </summary>
      Public Property ActiveAnchorTypeControl As IAnchorPropertiesControl
			Set(value As IAnchorPropertiesControl)
				' Can be nothing
				_activeAnchorTypeControl = value
				' Update the controls, e.g. enable or disable cleanup profiles.
				UpdateControls()
			End Set
			Get
				Return _activeAnchorTypeControl
			End Get
		End Property

		''' <summary>
		''' Gives the group's height even while the group is hidden.
		''' </summary>
		Public ReadOnly Property HeightOfImageCleanupControl As Integer
			Get
				Return grpImageCleanup.Size.Height
            End Get
      End Property

      Public ReadOnly Property Modified As Boolean Implements IAnchorPropertiesControl.Modified
         Get
            Return _anchorZoneProxy.IsModified
         End Get
      End Property

      Public ReadOnly Property IsInvalid As Boolean Implements IAnchorPropertiesControl.IsInvalid
         Get
            Return _anchorZoneProxy.IsInvalid
         End Get
      End Property

    #End Region

		''' <summary>
		''' Fills every control from anchorTypeProxy while _isInitializing is True, so the handlers
		''' fired by these assignments do not write back. The cleanup combo first selects the local
		''' profile. If the proxy's profile exists, the combo then moves to that profile's entry.
		''' </summary>
		Public Sub Initialize(cscProject As CscProject, advZoneLoc As CscAdvZoneLocator, ByRef anchorTypeProxy As AnchorZoneProxy, ByRef anchorZoneGeneralProxy As AnchorZoneProxy, ByRef viewer As Memphis.Viewer.AxMpsViewer) Implements IAnchorPropertiesControl.Initialize
         _isInitializing = True
			_anchorZoneProxy = anchorTypeProxy
			_viewer = viewer

			' Ref point tool tip.
         ToolTipManager.ToolTipTextStyle = Infragistics.Win.ToolTipTextStyle.Formatted
         Dim ttText As String = My.Resources.ctlAnchorGeneral_lng.TTI_ReferencePoint
         Dim ttInfo As New UltraToolTipInfo("TTI_Header", Infragistics.Win.ToolTipImage.Info, ttText, Infragistics.Win.DefaultableBoolean.True)
         ToolTipManager.SetUltraToolTip(lblRefPoint, ttInfo)
         ToolTipManager.SetUltraToolTip(comboRefPoint, ttInfo)

			' The name of anchor zone.
			tbAnchorName.Text = _anchorZoneProxy.Name

			numTop.Value = CType(_anchorZoneProxy.Top, Decimal)
         ' Width and height are raised to at least the control minimum before assignment so the
         ' value never falls below the control's range.
         numHeight.Value = Math.Max(CType(_anchorZoneProxy.Height, Decimal), numHeight.Minimum)
         numLeft.Value = CType(_anchorZoneProxy.Left, Decimal)
         numWidth.Value = Math.Max(CType(_anchorZoneProxy.Width, Decimal), numWidth.Minimum)
      
         ' Set page combo.
         InitPageCombo(_anchorZoneProxy.Page)

			_advZoneLoc = advZoneLoc
         ' The wrapper must exist before the combo is filled and before the proxy's profile is
         ' looked up.
         _imageCleanupProfilesWrapper = New ImageCleanupProfilesWrapper(cscProject.ImageCleanupProfiles)
			' Set cleanup profiles combo.
			InitCleanupProfilesCombo(True)
			' Select cleanup profile.
         If _imageCleanupProfilesWrapper.ImageCleanupProfiles.ItemExistsById(_anchorZoneProxy.CleanupProfileId) Then
            ' Raised before the combo selection is restored. Handlers read the profile id from the
            ' proxy, not from the combo.
            RaiseEvent CleanupProfileChanged()

				For i As Integer = 0 To cmbCleanupProfiles.Items.Count - 1
					If CType(cmbCleanupProfiles.Items(i).DataValue, Integer) = _anchorZoneProxy.CleanupProfileId Then
						cmbCleanupProfiles.SelectedIndex = i
					End If
				Next
			End If
			' Set ref point combo.
			InitReferencePointCombo()
         ' Items carry the enum values as their data values, so the proxy's type selects the
         ' matching entry.
         comboRefPoint.Value = _anchorZoneProxy.ReferencePointType
			' Set visibility of particular controls.
			UpdateControls()

			' Correct wrong width or height values (TFS #2410).
			If (_anchorZoneProxy.Width < Convert.ToDouble(numWidth.Minimum)) Then
				' Each size below its minimum is reset to the minimum. This goes
				' straight to the proxy without going through the handlers.
				_anchorZoneProxy.Width = Convert.ToDouble(numWidth.Minimum)
			End If
			If (_anchorZoneProxy.Height < Convert.ToDouble(numHeight.Minimum)) Then
				_anchorZoneProxy.Height = Convert.ToDouble(numHeight.Minimum)
			End If

         ' Cleared last so the direct proxy corrections above do not echo through the handlers.
         _isInitializing = False
		End Sub
		#End Region

      Public Sub Deinitialize() Implements IAnchorPropertiesControl.Deinitialize
			' . Necessary for overriding the interface function. nothing to do.

			'''' Properties of this control already @ the correct modification state.
		End Sub

      Public Sub Save() Implements IAnchorPropertiesControl.Save
			' . Necessary for overriding the interface function. nothing to do.
			'''' Properties of this control already @ the correct modification state.
		End Sub
    
      Public Sub Find() Implements IAnchorPropertiesControl.Find
			' . Necessary for overriding the interface function.

			'''' Nothing to find for this control.
		End Sub
   
      Public Sub OnChangeAnchorZoneCoordinates() Implements IAnchorPropertiesControl.OnChangeAnchorZoneCoordinates
			' Necessary for overriding the interface function. nothing to do.
		End Sub

      Public Sub OnChangeAnchorZonePageIndex() Implements IAnchorPropertiesControl.OnChangeAnchorZonePageIndex
			' Necessary for overriding the interface function. nothing to do.
      End Sub

      Public Sub OnChangeAnchorZoneImageCleanupProfiles() Implements IAnchorPropertiesControl.OnChangeAnchorZoneImageCleanupProfiles
			' Necessary for overriding the interface function. nothing to do.
      End Sub
      ''' <summary>
      ''' Leaves all four ByRef values as they were passed, so a caller's bounds stay unchanged.
      ''' </summary>
      Public Sub GetAnchorMinMax(ByRef MinWidthMM As Double, ByRef MaxWidthMM As Double, ByRef MinHeightMM As Double, ByRef MaxHeightMM As Double) Implements IAnchorPropertiesControl.GetAnchorMinMax
			' Necessary for overriding the interface function. nothing to do.
		End Sub

		#Region " Private Methods"
		''' <summary>
		''' Hides the cleanup group only when the active control's exact runtime type is
		''' ctlLocatorAnchorType; a derived type or no active control leaves the group shown.
		''' </summary>
		Private Sub UpdateControls()

			' General control
			Dim showControl As Boolean = True
			If (_activeAnchorTypeControl IsNot Nothing) Then
				showControl = (_activeAnchorTypeControl.[GetType]() IsNot GetType(ctlLocatorAnchorType))
			End If
			grpImageCleanup.Visible = showControl
		End Sub
		''' <summary>
		''' Rebuilds the page list as a "Last" entry followed by pages numbered from 1. With MP = 2,
		''' page 2 is item 3 labelled "3", which is selected. MP below -1 is treated as -1 and
		''' selects "Last". An MP at or beyond the listed page count leaves nothing selected.
		''' </summary>
		Private Sub InitPageCombo(ByVal MP As Integer)

			If MP < -1 Then
				MP = -1
			End If

			Dim numberOfPages As Integer
			If _numberOfPages = 0 Then
				numberOfPages = 10
			Else
				numberOfPages = _numberOfPages
			End If
			Dim i As Integer
			Dim selectedIndex As Integer = -1


			_hashComboPage.Clear()
			cmbPage.Items.Clear()
			_hashComboPage.Add(0, -1)
			cmbPage.Items.Add(My.Resources.ctlAnchorGeneral_lng.Last)
			If MP = -1 Then selectedIndex = 0

			For i = 0 To numberOfPages - 1
				_hashComboPage.Add(i + 1, i)
				cmbPage.Items.Add((i + 1).ToString())
				If i = MP Then
					selectedIndex = i + 1
				End If
			Next i
			cmbPage.SelectedIndex = selectedIndex
		End Sub

		''' <summary>
		''' Adds the four corner entries without clearing first, with each enum value as the item's
		''' data value.
		''' </summary>
		Private Sub InitReferencePointCombo()
			comboRefPoint.Items.Add(CscAdvZoneLocReferencePointType.cscAdvZoneLocReferencePointTL).DisplayText = My.Resources.ctlAnchorGeneral_lng.TopLeft
			comboRefPoint.Items.Add(CscAdvZoneLocReferencePointType.cscAdvZoneLocReferencePointTR).DisplayText = My.Resources.ctlAnchorGeneral_lng.TopRight
			comboRefPoint.Items.Add(CscAdvZoneLocReferencePointType.cscAdvZoneLocReferencePointBL).DisplayText = My.Resources.ctlAnchorGeneral_lng.BottomLeft
			comboRefPoint.Items.Add(CscAdvZoneLocReferencePointType.cscAdvZoneLocReferencePointBR).DisplayText = My.Resources.ctlAnchorGeneral_lng.BottomRight
		End Sub

		''' <summary>
		''' Initializes the cleanup profiles combo and selects cleanup profile of the anchor zone. 
		''' If there is no specified cleanup profile, the function creates new local one.
		''' </summary>
		''' <param name="selectLocalProfile">True to select local profile only.</param>
		''' <remarks></remarks>
		Private Sub InitCleanupProfilesCombo(selectLocalProfile As Boolean)
			' The copy button starts disabled and is enabled only if at least one non-local
			' profile is listed below.
			cmbCleanupProfiles.Items.Clear()
			btnCopyCleanupProfile.Enabled = False

			Dim profile As MpsImageCleanupProfile = Nothing
			' Add local profile to combobox.
			If selectLocalProfile Then
				' Create name of local profile.
            _localCleanupProfileName = _imageCleanupProfilesWrapper.GetLocalImageCleanupProfileName(_advZoneLoc.GUID, _anchorZoneProxy.Id)
            If _imageCleanupProfilesWrapper.ImageCleanupProfiles.ItemExistsByName(_localCleanupProfileName) Then
               profile = _imageCleanupProfilesWrapper.ImageCleanupProfiles.ItemByName(_localCleanupProfileName)
            Else
               Dim tmp As New MpsImageCleanupProfileClass
               profile = tmp
               profile.Name = _localCleanupProfileName
               profile.ID = _imageCleanupProfilesWrapper.ImageCleanupProfiles.GetNextId(True)
               ' The profile is not shown in user interface.
               _imageCleanupProfilesWrapper.ImageCleanupProfiles.Append(profile)
               _anchorZoneProxy.CleanupProfileId = profile.ID
            End If

            ' The local entry is always added first and shows the profile's cleanup description in
            ' place of its own name.
            Dim localProfileName = String.Format("<{0}> ({1})", My.Resources.ctlAnchorGeneral_lng.LocalProfileName, _imageCleanupProfilesWrapper.GetCleanupDescription(profile, My.Resources.ctlAnchorGeneral_lng.NoCleanupMethods))
            cmbCleanupProfiles.Items.Add(profile.ID, localProfileName)
         End If

         For i As Integer = 0 To _imageCleanupProfilesWrapper.ImageCleanupProfiles.Count - 1
            Dim p As MpsImageCleanupProfile = _imageCleanupProfilesWrapper.ImageCleanupProfiles(i)
            ' Local profiles of this and other zones are skipped, so only project-wide profiles
            ' follow the local entry.
            If Not _imageCleanupProfilesWrapper.IsImageCleanupProfileLocal(p.Name) Then
               Dim name As String = p.Name & " (" & _imageCleanupProfilesWrapper.GetCleanupDescription(p, My.Resources.ctlAnchorGeneral_lng.NoCleanupMethods) & ")"
               cmbCleanupProfiles.Items.Add(p.ID, name)
               btnCopyCleanupProfile.Enabled = True
            End If
         Next
			' With selectLocalProfile the local profile's id is looked for; otherwise the zone's
			' current id is looked for. If nothing matches, index stays -1 and nothing is
			' selected.
			Dim index As Integer = -1
			' Find local cleanup profile in the combo.
			For i As Integer = 0 To cmbCleanupProfiles.Items.Count - 1
				If selectLocalProfile Then
					If CType(cmbCleanupProfiles.Items(i).DataValue, Integer) = profile.ID Then
						index = i
						Exit For
					End If
				Else
					If CType(cmbCleanupProfiles.Items(i).DataValue, Integer) = _anchorZoneProxy.CleanupProfileId Then
						index = i
						Exit For
					End If
				End If
			Next
			' Something went wrong when the profile was not found in the combo.
			If selectLocalProfile AndAlso index = -1 Then
				' Set the id into the zone to assign it to the zone.
				_anchorZoneProxy.CleanupProfileId = profile.ID
				' Looks the entry up again by the id just assigned to the zone.
				index = cmbCleanupProfiles.Items.IndexOf(cmbCleanupProfiles.Items.ValueList.FindByDataValue(_anchorZoneProxy.CleanupProfileId))
			End If

			' Outside initialization this fires cmbCleanupProfiles_SelectionChanged when the index
			' changes, and that handler writes the selected id to the proxy.
			cmbCleanupProfiles.SelectedIndex = index
		End Sub

		#End Region ' end - Private Methods

		#Region " Event Handlers"

		#Region "Cleanup profile Group events"

		''' <summary>
		''' Opens the preview dialog on the zone's profile and edits its IPP in place.
		''' </summary>
		Private Sub btnEditCleanupProfile_Click(sender As Object, e As EventArgs) Handles btnEditCleanupProfile.Click
			' The cleanup profile of the current zone is always selected in the combo. Get the profile by the profile id.
			Dim profileId As Integer
			If _anchorZoneProxy.CleanupProfileId <> -1 Then
				profileId = _anchorZoneProxy.CleanupProfileId
			Else
				' With no profile on the zone, the id comes from the combo's selected data value.
				profileId = CInt(cmbCleanupProfiles.Value)
			End If
        Dim profile As Memphis.Forms.IMpsImageCleanupProfile = _imageCleanupProfilesWrapper.ImageCleanupProfiles.ItemById(profileId)
			' The dialog changes the profile's IPP directly, so this XML copy is what restores the
			' profile when the dialog is not confirmed.
			Dim profileXmlBkp As String = profile.DataXML

			Dim windowTitle As String
        If _imageCleanupProfilesWrapper.IsImageCleanupProfileLocal(profile.Name) Then
            windowTitle = My.Resources.ctlAnchorGeneral_lng.dlgIPPPreviewTitle & " <" & My.Resources.ctlAnchorGeneral_lng.LocalProfileName & ">"
        Else
            windowTitle = My.Resources.ctlAnchorGeneral_lng.dlgIPPPreviewTitle & " - " & profile.Name
			End If

         _dlgImagePreProcessingProperties = New dlgIPPPreview
         AddHandler _dlgImagePreProcessingProperties.FormClosing, AddressOf OnImagePreProcessingPropertiesFormClosing
         _dlgImagePreProcessingProperties.IPP = profile.IPP
         _dlgImagePreProcessingProperties.Image = _viewer.Document
         _dlgImagePreProcessingProperties.Text = windowTitle

         DialogSizeFromUserRegistry.Load(_dlgImagePreProcessingProperties, REG_ROOT, REG_SEC_SETTINGS, REGISTRY_KEY_PREFIX)
         ' The dialog is modal, so the handler is removed and the dialog disposed only after the
         ' user closes it.
         Dim res1 As DialogResult = _dlgImagePreProcessingProperties.ShowDialog(Me)
         RemoveHandler _dlgImagePreProcessingProperties.FormClosing, AddressOf OnImagePreProcessingPropertiesFormClosing
         _dlgImagePreProcessingProperties.Dispose()
         If res1 <> DialogResult.OK Then
            profile.DataXML = profileXmlBkp
            Return
         End If

			' Inform the dialog which hold this contol.
			RaiseEvent CleanupProfileChanged()
			' Rebuilding selects the local profile, which may write its id to the zone. The next
			' line selects the edited profile again so its id goes back to the zone.
			InitCleanupProfilesCombo(True)
			' Keep the edited profile selected and assigned to the zone.
			cmbCleanupProfiles.SelectedIndex = cmbCleanupProfiles.Items.IndexOf(cmbCleanupProfiles.Items.ValueList.FindByDataValue(profileId))
		End Sub

		''' <summary>
		''' Lets the user pick a profile and replaces the preprocessing methods of this zone's local
		''' profile with that profile's methods. The zone keeps pointing to its local profile.
		''' </summary>
		Private Sub btnCopyCleanupProfile_Click(sender As Object, e As EventArgs) Handles btnCopyCleanupProfile.Click
         Dim dlg As New dlgCopyCleanupProfile()
         dlg.Init(CType(_imageCleanupProfilesWrapper.ImageCleanupProfiles, MpsImageCleanupProfiles), My.Resources.ctlAnchorGeneral_lng.NoCleanupMethods, My.Resources.ctlAnchorGeneral_lng.CopyGlobalProfile, My.Resources.ctlAnchorGeneral_lng.CopyLocalProfile, _advZoneLoc.GUID.ToString(), _anchorZoneProxy.Id.ToString(), _advZoneLoc.AnchorZones)

         If dlg.ShowDialog(Me) <> DialogResult.OK Then
            dlg.Dispose()
            Return
         End If

         ' A result of -1 means no profile was chosen, and the local profile is then left
         ' unchanged.
         Dim index As Integer = dlg.GetProfileId()
         dlg.Dispose()

         If index <> -1 Then ' Anchor doesn't have to have a cleanup profile.

            ' To allow undo set properties to destination cleanup profile.

            Dim sourceProfile As MpsImageCleanupProfile = _imageCleanupProfilesWrapper.ImageCleanupProfiles.ItemByName(_localCleanupProfileName)
            ' Looked up by the id returned by the dialog. Its methods are copied one by one into
            ' the local profile after the local profile's list is cleared.
            Dim destinationProfile As MpsImageCleanupProfile = _imageCleanupProfilesWrapper.ImageCleanupProfiles.ItemById(index)

            sourceProfile.IPP.Clear()
            For i As Integer = 0 To destinationProfile.IPP.GetPrepMethodCount() - 1
               sourceProfile.IPP.AddPrepMethod(destinationProfile.IPP.GetPrepMethod(i))
            Next
            ' Rebuilt so the local entry shows the new cleanup description.
            InitCleanupProfilesCombo(True)
			End If
		End Sub

		''' <summary>
		''' The project-wide profiles may have been added, renamed or removed in that dialog, so the
		''' combo is rebuilt and the local profile selected.
		''' </summary>
		Private Sub btnCleanupProfiles_Click(sender As Object, e As EventArgs) Handles btnCleanupProfiles.Click
			pApplicationWindow.ShowCleanupProfilesDialog()
			InitCleanupProfilesCombo(True)
		End Sub

		#End Region


		#Region " General Group events"
		Private Sub tbAnchorName_TextChanged(sender As Object, e As EventArgs) Handles tbAnchorName.TextChanged
			If Not _isInitializing Then
				' Stored trimmed, so leading and trailing spaces never reach the zone name.
				_anchorZoneProxy.Name = tbAnchorName.Text.Trim()
			End If
		End Sub
		''' <summary>
		''' Each position and size handler follows the same order: clamp the value, store it in the
		''' proxy, raise AnchorZonePositionChanged, then let the active control search again. The
		''' event comes after the proxy write so listeners read the new value.
		''' </summary>
		Private Sub numTop_ValueChanged(sender As Object, e As EventArgs) Handles numTop.ValueChanged
			If Not _isInitializing Then
            If (numTop.Value > numTop.Maximum) Then
               numTop.Value = numTop.Maximum
            End If
            _anchorZoneProxy.Top = Convert.ToDouble(numTop.Value)
            RaiseEvent AnchorZonePositionChanged()
            If _activeAnchorTypeControl IsNot Nothing Then
               _activeAnchorTypeControl.Find()
            End If
			End If
		End Sub

		Private Sub numLeft_ValueChanged(sender As Object, e As EventArgs) Handles numLeft.ValueChanged
         If Not _isInitializing Then
            If (numLeft.Value > numLeft.Maximum) Then
               numLeft.Value = numLeft.Maximum
            End If
            _anchorZoneProxy.Left = Convert.ToDouble(numLeft.Value)
            RaiseEvent AnchorZonePositionChanged()
            If _activeAnchorTypeControl IsNot Nothing Then
               _activeAnchorTypeControl.Find()
            End If
			End If
      End Sub

		''' <summary>
		''' Width and height are clamped at both ends, because their minimum can be raised by the
		''' active control.
		''' </summary>
		Private Sub numWidth_ValueChanged(sender As Object, e As EventArgs) Handles numWidth.ValueChanged
			If Not _isInitializing Then
            If (numWidth.Value > numWidth.Maximum) Then
               numWidth.Value = numWidth.Maximum
            End If
            If (numWidth.Value < numWidth.Minimum) Then
               numWidth.Value = numWidth.Minimum
            End If
            _anchorZoneProxy.Width = Convert.ToDouble(numWidth.Value)
            RaiseEvent AnchorZonePositionChanged()
            If _activeAnchorTypeControl IsNot Nothing Then
               _activeAnchorTypeControl.Find()
            End If
			End If
		End Sub

		Private Sub numHeight_ValueChanged(sender As Object, e As EventArgs) Handles numHeight.ValueChanged
			If Not _isInitializing Then
            If (numHeight.Value > numHeight.Maximum) Then
               numHeight.Value = numHeight.Maximum
            End If
            If (numHeight.Value < numHeight.Minimum) Then
               numHeight.Value = numHeight.Minimum
            End If
            _anchorZoneProxy.Height = Convert.ToDouble(numHeight.Value)
            RaiseEvent AnchorZonePositionChanged()
            If _activeAnchorTypeControl IsNot Nothing Then
               _activeAnchorTypeControl.Find()
            End If
			End If
      End Sub
		''' <summary>
		''' Translates the combo index through _hashComboPage: index 3 gives page 2, index 0 gives
		''' -1 for the last page. With no selection (-1) the page is unchanged, but PageChanged is
		''' still raised with the current page.
		''' </summary>
		Private Sub cmbPage_ValueChanged(sender As Object, e As EventArgs) Handles cmbPage.ValueChanged
         If Not _isInitializing Then
            If cmbPage.SelectedIndex > 0 Then
               _anchorZoneProxy.Page = CInt(_hashComboPage(cmbPage.SelectedIndex))
            ElseIf cmbPage.SelectedIndex = 0 Then
               _anchorZoneProxy.Page = CInt(_hashComboPage(cmbPage.SelectedIndex))
            End If
            RaiseEvent PageChanged(_anchorZoneProxy.Page)
            If _activeAnchorTypeControl IsNot Nothing Then
               _activeAnchorTypeControl.Find()
            End If
			End If
		End Sub

		Private Sub comboRefPoint_ValueChanged(sender As Object, e As EventArgs) Handles comboRefPoint.ValueChanged
         If Not _isInitializing Then
            ' The combo value holds the enum's data value, so it is cast back to the reference
            ' point type.
            _anchorZoneProxy.ReferencePointType = CType(CInt(comboRefPoint.Value), CscAdvZoneLocReferencePointType)
			End If
		End Sub

        ''' <summary>
        ''' Rejects a name already used by another anchor zone of the locator. A match with this
        ''' zone's own Id is allowed, so keeping the current name passes. Setting e.Cancel keeps the
        ''' focus in the text box until the name is changed.
        ''' </summary>
        Private Sub tbAnchorName_Validating(sender As Object, e As CancelEventArgs) Handles tbAnchorName.Validating
            'Validate for duplicates
            If (_advZoneLoc.AnchorZones.ItemExistsByName(tbAnchorName.Text.Trim())) Then
                If _advZoneLoc.AnchorZones.ItemByName(tbAnchorName.Text.Trim()).Id <> _anchorZoneProxy.Id Then
                    'raise message box
                    MessageBox.Show(String.Format(My.Resources.ctlAnchorGeneral_lng.NameExists, tbAnchorName.Text.Trim()), AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    'abort validation
                    e.Cancel = True
                End If
            End If
        End Sub

        ''' <summary>
        ''' A selection of -1, such as after the combo is cleared during a rebuild, leaves the
        ''' zone's profile id unchanged.
        ''' </summary>
        Private Sub cmbCleanupProfiles_SelectionChanged(sender As Object, e As EventArgs) Handles cmbCleanupProfiles.SelectionChanged
            If Not _isInitializing Then
                If cmbCleanupProfiles.SelectedIndex >= 0 Then
                    _anchorZoneProxy.CleanupProfileId = CInt(cmbCleanupProfiles.Value)
                    RaiseEvent CleanupProfileChanged()
                    If _activeAnchorTypeControl IsNot Nothing Then
                        _activeAnchorTypeControl.Find()
                    End If
                End If
            End If
        End Sub

        #End Region

        #End Region


End Class
