Imports System.IO
Imports Galtarix.Capture.Backend
Imports Galtarix.Capture.BatchData
Imports Galtarix.Capture.BatchData.Interfaces
Imports Galtarix.Capture.Mailroom.Common.Classes
Imports Galtarix.Capture.Modules
Imports Galtarix.Mailroom.Licensing
Imports Galtarix.OEM
Imports Galtarix.Transformation.Shared.CommandLine

''' <summary>
''' The validation module's start: the product's OEM object and its licence, the login to the capture host as the
''' validation module (-U user, -P password, -B batch ID: that batch only, -NoBoost), then the window over 088's
''' batch management, which shows each document of a batch in 132's validation.
''' </summary>
Public Module Main

    Friend Const ModuleId As String = "LCI.Validation"

    ''' <summary>The product's OEM object, loaded with its licence by InitOem.</summary>
    Friend m_IOEM As IOEM_Validation

    ''' <summary>The capture host's title, which the menus name.</summary>
    Friend m_sCaptureAppTitle As String = String.Empty

    <STAThread()>
    Public Sub Main()
        Dim options As CommonCommandLineOptions = New CommandLineParser(New CommandLineParserSettings() With {.AllowHyphenParameter = True}).ParseArguments(Of CommonCommandLineOptions)(Environment.GetCommandLineArgs())
        Dim licenseProvider As ILicenseProvider = New KcLicenseProviderLoggingDecorator(New KcLicenseProvider())
        Dim sMessage As String = String.Empty

        Application.EnableVisualStyles()
        If Not InitOem(Path.GetDirectoryName(GetType(Main).Assembly.Location), licenseProvider, sMessage) Then
            MessageBox.Show(sMessage, If(m_IOEM Is Nothing, String.Empty, m_IOEM.MsgBoxTitle), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        Using manager As New ACBatchManager(ModuleId, Path.GetFileName(GetType(Main).Assembly.Location), m_IOEM.ProductGaltarixVersion)
            manager.ByPassBoost = options.NoBoost
            manager.LoginToRuntimeSession(String.IsNullOrEmpty(options.Username), options.Username, options.Password)
            Application.Run(CreateWindow(manager, licenseProvider, options.BatchId))
        End Using
    End Sub

    ''' <summary>
    ''' Loads the product's OEM object from the folder and hands it the licence that the licence client reads. False,
    ''' with the reason in sMessage, when the folder holds no product or the client gives no licence.
    ''' </summary>
    Friend Function InitOem(ByVal sFolder As String, ByVal licenseProvider As ILicenseProvider, ByRef sMessage As String) As Boolean
        Try
            m_IOEM = New OEMInfo().InitValidationResources(sFolder, True)
        Catch ex As Exception
            sMessage = ex.Message
            Return False
        End Try

        Dim licenseData As LicenseData50 = licenseProvider.GetLicenseData(sMessage)
        If licenseData Is Nothing Then
            Return False
        End If
        m_IOEM.License.SetLicense(licenseData)
        Return True
    End Function

    ''' <summary>
    ''' The window over the batch management of the logged-in batch manager; a batch ID (not -1) is the only batch it
    ''' opens.
    ''' </summary>
    Friend Function CreateWindow(ByVal manager As IBatchManager, ByVal licenseProvider As ILicenseProvider, ByVal batchId As Integer) As frmValidation
        m_sCaptureAppTitle = CaptureBackend.Default.CaptureInfo.AppTitle
        Dim reportingSession As New Global.Galtarix.Mailroom.Reporting.Session.Validation(Not manager.SupportsReporting)
        Dim management As New BatchManagement(manager, Global.Galtarix.Capture.Modules.ModuleType.Validation, m_IOEM, licenseProvider,
                                              reportingSession, batchId > -1)
        Return New frmValidation(management, batchId, reportingSession)
    End Function

End Module
