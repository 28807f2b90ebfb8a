' Holds shared state for the locator code: the application window and the registry key names,
' which are public fields this module never sets. It decides whether a project may be edited, can
' warn the user about it, and reads language entries from the local machine registry.
Imports Galtarix.Shared
Public Module modInfo
	Public pApplicationWindow As IApplicationWindow

	Public Const HELP_CONTEXT_ID_REGION As Long = 1001
	Public Const HELP_CONTEXT_ID_TEST As Long = 1002

	Public HKLM_REG_KEY_LANGUAGES As String
	Public REG_ROOT As String
    Public REG_SEC_SETTINGS As String

    Public Function IsProjectReadOnly(Project As Galtarix.Cascade.Project.CscProject) As [Boolean]
        If Project Is Nothing Then Return True
        ' A project with a write password counts as read-only until that password has been
        ' entered, whatever its own ReadOnly flag says.
        If Project.HasWritePassword And Not Project.WritePasswordEntered Then Return True
        Return Project.[ReadOnly]
    End Function

    Public Function CheckProjectReadOnly(Project As Galtarix.Cascade.Project.CscProject) As [Boolean]
        If Not IsProjectReadOnly(Project) Then Return False
        MsgBox(My.Resources.modInfo_lng.ProjectIsReadOnly, MsgBoxStyle.Exclamation, modMain.AppTitle)
        Return True
    End Function

    ''' <summary>
    ''' Reads the value named by the locale id under HKLM_REG_KEY_LANGUAGES, passing String.Empty as
    ''' the fallback.
    ''' </summary>
    Public Function GetLanguageEntry(localeId As [String]) As [String]
        Return Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue(Transformation.Shared.Registry.eRegistryRoot.HKLM, HKLM_REG_KEY_LANGUAGES, localeId, [String].Empty)
    End Function
End Module
