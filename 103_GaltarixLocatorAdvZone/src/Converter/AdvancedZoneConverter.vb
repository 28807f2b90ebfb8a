' Converts advanced zone locator zones into zone wizard zones, keeping only zones that are neither
' group zones nor child zones, and scaling position and size into pixels at a chosen resolution.
' Four predicates classify a zone by comparing its GroupId or ParentId with its own Id, where -1
' means the id is unset.
Imports Galtarix.Cascade.AdvZoneLoc
Imports Galtarix.Locator.Viewer
Imports Galtarix.Locator.ZoneWizard

Namespace Converter
Public Class AdvancedZoneConverter
    Public Shared Function ToWizardZones(advZoneLocZones As ICscAdvZoneLocZones, Optional resolution As Resolution = Nothing) _
        As IEnumerable(Of Locator.ZoneWizard.Zone)
        ' With no resolution given, both axes are converted at 300, as New Resolution(300, 300).
        If resolution Is Nothing Then
            resolution = New Resolution(300, 300)
        End If

        Dim advZoneLocZonesCount = advZoneLocZones.Count()
        Dim zones As New List(Of ZoneWizard.Zone)()

        For i = 0 To advZoneLocZonesCount - 1
            Dim advZoneLocZone = advZoneLocZones(i)

            ' A zone with Id 4 and GroupId 4 is skipped as a group zone, while Id 5 with GroupId 4
            ' and ParentId -1 is a member zone and is kept; parent zones are kept too.
            If IsGroupZone(advZoneLocZone) OrElse IsChildZone(advZoneLocZone) Then
                Continue For
            End If

            Dim zone As New ZoneWizard.Zone()

            zone.Id = advZoneLocZone.Id
            zone.Label = advZoneLocZone.Name
            zone.PageIndex = advZoneLocZone.PageNr
            ' Left and Width scale with the horizontal resolution, Top and Height with the
            ' vertical one.
            zone.Left = UnitOfMeasurementConverter.ToPixel(advZoneLocZone.Left, resolution.Horizontal)
            zone.Top = UnitOfMeasurementConverter.ToPixel(advZoneLocZone.Top, resolution.Vertical)
            zone.Width = UnitOfMeasurementConverter.ToPixel(advZoneLocZone.Width, resolution.Horizontal)
            zone.Height = UnitOfMeasurementConverter.ToPixel(advZoneLocZone.Height, resolution.Vertical)

            zones.Add(zone)
        Next

        Return zones
    End Function

    Public Shared Function IsGroupZone(advZoneLocZone As ICscAdvZoneLocZone) As Boolean
        ' A zone heads its group when its GroupId is its own Id; -1 means ungrouped.
        Return advZoneLocZone.GroupId > -1 AndAlso advZoneLocZone.GroupId = advZoneLocZone.Id
    End Function

    Public Shared Function IsMemberZone(advZoneLocZone As ICscAdvZoneLocZone) As Boolean
        Return advZoneLocZone.GroupId > -1 AndAlso Not advZoneLocZone.GroupId = advZoneLocZone.Id
    End Function

    Public Shared Function IsParentZone(advZoneLocZone As ICscAdvZoneLocZone) As Boolean
        Return advZoneLocZone.ParentId > -1 AndAlso advZoneLocZone.ParentId = advZoneLocZone.Id
    End Function

    Public Shared Function IsChildZone(advZoneLocZone As ICscAdvZoneLocZone) As Boolean
        Return advZoneLocZone.ParentId > -1 AndAlso Not advZoneLocZone.ParentId = advZoneLocZone.Id
    End Function
End Class
End Namespace
