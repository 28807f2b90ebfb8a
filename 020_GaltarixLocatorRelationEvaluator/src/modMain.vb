''' <summary>
''' Holds the assembly name constant and reports the calling thread's current culture name, which
''' can differ between threads.
''' </summary>
Friend Module modMain

   Friend Const ASSEMBLY_NAME As String = "Galtarix.Locator.RelationEvaluator"

   'Returns the current culture name.
   Public Function GetLanguage() As String
      Return System.Threading.Thread.CurrentThread.CurrentCulture.Name
   End Function

End Module
