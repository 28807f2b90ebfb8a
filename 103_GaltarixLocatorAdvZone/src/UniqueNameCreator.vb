' Builds names that are not yet used in an advanced zone locator for zones, subfields and anchor
' zones. Each name comes from a base name plus a number, and the number rises until the matching
' collection of the locator reports no item with that name. The public functions choose the base
' and the number style, then pass them to one of two private search loops. New items get an "_n"
' suffix, while copies and voting copies get " (n)". Anchor names have their own loop.
Imports Galtarix.Cascade.AdvZoneLoc
Imports Galtarix.Locator.AdvZone.My.Resources
Imports Galtarix.Locator.ZoneWizard

Public Class UniqueNameCreator

    ''' <summary>
    ''' These values are read from the resources when the class is first used and are then kept.
    ''' Every subfield name is made to begin with SubfieldPrefix.
    ''' </summary>
    Public Shared SubfieldPrefix As String = My.Resources.dlgLocZone_lng.SubfieldPrefix
    Public Shared CopyPasteNameExtension As String = My.Resources.dlgLocZone_lng.CopyPasteNameExtension
    Public Shared AnchorPrefix As String = My.Resources.frmZoneView_lng.Anchor

    Public Const COPY_FORMAT As String = "{0} - {1}"
    Public Const VOTING_FORMAT As String = "{0} - {1}"
    Public Const NUMBER_FORMAT As String = "_{0}"
    Public Const COPY_NUMBER_FORMAT As String = " ({0})"
    Public Const VOTING_NUMBER_FORMAT As String = " ({0})"

    Public Shared VotingNameExtension As String = Anchoring_lng.VotingNameExtension

    ''' <summary>
    ''' The search tries "Base - ext" itself first, then "Base - ext (2)", "(3)" and so on, so the
    ''' first copy carries no number.
    ''' </summary>
    Public Shared Function GetUniqueZoneNameForVotingCopy(advZoneLoc As ICscAdvZoneLocator, zoneNameBase As String) As String
        zoneNameBase = String.Format(VOTING_FORMAT, zoneNameBase, VotingNameExtension)
        Return InternalGetUniqueZoneName(advZoneLoc, zoneNameBase, VOTING_NUMBER_FORMAT, True, True)
    End Function

    Public Shared Function GetUniqueZoneNameCopy(advZoneLoc As ICscAdvZoneLocator, zoneNameBase As String) As String
        zoneNameBase = String.Format(COPY_FORMAT, zoneNameBase, CopyPasteNameExtension)
        Return InternalGetUniqueZoneName(advZoneLoc, zoneNameBase, COPY_NUMBER_FORMAT, True, True)
    End Function

    ''' <summary>
    ''' This overload never returns the bare base: for "Zone" it tries "Zone_1", then "Zone_2" and
    ''' upward.
    ''' </summary>
    Public Shared Function GetUniqueZoneName(advZoneLoc As ICscAdvZoneLocator, zoneNameBase As String) As String
        Return InternalGetUniqueZoneName(advZoneLoc, zoneNameBase, NUMBER_FORMAT, False, False)
    End Function

    ''' <summary>
    ''' This overload is chosen when only the locator is passed. Any type other than Text, OMR or
    ''' OMRGroup gives no prefix, so the result is the localized zone name plus "_n".
    ''' </summary>
    Public Shared Function GetUniqueZoneName(advZoneLoc As ICscAdvZoneLocator, Optional zoneType As ZoneType = Nothing) As String
        Dim zoneNamePrefix As String
        If zoneType = ZoneType.Text Then
            zoneNamePrefix = ctlZones_lng.TextZoneNamePrefix
        ElseIf zoneType = ZoneType.OMR Then
            zoneNamePrefix = ctlZones_lng.OmrZoneNamePrefix
        ElseIf zoneType = ZoneType.OMRGroup Then
            zoneNamePrefix = ctlZones_lng.OmrGroupZoneNamePrefix
        Else
            zoneNamePrefix = String.Empty
        End If
        Dim zone_basename = $"{zoneNamePrefix}{ctlZones_lng.ZoneName}"
        Return InternalGetUniqueZoneName(advZoneLoc, zone_basename, NUMBER_FORMAT, False, False)
    End Function

    Private Shared Function InternalGetUniqueZoneName(advZoneLoc As ICscAdvZoneLocator, zoneNameBase As String, numberFormat As String, tryBaseName As Boolean, startWithTwo As Boolean) As String
        Dim count As Integer = 1
        Dim unique_name As String
        If tryBaseName Then
            unique_name = zoneNameBase
        Else
            unique_name = zoneNameBase + String.Format(numberFormat, count)
        End If
        ' With startWithTwo, the first numbered candidate is "(2)", which treats the unnumbered
        ' base as number one. Without it, a taken "Base_1" leads on to "Base_2".
        If startWithTwo Then
            count += 1
        End If
        ' The loop stops at the first candidate that the zone collection does not report. Subfield
        ' and anchor names are not checked here.
        While advZoneLoc.Zones.ItemExistsByName(unique_name)
            unique_name = zoneNameBase + String.Format(numberFormat, count)
            count += 1
        End While
        Return unique_name
    End Function

    Public Shared Function GetUniqueSubfieldNameCopy(advZoneLoc As ICscAdvZoneLocator, subfieldNameBase As String) As String
        subfieldNameBase = String.Format(COPY_FORMAT, subfieldNameBase, CopyPasteNameExtension)
        Return InternalGetUniqueSubfieldName(advZoneLoc, subfieldNameBase, COPY_NUMBER_FORMAT, True, True)
    End Function

    Public Shared Function GetUniqueSubfieldName(advZoneLoc As ICscAdvZoneLocator, subfieldBaseName As String) As String
        Return InternalGetUniqueSubfieldName(advZoneLoc, subfieldBaseName, NUMBER_FORMAT, True, False)
    End Function

    Private Shared Function InternalGetUniqueSubfieldName(advZoneLoc As ICscAdvZoneLocator, subfieldBaseName As String, numberFormat As String, tryBaseName As Boolean, startWithTwo As Boolean) As String
        ' A null or empty base becomes the prefix alone, and "Amount" becomes the prefix plus
        ' "Amount". A base that already starts with the prefix is kept unchanged.
        If String.IsNullOrEmpty(subfieldBaseName) Then
            subfieldBaseName = SubfieldPrefix
        ElseIf Not subfieldBaseName.StartsWith(SubfieldPrefix) Then
            subfieldBaseName = SubfieldPrefix + subfieldBaseName
        End If
        Dim count As Integer = 1
        Dim unique_name As String
        If tryBaseName Then
            unique_name = subfieldBaseName
        Else
            unique_name = subfieldBaseName + String.Format(numberFormat, count)
        End If
        If startWithTwo Then
            count += 1
        End If
        While advZoneLoc.Subfields.ItemExistsByName(unique_name)
            unique_name = subfieldBaseName + String.Format(numberFormat, count)
            count += 1
        End While
        Return unique_name
    End Function

    Public Shared Function GetUniqueAnchorName(advZoneLoc As ICscAdvZoneLocator) As String
        Dim count As Integer = 1
        ' Anchor names always carry a number, starting at AnchorPrefix plus "_1", and are checked
        ' only against the anchor zone collection.
        Dim unique_name As String = AnchorPrefix + String.Format(NUMBER_FORMAT, count)
        While advZoneLoc.AnchorZones.ItemExistsByName(unique_name)
            unique_name = AnchorPrefix + String.Format(NUMBER_FORMAT, count)
            count += 1
        End While
        Return unique_name
    End Function

End Class
