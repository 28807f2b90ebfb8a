''' <summary>
''' Holds assembly-wide constants; ASSEMBLY_NAME repeats the namespace name as a literal.
''' </summary>
Module Main

    ''' <summary>
    ''' The assembly name.
    ''' </summary>
    Friend Const ASSEMBLY_NAME As String = "Galtarix.Locator.AddressEval"

End Module
