''' <summary>
''' Holds the assembly name constant and reports the current thread's culture name.
''' </summary>
Friend Module modMain

    Friend Const ASSEMBLY_NAME As String = "Galtarix.Locator.Vendor"

    Public Function GetLanguage() As String
        ' Uses the formatting culture, not CurrentUICulture, giving a name such as "en-US".
        Return Threading.Thread.CurrentThread.CurrentCulture.Name
    End Function

End Module
