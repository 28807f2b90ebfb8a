' Looks up a project global column's display name in the language of the current thread's culture,
' returning an empty string for negative column IDs.
Imports Galtarix.Cascade.Project

Module modMain
    Friend Const ASSEMBLY_NAME As String = "Galtarix.Locator.Table"


    Public Function GetLanguage() As String
        ' The culture name is a tag such as "en-US", or an empty string under the invariant
        ' culture.
        Dim s_Language As String = System.Threading.Thread.CurrentThread.CurrentCulture.Name
        Return s_Language
    End Function
    Public Function GetGCName(ByVal oProject As CscProject, GCID As Integer) As String
        If GCID < 0 Then Return ""

        Dim oGlobalColumn As CscGlobalColumn = oProject.GlobalColumns.ItemByID(GCID)
        Dim s_Language As String = GetLanguage()
        Dim s_GCName As String = oGlobalColumn.DisplayNameLocalizations.GetLocalization(s_Language, True)
        Return s_GCName
    End Function

End Module
