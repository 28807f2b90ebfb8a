Imports Microsoft.Win32

Public Class LogonDataTests

    Private Const ServerKey As String = "SOFTWARE\Galtarix\Transformation\4.0\Server"

    Public Sub New()
        Registry.LocalMachine.DeleteSubKeyTree(ServerKey, False)
    End Sub

    ''' <summary>
    ''' The source's key for the stored password is a placeholder (no key is given here), so the stored value is taken as
    ''' the settings window (143) writes it, in plain text.
    ''' </summary>
    <Fact>
    Public Sub UserAndPasswordAreReadFromTheServerKeyAsTheSettingsWindowStoresThem()
        Using key = Registry.LocalMachine.CreateSubKey(ServerKey)
            key.SetValue("Username", "anna")
            key.SetValue("PasswordAC", "secret")
        End Using
        Dim user As String = "", password As String = ""

        Global.KBModuleService.KBModuleService.GetLoginDataFromRegistry(user, password)

        Assert.Equal("anna", user)
        Assert.Equal("secret", password)
    End Sub

    <Fact>
    Public Sub MissingPasswordComesBackEmptyBesideTheUser()
        Using key = Registry.LocalMachine.CreateSubKey(ServerKey)
            key.SetValue("Username", "anna")
        End Using
        Dim user As String = "", password As String = "unchanged"

        Global.KBModuleService.KBModuleService.GetLoginDataFromRegistry(user, password)

        Assert.Equal("anna", user)
        Assert.Equal("", password)
    End Sub

End Class
