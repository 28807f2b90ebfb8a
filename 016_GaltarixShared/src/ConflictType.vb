''' <summary>
''' Kind of a KBConflict, read by name from the conflict XML that knowledge-base training writes.
''' </summary>
Public Enum ConflictType
    None
    VendorChange
    VendorFields
End Enum
