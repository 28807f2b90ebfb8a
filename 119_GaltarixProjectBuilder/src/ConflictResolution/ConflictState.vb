' Defines three states with fixed integer values; Unresolved is zero, so it is the default.
Namespace ConflictResolution

    Public Enum ConflictState
        Unresolved = 0
        Resolved = 1
        ResolvedIndirectly = 2
    End Enum

End Namespace
