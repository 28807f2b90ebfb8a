' Event handlers of a zone settings dialog. They edit the selected zones' recognition and cleanup
' profiles through child dialogs, rename a single zone, move it to another page, and set its
' position and size through numeric editors that clamp values to the page image. They also show
' whether background removal can be used. The handlers share m_ZoneParent, m_ZoneChild and the
' m_vSelectedZones list. Most handlers return early while m_UpdateData or m_bInit is set, so
' changes made by code are not taken as user edits. Handlers that change zone data set Modified.
Imports Galtarix.Cascade.AdvZoneLoc
Imports Galtarix.Cascade.Forms
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports Infragistics.Shared
Imports Infragistics.Win.Misc
Imports System.Linq
Imports System.Runtime.InteropServices
Imports Galtarix.Locator.Viewer

Partial Public Class dlgZoneSettings
    Inherits Form

    ''' <summary>
    ''' Opens the recognition profile editor for the current zone; a member zone edits its group's
    ''' profile instead. On OK with changes, the edited profile replaces the old one under the same
    ''' name and ID, and the result strings go to the zones. Otherwise the profile XML is put back
    ''' from the snapshot, undoing anything written into profile1 while the editor was open.
    ''' </summary>
    Private Sub btnEditRecogProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditRecogProfile.Click
        Dim bNoFurtherRecognition As Boolean
        Dim nIndex As Integer
        Dim profile1 As Galtarix.Memphis.FR.IMpsZoneRecogProfile
        Dim profiles As Galtarix.Memphis.Forms.MpsRecogProfiles
        Dim bIsGlobal As Boolean
        Dim dlgZoneRecogProfile As Galtarix.Recognizer.dlgZoneRecogProfile
        Dim strOldRecogProfile As String
        Dim newProfile As Galtarix.Memphis.FR.IMpsZoneRecogProfile
        Dim zone As CscAdvZoneLocZone

        If m_ZoneParent Is Nothing Or m_ZoneChild Is Nothing Then
            Exit Sub
        End If

        If m_ZoneRecognizing Is Nothing Then
            m_ZoneRecognizing = New Galtarix.Memphis.Forms.MpsZoneRecognizingClass()
        End If

        If m_ZoneRecogProfileRegistry Is Nothing Then
            m_ZoneRecogProfileRegistry = New Galtarix.Memphis.Forms.MpsZoneRecogProfileRegistryClass()
        End If

        ' Comes from the child zone's own profile ID, even for members, whose nIndex below comes
        ' from the group. It is True only for the checkbox-matrix subtype.
        bNoFurtherRecognition = _recognitionProfilesWrapper.GetRecogProfile(m_ZoneChild.RecogProfileId).Subtype = Galtarix.Memphis.FR.MpsRecogSubtype.MpsRecogSubtypeCheckboxMatrix

        ' A member zone uses the profile of the zone whose ID equals the child's GroupId.
        If m_IsMember Then
            nIndex = m_ZoneLoc.Zones.ItemById(m_ZoneChild.GroupId).RecogProfileId
        Else
            nIndex = m_ZoneChild.RecogProfileId
        End If

        profiles = _recognitionProfilesWrapper.RecognitionProfiles

        ' Only -2 and -3 are mapped, to the default OCR and OMR zone profiles, and they are marked
        ' global. For example, nIndex -3 looks up DefaultProfileIdZrOmr and sets bIsGlobal to
        ' True. Every other value, including other negatives, goes straight to ItemById.
        Select Case nIndex
            Case -2
                profile1 = profiles.ItemById(profiles.DefaultProfileIdZrOcr)
                bIsGlobal = True
            Case -3
                profile1 = profiles.ItemById(profiles.DefaultProfileIdZrOmr)
                bIsGlobal = True
            Case Else
                profile1 = profiles.ItemById(nIndex)
                bIsGlobal = False
        End Select

        dlgZoneRecogProfile = New Galtarix.Recognizer.dlgZoneRecogProfile()

        AddHandler dlgZoneRecogProfile.ShowHelp, New Galtarix.Recognizer.dlgZoneRecogProfile.ShowHelpEventHandler(AddressOf OnShowHelp)

        dlgZoneRecogProfile.OverrideResultStrings = m_ZoneChild.OverrideResultStrings
        dlgZoneRecogProfile.ResultStringUnchecked = m_ZoneChild.ResultStringUnchecked
        dlgZoneRecogProfile.ResultStringChecked = m_ZoneChild.ResultStringChecked
        dlgZoneRecogProfile.ResultStringUnsure = m_ZoneChild.ResultStringUnsure

        ' Only a standalone zone (neither member nor group) passes Not bIsGlobal and True as the
        ' third and fourth Init arguments. A group passes False in place of bNoFurtherRecognition.
        If m_IsMember Then
            dlgZoneRecogProfile.Init(m_ZoneRecogProfileRegistry, profile1, False, False, bNoFurtherRecognition, m_ZoneChild.Name)

        ElseIf m_IsGroup Then
            dlgZoneRecogProfile.Init(m_ZoneRecogProfileRegistry, profile1, False, False, False, m_ZoneChild.Name)

        Else
            dlgZoneRecogProfile.Init(m_ZoneRecogProfileRegistry, profile1, Not bIsGlobal, True, bNoFurtherRecognition, m_ZoneChild.Name)
        End If

        ' Snapshot taken before the editor runs, so a cancelled or unchanged session can be rolled
        ' back in the Else branch.
        strOldRecogProfile = profile1.DataXML

        dlgZoneRecogProfile.ShowDialog(Me)

        ' Both conditions are needed: OK without Modified still takes the Else branch and restores
        ' the snapshot.
        If dlgZoneRecogProfile.DialogResult = DialogResult.OK And dlgZoneRecogProfile.Modified Then


            newProfile = dlgZoneRecogProfile.Profile
            ' The replacement keeps the original's name and ID. Removing by that ID before
            ' appending leaves one entry per ID, and the combo is rebuilt from the updated
            ' collection.
            newProfile.Name = profile1.Name
            newProfile.ID = profile1.ID

            profiles.RemoveById(profile1.ID)
            profiles.Append(newProfile)
            InitRecogProfilesCombo()

            ' The result strings go to every selected zone and, below, to m_ZoneChild as well.
            For Each zone In m_vSelectedZones
                zone.OverrideResultStrings = dlgZoneRecogProfile.OverrideResultStrings
                zone.ResultStringUnchecked = dlgZoneRecogProfile.ResultStringUnchecked
                zone.ResultStringChecked = dlgZoneRecogProfile.ResultStringChecked
                zone.ResultStringUnsure = dlgZoneRecogProfile.ResultStringUnsure

            Next


            m_ZoneChild.OverrideResultStrings = dlgZoneRecogProfile.OverrideResultStrings
            m_ZoneChild.ResultStringUnchecked = dlgZoneRecogProfile.ResultStringUnchecked
            m_ZoneChild.ResultStringChecked = dlgZoneRecogProfile.ResultStringChecked
            m_ZoneChild.ResultStringUnsure = dlgZoneRecogProfile.ResultStringUnsure

            Modified = True
        Else
            profile1.DataXML = strOldRecogProfile
        End If

        ' A new delegate to the same method on the same instance compares equal to the one added,
        ' so this detaches the handler before disposal.
        RemoveHandler dlgZoneRecogProfile.ShowHelp, New Galtarix.Recognizer.dlgZoneRecogProfile.ShowHelpEventHandler(AddressOf OnShowHelp)

        dlgZoneRecogProfile.Dispose()
        dlgZoneRecogProfile = Nothing
    End Sub

    ''' <summary>
    ''' Passes help requests from the child dialogs on through this dialog's own ShowHelp event.
    ''' </summary>
    Private Sub OnShowHelp(ByVal topicId As Integer)
        RaiseEvent ShowHelp(topicId)
    End Sub

    ''' <summary>
    ''' Edits the parent zone's cleanup profile. If a small rotated zone image exists, a preview
    ''' dialog shows it; otherwise the plain profile dialog opens. Whichever dialog runs, a result
    ''' other than OK restores the saved XML and leaves Modified unchanged.
    ''' </summary>
    Private Sub btnEditCleanupProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditCleanupProfile.Click
        Dim index As Integer
        Dim profile As Galtarix.Memphis.Forms.IMpsImageCleanupProfile
        Dim paramsAsXML As String
        Dim eResult As DialogResult
        Dim title As String

        If m_ZoneParent Is Nothing Or m_ZoneChild Is Nothing Then
            Exit Sub
        End If

        ' The profile comes from m_ZoneParent's CleanupProfileId, not from the selected zones.
        index = CInt(m_ZoneParent.CleanupProfileId)
        profile = _imageCleanupProfilesWrapper.ImageCleanupProfiles.ItemById(index)


        paramsAsXML = profile.DataXML

        ' A local profile is titled with the generic local profile name rather than its stored
        ' name.
        If _imageCleanupProfilesWrapper.IsImageCleanupProfileLocal(profile.Name) Then
            title = My.Resources.dlgZoneSettings_lng.dlgIPPPreviewTitle & " <" & My.Resources.dlgZoneSettings_lng.LocalProfileName & ">"
        Else
            title = My.Resources.dlgZoneSettings_lng.dlgIPPPreviewTitle & " - " & profile.Name
        End If

        If Not m_ZoneImageSmallRotated Is Nothing Then
            Dim dlgIPP As New Galtarix.IPP.dlgIPPPreview()

            dlgIPP.IPP = profile.IPP

            ' The chkBRTest state is passed on; when the call returns True the forms-out image is
            ' previewed instead of the plain rotated one.
            If Not GenerateZoneFormsOut(chkBRTest.Checked, False, False, False) Then
                dlgIPP.Image = m_ZoneImageSmallRotated
            Else
                dlgIPP.Image = m_ZoneImageFOSmallRotated
            End If

            dlgIPP.Text = title
            eResult = dlgIPP.ShowDialog(Me)
            dlgIPP.Dispose()
            dlgIPP = Nothing
        Else
            Dim dlgIpp As New Galtarix.IPP.dlgIPPProfile()

            AddHandler dlgIpp.ShowHelp, AddressOf OnShowHelp

            dlgIpp.IPP = profile.IPP
            dlgIpp.Text = title

            eResult = dlgIpp.ShowDialog(Me)

            RemoveHandler dlgIpp.ShowHelp, AddressOf OnShowHelp

            dlgIpp.Dispose()
            dlgIpp = Nothing

        End If

        ' Roll back any in-place edits made by the dialog and skip the combo refresh.
        If Not eResult = DialogResult.OK Then
            profile.DataXML = paramsAsXML
            Exit Sub
        End If

        ' The combo is refreshed with False when several zones are selected and True for one zone;
        ' btnCleanupProfiles_Click uses the same rule.
        If m_vSelectedZones.Count > 1 Then
            InitCleanupProfilesCombo(False)
        Else
            InitCleanupProfilesCombo(True)
        End If

        Modified = True

    End Sub

    Private Sub btnRecogProfiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRecogProfiles.Click

        ' Opens the application-wide profile dialog, then rebuilds the combo so it lists the
        ' profiles as they are after that dialog closes.
        modInfo.pApplicationWindow.ShowRecogProfilesDialog()
        InitRecogProfilesCombo()

    End Sub

    Private Sub btnCleanupProfiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCleanupProfiles.Click

        modInfo.pApplicationWindow.ShowCleanupProfilesDialog()
        If m_vSelectedZones.Count > 1 Then
            InitCleanupProfilesCombo(False)
        Else
            InitCleanupProfilesCombo(True)
        End If

    End Sub

    ''' <summary>
    ''' Copies the preparation methods of a profile chosen in dlgCopyCleanupProfile into the profile
    ''' named m_LocalCleanupProfileName, which is held in profileGlobal. Cancelling or getting ID -1
    ''' changes nothing.
    ''' </summary>
    Private Sub btnCopyCleanupProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyCleanupProfile.Click

        Dim dlgCopyProfile As New dlgCopyCleanupProfile()
        Dim nProfileId As Integer
        Dim profileGlobal As Galtarix.Memphis.Forms.IMpsImageCleanupProfile
        Dim profileLocal As Galtarix.Memphis.Forms.IMpsImageCleanupProfile
        Dim nCount As Integer

        With dlgCopyProfile
            .Init(_imageCleanupProfilesWrapper.ImageCleanupProfiles, My.Resources.dlgZoneSettings_lng.NoCleanupMethods, My.Resources.dlgZoneSettings_lng.CopyGlobalProfile, My.Resources.dlgZoneSettings_lng.CopyLocalProfile, m_ZoneLoc.GUID.ToString, m_ZoneChild.Id.ToString, m_ZoneLoc.Zones)
        End With

        If Not dlgCopyProfile.ShowDialog(Me) = DialogResult.OK Then
            dlgCopyProfile.Dispose()
            dlgCopyProfile = Nothing
            Exit Sub
        End If

        ' The ID is read before the dialog is disposed.
        nProfileId = dlgCopyProfile.GetProfileId()
        dlgCopyProfile.Dispose()
        dlgCopyProfile = Nothing

        If nProfileId = -1 Then
            Exit Sub
        End If

        profileGlobal = _imageCleanupProfilesWrapper.ImageCleanupProfiles.ItemByName(m_LocalCleanupProfileName)
        profileLocal = _imageCleanupProfilesWrapper.ImageCleanupProfiles.ItemById(nProfileId)
        ' The target is cleared first, so it ends up with exactly the source's method list in the
        ' same order. A source with zero methods leaves it empty.
        profileGlobal.IPP.Clear()

        For nCount = 0 To profileLocal.IPP.GetPrepMethodCount() - 1
            profileGlobal.IPP.AddPrepMethod(profileLocal.IPP.GetPrepMethod(nCount))

        Next

        InitCleanupProfilesCombo(True)

    End Sub

    ''' <summary>
    ''' Renames the zone only when exactly one zone is selected and the text is not empty; empty
    ''' text keeps the previous name. The error provider is cleared on each change, then set for a
    ''' name already in m_ZoneLoc.Zones or one containing a dot. The name is written to the zone and
    ''' passed to AdjustSubfieldName whether or not an error is shown.
    ''' </summary>
    Private Sub tbName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbName.TextChanged

        Dim strName As String

        If m_ZoneParent Is Nothing Or m_ZoneChild Is Nothing Then
            Exit Sub
        End If

        ' m_UpdateData is raised by the size and position handlers around their refresh calls;
        ' with m_bInit it keeps changes made by code from being handled as edits.
        If m_UpdateData Then Return

        If m_bInit Then
            Return
        End If

        epZoneName.SetError(tbName, String.Empty)

        If m_vSelectedZones.Count = 1 And tbName.Text.Length > 0 Then
            strName = tbName.Text


            If m_ZoneLoc.Zones.ItemExistsByName(strName) Then
                epZoneName.SetError(tbName, String.Format(My.Resources.dlgZoneSettings_lng.NameExists, tbName.Text))
                epZoneName.SetIconAlignment(tbName, ErrorIconAlignment.BottomRight)
            ElseIf strName.Contains(".") Then
                epZoneName.SetError(tbName, String.Format(My.Resources.ctlZones_lng.NameNoDotAllowed, tbName.Text))
                epZoneName.SetIconAlignment(tbName, ErrorIconAlignment.BottomRight)
            End If

            m_vSelectedZones(0).Name = strName

            m_dlgLocZone.AdjustSubfieldName(m_vSelectedZones(0), strName)

            Modified = True
        End If

    End Sub

    Private Sub cmbPage_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbPage.SelectionChanged

        Dim zone As CscAdvZoneLocZone

        If m_ZoneParent Is Nothing Or m_ZoneChild Is Nothing Then
            Exit Sub
        End If

        If m_UpdateData Then Return

        If m_bInit Then
            Return
        End If

        ' m_HashComboPage maps the combo index to a page number. It is applied to the selected
        ' zones and the parent before background removal is reloaded, the image is updated and the
        ' controls are re-checked, in that order. Modified is set even when nothing is selected.
        If cmbPage.SelectedIndex >= 0 Then

            For Each zone In m_vSelectedZones
                zone.PageNr = CInt(m_HashComboPage(cmbPage.SelectedIndex))
            Next

            m_ZoneParent.PageNr = CInt(m_HashComboPage(cmbPage.SelectedIndex))

            LoadBackgroundRemoval()
            UpdateImage()
            CheckBackgroundRemovalControls()
        End If

        Modified = True

    End Sub

    ''' <summary>
    ''' Returns in millimetres the smallest space from a selected zone's Left to the image's right
    ''' edge. For example, an image 210 mm wide with zones at Left 10 and 50 gives min(200, 160) =
    ''' 160. With no image it returns Double.MaxValue, so width is never capped.
    ''' </summary>
    Private Function GetMaxWidth() As Double

        Dim dRet As Double
        Dim Zone As CscAdvZoneLocZone
        Dim nX As Double
        Dim dwidth As Double

        dRet = [Double].MaxValue

        If Not m_Image Is Nothing Then
            dwidth = (UnitOfMeasurementConverter.ToMillimeter(m_Image.Width, GetXResolution()))

            For Each Zone In m_vSelectedZones
                nX = Zone.Left
                dRet = Math.Min(dwidth - nX, dRet)

            Next
        End If

        Return dRet

    End Function

    ''' <summary>
    ''' Same as GetMaxWidth, measured from each selected zone's Top to the image's bottom edge, in
    ''' millimetres. Without an image the result is Double.MaxValue.
    ''' </summary>
    Private Function GetMaxHeight() As Double

        Dim dRet As Double
        Dim Zone As CscAdvZoneLocZone
        Dim nY As Double
        Dim dheight As Double

        dRet = [Double].MaxValue

        If Not m_Image Is Nothing Then
            dheight = (UnitOfMeasurementConverter.ToMillimeter(m_Image.Height, GetYResolution()))

            For Each Zone In m_vSelectedZones
                nY = Zone.Top
                dRet = Math.Min(dheight - nY, dRet)

            Next
        End If

        Return dRet

    End Function

    ''' <summary>
    ''' Uses only the first selected zone's height, so at least one zone must be selected when an
    ''' image is loaded. For example, an image 297 mm high and a zone 20 mm high give 277. With no
    ''' image it returns 0, so nudTop_ValueChanged clamps every top to 0.
    ''' </summary>
    Private Function GetMaxTop() As Double

        Dim dRet As Double

        dRet = 0.0

        If Not m_Image Is Nothing Then
            dRet = (UnitOfMeasurementConverter.ToMillimeter(m_Image.Height, GetYResolution())) - (m_vSelectedZones(0).Height)
        End If

        Return dRet

    End Function

    ''' <summary>
    ''' Same rule as GetMaxTop applied to width. With no image the result is 0 and the left value is
    ''' clamped to 0.
    ''' </summary>
    Private Function GetMaxLeft() As Double

        Dim dRet As Double

        dRet = 0.0

        If Not m_Image Is Nothing Then
            dRet = (UnitOfMeasurementConverter.ToMillimeter(m_Image.Width, GetXResolution())) - (m_vSelectedZones(0).Width)
        End If


        Return dRet

    End Function

    ''' <summary>
    ''' Clamps the editor value to the range 0 to GetMaxLeft(), with DBNull treated as 0. Only the
    ''' parent and child Left are set, not the other selected zones. Each blankout region's Left
    ''' then grows by old Left minus new Left. For example, moving the zone from 30 to 25 gives a
    ''' difference of 5, and a region at 12 moves to 17.
    ''' </summary>
    Private Sub nudLeft_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLeft.ValueChanged

        Dim dOrigLeft As Double
        Dim blankoutRegion As CscAdvZoneLocBlankoutRegion
        Dim dDiffLeft As Double
        Dim nCounter As Integer

        If m_ZoneParent Is Nothing Or m_ZoneChild Is Nothing Then
            Exit Sub
        End If

        If m_UpdateData Then Return

        If m_bInit Then
            Return
        End If

        If nudLeft.Value.Equals(DBNull.Value) OrElse Convert.ToDouble(nudLeft.Value) < 0 Then
            nudLeft.Value = 0
        ElseIf Convert.ToDouble(nudLeft.Value) > GetMaxLeft() Then
            nudLeft.Value = GetMaxLeft()
        End If

        dOrigLeft = m_ZoneParent.Left
        m_ZoneParent.Left = Convert.ToDouble(nudLeft.Value)
        m_ZoneChild.Left = Convert.ToDouble(nudLeft.Value)

        dDiffLeft = dOrigLeft - m_ZoneParent.Left

        For nCounter = 0 To m_BlankoutRegions.Count - 1
            blankoutRegion = m_BlankoutRegions(nCounter)
            blankoutRegion.Left = blankoutRegion.Left + dDiffLeft
        Next

        ' Raised so handlers fired by the viewer and grid refresh return early, then lowered once
        ' the refresh ends.
        m_UpdateData = True

        CancelTestMode()
        UpdateViewerZones()
        Call GridBlankoutRegionUpdateAll()
        m_UpdateData = False

        Modified = True

    End Sub

    ''' <summary>
    ''' Works like nudLeft_ValueChanged on the vertical axis. The blankout shift is based on the
    ''' parent's original Top, and the child is updated before the parent.
    ''' </summary>
    Private Sub nudTop_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudTop.ValueChanged

        Dim dOrigTop As Double
        Dim blankoutRegion As CscAdvZoneLocBlankoutRegion
        Dim dDiffTop As Double
        Dim nCounter As Integer

        If m_ZoneParent Is Nothing Or m_ZoneChild Is Nothing Then
            Exit Sub
        End If

        If m_UpdateData Then Return

        If m_bInit Then
            Return
        End If


        If nudTop.Value.Equals(DBNull.Value) OrElse Convert.ToDouble(nudTop.Value) <= 0 Then
            nudTop.Value = 0
        ElseIf Convert.ToDouble(nudTop.Value) > GetMaxTop() Then
            nudTop.Value = GetMaxTop()
        End If

        dOrigTop = m_ZoneParent.Top

        m_ZoneChild.Top = Convert.ToDouble(nudTop.Value)


        m_ZoneParent.Top = Convert.ToDouble(nudTop.Value)


        dDiffTop = dOrigTop - m_ZoneParent.Top

        For nCounter = 0 To m_BlankoutRegions.Count - 1
            blankoutRegion = m_BlankoutRegions(nCounter)
            blankoutRegion.Top = blankoutRegion.Top + dDiffTop
        Next

        m_UpdateData = True

        CancelTestMode()
        UpdateViewerZones()
        Call GridBlankoutRegionUpdateAll()
        m_UpdateData = False

        Modified = True
    End Sub

    ''' <summary>
    ''' DBNull counts as 0. The value is clamped so that no selected zone's right edge passes the
    ''' image edge. It is applied to the parent and to each selected zone. Blankout regions are not
    ''' shifted here, but their grid is refreshed.
    ''' </summary>
    Private Sub nudWidth_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudWidth.ValueChanged

        Dim Zone As CscAdvZoneLocZone
        Dim dWidth As Double

        If m_ZoneParent Is Nothing Or m_ZoneChild Is Nothing Then
            Exit Sub
        End If

        If m_UpdateData Then Return

        If m_bInit Then
            Return
        End If

        If nudWidth.Value.Equals(DBNull.Value) Then
            dWidth = 0
        Else
            dWidth = Convert.ToDouble(nudWidth.Value)
        End If


        If dWidth <= 0 Then
            nudWidth.Value = 0
        ElseIf dWidth > GetMaxWidth() Then
            nudWidth.Value = GetMaxWidth()
        End If

        m_ZoneParent.Width = Convert.ToDouble(nudWidth.Value)

        For Each Zone In m_vSelectedZones

            Zone.Width = Convert.ToDouble(nudWidth.Value)

        Next

        m_UpdateData = True
        CancelTestMode()
        UpdateViewerZones()
        Call GridBlankoutRegionUpdateAll()
        m_UpdateData = False

        Modified = True

    End Sub

    ''' <summary>
    ''' Mirrors nudWidth_ValueChanged for height. GetMaxHeight keeps each selected zone's bottom
    ''' edge inside the image.
    ''' </summary>
    Private Sub nudHeight_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudHeight.ValueChanged

        Dim Zone As CscAdvZoneLocZone
        Dim dHeight As Double

        If m_ZoneParent Is Nothing Or m_ZoneChild Is Nothing Then
            Exit Sub
        End If

        If m_UpdateData Then Return

        If m_bInit Then
            Return
        End If

        If nudHeight.Value.Equals(DBNull.Value) Then
            dHeight = 0
        Else
            dHeight = Convert.ToDouble(nudHeight.Value)
        End If

        If dHeight <= 0 Then
            nudHeight.Value = 0
        ElseIf dHeight > GetMaxHeight() Then
            nudHeight.Value = GetMaxHeight()
        End If

        m_ZoneParent.Height = Convert.ToDouble(nudHeight.Value)

        For Each Zone In m_vSelectedZones

            Zone.Height = Convert.ToDouble(nudHeight.Value)
        Next

        m_UpdateData = True
        CancelTestMode()
        UpdateViewerZones()
        Call GridBlankoutRegionUpdateAll()
        m_UpdateData = False

        Modified = True
    End Sub


    Private Sub cmbRecogProfiles_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbRecogProfiles.SelectionChanged

        Dim zone As CscAdvZoneLocZone

        If m_ZoneParent Is Nothing Or m_ZoneChild Is Nothing Then
            Exit Sub
        End If

        If m_UpdateData Then Return

        If m_bInit Then
            Return
        End If

        ' Evaluated before the SelectedIndex check. Rotation is enabled only for a zone that is
        ' not a child and whose chosen profile has the hash-matrix subtype.
        grpRotation.Enabled = Not m_IsChild And _recognitionProfilesWrapper.GetRecogProfile(CInt(cmbRecogProfiles.Value)).Subtype = Galtarix.Memphis.FR.MpsRecogSubtype.MpsRecogSubtypeHashMatrix

        ' Modified is set only when an item is actually selected.
        If cmbRecogProfiles.SelectedIndex >= 0 Then
            For Each zone In m_vSelectedZones
                zone.RecogProfileId = CInt(cmbRecogProfiles.Value)
            Next
            Modified = True
        End If

    End Sub

    Private Sub cmbCleanupProfiles_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbCleanupProfiles.SelectionChanged

        Dim zone As CscAdvZoneLocZone

        If m_ZoneParent Is Nothing Or m_ZoneChild Is Nothing Then
            Exit Sub
        End If

        If m_UpdateData Then Return

        If m_bInit Then
            Return
        End If

        ' Each selected zone gets the chosen cleanup profile ID. Editing the profile is enabled
        ' and any earlier error on the combo is cleared.
        If cmbCleanupProfiles.SelectedIndex >= 0 Then
            For Each zone In m_vSelectedZones
                zone.CleanupProfileId = CInt(cmbCleanupProfiles.Value)
            Next

            btnEditCleanupProfile.Enabled = True
            ErrorProvider.SetError(cmbCleanupProfiles, String.Empty)
            Modified = True
        End If

    End Sub

    Private Sub chkUsePDFTextIfAvailable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUsePDFTextIfAvailable.CheckedChanged

        Dim zone As CscAdvZoneLocZone

        If m_ZoneParent Is Nothing Or m_ZoneChild Is Nothing Then
            Exit Sub
        End If

        If m_UpdateData Then Return

        If m_bInit Then
            Return
        End If

        ' The checkbox state is copied to each selected zone, with no per-zone exceptions.
        For Each zone In m_vSelectedZones
            zone.UsePDFTextIfAvailable = chkUsePDFTextIfAvailable.Checked
        Next

        Modified = True
    End Sub

    ''' <summary>
    ''' Shows the message for the first failed condition in this order: no parent zone, no m_XDoc,
    ''' no segmentation info, then manual dual registration mode. Only when none fails is the test
    ''' checkbox shown and the enable checkbox enabled.
    ''' </summary>
    Private Sub CheckBackgroundRemovalControls()
        Dim bRet As Boolean


        bRet = False

        If m_ZoneParent Is Nothing Then

            lblBRStatus.Text = My.Resources.dlgZoneSettings_lng.BRNotApplicable
            lblBRStatus.Visible = True
            chkBRTest.Visible = False

        ElseIf m_XDoc Is Nothing Then

            lblBRStatus.Text = My.Resources.dlgZoneSettings_lng.BRNotApplicable
            lblBRStatus.Visible = True
            chkBRTest.Visible = False

        ElseIf Not SegInfoAvailable() Then
            lblBRStatus.Text = My.Resources.dlgZoneSettings_lng.BRInfoNotAvailable
            lblBRStatus.Visible = True
            chkBRTest.Visible = False

        ElseIf m_ZoneLoc.RegModes = CscAdvZoneLocRegModeEnum.CSCAdvZoneLocRegModeManualDual Then
            lblBRStatus.Text = My.Resources.dlgZoneSettings_lng.BROnlyWithReg
            lblBRStatus.Visible = True
            chkBRTest.Visible = False

        Else
            bRet = True

            lblBRStatus.Visible = False
            chkBRTest.Visible = True

        End If


        ' bRet is True only when m_ZoneParent was found, so reading PerformBR here is reached only
        ' with a parent; the test checkbox follows that flag.
        If bRet Then
            chkBRTest.Enabled = m_ZoneParent.PerformBR
            chkBREnable.Enabled = True

            lblBRStatus.Visible = False

        Else
            chkBRTest.Enabled = False
            chkBREnable.Enabled = False

            lblBRStatus.Visible = True

        End If

    End Sub

    ''' <summary>
    ''' True only when both m_FDSeg and m_AFPPSeg are set.
    ''' </summary>
    Private Function SegInfoAvailable() As Boolean

        If Not m_FDSeg Is Nothing AndAlso Not m_AFPPSeg Is Nothing Then
            Return True
        Else
            Return False
        End If

    End Function

End Class
