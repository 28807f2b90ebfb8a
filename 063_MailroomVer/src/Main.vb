' Hooks a resolver for the reporting assembly, derives a private folder from the application's
' config file path, parses command-line options and passes them to the verification module's
' StartVerification. The handler is added first so that any later load of the reporting assembly,
' including during verification, can be redirected to the Transformation subfolder.
Imports System.IO
Imports System.Windows.Forms
Imports Galtarix.Capture.Mailroom.Common.Classes
Imports Galtarix.Shared
Imports Galtarix.Transformation.Shared.CommandLine
Imports Galtarix.Capture.Verification.[Module]
Imports System.Reflection


Module Main
    Private Const GaltarixReportingIntegration As String = "Galtarix.Reporting.Integration"

    <STAThread()>
    Public Sub Main()

        ' Add reporting event handler 
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, New ResolveEventHandler(AddressOf CurrentDomain_AssemblyResolve)

        Dim strConfigPath As String = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile
        Dim strPrivatePath As String = ""
        ' Without a config file path, an empty private path is still passed on.
        If strConfigPath IsNot Nothing AndAlso strConfigPath.Length > 0 Then
            strPrivatePath = FileFunctions.GetPrivateFolder(strConfigPath)
        End If
        Dim commandLineParser As New CommandLineParser(New CommandLineParserSettings() With {.AllowHyphenParameter = True})
        ' GetCommandLineArgs includes the executable path as its first element.
        Dim cmdLineOptions As CommonCommandLineOptions = commandLineParser.ParseArguments(Of CommonCommandLineOptions)(Environment.GetCommandLineArgs())
        ' Visual styles must be enabled before StartVerification creates any controls.
        Application.EnableVisualStyles()
        Global.Galtarix.Capture.Verification.[Module].Main.StartVerification(strPrivatePath, cmdLineOptions.Username, cmdLineOptions.Password, My.Settings.ReportingEnabled, cmdLineOptions.NoBoost, cmdLineOptions.BatchId)

    End Sub

    Private Function CurrentDomain_AssemblyResolve(sender As Object, args As ResolveEventArgs) As [Assembly]
        ' Only the reporting assembly is redirected. Its simple name is compared on its own, so
        ' any version matches. Returning Nothing for other names lets the normal load failure
        ' stand.
        If String.Equals(New AssemblyName(args.Name).Name, GaltarixReportingIntegration, StringComparison.OrdinalIgnoreCase) Then
            Dim executingAssemblyPath As String = [Assembly].GetExecutingAssembly().Location
            Dim folderPath As String = Path.GetDirectoryName(executingAssemblyPath)
            ' The DLL is looked for under a Transformation folder beside this executable; LoadFrom
            ' throws if it is missing.
            Return [Assembly].LoadFrom(Path.Combine(folderPath, "Transformation", "Galtarix.Reporting.Integration.dll"))
        End If

        Return Nothing
    End Function

End Module
