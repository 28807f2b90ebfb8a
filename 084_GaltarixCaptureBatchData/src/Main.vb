' Declares one module-wide constant holding the root namespace name.
Imports System.Diagnostics.CodeAnalysis
Imports Galtarix.Mailroom.Logger
Friend Module Main

    ''' <summary>
    ''' NameOf yields the text "BatchData" and follows any rename.
    ''' </summary>
    Friend Const ROOT_NAMESPACE As String = NameOf(BatchData)

End Module
