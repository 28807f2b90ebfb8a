' Defines three actions with fixed integer values; DeleteDoc is zero, so it is the default.
Namespace ConflictResolution

    Public Enum ConflictResolutionAction
        DeleteDoc = 0
        Reposition = 1
        FieldClear = 2
    End Enum

End Namespace
