' Boots the Document Review module. StartDocumentReview runs the whole lifecycle on the calling
' thread: culture, OEM data, logger, license checks, login to the capture runtime and the
' reporting session. It then blocks in Application.Run on the review form and tears down once the
' form closes. Module-level fields keep the OEM object, batch manager, reporting session and form,
' so the properties and CustomExceptionHandler can reach them after start-up. The help lambda,
' UserSettingsPath and OnDispatcherException all read _oem, so they rely on start-up having passed
' the OEM step.
Option Explicit On
Option Strict On

Imports System.Environment
Imports System.IO
Imports System.Threading
Imports Galtarix.Capture.Backend
Imports Galtarix.Capture.Backend.Interfaces
Imports Galtarix.Capture.BatchData.Interfaces
Imports Galtarix.Capture.Mailroom.BatchData
Imports Galtarix.Capture.Mailroom.Common.Logging
Imports Galtarix.Capture.Modules
Imports Galtarix.DocumentReview
Imports Galtarix.Mailroom.Licensing
Imports Galtarix.Mailroom.Reporting.Session
Imports Galtarix.Mailroom.Reporting.Session.Module
Imports Galtarix.Reporting.Integration
Imports Galtarix.Transformation.Shared
Imports Galtarix.Mailroom.Logger
Imports Galtarix.OEM
Imports Galtarix.Shared
Imports Galtarix.ProjectExtension.modMain

Public Module Main

#Region " Members "

    ''' <summary>
    ''' Assigned once in StartDocumentReview and read from several places afterwards; it stays
    ''' Nothing if the Oemization constructor throws.
    ''' </summary>
    Friend _oem As Oemization

    ''' <summary>
    ''' Declared WithEvents so Handles clauses can bind to it;
    ''' _reportingSession_ForwardDatabaseError is wired through the reporting session field below.
    ''' </summary>
    Private WithEvents _batchManager As IBatchManager
    Private WithEvents _reportingSession As Galtarix.Mailroom.Reporting.Session.DocumentReview
    ''' <summary>
    ''' Cache for UserSettingsPath: Nothing means not yet computed, and String.Empty means directory
    ''' creation failed and will not be retried.
    ''' </summary>
    Private _userSettingsPath As String
    ''' <summary>
    ''' Set during start-up from the batch id and passed to the form's batch management; it is
    ''' exposed read-only.
    ''' </summary>
    Private _terminateOnBatchClose As Boolean = False
    Private _frmDocReview As frmDocReview
    Private _BatchId As Integer

    ''' <summary>
    ''' A batchId of -1 means no specific batch was requested. Most failures end with a log entry,
    ''' often a message box, and Exit Sub, so the caller sees a normal return.
    ''' </summary>
    Public Sub StartDocumentReview(ByVal sPrivateFolder As String, _
                                   ByVal username As String, ByVal password As String, _
                                   ByVal reportingEnabled As Boolean, ByVal noBoost As Boolean, _
                                   ByVal batchId As Int32)

        ' Opened before Culture.InitializeCulture, which is given a registry key path.
        Galtarix.Transformation.Shared.Registry.RegistryAccessor.Instance.OpenHandle()

        ' Registered early so exceptions raised on the UI thread during the rest of start-up and
        ' while the form runs reach the error dialog; it is removed explicitly only on the login
        ' failure paths.
        Dim oCustomExceptionHandler As New CustomExceptionHandler()
        AddHandler System.Windows.Forms.Application.ThreadException, AddressOf oCustomExceptionHandler.OnThreadException

        Try
            ' A culture failure is shown to the user, but start-up continues.
            Culture.InitializeCulture("SOFTWARE\Galtarix\Transformation\4.0")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        '** OEM Information
        Dim HelpPathProvider As Func(Of String) = _
                    Function()
                        ' The lambda is evaluated on each help request, not here, so a later
                        ' configuration help path still wins; when it is Nothing the OEM default
                        ' is used. It reads _oem, which is only assigned on the next step.
                        If IsNothing(CaptureBackend.Default.Configuration.HelpPath) Then
                            Return _oem.OemDocumentReview.DefaultRootHostedHelp
                        Else
                            Return CaptureBackend.Default.Configuration.HelpPath
                        End If
                    End Function
        Try
            _oem = New Galtarix.Capture.DocumentReview.Module.Oemization(HelpPathProvider)
        Catch ex As Exception
            ' The logger is not initialized for the product yet, so it is set up here with just
            ' the module name to record the failure.
            ApplicationLogger.InitLogger(ModuleNames.Runtime.ToString())
            ApplicationLogger.LogError("Main", "StartDocumentReview", String.Format("OEM information not found: {0}", ex.Message), MethodStartEnd.None)
            MessageBox.Show(ex.Message, "")
            Exit Sub
        End Try

        '** If no license is available, stop program
        If _oem.OemDocumentReview Is Nothing Then
            ' A missing OemDocumentReview is treated as "no license" and only logged; no message
            ' box is shown.
            ApplicationLogger.LogError("Main", "StartDocumentReview", "No license file", MethodStartEnd.None)
            Exit Sub
        End If

        _oem.SetPrivateFolder(sPrivateFolder)

        Dim loggingId As String
        ' The integrator name selects one of two fixed logging ids used by InitLogger below.
        If (_oem.IntegratorName = "SER") Then
            loggingId = "DOXiS"
        Else
            loggingId = "KTM"
        End If

        ApplicationLogger.InitLogger(loggingId, ModuleNames.Runtime.ToString(), _oem.OemDocumentReview.ProductGaltarixVersion)
        ApplicationLogger.LogInformation("Main", "StartDocumentReview", String.Format("{0} - Document Reivew - (Software Version: {1})", _oem.OemDocumentReview.ProductNameModules, _oem.OemDocumentReview.ProductGaltarixVersion), MethodStartEnd.None)

        ApplicationLogger.LogDebug("Main", "StartDocumentReview", "Check if license allows Document Review", MethodStartEnd.None)
        Dim oKCLicensing As ILicenseProvider

        ApplicationLogger.LogInformation("Main", "StartDocumentReview", "Create connection License client object", MethodStartEnd.Started)
        oKCLicensing = _oem.OemDocumentReview.CreateLicenseProvider()
        ApplicationLogger.LogInformation("Main", "StartDocumentReview", "Create connection License client object", MethodStartEnd.Ended)

        ' Wrapping the provider means every later license call goes through the logging decorator;
        ' this wrapped object is what the form receives and what is disposed at the end.
        oKCLicensing = New KcLicenseProviderLoggingDecorator(oKCLicensing)

        Dim sErrorMsg As String = String.Empty
        ApplicationLogger.LogDebug("Main", "StartDocumentReview", "Getting License Information", MethodStartEnd.None)
        ' Errors come back through the ByRef sErrorMsg. Nothing together with an empty message is
        ' taken to mean no serial number, and a localized message is then built from the
        ' application title.
        Dim licenseData As LicenseData50 = oKCLicensing.GetLicenseData(sErrorMsg)
        If licenseData Is Nothing Then
            If String.IsNullOrEmpty(sErrorMsg) Then
                Dim appTitle = CaptureBackend.Default.CaptureInfo.AppTitle
                ApplicationLogger.LogWarning("Main", "StartDocumentReview", String.Format("No {0} license serial number was found.", appTitle), MethodStartEnd.None)
                sErrorMsg = String.Format(My.Resources.modMain_lng.NoDongle, appTitle)
            End If
            ApplicationLogger.LogError("Main", "StartDocumentReview", sErrorMsg, MethodStartEnd.None)
            MessageBox.Show(sErrorMsg, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Either license flag is enough to continue; only when both are False does start-up stop.
        If Not licenseData.ModuleDocumentReview And Not licenseData.KtmForForms Then
            ApplicationLogger.LogError("Main", "StartDocumentReview", "Using the Document Review module is not licensed.", MethodStartEnd.None)
            MessageBox.Show(My.Resources.modMain_lng.LicDocRev, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' A station license is requested only when the forms flag is set without the module flag.
        ' For example, KtmForForms True and ModuleDocumentReview False requests one, while both
        ' True does not. The same test at the end decides the release.
        If licenseData.KtmForForms And Not licenseData.ModuleDocumentReview Then
            If Not oKCLicensing.RequestStationLicense(sErrorMsg) Then
                ApplicationLogger.LogError("Main", "StartDocumentReview", sErrorMsg, MethodStartEnd.None)
                MessageBox.Show(sErrorMsg, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        ' The license must be stored on the OEM object before IsExpired, which checks it.
        _oem.License.SetLicense(licenseData)

        ApplicationLogger.LogDebug("Main", "StartDocumentReview", "Check if license is expired", MethodStartEnd.None)
        ' An expired license is only logged; the user sees no message here.
        If _oem.License.IsExpired(False) Then
            ApplicationLogger.LogError("Main", "StartDocumentReview", "License expired", MethodStartEnd.None)
            Exit Sub
        End If

        '** Initialize Galtarix Component Licensing
        ApplicationLogger.LogDebug("Main", "StartDocumentReview", "Initialize Galtarix component licensing objects", MethodStartEnd.None)
        ' Component licensing set up here is paired with DeinitLicensing after the form closes.
        If Not InitComponent_Licensing() Then
            ApplicationLogger.LogError("Main", "StartDocumentReview", "Initializing Galtarix component licensing objects failed", MethodStartEnd.None)
            Exit Sub
        End If

        '** Initialize GUI
        _BatchId = batchId
        ' For example, batchId 42 gives True and -1 gives False. BatchId can be changed later, but
        ' this flag is fixed at this point.
        _terminateOnBatchClose = (_BatchId <> -1)

        ' Help actions are registered globally. Script help builds a new Help object on each call,
        ' using the "SCRIPT" key and the same path provider.
        SetHelpAction(Sub(topicId As Integer) _oem.ShowHelp(topicId))
        SetScriptHelpAction(Sub(topicId As Integer) Call New Galtarix.Transformation.Shared.Help("SCRIPT", _oem.OemDocumentReview.DefaultRootHostedHelp, HelpPathProvider).Show(topicId))

        ApplicationLogger.LogDebug("Main", "StartDocumentReview", "Show OEM splash screen", MethodStartEnd.None)
        ' The splash is hidden in the Finally of the login Try below, so it disappears whether
        ' login succeeds or fails.
        _oem.ShowSplash()

        Dim displayMessage As String = String.Format(My.Resources.modMain_lng.StartupMessage, _oem.ModuleName, _oem.ProductGaltarixVersion)

        BatchLogging.Log(LogLevels.Info, displayMessage, "", 0, False)

        ' The form is created and its settings loaded before login. On a login failure it is
        ' disposed without ever having been shown.
        _frmDocReview = New frmDocReview
        _frmDocReview.Text = _oem.ProductName

        ApplicationLogger.LogDebug("Main", "StartDocumentReview", "Load user settings", MethodStartEnd.None)
        _frmDocReview.LoadUserSettings()

        ApplicationLogger.LogDebug("Main", "StartDocumentReview", "Initialize GUI", MethodStartEnd.None)
        _frmDocReview.InitGUI(False)

        Try

            ApplicationLogger.LogDebug("Main", "StartDocumentReview", "Get the application location", MethodStartEnd.None)
            ' Only the entry assembly's file name, without its folder, is passed to the batch
            ' manager.
            Dim moduleFileName As String = Path.GetFileName(System.Reflection.Assembly.GetEntryAssembly.Location)

            _batchManager = New Galtarix.Capture.BatchData.ACBatchManager("Galtarix.DocumentReview", moduleFileName, _oem.ProductGaltarixVersion)
            _batchManager.ByPassBoost = noBoost

            ApplicationLogger.LogDebug("Main", "StartDocumentReview", String.Format("Login to runtime session for user {0}", username), MethodStartEnd.Started)
            ' Login failures surface as exceptions. COMException is handled separately so specific
            ' error codes can get a user message.
            _batchManager.LoginToRuntimeSession(True, username, password, True)
            ApplicationLogger.LogDebug("Main", "StartDocumentReview", String.Format("Login to runtime session for user {0}", username), MethodStartEnd.Ended)

        Catch oError As System.Runtime.InteropServices.COMException
            ApplicationLogger.LogDebug("Main", "StartDocumentReview", "COM exception occured", MethodStartEnd.None)

            ' The two error codes checked here both lead to the same localized no-access message.
            ' Any other COM error gets only the debug log entry before the silent cleanup and
            ' exit.
            If oError.ErrorCode = CType(&H800A0FB9, Integer) Then
                ApplicationLogger.LogError("Main", "StartDocumentReview", "User does not have access rights to this module", MethodStartEnd.None)
                MessageBox.Show(My.Resources.modMain_lng.NoAccessRights, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ElseIf oError.ErrorCode = CType(&H80041984, Integer) Then
                ApplicationLogger.LogError("Main", "StartDocumentReview", String.Format("Galtarix Capture cannot accept your login because: {0}", oError.Message), MethodStartEnd.None)
                MessageBox.Show(My.Resources.modMain_lng.NoAccessRights, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            ApplicationLogger.LogDebug("Main", "StartDocumentReview", "Remove handlers and dispose objects", MethodStartEnd.None)
            ' Cleanup is needed here because Exit Sub skips Application.Run and the normal
            ' teardown at the end of the method.
            RemoveHandler System.Windows.Forms.Application.ThreadException, AddressOf oCustomExceptionHandler.OnThreadException
            If _batchManager IsNot Nothing Then _batchManager.Dispose()

            _frmDocReview.Dispose()
            Exit Sub
        Catch ex As Exception
            ApplicationLogger.LogDebug("Main", "StartDocumentReview", "Exception occured", MethodStartEnd.None)
            ApplicationLogger.LogError("Main", "StartDocumentReview", String.Format("Galtarix Capture cannot accept your login because: {0}", ex.Message), MethodStartEnd.None)

            ApplicationLogger.LogDebug("Main", "StartDocumentReview", "Remove handlers and dispose objects", MethodStartEnd.None)
            RemoveHandler System.Windows.Forms.Application.ThreadException, AddressOf oCustomExceptionHandler.OnThreadException
            If _batchManager IsNot Nothing Then _batchManager.Dispose()

            _frmDocReview.Dispose()
            Exit Sub
        Finally
            ApplicationLogger.LogDebug("Main", "StartDocumentReview", "Hide OEM splash screen", MethodStartEnd.None)
            _oem.HideSplash()
        End Try

        ApplicationLogger.LogDebug("Main", "StartDocumentReview", "Process Windows messages currently in the message queue", MethodStartEnd.None)
        ' Pending window messages, such as those from hiding the splash, are processed before the
        ' reporting session is built.
        System.Windows.Forms.Application.DoEvents()
        Dim sessionInfo As ISessionInfo

        ApplicationLogger.LogInformation("Main", "StartDocumentReview", "Create session Info", MethodStartEnd.Started)
        sessionInfo = Galtarix.Reporting.Integration.Reporting.CreateSessionInfo()
        ApplicationLogger.LogInformation("Main", "StartDocumentReview", "Create session Info", MethodStartEnd.Ended)

        ' AppId is left empty, and the module name and id are fixed values. Site and user details
        ' come from the capture backend below.
        sessionInfo.AppId = ""
        sessionInfo.ModuleName = MailroomBatch.eModuleType.Review.ToString
        sessionInfo.ModuleId = "Galtarix.DocumentReview"

        Dim captureInfo As ICaptureInfo = CaptureBackend.Default.CaptureInfo()
        sessionInfo.SiteId = CInt(captureInfo.SiteId)
        sessionInfo.SiteName = captureInfo.SiteName

        Dim captureSession As ICaptureSession = CaptureBackend.Default.Session()

        sessionInfo.Station = captureSession.StationId
        sessionInfo.UserId = captureSession.UserId
        sessionInfo.UserName = captureSession.UserName
        ApplicationLogger.LogDebug("Main", "StartDocumentReview", String.Format("User Name: {0};Site Name: {1};Station: {2}", sessionInfo.UserName, sessionInfo.SiteName, sessionInfo.Station), MethodStartEnd.None)

        ApplicationLogger.LogDebug("Main", "StartDocumentReview", "Get reporting session object", MethodStartEnd.None)
        ' The constructor argument is True when the caller disabled reporting or the batch manager
        ' does not support it. For example, reportingEnabled True with SupportsReporting False
        ' passes True.
        _reportingSession = New Galtarix.Mailroom.Reporting.Session.DocumentReview(Not reportingEnabled OrElse Not _batchManager.SupportsReporting)

        ApplicationLogger.LogDebug("Main", "StartDocumentReview", "Reporting session", MethodStartEnd.Started)
        _reportingSession.Start(sessionInfo)
        ApplicationLogger.LogDebug("Main", "StartDocumentReview", "Reporting session", MethodStartEnd.Ended)

        ApplicationLogger.LogDebug("Main", "StartDocumentReview", String.Format("Reporting is supported: {0}", _batchManager.SupportsReporting), MethodStartEnd.None)
        BatchLogging.Log(LogLevels.Info, "StartDocumentReview", String.Format(My.Resources.modMain_lng.Info_KCSupportsReporting, _batchManager.SupportsReporting), 0, False)

        ApplicationLogger.LogDebug("Main", "StartDocumentReview", "Initialization of batch management", MethodStartEnd.None)
        ' The form takes over the batch manager, the wrapped license provider, the reporting
        ' session and the terminate flag for its whole run.
        _frmDocReview.InitBatchManagement(_batchManager, oKCLicensing, _reportingSession, _terminateOnBatchClose)

        ' Exceptions raised by the review control go to OnDispatcherException, which always ends
        ' the application.
        AddHandler _frmDocReview.CtlDocumentReview1.UnhandledException, AddressOf oCustomExceptionHandler.OnDispatcherException

        ApplicationLogger.LogDebug("Main", "StartDocumentReview", "Run document review form", MethodStartEnd.Started)
        ' Blocks until the form closes; everything below is teardown.
        System.Windows.Forms.Application.Run(_frmDocReview)
        ApplicationLogger.LogDebug("Main", "StartDocumentReview", "Run document review form", MethodStartEnd.Ended)

        ApplicationLogger.LogDebug("Main", "StartDocumentReview", "Activate the reporting again", MethodStartEnd.None)
        ' Enable is called right before Stop; the debug message describes this as activating
        ' reporting again.
        _reportingSession.Enable()
        _reportingSession.Stop()

        '** Release station license if used
        ApplicationLogger.LogDebug("Main", "StartDocumentReview", "Release station license if used", MethodStartEnd.None)
        ' The same condition used to request the station license decides whether to release it.
        If licenseData.KtmForForms And Not licenseData.ModuleDocumentReview Then
            ApplicationLogger.LogDebug("Main", "StartDocumentReview", "Release station license", MethodStartEnd.Started)
            oKCLicensing.ReleaseStationLicense()
            ApplicationLogger.LogDebug("Main", "StartDocumentReview", "Release station license", MethodStartEnd.Ended)
        End If

        '** Deinitialize Galtarix Component Licensing
        ApplicationLogger.LogDebug("Main", "StartDocumentReview", "Deinitialize licensing", MethodStartEnd.None)
        ' Teardown order: reporting stop, station license, component licensing, form, license
        ' provider, then a forced garbage collection.
        DeinitLicensing()

        ApplicationLogger.LogDebug("Main", "StartDocumentReview", "Dispose form object", MethodStartEnd.None)
        _frmDocReview.Dispose()

        oKCLicensing.Dispose()

        ApplicationLogger.LogDebug("Main", "StartDocumentReview", "Execute garbage collector", MethodStartEnd.Started)
        GC.Collect()
        ApplicationLogger.LogDebug("Main", "StartDocumentReview", "Execute garbage collector", MethodStartEnd.Ended)

    End Sub

#End Region

#Region " Event handler for reporting session "

    Private Sub _reportingSession_ForwardDatabaseError(ByVal sender As Object, ByVal e As ForwardDatabaseErrorEventArgs) Handles _reportingSession.ForwardDatabaseError
        ' The database context, SQL statement and error text are joined into a single batch log
        ' entry at error level.
        Dim reportMessage As String = "Context: " + e.Database.Context + "; SQLStatement: " + e.Database.SqlStatement + "; ErrorText: " + e.Database.ErrorText
        BatchLogging.Log(LogLevels.Error, "m_oReportingSession_ForwardDatabaseError", reportMessage, 555, False)
    End Sub

#End Region

#Region " CustomExceptionHandler class "

    ''' <summary>
    ''' A single instance is created per start-up, and the event subscriptions keep it reachable for
    ''' the form's lifetime.
    ''' </summary>
    Friend Class CustomExceptionHandler

        Public Sub OnThreadException(ByVal sender As System.Object, ByVal t As System.Threading.ThreadExceptionEventArgs)

            ' The default of Cancel stays in place if the dialog throws, so the Abort check below
            ' does not fire in that case.
            Dim iQuestion As System.Windows.Forms.DialogResult = DialogResult.Cancel

            Try

                ' The dialog result decides the outcome: Abort exits the application, and any
                ' other result lets it keep running.
                iQuestion = dlgErrorMessage.ShowErrorEx(t.Exception, "", "")
                Try
                    ' A logging failure is swallowed so that it cannot raise a second exception
                    ' out of the handler.
                    BatchLogging.Log(LogLevels.Error, "CustomExceptionHandler", t.Exception.Message + ControlChars.CrLf + t.Exception.StackTrace, 0, False)
                Catch ex As Exception
                    '** If any exception, then quit anyway
                End Try

            Catch
                ' If the error dialog itself fails, a plain message box is shown, and the Finally
                ' exits regardless of which button was chosen.
                Try
                    System.Windows.Forms.MessageBox.Show("Fatal Error", "Fatal Error", _
                                                MessageBoxButtons.AbortRetryIgnore, MessageBoxIcon.Error)
                Finally
                    System.Windows.Forms.Application.Exit()
                End Try
            End Try

            If (iQuestion = DialogResult.Abort) Then
                System.Windows.Forms.Application.Exit()
            End If

        End Sub

        Public Sub OnDispatcherException(ByVal sender As System.Object, ByVal t As System.UnhandledExceptionEventArgs)
            Try
                ' If ExceptionObject is not an Exception, the cast throws and control goes to the
                ' fallback Catch below.
                Dim oException As Exception = CType(t.ExceptionObject, Exception)

                Dim sMessageText As String = My.Resources.modMain_lng.UnhandledExceptionModuleClose & Environment.NewLine

                ' The title is read from Main._oem, and the localized text tells the user the
                ' module will close.
                dlgErrorMessage.ShowErrorEx(oException, Main._oem.MsgBoxTitle, sMessageText)
                Try
                    BatchLogging.Log(LogLevels.Error, "CustomExceptionHandler", oException.Message + ControlChars.CrLf + oException.ToString(), 0, False)
                Catch ex As Exception
                    '** If any exception, then quit anyway
                End Try
            Catch
                Try
                    System.Windows.Forms.MessageBox.Show("Fatal Error", "Fatal Error", _
                                        MessageBoxButtons.AbortRetryIgnore, MessageBoxIcon.Error)
                Finally
                    System.Windows.Forms.Application.Exit()
                End Try
            Finally
                ' This Finally always runs, so every exception on this path ends the application,
                ' even after the dialog succeeds.
                System.Windows.Forms.Application.Exit()
            End Try
        End Sub

    End Class

#End Region

#Region " Properties "

    Friend ReadOnly Property ReportingSession() As Galtarix.Mailroom.Reporting.Session.DocumentReview
        Get
            Return _reportingSession
        End Get
    End Property

    ''' <summary>
    ''' Computed on first access as UserAppDataFolder\IntegratorName\PlatformName; for example,
    ''' folder X, integrator A and platform B give X\A\B. The directory is created if it is missing.
    ''' On failure an empty string is cached and returned from then on.
    ''' </summary>
    Friend ReadOnly Property UserSettingsPath() As String
        Get
            If _userSettingsPath Is Nothing Then
                _userSettingsPath = CaptureBackend.Default.Configuration.UserAppDataFolder
                _userSettingsPath = Path.Combine(_userSettingsPath, _oem.IntegratorName, _oem.PlatformName)
                Try
                    System.IO.Directory.CreateDirectory(_userSettingsPath)
                Catch ex As Exception
                    ApplicationLogger.LogError("modMain", "UserSettingsPath", "UserSettingsPath cannot be created: " & _userSettingsPath, MethodStartEnd.None)
                    _userSettingsPath = String.Empty
                End Try
                ApplicationLogger.LogInformation("modMain", "UserSettingsPath", "UserSettingsPath: " & _userSettingsPath, MethodStartEnd.None)
            End If
            Return _userSettingsPath
        End Get
    End Property

    ''' <summary>
    ''' Changing BatchId later does not update TerminateOnBatchClose, which was fixed during
    ''' start-up.
    ''' </summary>
    Friend Property BatchId() As Integer
        Get
            Return _BatchId
        End Get
        Set(ByVal Value As Integer)
            _BatchId = Value
        End Set
    End Property

    Friend ReadOnly Property TerminateOnBatchClose() As Boolean
        Get
            Return _terminateOnBatchClose
        End Get
    End Property

#End Region

End Module
