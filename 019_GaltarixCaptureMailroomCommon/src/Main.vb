''' <summary>
''' Declares the assembly name as a Friend constant, visible only inside this assembly.
''' </summary>
Public Module Main

    Friend Const ASSEMBLY_NAME = "Mailroom.Common"

End Module
