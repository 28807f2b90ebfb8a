Imports System.Windows.Forms
Imports Galtarix.Capture.Mailroom.Common.Classes
Imports Galtarix.Shared
Imports Galtarix.Transformation.Shared.CommandLine

''' <summary>
''' Starts the document review module: -U user, -P password, -B batch ID (that batch only), -NoBoost; the private folder
''' from the probing path of the program's configuration file, as the verification program (063) reads them.
''' </summary>
Module Main

    <STAThread()>
    Public Sub Main()
        Dim strConfigPath As String = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile
        Dim strPrivatePath As String = ""
        If strConfigPath IsNot Nothing AndAlso strConfigPath.Length > 0 Then
            strPrivatePath = FileFunctions.GetPrivateFolder(strConfigPath)
        End If
        Dim commandLineParser As New CommandLineParser(New CommandLineParserSettings() With {.AllowHyphenParameter = True})
        Dim cmdLineOptions As CommonCommandLineOptions = commandLineParser.ParseArguments(Of CommonCommandLineOptions)(Environment.GetCommandLineArgs())
        Application.EnableVisualStyles()
        ' Reporting is on, as the verification program's default setting has it.
        Global.Galtarix.Capture.DocumentReview.Module.Main.StartDocumentReview(strPrivatePath, cmdLineOptions.Username, cmdLineOptions.Password, True, cmdLineOptions.NoBoost, cmdLineOptions.BatchId)
    End Sub

End Module
