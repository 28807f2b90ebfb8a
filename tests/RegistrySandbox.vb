Imports System.IO
Imports System.Reflection
Imports Xunit.Abstractions
Imports Xunit.Sdk

Namespace Global.RegistrySandbox

    ''' <summary>
    ''' Gives each VB test assembly a registry of its own under Mono, as RegistrySandbox.cs does for the C# ones (VB has no
    ''' module initializers: xunit creates this test framework, named by the assembly's TestFramework attribute, before
    ''' the first test runs). MONO_REGISTRY_PATH is read on the first registry access.
    ''' </summary>
    Public Class Framework
        Inherits XunitTestFramework

        Public Sub New(messageSink As IMessageSink)
            MyBase.New(messageSink)
            Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "galtarix-test-registry", GetType(Framework).Assembly.GetName().Name & "-" & Process.GetCurrentProcess().Id)
            If Directory.Exists(path) Then Directory.Delete(path, True)
            Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", path)
            ' Mono keeps HKCU in the user's home (~/.mono/registry), whatever MONO_REGISTRY_PATH says, for every process of
            ' the user at once: the process's HKCU goes beside its HKLM. Setting Mono's field runs its registry's static
            ' constructor, which reads the machine's store; that is read again at the first access, as before.
            Dim store As Type = GetType(Microsoft.Win32.Registry).Assembly.GetType("Microsoft.Win32.KeyHandler")
            store?.GetField("user_store", BindingFlags.NonPublic Or BindingFlags.Static)?.SetValue(Nothing, path)
            store?.GetField("machine_store", BindingFlags.NonPublic Or BindingFlags.Static)?.SetValue(Nothing, Nothing)
        End Sub

    End Class

End Namespace
