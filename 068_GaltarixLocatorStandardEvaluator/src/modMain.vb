''' <summary>
''' Supplies the assembly name and the current thread's culture name, such as "en-US".
''' </summary>
Module modMain
    Friend Const ASSEMBLY_NAME As String = "Galtarix.Locator.StandardEvaluator"

    Public Function GetLanguage() As String
        Return System.Threading.Thread.CurrentThread.CurrentCulture.Name
    End Function
End Module
