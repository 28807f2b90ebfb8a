''' <summary>
''' Declares one constant holding the project's root namespace string.
''' </summary>
Friend Module Main
    Friend Const ROOT_NAMESPACE As String = "Galtarix.AC7.BatchData"
End Module
