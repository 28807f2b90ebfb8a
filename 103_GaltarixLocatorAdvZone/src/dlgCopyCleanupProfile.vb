' Fills a combobox with image cleanup profiles that can be copied, then reports which one the user
' picked. Each Init overload first adds the global profiles, then the local profiles of the
' locator given by guid, drawn from either advanced zones or anchor zones. Profiles with no prep
' methods are skipped in both passes. GetProfileId is read after Init and returns the ID of the
' chosen item, or -1 when the list is empty.
Imports Galtarix.Locator.AdvZone.Globals
Imports Galtarix.Memphis.Forms
Public Class dlgCopyCleanupProfile

#Region "Private Members"
    ''' <summary>
    ''' Built in Initialze from the profile collection; both Init overloads then use it to classify
    ''' profile names and build item descriptions.
    ''' </summary>
    Private _imageCleanupProfilesWrapper As ImageCleanupProfilesWrapper
    Private Const COMBOITEM As String = "{0} ({1})"
#End Region

#Region "Public Initialization"
    ''' <summary>
    ''' Must run before the local loop in either Init, because it creates the wrapper that loop uses
    ''' and puts the global entries at the top of the list.
    ''' </summary>
    Private Sub Initialze(ByVal mpsCleanupProfiles As MpsImageCleanupProfiles, ByVal noCleanupMethodsText As String, ByVal globalProfileText As String)
        _imageCleanupProfilesWrapper = New ImageCleanupProfilesWrapper(mpsCleanupProfiles)
        AddGlobalCleanupProfilesToCombobox(mpsCleanupProfiles, noCleanupMethodsText, globalProfileText)
    End Sub

    ''' <summary>
    ''' Lists local profiles whose zone resolves in the advanced zone collection.
    ''' </summary>
    Public Sub Init(ByVal mpsCleanupProfiles As MpsImageCleanupProfiles, ByVal noCleanupMethodsText As String, ByVal globalProfileText As String, _
                    ByVal localProfileText As String, ByVal guid As String, ByVal zoneId As String, ByVal advZones As Cascade.AdvZoneLoc.CscAdvZoneLocZones)

        Initialze(mpsCleanupProfiles, noCleanupMethodsText, globalProfileText)
        For index As Integer = 0 To mpsCleanupProfiles.Count - 1
            Dim mpsCleanupProfile As MpsImageCleanupProfile = mpsCleanupProfiles(index)
            ' A profile qualifies if it is local to this locator, has at least one prep method,
            ' and is not the current zone's own local profile, so a zone is never offered a copy
            ' of itself.
            If _
                _imageCleanupProfilesWrapper.IsImageCleanupProfileLocalOfThisLocator(mpsCleanupProfile.Name, guid) AndAlso _
                mpsCleanupProfile.IPP.GetPrepMethodCount > 0 And mpsCleanupProfile.Name <> _imageCleanupProfilesWrapper.GetLocalImageCleanupProfileName(guid, Convert.ToInt32(zoneId)) Then
                Dim advZone As Cascade.AdvZoneLoc.CscAdvZoneLocZone
                ' If the zone id from the profile name fails to parse or has no matching zone, the
                ' exception is swallowed and the profile is left out.
                Try
                    advZone = advZones.ItemById(Integer.Parse(_imageCleanupProfilesWrapper.GetZoneIdFromImageProfileName(mpsCleanupProfile.Name, guid)))
                Catch ex As Exception
                    advZone = Nothing
                End Try
                If (advZone IsNot Nothing) Then
                    ' For example, with localProfileText "Local: {0}", zone "Zone A" and
                    ' description "Deskew", the item text is "Local: Zone A (Deskew)".
                    Dim itemText As String = String.Format("{0} ({1})", _
                                                           String.Format(localProfileText, advZone.Name), _
                                                           _imageCleanupProfilesWrapper.GetCleanupDescription(mpsCleanupProfile, noCleanupMethodsText))
                    cmbCleanupProfiles.Items.Add(mpsCleanupProfile.ID, itemText)
                End If
            End If

        Next
        ' Globals were added first, so this selects the first global profile if any exists,
        ' otherwise the first local one.
        If cmbCleanupProfiles.Items.Count > 0 Then cmbCleanupProfiles.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Same as the other overload, but zone ids are resolved against anchor zones.
    ''' </summary>
    Public Sub Init(ByVal mpsCleanupProfiles As MpsImageCleanupProfiles, ByVal noCleanupMethodsText As String, ByVal globalProfileText As String, _
                    ByVal localProfileText As String, ByVal guid As String, ByVal zoneId As String, ByVal anchorZones As Cascade.AdvZoneLoc.CscAdvZoneLocAnchorZones)

        Initialze(mpsCleanupProfiles, noCleanupMethodsText, globalProfileText)
        For index As Integer = 0 To mpsCleanupProfiles.Count - 1
            Dim mpsCleanupProfile As MpsImageCleanupProfile = mpsCleanupProfiles(index)
            If _
                _imageCleanupProfilesWrapper.IsImageCleanupProfileLocalOfThisLocator(mpsCleanupProfile.Name, guid) AndAlso _
                mpsCleanupProfile.IPP.GetPrepMethodCount > 0 And mpsCleanupProfile.Name <> _imageCleanupProfilesWrapper.GetLocalImageCleanupProfileName(guid, Convert.ToInt32(zoneId)) Then
                Dim anchorZone As Cascade.AdvZoneLoc.CscAdvZoneLocAnchorZone
                Try
                    anchorZone = anchorZones.ItemById(Integer.Parse(_imageCleanupProfilesWrapper.GetZoneIdFromImageProfileName(mpsCleanupProfile.Name, guid)))
                Catch ex As Exception
                    anchorZone = Nothing
                End Try
                If (anchorZone IsNot Nothing) Then
                    Dim itemText As String = String.Format("{0} ({1})", _
                                                           String.Format(localProfileText, anchorZone.Name), _
                                                           _imageCleanupProfilesWrapper.GetCleanupDescription(mpsCleanupProfile, noCleanupMethodsText))
                    cmbCleanupProfiles.Items.Add(mpsCleanupProfile.ID, itemText)
                End If
            End If

        Next
        If cmbCleanupProfiles.Items.Count > 0 Then cmbCleanupProfiles.SelectedIndex = 0
    End Sub

    Private Sub AddGlobalCleanupProfilesToCombobox(ByVal mpsCleanupProfiles As MpsImageCleanupProfiles, _
                                                   ByVal noCleanupMethodsText As String, _
                                                   ByVal globalProfileText As String)
        For index As Integer = 0 To mpsCleanupProfiles.Count - 1
            Dim mpsCleanupProfile As MpsImageCleanupProfile = mpsCleanupProfiles(index)
            ' Only non-local profiles with prep methods are listed here; local ones are handled by
            ' the Init loops.
            If Not _imageCleanupProfilesWrapper.IsImageCleanupProfileLocal(mpsCleanupProfile.Name) And _
               mpsCleanupProfile.IPP.GetPrepMethodCount > 0 Then
                ' Builds the same "name (description)" shape as the local entries, with the name
                ' passed through globalProfileText.
                Dim itemText As String = String.Concat(String.Format(globalProfileText, mpsCleanupProfile.Name), _
                                                       " (", _
                                                       _imageCleanupProfilesWrapper.GetCleanupDescription(mpsCleanupProfile, noCleanupMethodsText), _
                                                       ")")
                cmbCleanupProfiles.Items.Add(mpsCleanupProfile.ID, itemText)
            End If
        Next
    End Sub

#End Region


    ''' <summary>
    ''' Returns -1 when Init added nothing. Otherwise it returns the selected item's value, which is
    ''' the profile ID each Add call stored.
    ''' </summary>
    Public Function GetProfileId() As Integer
        Dim profileID As Integer
        If cmbCleanupProfiles.Items.Count = 0 Then
            profileID = -1
        Else
            profileID = CInt(cmbCleanupProfiles.Value)
        End If
        Return profileID
    End Function
End Class
