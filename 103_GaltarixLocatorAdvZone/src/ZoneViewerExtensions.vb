' Stores a zone's original selection state in the viewer zone's LongTag, so no separate lookup
' table is needed.
Imports Galtarix.Memphis.Viewer

Friend Module ZoneViewerExtensions
    <System.Runtime.CompilerServices.Extension()>
    Public Function GetOriginalSelectionState(zone As IMpsSelectionZone) As OriginalZoneSelectionState
        ' An unset LongTag of zero reads back as Unknown, the enum's first value.
        Return CType(zone.LongTag, OriginalZoneSelectionState)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Sub SetOriginalSelectionState(zone As IMpsSelectionZone, originalSelectionState As OriginalZoneSelectionState)
        zone.LongTag = originalSelectionState
    End Sub
End Module
