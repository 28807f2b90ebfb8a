Imports System.IO
Imports Galtarix.Capture.Backend
Imports Galtarix.Capture.BatchData
Imports Galtarix.Capture.BatchData.Interfaces
Imports Galtarix.Capture.Mailroom.Common
Imports Galtarix.Capture.Mailroom.Common.Logging
Imports Galtarix.Capture.Modules.Ui
Imports Galtarix.Mailroom.Licensing
Imports Galtarix.Mailroom.Logger
Imports Galtarix.Shared

<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Galtarix.Capture.Verification.Module.Tests")>

''' <summary>
''' The verification module's start, which 063 calls: the product's OEM object and its licence, the component
''' licences, the login to the capture host as the verification module, then the window (frmVerification), which
''' opens batches through modBatch. Its fields hold what the window and modBatch read through Main.
''' </summary>
Public Module Main

    Friend _oem As Oemization
    Friend m_ofrmVerification As frmVerification
    Friend WithEvents BatchManager As IBatchManager
    Friend ReportingSession As Galtarix.Mailroom.Reporting.Session.Verification
    Friend LicenseProvider As ILicenseProvider
    ''' <summary>The batch given with -B, -1 for none; the window opens it first and then ends with it.</summary>
    Friend BatchID As Integer = -1
    Friend m_sCaptureAppTitle As String = String.Empty
    Private _userSettingsPath As String

    Public Sub StartVerification(ByVal sPrivateFolder As String, ByVal username As String, ByVal password As String,
                                 ByVal reportingEnabled As Boolean, ByVal noBoost As Boolean, ByVal batchId As Integer)
        Dim sMessage As String = String.Empty
        If Not InitOem(sPrivateFolder, New KcLicenseProvider(), sMessage) Then
            ApplicationLogger.LogError("Main", "StartVerification", sMessage, MethodStartEnd.None)
            MessageBox.Show(sMessage, If(_oem Is Nothing, String.Empty, _oem.MsgBoxTitle), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        If Not InitComponent_Licensing() Then
            Return
        End If

        Main.BatchID = batchId
        m_sCaptureAppTitle = CaptureBackend.Default.CaptureInfo.AppTitle
        BatchManager = New ACBatchManager(MODULE_VERIFICATION_UNIQUEID, Path.GetFileName(GetType(Main).Assembly.Location), _oem.ProductGaltarixVersion)
        BatchManager.ByPassBoost = noBoost
        Try
            BatchManager.LoginToRuntimeSession(True, username, password, True)
        Catch ex As Exception
            ApplicationLogger.LogError("Main", "StartVerification", String.Format("Galtarix Capture cannot accept your login because: {0}", ex.Message), MethodStartEnd.None)
            MessageBox.Show(My.Resources.modMain_lng.NoAccessRights, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            BatchManager.Dispose()
            Return
        End Try
        ReportingSession = New Galtarix.Mailroom.Reporting.Session.Verification(Not reportingEnabled OrElse Not BatchManager.SupportsReporting)

        m_ofrmVerification = New frmVerification With {.Text = _oem.ProductName}
        m_ofrmVerification.LoadUserSettings()
        Application.Run(m_ofrmVerification)

        DeinitLicensing()
        m_ofrmVerification.Dispose()
    End Sub

    ''' <summary>
    ''' Loads the product's OEM object (from the folder of this library) and hands it the licence that the licence
    ''' client reads, which must not be expired. False, with the reason in sMessage, otherwise.
    ''' </summary>
    Friend Function InitOem(ByVal sPrivateFolder As String, ByVal licenseProvider As ILicenseProvider, ByRef sMessage As String) As Boolean
        Try
            _oem = New Oemization(Function() _oem.OemVerification.DefaultRootHostedHelp)
        Catch ex As Exception
            sMessage = ex.Message
            Return False
        End Try
        _oem.SetPrivateFolder(sPrivateFolder)
        ApplicationLogger.InitLogger(_oem.IntegratorName, _oem.ModuleName, _oem.ProductGaltarixVersion)
        BatchLogging.Log(LogLevels.Info, "StartVerification", String.Format(My.Resources.modMain_lng.StartupMessage, _oem.ModuleName, _oem.ProductGaltarixVersion), 0, False)

        Dim licenseData As LicenseData50 = licenseProvider.GetLicenseData(sMessage)
        If licenseData Is Nothing Then
            If String.IsNullOrEmpty(sMessage) Then sMessage = My.Resources.modMain_lng.no_dongle
            Return False
        End If
        _oem.License.SetLicense(licenseData)
        LicenseProvider = licenseProvider
        Return Not _oem.License.IsExpired(False)
    End Function

    ''' <summary>The batch-open window of the batch manager's BatchSelect: the name of the batch chosen, Nothing for none.</summary>
    Private Sub BatchManager_ShowSelectBatchWindow(ByRef batchCollectionInfo As BatchCollectionInfo, ByVal filterData As BatchFilteringData,
                                                   ByVal batchFieldNames As List(Of String), ByVal publishedBatchClasses As List(Of String),
                                                   ByVal moduleId As String, ByRef selectedBatchName As String) Handles BatchManager.ShowSelectBatchWindow
        Dim batchMgmtUi As New BatchManagementUi
        AddHandler batchMgmtUi.OnShowHelp, AddressOf _oem.ShowHelp
        AddHandler batchMgmtUi.OnApplyNewFilter, Sub(data As BatchFilteringData) BatchManager.SetBatchFilter(data)
        AddHandler batchMgmtUi.OnRefreshBatchCollectionInfo, Sub(ByRef info As BatchCollectionInfo) info = BatchManager.GetAvailableBatchCollection()
        AddHandler batchMgmtUi.OnGetBatchFieldValuesCollection, Sub(name As String, ByRef values As List(Of String)) values = BatchManager.GetBatchFieldValuesCollection(name)
        selectedBatchName = batchMgmtUi.ShowSelectBatchWindow(batchCollectionInfo, filterData, batchFieldNames, publishedBatchClasses, moduleId,
                                                              m_ofrmVerification, _oem.RegRoot, _oem.OemVerification)
    End Sub

    ''' <summary>The user's folder for the window's docking and toolbar layouts, made once (empty when it cannot be made).</summary>
    Friend ReadOnly Property UserSettingsPath() As String
        Get
            If _userSettingsPath Is Nothing Then
                _userSettingsPath = Path.Combine(CaptureBackend.Default.Configuration.UserAppDataFolder, _oem.IntegratorName, _oem.PlatformName)
                Try
                    Directory.CreateDirectory(_userSettingsPath)
                Catch ex As Exception
                    ApplicationLogger.LogError("Main", "UserSettingsPath", "UserSettingsPath cannot be created: " & _userSettingsPath, MethodStartEnd.None)
                    _userSettingsPath = String.Empty
                End Try
            End If
            Return _userSettingsPath
        End Get
    End Property

End Module
