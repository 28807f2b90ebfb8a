Imports System.IO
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
        End Sub

    End Class

End Namespace
