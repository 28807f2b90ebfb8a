Imports System.Reflection
Imports Microsoft.Win32

Public Class LogonDataTests

    Private Const ServerKey As String = "SOFTWARE\Galtarix\Transformation\4.0\Server"

    Public Sub New()
        Registry.LocalMachine.DeleteSubKeyTree(ServerKey, False)
    End Sub

    ''' <summary>The service's key for the stored password.</summary>
    Private Shared ReadOnly Property ServiceKey As String
        Get
            Return CStr(GetType(Global.KBModuleService.KBModuleService).GetField("SECKEY", BindingFlags.NonPublic Or BindingFlags.Static).GetRawConstantValue())
        End Get
    End Property

    <Fact>
    Public Sub UserAndDecryptedPasswordAreReadFromTheServerKey()
        Dim stored As String = "secret"
        Assert.True(Galtarix.Shared.modEncryption.Encrypt(stored, ServiceKey, 10, ""))
        Using key = Registry.LocalMachine.CreateSubKey(ServerKey)
            key.SetValue("Username", "anna")
            key.SetValue("PasswordAC", stored)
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
