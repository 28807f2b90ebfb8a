Imports System.IO
Imports Galtarix.Capture.Backend
Imports Galtarix.Capture.BatchData
Imports Galtarix.Capture.BatchData.Interfaces
Imports Galtarix.Capture.Mailroom.Common.Classes
Imports Galtarix.Mailroom.Licensing
Imports Galtarix.Transformation.Shared.CommandLine

''' <summary>
''' The correction module's start: the product's OEM object and its licence, the engines' licences, the login to the
''' capture host as the correction module (-U user, -P password, -B batch ID: that batch only, -NoBoost), then
''' frmCorrection, whose timers open the batches that modBatch loads into the correction control.
''' </summary>
Public Module Main

    Friend Const ModuleId As String = "LCI.Correction"

    ''' <summary>The product's OEM object, loaded with its licence by InitOem.</summary>
    Friend _oem As Oemization
    Friend m_ofrmCorrection As frmCorrection
    Friend BatchManager As IBatchManager
    Friend LicenseProvider As ILicenseProvider
    Friend ReportingSession As Galtarix.Mailroom.Reporting.Session.Correction
    ''' <summary>The folder of the user's toolbar layout (093's per-user folder of the module).</summary>
    Friend UserSettingsPath As String = String.Empty
    ''' <summary>The capture host's title, which the messages name.</summary>
    Friend m_sCaptureAppTitle As String = String.Empty
    ''' <summary>The one batch to open (-1: the batches of the queue).</summary>
    Friend BatchID As Integer = -1

    <STAThread()>
    Public Sub Main()
        Dim options As CommonCommandLineOptions = New CommandLineParser(New CommandLineParserSettings() With {.AllowHyphenParameter = True}).ParseArguments(Of CommonCommandLineOptions)(Environment.GetCommandLineArgs())
        Dim sMessage As String = String.Empty

        Application.EnableVisualStyles()
        If Not InitOem(Path.GetDirectoryName(GetType(Main).Assembly.Location), New KcLicenseProvider(), sMessage) Then
            MessageBox.Show(sMessage, If(_oem Is Nothing, String.Empty, _oem.MsgBoxTitle), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        If Not InitComponent_Licensing() Then
            Return
        End If

        BatchManager = New ACBatchManager(ModuleId, Path.GetFileName(GetType(Main).Assembly.Location), _oem.OemCorrection.ProductGaltarixVersion)
        BatchManager.ByPassBoost = options.NoBoost
        BatchManager.LoginToRuntimeSession(String.IsNullOrEmpty(options.Username), options.Username, options.Password)
        Application.Run(CreateWindow(options.BatchId))
        DeinitLicensing()
    End Sub

    ''' <summary>
    ''' Loads the product's OEM object from the folder and hands it the licence that the licence client reads. False,
    ''' with the reason in sMessage, when the folder holds no product or the client gives no licence.
    ''' </summary>
    Friend Function InitOem(ByVal sFolder As String, ByVal provider As ILicenseProvider, ByRef sMessage As String) As Boolean
        Try
            _oem = New Oemization(sFolder)
        Catch ex As Exception
            sMessage = ex.Message
            Return False
        End Try

        Dim licenseData As LicenseData50 = provider.GetLicenseData(sMessage)
        If licenseData Is Nothing Then
            Return False
        End If
        _oem.License.SetLicense(licenseData)
        LicenseProvider = provider
        Return True
    End Function

    ''' <summary>
    ''' The window over the logged-in batch manager, with the user's settings; a batch ID (not -1) is the only batch it
    ''' opens.
    ''' </summary>
    Friend Function CreateWindow(ByVal nBatchId As Integer) As frmCorrection
        BatchID = nBatchId
        m_sCaptureAppTitle = CaptureBackend.Default.CaptureInfo.AppTitle
        UserSettingsPath = New Galtarix.Correction.BatchSettings("SOFTWARE\Galtarix\Transformation\4.0").UserSettingsPath("Correction")
        ReportingSession = New Galtarix.Mailroom.Reporting.Session.Correction(Not BatchManager.SupportsReporting)
        m_ofrmCorrection = New frmCorrection()
        m_ofrmCorrection.LoadUserSettings()
        Return m_ofrmCorrection
    End Function

End Module
