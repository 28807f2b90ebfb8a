Imports Microsoft.Win32

' A capture host installed in a folder of its own (its registry key in a registry of the test run's own), with the
' batch class Invoices whose batches pass validation and verification; rejected batches go to quality control. The
' capture backend reads the installation once a process, so the tests share it.
<CollectionDefinition("Capture host")>
Public Class CaptureHostCollection
    Implements ICollectionFixture(Of CaptureInstallation)
End Class

Public Class CaptureInstallation
    Implements IDisposable

    Public ReadOnly ServerPath As String = Path.Combine(Path.GetTempPath(), "galtarix-capture-" & Guid.NewGuid().ToString("N"))

    Shared Sub New()
        ' Mono reads the registry's place on its first access.
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Path.GetTempPath(), "galtarix-test-registry", "BatchData-" & Process.GetCurrentProcess().Id))
    End Sub

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(ServerPath, "BatchClasses"))
        Directory.CreateDirectory(Path.Combine(ServerPath, "Local"))
        Directory.CreateDirectory(Path.Combine(ServerPath, "Config"))
        File.WriteAllText(Path.Combine(ServerPath, "Config", "ACConfig.xml"), "<ACConfig><ReliableFileSystem><Retry MaxRetrySeconds='5' MilliSecondsBetweenTries='100'/></ReliableFileSystem></ACConfig>")
        Using key = Registry.LocalMachine.CreateSubKey(Galtarix.SDK.CaptureInfo.CaptureInfo.RegistryKey)
            key.SetValue("ServerPath", ServerPath)
            key.SetValue("LocalPath", Path.Combine(ServerPath, "Local"))
            key.SetValue("CurrentVersion", "10.2")
            key.SetValue("AppTitle", "Galtarix Capture 10.2")
        End Using
        File.WriteAllText(Path.Combine(ServerPath, "BatchClasses", "Invoices.xml"),
            "<AscentCaptureSetup><BatchClasses><BatchClass Name='Invoices'><BatchModules>" &
            "<BatchModule ModuleID='LCI.Validation' ExceptionModuleID='LCI.QC'/><BatchModule ModuleID='LCI.Verification'/>" &
            "</BatchModules></BatchClass></BatchClasses><DocumentClasses><DocumentClass Name='Invoice'><IndexFieldDefinitions>" &
            "<IndexFieldDefinition Name='Total' FieldTypeName='Amount'/></IndexFieldDefinitions>" &
            "<FormTypes><FormType Name='Invoice Form' FixedPageCount='0' SamplePageCount='1'/></FormTypes></DocumentClass></DocumentClasses><FolderClasses/></AscentCaptureSetup>")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(ServerPath, True)
    End Sub

End Class
