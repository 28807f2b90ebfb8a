' Supplies the assembly name and the current thread's culture name as a language code.
Namespace Modules

    Module ModMain
        Friend Const AssemblyName As String = "Galtarix.Locator.UnstructuredExtraction"

        Public Function GetLanguage() As String
            ' Uses the formatting culture rather than the UI culture, giving names such as
            ' "en-US".
            Return System.Threading.Thread.CurrentThread.CurrentCulture.Name
        End Function
    End Module

End Namespace
