#Region "Imports"
#End Region ' Imports

''' <summary>
''' Module members are shared; Friend keeps ASSEMBLY_NAME inside this assembly.
''' </summary>
Module Main
   ' Internal constants.
   Friend Const ASSEMBLY_NAME As String = "Galtarix.Locator.DatabaseEval"
End Module
