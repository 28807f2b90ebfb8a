''' <summary>
''' Stored in a selection zone's LongTag by ZoneViewerExtensions; Unknown has the value 0.
''' </summary>
Public Enum OriginalZoneSelectionState
    Unknown
    HasBeenSelected
    HasBeenUnselected
End Enum
