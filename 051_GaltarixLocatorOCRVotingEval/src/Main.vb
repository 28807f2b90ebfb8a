' Defines the assembly's name as a constant visible only within this assembly.
Imports Galtarix.Locator

Friend Module Main
  Friend Const ASSEMBLY_NAME As String = "Galtarix.Locator.OCRVotingEval"

End Module
