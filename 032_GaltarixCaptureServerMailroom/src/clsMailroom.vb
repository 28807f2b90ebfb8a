' Drives a server-side mailroom module. It logs into one or two capture batch-manager instances,
' opens batches from them in turn, and loads each batch's project. Classification, extraction,
' separation, foldering and batch open/close work is handed to a scheduler service as tasks. Each
' batch is then closed, suspended or rejected, and the outcome is mirrored into a reporting
' session. Callers construct the object, call Login, call ProcessBatch as often as needed and
' finish with Logout; ProcessBatch drives InternalProcessActiveBatch, which calls the project,
' scheduler-task and licensing helpers in a fixed order. The active batch manager, active
' reporting session, current batch, project path, root folder file name and per-volume page maps
' are shared fields that every batch-level helper reads, so they must be set in that order before
' any batch work, and license pages collected per document are charged once per batch.
#Region "Imports"

Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.ServiceModel
Imports System.Threading
Imports Galtarix.Capture.BatchData
Imports Galtarix.Capture.BatchDef
Imports Galtarix.Capture.BatchData.Interfaces
Imports Galtarix.Capture.Mailroom.BatchData
Imports Galtarix.Capture.Mailroom.BatchData.ActionItem
Imports Galtarix.Capture.Mailroom.Common
Imports Galtarix.Capture.Mailroom.Common.Logging
Imports Galtarix.Capture.SDK.CustomModule
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Mailroom.Shared.Action
Imports Galtarix.Mailroom.Reporting
Imports Galtarix.Reporting.Integration
Imports Galtarix.Server.Scheduler.Interface
Imports Galtarix.Capture.Backend
Imports Galtarix.Capture.Backend.Interfaces
Imports Galtarix.Mailroom.Common
Imports Galtarix.Mailroom.Logger
Imports Galtarix.Mailroom.Licensing
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Capture.Modules

#End Region

Public Class clsMailroom


#Region "Fields and constants"

#Region "Public fields"
    ''' <summary>
    ''' Selects which batch-manager instances this object logs into and draws batches from. Both
    ''' logs into instance 0 and instance 1 and alternates between them in ProcessBatch. Server1
    ''' pins the module to instance 0 and Server2 pins it to instance 1.
    ''' </summary>
    Public Enum eBatchMode
        Both = 0
        Server1 = 1
        Server2 = 2
    End Enum

    ''' <summary>
    ''' Shared by every instance of the class. Once StopBatch sets it, ProcessBatch stops opening
    ''' batches, document processing cancels the scheduler session, and the current batch is closed
    ''' as suspended. Nothing in this class sets it back to False, so a stop lasts for the rest of
    ''' the process.
    ''' </summary>
    Public Shared m_Terminate As Boolean = False
#End Region

#Region "Private fields"

    ''' <summary>
    ''' OEM and license descriptor. It is either passed to the constructor or loaded by InitOem from
    ''' the private folder. If InitOem fails while loading resources it stays Nothing.
    ''' LoginInstance, InternalInitializeServices and GetIDNameMapping all dereference it.
    ''' </summary>
    Private m_IOEM As Galtarix.OEM.IOEM_Server
    Private ReadOnly m_sCaptureAppTitle As String = String.Empty
    ''' <summary>
    ''' Provider supplied by the caller. It is initialized at the start of each ProcessBatch run and
    ''' used for volume checks and consumption. It is also handed to every MailroomBatch that is
    ''' created.
    ''' </summary>
    Private m_licenseProvider As ILicenseProvider

    ''' <summary>
    ''' Batch managers and reporting sessions for instance 0 (suffix 1) and instance 1 (suffix 2).
    ''' They are declared WithEvents, so the BatchAvailable, BeforeBatchClose and
    ''' ForwardDatabaseError handlers near the end of the class fire for both instances, whichever
    ''' one is active.
    ''' </summary>
    Private WithEvents m_oBatMan1 As IBatchManager
    Private WithEvents m_oReportingSession1 As Session.Server
    Private WithEvents m_oBatMan2 As IBatchManager
    Private WithEvents m_oReportingSession2 As Session.Server
    'the following is needed for maintaining the instance count
    Private m_lActiveBatManInstance As Integer
    ''' <summary>
    ''' Alias to whichever of m_oBatMan1 or m_oBatMan2 is active; every batch open, close and reject
    ''' goes through it. It is WithEvents only so that its Log event reaches m_oBatMan_Log.
    ''' </summary>
    Private WithEvents m_oActiveBatMan As IBatchManager
    ''' <summary>
    ''' Reporting session paired with the active batch manager. SetActiveBatchManagerInstance always
    ''' switches it together with m_oActiveBatMan, so reporting calls land on the same instance as
    ''' the batch.
    ''' </summary>
    Private m_oActiveReportingSession As Session.Server
    'Stores the mode of this batch. For exaple, both servers
    'or only server1/server2.
    Private ReadOnly m_eBatchMode As eBatchMode
    ''' <summary>
    ''' Batch currently being processed. InternalProcessActiveBatch creates it and disposes it
    ''' before returning on its normal and reject paths; a batch left over after an exception is
    ''' disposed at the start of the next call. Its DelegateRaiseEventBatchClose and Log events are
    ''' handled further down.
    ''' </summary>
    Private WithEvents m_oBatch As MailroomBatch

    ''' <summary>
    ''' Name of the subfolder, next to the assembly, that holds OEM resources. InitOem reads it from
    ''' the configuration file; otherwise the constructor takes it from the OEMFolder argument.
    ''' </summary>
    Private m_sPrivateFolder As String


    ''' <summary>
    ''' Project file path for the current batch, set by InternalLoadProject. Every scheduler task
    ''' receives it, and it is compared with the loaded project's file name to decide whether a
    ''' reload is needed.
    ''' </summary>
    Dim m_ProjPath As String
    ''' <summary>
    ''' File name of the current batch root folder, recorded after the batch is opened in reporting.
    ''' The separation, processing, foldering and batch-open tasks use it to find the batch on disk.
    ''' </summary>
    Dim m_CurrentFolderFilename As String
    ''' <summary>
    ''' Client for the scheduler service. InternalInitializeServices creates it lazily and reuses it
    ''' with one session per batch. UninitializeSchedulerService tears it down whenever ProcessBatch
    ''' ends, fails or starts a new run.
    ''' </summary>
    Dim m_SchedulerService As ConsumeSchedulerService = Nothing

    ''' <summary>
    ''' These two constants bound the wait in StartServiceByName. It sleeps SERVICE_START_TRIES
    ''' milliseconds per poll and gives up once the sleeps add up to SERVICE_START_TIMEOUT, which is
    ''' 60000 / 1000 = 60 polls.
    ''' </summary>
    Private Const SERVICE_START_TIMEOUT As Integer = 60000 ' A minute !
    Private Const SERVICE_START_TRIES As Integer = 1000 ' one second

    Private Const RECOSTAR_OCR_ADDON_LICENSE_ID As Integer = 13017

    ' Used for license management:
    ' map the total number of pages extracted per license volume
    ' and the license counts left for each license volume
    Private ReadOnly m_mapTotalVolumePages As New Dictionary(Of Integer, Long)()
    ''' <summary>
    ''' m_mapTotalVolumePages is cleared for each batch and filled by ApplyLicensing and
    ''' InternalPerformDocumentSeparation. m_mapVolumeLeft is never cleared. Remaining counts from
    ''' earlier batches stay in it until they are read again for the volumes a later batch uses.
    ''' </summary>
    Private ReadOnly m_mapVolumeLeft As New Dictionary(Of Integer, Long)()

    ''' <summary>
    ''' Reset at the start of each ProcessBatch run. When it is True after a batch fails,
    ''' ProcessBatch stops, tears down the scheduler and project, and returns False instead of
    ''' opening the next batch.
    ''' </summary>
    Private m_bPageLicenseExceeded As Boolean = False

    ''' <summary>
    ''' True once InternalInitializeServices has created and initialized the scheduler client.
    ''' ProcessBatch checks it to drop a client left from an earlier run, and
    ''' UninitializeSchedulerService clears it.
    ''' </summary>
    Private m_bServiceObjectsInitialized As Boolean = False

    ''' <summary>
    ''' Copied from the ProcessBatch argument on every call and only exposed through
    ''' InteractiveMode.
    ''' </summary>
    Private m_bInteractiveMode As Boolean = False

#End Region

#Region "Objects"

    ''' <summary>
    ''' Project object reused across batches. InternalLoadProject reloads it only when the batch's
    ''' project path differs from the loaded file name. UninitializeProject clears its content, and
    ''' Logout releases it completely.
    ''' </summary>
    Private m_oProject As CscProject
    ''' <summary>
    ''' Declared WithEvents so that its BatchManagerErrorLog and DetailedDescription events can be
    ''' forwarded to the active batch manager and to the host.
    ''' </summary>
    Private WithEvents m_ServerLogger As ServerLogger
    Private _assemblyResolver As New ModulesAssemblyResolver()
    ''' <summary>
    ''' Shared list of counter definitions. AddPerformanceCounter fills it and
    ''' PerformanceCounterCategory.Create consumes it; it only gets entries when the category does
    ''' not exist yet.
    ''' </summary>
    Private Shared m_vCounterCreationDataCollection As New CounterCreationDataCollection

#End Region

#Region "Public events"

    ''' <summary>
    ''' Events that report progress to the host. DoEvents is raised repeatedly while the code waits
    ''' for scheduler results, so the host can keep pumping messages. The Test_ events expose the
    ''' batch and close mode at intermediate points.
    ''' </summary>
    Public Event ExtractionFinished(ByVal docID As Integer, ByVal serviceID As Integer, ByVal fileName As String, ByVal className As String, ByVal NumberOfPages As Integer, ByVal TotalNumberOfFields As Integer, ByVal NumberOfValidFields As Integer, ByVal DocumentValid As Boolean)
    Public Event ChildServices(ByVal NumberOfChildServices As Integer)
    Public Event BatchOpen(ByVal batchName As String, ByVal batchClass As String, ByVal projectDescription As String)
    Public Event NumberOfDocuments(ByVal NumberOfDocuments As Integer)
    Public Event BatchClosing()
    Public Event BatchClosed(ByVal bTerminate As Boolean, ByVal strDescription As String)
    Public Event ServiceBusy(ByVal ServiceID As Integer)
    Public Event ServiceIdle(ByVal ServiceID As Integer)
    Public Event DocumentSkipped(ByVal DocID As Integer)
    Public Event DetailedDescription(ByVal logLevel As LogLevels, ByVal strFunction As String, ByVal strDescription As String)
    Public Event DoEvents()
    Public Event BatchAvailable()
    Public Event Test_AfterBatchOpen(ByVal oMailroomBatch As MailroomBatch)
    Public Event Test_AfterBatchClose(ByVal oMailroomBatch As MailroomBatch, ByVal CloseMode As CscBatchCloseMode)
    Public Event Test_AfterDoFoldering(ByVal oMailroomBatch As MailroomBatch)
    Public Event Test_ExportXMLRuntime(ByVal oACDBBatch As IBatch)

#End Region

#Region "Performance counters"

    ''' <summary>
    ''' Shared counters, one per volume license type. CreatePerformanceCounters creates them and
    ''' UpdatePerformanceCounter sets each one to its remaining license count. If creation fails
    ''' they stay Nothing, and UpdatePerformanceCounter swallows the exception that results.
    ''' </summary>
    Private Shared m_FiveFieldsExtraction As PerformanceCounter
    Private Shared m_UnlimitedFieldsExtraction As PerformanceCounter
    Private Shared m_TableExtraction As PerformanceCounter
    Private Shared m_Professional As PerformanceCounter
    Private Shared m_AdditionalOCREngines As PerformanceCounter
    Private Shared m_CheckRecognition As PerformanceCounter
    Private Shared m_CursiveFieldRecognition As PerformanceCounter
    Private Shared m_CursivePageRecognition As PerformanceCounter
    Private Shared m_ArabicOCR As PerformanceCounter
    Private Shared m_InvoiceAddonPack As PerformanceCounter
    Private Shared m_InvoiceLineItemMatching As PerformanceCounter

#End Region

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Without an OEM argument, InitOem loads OEM and license data from disk. With one, the
    ''' caller's OEM and folder are used as given and only component licensing is initialized.
    ''' Performance counters are created after the OEM is known because their category name is built
    ''' from OEM.ProductName.
    ''' </summary>
    Public Sub New(ByVal licenseProvider As ILicenseProvider, Optional ByVal BatchMode As eBatchMode = eBatchMode.Both, Optional ByVal OEM As Galtarix.OEM.IOEM_Server = Nothing, Optional ByVal OEMFolder As String = "")
        m_sCaptureAppTitle = CaptureBackend.Default.CaptureInfo.AppTitle
        m_licenseProvider = licenseProvider
        m_ServerLogger = New ServerLogger()
        If (OEM Is Nothing) Then
            InitOem()
        Else
            m_IOEM = OEM
            m_sPrivateFolder = OEMFolder
            InitComponentLicensing()
        End If
        CreatePerformanceCounters()
        m_eBatchMode = BatchMode
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Zero-based index of the active instance (0 or 1). The setter also tags the logger, so every
    ''' line logged after a switch carries the new instance.
    ''' </summary>
    Public Property ActiveServerInstance As Integer
        Get
            ActiveServerInstance = m_lActiveBatManInstance
        End Get
        Set(ByVal value As Integer)
            m_lActiveBatManInstance = value
            m_ServerLogger.ServerInstance = value
        End Set
    End Property

    Public ReadOnly Property CaptureAppTitle() As String
        Get
            CaptureAppTitle = m_sCaptureAppTitle
        End Get
    End Property

    ''' <summary>
    ''' Reads the active batch manager, so it only works after Login has selected one. After Logout
    ''' m_oActiveBatMan is Nothing.
    ''' </summary>
    Public ReadOnly Property BatchNotificationAvailable() As Boolean
        Get
            BatchNotificationAvailable = m_oActiveBatMan.BatchNotificationAvailable
        End Get
    End Property

    Public ReadOnly Property OEMPrivateFolder() As String
        Get
            Return m_sPrivateFolder
        End Get
    End Property

    Public ReadOnly Property OEM() As Galtarix.OEM.IOEM_Server
        Get
            Return m_IOEM
        End Get
    End Property

    ''' <summary>
    ''' Requests a stop for all instances through the shared flag. Running loops see it at their
    ''' next check, not immediately.
    ''' </summary>
    Public Shared Sub StopBatch()
        m_Terminate = True
    End Sub

    Public ReadOnly Property InteractiveMode() As Boolean
        Get
            Return m_bInteractiveMode
        End Get
    End Property

#End Region

#Region "Private member functions"

    ''' <summary>
    ''' Loads OEM resources from the private folder, then fetches license data from a locally
    ''' created provider and attaches it to the OEM object before component licensing is
    ''' initialized. Each failure is logged and returns early. That leaves m_IOEM either Nothing,
    ''' when resources fail to load, or without license data applied.
    ''' </summary>
    Private Sub InitOem()

        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InitOem", "Initialize OEM information", MethodStartEnd.MethodStart, False)
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InitOem", "Get the path from the current assembly", MethodStartEnd.None, False)

        Dim sGeneralPath As String = Assembly.GetExecutingAssembly.Location
        Dim sSpecificPath As String = Path.GetDirectoryName(sGeneralPath)
        ' The private folder name comes from the application configuration file. With no
        ' configuration file, m_sPrivateFolder stays Nothing, and the existence check below then
        ' sees the assembly directory with a trailing separator.
        Dim sConfigFile As String = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile

        If Not sConfigFile Is Nothing AndAlso sConfigFile.Length > 0 Then
            m_sPrivateFolder = Transformation.Shared.IO.FileFunctions.GetPrivateFolder(sConfigFile)
        End If

        Dim oOemInfo As New Galtarix.OEM.OemInfo
        Dim sOemFolder As String
        ' Use the private subfolder when it exists beside the assembly and fall back to the
        ' assembly directory otherwise. For example, assembly directory dir and folder X give
        ' dir\X only if that directory exists.
        If Directory.Exists(sSpecificPath & "\" & m_sPrivateFolder) Then
            sOemFolder = sSpecificPath & "\" & m_sPrivateFolder
        Else
            sOemFolder = sSpecificPath
        End If

        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InitOem", String.Format("Load OEM and license information for server from defined private folder: {0}", sOemFolder), MethodStartEnd.None, False)
        Try
            ' An exception while loading resources is logged as a shown error and InitOem returns,
            ' leaving m_IOEM Nothing.
            m_IOEM = oOemInfo.InitServerResources(sOemFolder)
        Catch ex As Exception
            m_ServerLogger.Log(LogLevels.Error, "clsMailroom", "InitOem", String.Format("Load OEM information failed: {0}", ex.ToString), MethodStartEnd.None, True)
            Return
        End Try

        If (m_IOEM Is Nothing) Then
            m_ServerLogger.Log(LogLevels.Error, "clsMailroom", "InitOem", "No license file", MethodStartEnd.None, True)
            Return
        End If


        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InitOem", "Check if license allows Server", MethodStartEnd.None, False)

        Dim licProvider As New KcLicenseProvider()

        Dim errorBoxMessage As String = String.Empty

        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InitOem", "Getting License Information", MethodStartEnd.None, False)

        ' The license data comes from this local provider, not from the m_licenseProvider passed
        ' to the constructor. A Nothing result with an empty message returns without logging
        ' anything.
        Dim m_licenseData As LicenseData50 = DirectCast(licProvider, ILicenseProvider).GetLicenseData(errorBoxMessage)

        If (m_licenseData Is Nothing) Then
            If (Not String.IsNullOrEmpty(errorBoxMessage)) Then
                m_ServerLogger.Log(LogLevels.Error, "clsMailroom", "InitOEM", errorBoxMessage, MethodStartEnd.None, True)
            End If
            Return
        End If

        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InitOem", "License verification is successful", MethodStartEnd.None, False)

        ' Attaches the verified license data to the OEM object. The closing log line is written
        ' only when InitComponentLicensing reports success.
        m_IOEM.License.SetLicense(m_licenseData)

        If InitComponentLicensing() Then
            m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InitOem", "Initialize OEM information", MethodStartEnd.MethodEnd, False)
        End If

    End Sub


    ''' <summary>
    ''' Starts a windows service if it is not already started.
    ''' </summary>
    Private Function StartServiceByName(ByVal sServiceName As String, ByRef sServiceDisplayName As String) As Boolean
        ' Polls the service until it reports Running. On the first pass it issues Start unless the
        ' service is already Running, in which case it returns True at once, or StartPending.
        ' Later passes sleep one second each while the service is not Running, so a service that
        ' never comes up returns False after 60 seconds. Exceptions are tolerated while iTries is
        ' 0, 1 or 2; the fourth exception returns False.
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "StartServiceByName", "Service Initialization", MethodStartEnd.MethodStart, False)
        Dim oConsoleLoaderSC As New ServiceProcess.ServiceController ' start the console loader 
        Dim bLoadRunning As Boolean = False
        Dim bServiceStartCalled As Boolean = False
        Dim iTries As Integer = 0
        Dim iSleeps As Integer = 0

        With oConsoleLoaderSC
            .ServiceName = sServiceName
            ' Reading DisplayName before the loop also fills the ByRef argument, so callers can
            ' log the friendly name even when the start fails.
            sServiceDisplayName = .DisplayName

            Do Until bLoadRunning
                Try
                    .Refresh()
                    If Not bServiceStartCalled Then
                        If .Status <> ServiceProcess.ServiceControllerStatus.Running And _
                            .Status <> ServiceProcess.ServiceControllerStatus.StartPending Then
                            ' Start the Scheduler service
                            .Start()
                            bServiceStartCalled = True
                        Else
                            If .Status = ServiceProcess.ServiceControllerStatus.Running Then
                                Return True
                            End If
                            ' StartPending counts as a start already issued, so the loop only
                            ' waits for it to reach Running.
                            bServiceStartCalled = True
                        End If
                    End If
                    If bServiceStartCalled Then
                        If iSleeps < SERVICE_START_TIMEOUT Then
                            If .Status <> ServiceProcess.ServiceControllerStatus.Running Then
                                iSleeps += SERVICE_START_TRIES
                                Thread.Sleep(SERVICE_START_TRIES) ' wait 1 second
                            Else
                                If .Status = ServiceProcess.ServiceControllerStatus.Running Then
                                    bLoadRunning = True
                                End If
                            End If
                        Else
                            m_ServerLogger.Log(LogLevels.Error, "clsMailroom", "StartServiceByName", String.Format(My.Resources.clsMailroom_lng.Error_StartingService, sServiceDisplayName), MethodStartEnd.None, True)
                            Return False
                        End If
                    End If
                Catch ex As Exception
                    If iTries > 2 Then
                        m_ServerLogger.Log(LogLevels.Error, "clsMailroom", String.Format("Start Service: {0}", sServiceDisplayName), String.Format("{0} ({1})", ex.Message, My.Resources.clsMailroom_lng.Error_StartingService_AdditionalInfo), MethodStartEnd.None, True)
                        Return False
                    Else
                        iTries += 1
                    End If
                End Try

            Loop

        End With
        m_ServerLogger.Log(LogLevels.Info, "clsMailroom", "StartServiceByName", String.Format(My.Resources.clsMailroom_lng.Info_ServiceStarted, sServiceDisplayName), MethodStartEnd.None, True)
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "StartServiceByName", "Service Initialization", MethodStartEnd.MethodEnd, False)
        Return True
    End Function

    ''' <summary>
    ''' Starts the scheduler service only when it is reported Stopped. An error while reading its
    ''' status, such as a missing service, is ignored and leaves it alone. A failed start is logged
    ''' and thrown as an exception, which ProcessBatch's batch-level handler turns into a rejected
    ''' batch.
    ''' </summary>
    Private Sub StartSchedulerServices()
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "StartSchedulerServices", "SchedulerServices", MethodStartEnd.MethodStart, False)

        Dim sServiceDisplayName As String = ""
        Dim sServiceName As String
        Dim bSchedulerNotRunning As Boolean = False

        Dim oConsoleLoaderSC As New ServiceProcess.ServiceController ' start the console loader 
        sServiceName = "Server Scheduler"
        Try
            oConsoleLoaderSC.ServiceName = sServiceName
            If oConsoleLoaderSC.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
                bSchedulerNotRunning = True
            End If
        Catch ex As Exception
        End Try
        oConsoleLoaderSC.Dispose()
        If bSchedulerNotRunning Then
            m_ServerLogger.Log(LogLevels.Info, "clsMailroom", "StartSchedulerServices", My.Resources.clsMailroom_lng.Info_StartingServices, MethodStartEnd.None, True)
            If Not StartServiceByName(sServiceName, sServiceDisplayName) Then
                m_ServerLogger.Log(LogLevels.Error, "clsMailroom", "StartSchedulerServices", String.Format("Starting service failed: {0}, Possible issue: To start the service, the proper administrator rights are missing. Please contact your Administrator.", sServiceDisplayName), MethodStartEnd.None, True)
                Throw New Exception("StartServices: " & String.Format(My.Resources.clsMailroom_lng.Error_StartingServiceFailed, sServiceDisplayName) & String.Format(" ({0})", My.Resources.clsMailroom_lng.Error_StartingService_AdditionalInfo))
            End If
        End If
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "StartSchedulerServices", "SchedulerServices", MethodStartEnd.MethodEnd, False)

    End Sub

    ''' <summary>
    ''' Uninitialize and sets instances objects with Nothing
    ''' </summary>
    Private Sub UninitializeSchedulerService()

        ' Closes the open session first, since a SessionID of zero or more means one is open. It
        ' then deinitializes and drops the client, so the next InternalInitializeServices creates
        ' a fresh one. Errors are logged and swallowed so error paths can call it without guards,
        ' but the initialized flag is reset only when no exception occurs.
        Try
            m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "UninitializeSchedulerService", "Uninitialize SchedulerService ", MethodStartEnd.MethodStart, False)

            'Session null will be checked multiple times
            If Not m_SchedulerService Is Nothing Then
                'Session Id less than zero means session is closed.
                If m_SchedulerService.SessionID >= 0 Then
                    m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "UninitializeSchedulerService", "SchedulerService Close Session", MethodStartEnd.MethodStart, False)
                    m_SchedulerService.CloseSession()
                    m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "UninitializeSchedulerService", "SchedulerService Close Session", MethodStartEnd.MethodEnd, False)
                End If
                m_SchedulerService.Deinitialize()
                m_SchedulerService = Nothing
            End If
            m_bServiceObjectsInitialized = False
            m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "UninitializeSchedulerService", "Uninitialize SchedulerService", MethodStartEnd.MethodEnd, False)
        Catch ex As Exception
            m_ServerLogger.Log(LogLevels.Error, "clsMailroom", "UninitializeSchedulerService", String.Format("Exception while trying to UninitializeSchedulerService: {0}", ex.ToString), MethodStartEnd.None, False)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the project's content but keeps the CscProject instance for reuse. It is called
    ''' whenever ProcessBatch finds no batch, hits the page-license stop, fails or ends on a stop
    ''' request.
    ''' </summary>
    Private Sub UninitializeProject()

        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "UninitializeProject", "Clean up project object", MethodStartEnd.MethodStart, False)
        'Free memory
        If Not m_oProject Is Nothing Then
            m_oProject.Clear()
        End If
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "UninitializeProject", "Clean up project object", MethodStartEnd.MethodEnd, False)
    End Sub

    ''' <summary>
    ''' Returns True only when the service exists and reports Running. A missing service or any
    ''' access error gives False.
    ''' </summary>
    Private Function IsServiceRunning(ByVal sServiceName As String) As Boolean
        Dim oConsoleLoaderSC As New ServiceProcess.ServiceController
        Try
            oConsoleLoaderSC.ServiceName = sServiceName
            If oConsoleLoaderSC.Status = ServiceProcess.ServiceControllerStatus.Running Then
                Return True
            End If
        Catch ex As Exception
            ' Do Nothing since service may not exist yet
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Suspends the batch through the active batch manager, records Suspended in the active
    ''' reporting session and raises BatchClosed with the shared stop flag. It needs m_oBatch and
    ''' the active session to be set.
    ''' </summary>
    Private Sub SuspendBatch(ByVal oModifiedInfo As ModifiedInfo)
        m_oBatch.SuspendBatch(m_oActiveBatMan, oModifiedInfo)
        m_ServerLogger.Log(LogLevels.Info, "clsMailroom", "SuspendBatch", My.Resources.clsMailroom_lng.Batch_Suspended & " " & m_oBatch.Name, MethodStartEnd.None, True)
        m_oActiveReportingSession.CloseBatch(m_oBatch.XRootFolder, BatchState.Suspended)
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "SuspendBatch", "ActiveReportingSession.CloseBatch: Suspended", MethodStartEnd.None, False)
        RaiseEvent BatchClosed(m_Terminate, My.Resources.clsMailroom_lng.Batch_Suspended)
    End Sub

    ''' <summary>
    ''' BatchClosing is raised before the batch manager call. The close reports through bRejected
    ''' whether it turned into a rejection, and reporting then records Completed for a rejected
    ''' close and Ready otherwise.
    ''' </summary>
    Private Sub CloseBatch(ByVal oModifiedInfo As ModifiedInfo)
        Dim bRejected As Boolean
        RaiseEvent BatchClosing()
        m_oBatch.CloseBatch(m_oActiveBatMan, oModifiedInfo, bRejected)
        m_ServerLogger.Log(LogLevels.Info, "clsMailroom", "CloseBatch", My.Resources.clsMailroom_lng.Batch_Closed & " " & m_oBatch.Name, MethodStartEnd.None, True)
        If Not bRejected Then
            m_oActiveReportingSession.CloseBatch(m_oBatch.XRootFolder, BatchState.Ready)
            m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "CloseBatch", "ActiveReportingSession.CloseBatch: Ready", MethodStartEnd.None, False)
        Else
            m_oActiveReportingSession.CloseBatch(m_oBatch.XRootFolder, BatchState.Completed)
            m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "CloseBatch", "ActiveReportingSession.CloseBatch: Completed", MethodStartEnd.None, False)
        End If
        RaiseEvent BatchClosed(m_Terminate, My.Resources.clsMailroom_lng.Batch_Closed)
    End Sub

    ''' <summary>
    ''' Used when a batch cannot be processed at all. It rejects through the shared MailroomBatch
    ''' helper, passing only the batch manager, the partial-release flag and the message. Unlike
    ''' RejectBatch, it makes no reporting CloseBatch call for the batch.
    ''' </summary>
    Private Sub RejectBatchWithError(ByVal sFunction As String, ByVal sError As String)
        m_ServerLogger.Log(LogLevels.Error, "clsMailroom", sFunction, sError, MethodStartEnd.None, True)
        MailroomBatch.RejectBatchErrorCase(m_oActiveBatMan, m_oBatch.PartialBatchReleaseResolved, sError)
        m_ServerLogger.Log(LogLevels.Info, "clsMailroom", sFunction, My.Resources.clsMailroom_lng.Batch_Rejected_with_Error & " " & m_oBatch.Name, MethodStartEnd.None, True)
        RaiseEvent BatchClosed(m_Terminate, My.Resources.clsMailroom_lng.Batch_Rejected_with_Error)
    End Sub

    ''' <summary>
    ''' Overload that rejects the current m_oBatch.
    ''' </summary>
    Public Sub RejectBatch(ByVal oBatchManager As IBatchManager, ByVal oModifiedInfo As ModifiedInfo, ByVal sFunction As String, ByVal sErrMsg As String)

        RejectBatch(m_oBatch, oBatchManager, oModifiedInfo, sFunction, sErrMsg)

    End Sub

    ''' <summary>
    ''' Rejects the given batch, which is either the current one or one passed in by
    ''' DelegateRaiseEventBatchClose. It then marks that batch Error in the active reporting session
    ''' and raises BatchClosed.
    ''' </summary>
    Public Sub RejectBatch(ByVal oMailroomBatch As MailroomBatch, ByVal oBatchManager As IBatchManager, ByVal oModifiedInfo As ModifiedInfo, ByVal sFunction As String, ByVal sErrMsg As String)
        m_ServerLogger.Log(LogLevels.Error, "clsMailroom", sFunction, sErrMsg, MethodStartEnd.None, True)
        oMailroomBatch.RejectBatch(oBatchManager, oModifiedInfo, sErrMsg)
        m_ServerLogger.Log(LogLevels.Info, "clsMailroom", "", My.Resources.clsMailroom_lng.Batch_Rejected & " " & oMailroomBatch.Name, MethodStartEnd.None, True)
        m_oActiveReportingSession.CloseBatch(oMailroomBatch.XRootFolder, BatchState.Error)
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "CloseBatch", "ActiveReportingSession.CloseBatch: Error", MethodStartEnd.None, False)
        RaiseEvent BatchClosed(m_Terminate, My.Resources.clsMailroom_lng.Batch_Rejected)
    End Sub

#End Region

#Region "Entry points for the service"

    ''' <summary>
    ''' Logs into instance 0 and/or instance 1 according to m_eBatchMode, each with its own module
    ''' ID and reporting session, and then selects the active instance. UserName must not be Nothing
    ''' because its Length is read for the log lines. On any exception, the reporting sessions
    ''' created so far are enabled and stopped, the exception goes back through the ByRef argument,
    ''' and False is returned; batch managers already created are left for Logout to dispose.
    ''' </summary>
    Public Function Login(ByRef exception As [Exception], ByVal bShowDialog As Boolean, ByVal UserName As String, ByVal Password As String, ByVal reportingEnabled As Boolean, Optional ByVal bNoBoost As Boolean = False) As Boolean

        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "Login", If(UserName.Length = 0, "Login to Server", String.Format("User {0} is logging in", UserName)), MethodStartEnd.MethodStart, False)

        Dim bBatMan1Created As Boolean = False
        Try
            If m_eBatchMode = eBatchMode.Server1 Or m_eBatchMode = eBatchMode.Both Then
                ' ActiveServerInstance is set before each login so that lines logged during that
                ' login carry the right instance.
                ActiveServerInstance = 0
                m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "Login", "Login to Galtarix Capture for Server instance 1", MethodStartEnd.None, False)
                m_oBatMan1 = LoginInstance(bBatMan1Created, bShowDialog, UserName, Password, "LCI.Mailroom", bNoBoost)
                m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "Login", String.Format("Initialize and start reporting session, reportingEnabled: {0}", If(reportingEnabled, "Yes", "No")), MethodStartEnd.None, False)
                ' StartReportingSession reads m_oBatMan1.SupportsReporting, so the batch manager
                ' must be logged in first.
                m_oReportingSession1 = StartReportingSession(0, reportingEnabled)
            End If
            If m_eBatchMode = eBatchMode.Server2 Or m_eBatchMode = eBatchMode.Both Then
                ActiveServerInstance = 1
                m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "Login", "Login to Galtarix Capture for Server instance 2", MethodStartEnd.None, False)
                m_oBatMan2 = LoginInstance(bBatMan1Created, bShowDialog, UserName, Password, "LCI.MailroomInst2", bNoBoost)
                m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "Login", String.Format("Initialize and start reporting session, reportingEnabled: {0}", If(reportingEnabled, "Yes", "No")), MethodStartEnd.None, False)
                m_oReportingSession2 = StartReportingSession(1, reportingEnabled)
            End If
        Catch ex As [Exception]
            If Not bBatMan1Created Then
                m_ServerLogger.Log(LogLevels.Info, "clsMailroom", "Login", String.Format("{0} (Product Version: {1} - Components Version: {2})", OEM.MsgBoxTitle, OEM.ProductGaltarixVersion, OEM.ComponentGaltarixVersion), MethodStartEnd.None, True)
                m_ServerLogger.Log(LogLevels.Error, "clsMailroom", "Login", ex.Message, MethodStartEnd.None, True)
            End If

            exception = ex
            If Not (m_oReportingSession1 Is Nothing) Then
                m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "Login", "Enabling Reporting Session for Server instance 1", MethodStartEnd.None, False)
                m_oReportingSession1.Enable()
                m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "Login", "Stopping Reporting Session for Server instance 1", MethodStartEnd.None, False)
                m_oReportingSession1.Stop()
            End If
            If Not (m_oReportingSession2 Is Nothing) Then
                m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "Login", "Enabling Reporting Session for Server instance 2", MethodStartEnd.None, False)
                m_oReportingSession2.Enable()
                m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "Login", "Stopping Reporting Session for Server instance 2", MethodStartEnd.None, False)
                m_oReportingSession2.Stop()
            End If

            Return False
        End Try

        'Set active batch manager
        Select Case m_eBatchMode
            ' Both starts on instance 0, but ProcessBatch switches before its first open, so the
            ' first batch is actually requested from instance 1.
            Case eBatchMode.Both
                SetActiveBatchManagerInstance(0)
            Case eBatchMode.Server1
                SetActiveBatchManagerInstance(0)
            Case eBatchMode.Server2
                SetActiveBatchManagerInstance(1)
        End Select

        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "Login", If(UserName.Length = 0, "Login to Server", String.Format("User {0} is logging in", UserName)), MethodStartEnd.MethodEnd, False)
        Return True
    End Function

    ''' <summary>
    ''' Initializes the reporting session for the specified server instance
    ''' </summary>
    ''' <param name="Instance">Index of the server instance [0-1] for which the session must be initialized</param>
    ''' <param name="reportingEnabled">boolean value to the reporting enable or disable status</param>
    ''' <returns>Reference to a new reporting session object</returns>
    Private Function StartReportingSession(ByVal Instance As Integer, ByVal reportingEnabled As Boolean) As Session.Server

        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "StartReportingSession", String.Format("Initialize the reporting session for server instance: {0}", Instance + 1), MethodStartEnd.MethodStart, False)

        ' The reporting session is built with a flag that is True when reporting is turned off or
        ' the batch manager lacks reporting support, and it is still started with full session
        ' info. The two instances differ only in module ID, module name and which batch manager is
        ' asked about support. Site, station and user come from the shared capture backend
        ' session.
        Dim sessionInfo As ISessionInfo = Galtarix.Reporting.Integration.Reporting.CreateSessionInfo()
        sessionInfo.AppId = ""
        Dim oReportingSession As Session.Server
        Dim captionInfo As ICaptureInfo = CaptureBackend.Default.CaptureInfo
        Dim captureSession As ICaptureSession = CaptureBackend.Default.Session
        If Instance = 0 Then
            m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "StartReportingSession", String.Format("Creating reporting session object for Server Instance: {0}", Instance + 1), MethodStartEnd.MethodStart, False)
            oReportingSession = New Session.Server(Not reportingEnabled OrElse Not m_oBatMan1.SupportsReporting)
            m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "StartReportingSession", String.Format("Creating reporting session object for Server Instance: {0}", Instance + 1), MethodStartEnd.MethodEnd, False)
            sessionInfo.ModuleId = "LCI.Mailroom"
            sessionInfo.ModuleName = MailroomBatch.eModuleType.Server1.ToString()
            sessionInfo.SiteId = CInt(captionInfo.SiteId)
            sessionInfo.SiteName = captionInfo.SiteName
            sessionInfo.Station = captureSession.StationId
            sessionInfo.UserId = captureSession.UserId
            sessionInfo.UserName = captureSession.UserName
        Else
            m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "StartReportingSession", String.Format("Creating reporting session object for Server Instance: {0}", Instance + 1), MethodStartEnd.MethodStart, False)
            oReportingSession = New Session.Server(Not reportingEnabled OrElse Not m_oBatMan2.SupportsReporting)
            m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "StartReportingSession", String.Format("Creating reporting session object for Server Instance: {0}", Instance + 1), MethodStartEnd.MethodEnd, False)
            sessionInfo.ModuleId = "LCI.MailroomInst2"
            sessionInfo.ModuleName = MailroomBatch.eModuleType.Server2.ToString()
            sessionInfo.SiteId = CInt(captionInfo.SiteId)
            sessionInfo.SiteName = captionInfo.SiteName
            sessionInfo.Station = captureSession.StationId
            sessionInfo.UserId = captureSession.UserId
            sessionInfo.UserName = captureSession.UserName
        End If
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "StartReportingSession", String.Format("sessionInfo.ModuleId {0};sessionInfo.SiteName: {1};sessionInfo.StationID: {2};sessionInfo.UserId: {3};sessionInfo.UserName: {4}", sessionInfo.ModuleId, sessionInfo.SiteName, sessionInfo.Station, sessionInfo.UserId, sessionInfo.UserName), MethodStartEnd.None, False)
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "StartReportingSession", "Starting Reporting session", MethodStartEnd.None, False)
        ' Start runs only after all session info is filled in. The started session goes back to
        ' Login, which stores it for its instance.
        oReportingSession.Start(sessionInfo)
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "StartReportingSession", "Reporting session started", MethodStartEnd.None, False)
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "StartReportingSession", String.Format("Initialize the reporting session for server instance: {0}", Instance + 1), MethodStartEnd.MethodEnd, False)
        Return oReportingSession
    End Function

    ''' <summary>
    ''' Creates a batch manager for the given module ID, tagged with the OEM product version, and
    ''' logs it into a runtime session; m_IOEM must be set. The product and version banner is logged
    ''' for every login in Server1 or Server2 mode, but only for the LCI.Mailroom login in Both
    ''' mode, so the second login does not repeat it.
    ''' </summary>
    Private Function LoginInstance(ByVal bCreateLogFailed As Boolean, ByVal showDialog As Boolean, ByVal userName As String, ByVal password As String, ByVal moduleId As String, ByVal suppressBoost As Boolean) As IBatchManager

        Dim oBatchManager As IBatchManager = New ACBatchManager(moduleId, "Galtarix.Server.Mailroom", m_IOEM.ProductGaltarixVersion)

        oBatchManager.ByPassBoost = suppressBoost

        ApplicationLogger.LogDebug("clsMailroom", "Login", $"Login to runtime session for user {userName}", MethodStartEnd.MethodStart)
        oBatchManager.LoginToRuntimeSession(showDialog, userName, password, True)
        ApplicationLogger.LogDebug("clsMailroom", "Login", $"Login to runtime session for user {userName}", MethodStartEnd.MethodEnd)

        If m_eBatchMode <> eBatchMode.Both Or (m_eBatchMode = eBatchMode.Both And moduleId = "LCI.Mailroom") Then
            m_ServerLogger.Log(LogLevels.Info, "clsMailroom", "LoginInstance", String.Format("{0} (Product Version: {1} - Components Version: {2})", Me.OEM.MsgBoxTitle, Me.OEM.ProductGaltarixVersion, Me.OEM.ComponentGaltarixVersion), MethodStartEnd.None, True)
            m_ServerLogger.Log(LogLevels.Info, "clsMailroom", "LoginInstance", String.Format(My.Resources.clsMailroom_lng.Info_LoginToAscentSuccessful, m_sCaptureAppTitle), MethodStartEnd.None, True)
            m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "LoginInstance", String.Format(My.Resources.clsMailroom_lng.Info_KCSupportsReporting, oBatchManager.SupportsReporting.ToString()), MethodStartEnd.None, False)
        End If
        Return oBatchManager
    End Function

    ''' <summary>
    ''' Releases both batch managers, both reporting sessions and the project. Each step sits in its
    ''' own Try, so one failure does not stop the rest, and errors are swallowed. The active aliases
    ''' are cleared as well, so any batch work after Logout needs a new Login.
    ''' </summary>
    Public Sub Logout()

        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "Logout", "Logging out from session", MethodStartEnd.MethodStart, False)

        Try
            If Not (m_oBatMan1 Is Nothing) Then
                m_oBatMan1.Dispose()
                m_oBatMan1 = Nothing
            End If
        Catch ex As Exception
        End Try

        Try
            If Not (m_oReportingSession1 Is Nothing) Then
                m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "Logout", "Enabling Reporting Session for Server instance 1", MethodStartEnd.None, False)
                m_oReportingSession1.Enable()
                m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "Logout", "Stopping Reporting Session for Server instance 1", MethodStartEnd.None, False)
                m_oReportingSession1.Stop()
                m_oReportingSession1 = Nothing
            End If
        Catch ex As Exception
        End Try

        Try
            If Not (m_oBatMan2 Is Nothing) Then
                m_oBatMan2.Dispose()
                m_oBatMan2 = Nothing
            End If
        Catch ex As Exception
        End Try
        m_oActiveBatMan = Nothing

        Try
            If Not (m_oReportingSession2 Is Nothing) Then
                m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "Logout", "Enabling Reporting Session for Server instance 2", MethodStartEnd.None, False)
                m_oReportingSession2.Enable()
                m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "Logout", "Stopping Reporting Session for Server instance 2", MethodStartEnd.None, False)
                m_oReportingSession2.Stop()
                m_oReportingSession2 = Nothing
            End If
        Catch ex As Exception
        End Try

        m_oActiveReportingSession = Nothing
        Try
            If Not (m_oProject Is Nothing) Then
                m_oProject.Clear()
                m_oProject = Nothing
            End If
        Catch ex As Exception
        End Try
        m_ServerLogger.Log(LogLevels.Info, "clsMailroom", "Logout", My.Resources.clsMailroom_lng.Info_Logout, MethodStartEnd.None, True)

        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "Logout", "Logging out from session", MethodStartEnd.MethodEnd, False)

    End Sub

    ''' <summary>
    ''' Switches both active aliases together. A value other than 0 or 1 leaves the previous aliases
    ''' in place but still updates ActiveServerInstance. It throws when the chosen instance was
    ''' never logged in, for example when 1 is selected in Server1 mode.
    ''' </summary>
    Private Sub SetActiveBatchManagerInstance(ByVal lActiveBatManInstance As Integer)

        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "SetActiveBatchManagerInstance", "Set active batch manager instance", MethodStartEnd.None, False)
        Me.ActiveServerInstance = lActiveBatManInstance
        If lActiveBatManInstance = 0 Then
            m_oActiveBatMan = m_oBatMan1
            m_oActiveReportingSession = m_oReportingSession1

        ElseIf lActiveBatManInstance = 1 Then
            m_oActiveBatMan = m_oBatMan2
            m_oActiveReportingSession = m_oReportingSession2
        End If

        If m_oActiveBatMan Is Nothing Then
            m_ServerLogger.Log(LogLevels.Error, "clsMailroom", "SetActiveBatchManagerInstance", String.Format("The Batch manager of the instance {0} is Nothing", (lActiveBatManInstance + 1).ToString()), MethodStartEnd.None, True)
            Throw New Exception(String.Format(My.Resources.clsMailroom_lng.BatchManagerIsNothing, (lActiveBatManInstance + 1).ToString()))
        End If
        m_ServerLogger.Log(LogLevels.Info, "clsMailroom", "SetActiveBatchManagerInstance", String.Format(My.Resources.clsMailroom_lng.SwitchActiveBatchManager, lActiveBatManInstance + 1), MethodStartEnd.None, False)

    End Sub

    ''' <summary>
    ''' The active batch manager (1 or 2) instance gets switched. There should be two instances 
    ''' running by now and anyway this function does not check that there are running.
    ''' </summary>
    Private Sub SwitchActiveBatchManagerInstance()

        ' Only Both mode alternates, turning 0 into 1 and 1 into 0. In single-instance modes the
        ' call only logs the mode, so ProcessBatch can call it unconditionally.
        If Me.m_eBatchMode = eBatchMode.Server1 Then
            m_ServerLogger.Log(LogLevels.Info, "clsMailroom", "SwitchActiveBatchManagerInstance", String.Format("m_eBatchMode :{0}", eBatchMode.Server1.ToString()), MethodStartEnd.None, True)
            Return
        ElseIf Me.m_eBatchMode = eBatchMode.Server2 Then
            m_ServerLogger.Log(LogLevels.Info, "clsMailroom", "SwitchActiveBatchManagerInstance", String.Format("m_eBatchMode :{0}", eBatchMode.Server2.ToString()), MethodStartEnd.None, True)
            Return
        End If

        If Me.m_eBatchMode = eBatchMode.Both Then

            If Me.ActiveServerInstance = 0 Then
                SetActiveBatchManagerInstance(1)
            ElseIf Me.ActiveServerInstance = 1 Then
                SetActiveBatchManagerInstance(0)
            End If

        End If

    End Sub

#End Region

#Region "Processing functions"


    ''' <summary>
    ''' Check out as many batches as possible, consume all tasks for a given batch
    ''' only when the service is started with /ONLY or the registry key is set
    ''' </summary>
    Public Function ProcessBatch(ByVal batchID As Integer, ByVal bDisplayNoActivateBatchMsg As Boolean, ByVal bProcessSingleBatchOnly As Boolean, ByVal bInteractiveMode As Boolean) As Boolean

        ' Returns True when at least one batch was processed, when one requested batch finished,
        ' or when a stop request ended the loop. It returns False when the first open finds no
        ' batch, the license provider fails, the page-license flag stops the run, or an exception
        ' occurs. A positive batchID opens only that batch; otherwise the loop keeps opening
        ' batches until none are left, a stop is requested, or bProcessSingleBatchOnly ends it
        ' after one batch.
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "ProcessBatch", String.Format("Processing batch ID: {0}", batchID.ToString()), MethodStartEnd.MethodStart, False)
        Dim iCount As Integer = 0
        Dim bHasActiveBatch As Boolean
        m_bInteractiveMode = bInteractiveMode

        Try
            ' A scheduler client left from an earlier run is torn down so this run starts with a
            ' fresh connection.
            If m_bServiceObjectsInitialized Then
                m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "ProcessBatch", "Uninitializing Scheduler Service: Service Objects Initialized ", MethodStartEnd.None, False)
                UninitializeSchedulerService()
            End If

            m_bPageLicenseExceeded = False

            Dim errorBoxMessage = String.Empty

            ' The license provider must initialize before any batch is opened. On failure its
            ' message is logged and the run ends with False.
            If Not m_licenseProvider.Initialize(errorBoxMessage) Then
                m_ServerLogger.Log(LogLevels.Error, "clsMailroom", "ProcessBatch", errorBoxMessage, MethodStartEnd.None, True)
                Return False
            End If

            bHasActiveBatch = True
            Try

                While bHasActiveBatch AndAlso Not m_Terminate
                    ' Switching first makes Both mode alternate the instance for every batch.
                    SwitchActiveBatchManagerInstance()
                    m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "ProcessBatch", "Open Next batch", MethodStartEnd.None, False)
                    If batchID > 0 Then
                        bHasActiveBatch = m_oActiveBatMan.BatchOpenById(batchID)
                    Else
                        ' In Both mode an empty instance is not the end: the other instance is
                        ' tried once before the code concludes that no batch is available.
                        bHasActiveBatch = m_oActiveBatMan.BatchOpenNext()
                        If (Not bHasActiveBatch = True) And (Me.m_eBatchMode = eBatchMode.Both) Then
                            SwitchActiveBatchManagerInstance()
                            bHasActiveBatch = m_oActiveBatMan.BatchOpenNext()
                        End If
                    End If
                    ' No batch was found, so the scheduler and project are torn down and a
                    ' collection is forced. iCount decides the result: after two processed
                    ' batches, an empty third open returns True, while an empty first open returns
                    ' False. The no-batch message appears only when a batch was processed earlier
                    ' or the caller asked for it.
                    If Not bHasActiveBatch Then
                        If iCount > 0 OrElse bDisplayNoActivateBatchMsg Then
                            m_ServerLogger.Log(LogLevels.Info, "clsMailroom", "ProcessBatch", My.Resources.clsMailroom_lng.No_active_Batch, MethodStartEnd.None, True)
                        End If
                        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "ProcessBatch", "Uninitializing Scheduler Service: bBatchOpened = false", MethodStartEnd.None, False)
                        UninitializeSchedulerService()
                        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "ProcessBatch", "Uninitializing Project: bBatchOpened = false", MethodStartEnd.None, False)
                        UninitializeProject()
                        GC.Collect()
                        GC.WaitForPendingFinalizers()
                        If iCount > 0 Then
                            Return True
                        Else
                            Return False
                        End If

                    End If

                    ' InternalProcessActiveBatch returns False for batches rejected before or
                    ' during processing. Such batches are not counted, and only the page-license
                    ' flag stops the loop after one.
                    If InternalProcessActiveBatch(m_oActiveBatMan.ActiveBatch) Then
                        iCount += 1
                    Else
                        If m_bPageLicenseExceeded Then
                            m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "ProcessBatch", "Uninitializing Scheduler Service: PageLicenseExceeded", MethodStartEnd.None, False)
                            UninitializeSchedulerService()
                            m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "ProcessBatch", "Uninitializing Project: PageLicenseExceeded", MethodStartEnd.None, False)
                            UninitializeProject()
                            Return False
                        End If
                    End If

                    ' A specific batch ID or single-batch mode ends the run after one batch,
                    ' successful or not. The project stays loaded for reuse.
                    If batchID > 0 OrElse bProcessSingleBatchOnly Then
                        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "ProcessBatch", "Uninitializing Scheduler Service: ProcessSingleBatchOnly", MethodStartEnd.None, False)
                        UninitializeSchedulerService()
                        Return True
                    End If

                    GC.Collect()

                End While

            Catch ex As Exception
                'This section handles exceptions at batch level. If exception occurs then only current batch will be rejected 
                'and loop will continue for next batch
                If TypeOf ex.InnerException Is FaultException Then
                    ' This case is handled in a special way as the *other* side is responsible for it:
                    ' Prevent consequent cascaded exception on the other side due to calling Batch Error Close.
                    ' Suspended batches do not cascade (they do not create a BatchClose exception).
                    ' Therefore, change this case to closing as suspended; the behavior is (need) the same.
                    If m_oActiveBatMan.ActiveBatch IsNot Nothing Then
                        ' All five ModifiedInfo flags are False, so suspending reloads nothing
                        ' that the scheduler changed.
                        SuspendBatch(New ModifiedInfo(False, False, False, False, False))
                    End If
                    Dim sMsg As String = My.Resources.clsMailroom_lng.SchedulerNotAvailable
                    m_ServerLogger.Log(LogLevels.Error, "clsMailroom", "ProcessBatch", sMsg, MethodStartEnd.None, True)
                    RaiseEvent BatchClosed(m_Terminate, sMsg)
                Else
                    ' Any other exception rejects the open batch with the exception message and
                    ' logs the message and stack trace.
                    If m_oActiveBatMan.ActiveBatch IsNot Nothing Then
                        ' Something is not alright: Reject and close this batch.
                        RejectBatchWithError("ProcessBatch", ex.Message)
                    End If
                    m_ServerLogger.Log(LogLevels.Error, "clsMailroom", "ProcessBatch", ex.Message, MethodStartEnd.None, True)
                    m_ServerLogger.Log(LogLevels.Error, "clsMailroom", "ProcessBatch", ex.StackTrace, MethodStartEnd.None, True)
                    RaiseEvent BatchClosed(m_Terminate, (My.Resources.clsMailroom_lng.Batch_Closed_with_Error))
                End If

                ' After either branch the scheduler and project are torn down and the method
                ' returns False, so remaining batches are only picked up by the next ProcessBatch
                ' call.
                m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "ProcessBatch", "Uninitializing Scheduler Service due to exception", MethodStartEnd.None, False)
                UninitializeSchedulerService()
                m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "ProcessBatch", "Uninitializing Project due to exception", MethodStartEnd.None, False)
                UninitializeProject()
                Return False
            End Try


            ' Reached only when the loop ends because m_Terminate was set; an empty open returns
            ' from inside the loop.
            UninitializeSchedulerService()
            UninitializeProject()
            m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "ProcessBatch", String.Format("Processing batch ID: {0}", batchID.ToString()), MethodStartEnd.MethodEnd, False)

        Catch ex As Exception
            'This section handles exceptions at project level.
            m_ServerLogger.Log(LogLevels.Error, "clsMailroom", "ProcessBatch", String.Format("Exception in ProcessBatch {0}", ex.ToString()), MethodStartEnd.None, False)
            ' Errors outside the batch loop, such as license provider initialization throwing, are
            ' only logged.
            Return False
        End Try

        Return True
    End Function


    ''' <summary>
    ''' Process 2nd Level services for an active batch 
    ''' </summary>
    ''' <returns>False if the batch should not be processed otherwise True</returns>
    Private Function InternalProcessActiveBatch(ByVal oACDBBatch As Capture.SDK.CustomModule.IBatch) As Boolean

        ' Runs one batch from start to finish. It wraps the batch for the active instance, loads
        ' the project and reads remaining volumes, validates documents, and opens the batch in
        ' reporting. It then creates a scheduler session and runs the batch-open, separation,
        ' per-document and foldering tasks before charging licenses and closing, suspending or
        ' rejecting the batch. It returns True when it reaches that final decision or the batch
        ' has nothing to process, and False when the batch is rejected early or a root-folder
        ' re-initialization fails.
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalProcessActiveBatch", "Internal process active batch", MethodStartEnd.MethodStart, False)

        ' A batch left over from a call that threw is disposed here.
        If m_oBatch IsNot Nothing Then
            m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalProcessActiveBatch", "Disposing batch object", MethodStartEnd.None, False)
            m_oBatch.Dispose()
            m_oBatch = Nothing
        End If

        RaiseEvent Test_ExportXMLRuntime(oACDBBatch)

        ' Instance 0 builds a Server1-type batch with reporting session 1, and instance 1 builds a
        ' Server2-type batch with session 2.
        If ActiveServerInstance = 0 Then
            m_oBatch = New MailroomBatch(m_licenseProvider, oACDBBatch, m_IOEM, MailroomBatch.eModuleType.Server1, False, m_oReportingSession1)
        End If

        If ActiveServerInstance = 1 Then
            m_oBatch = New MailroomBatch(m_licenseProvider, oACDBBatch, m_IOEM, MailroomBatch.eModuleType.Server2, False, m_oReportingSession2)
        End If

        Dim sMsg As String = ""
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalProcessActiveBatch", "Checking for supported eDocuments", MethodStartEnd.None, False)
        ' Batches containing unsupported electronic documents are rejected before the project is
        ' loaded.
        If Not m_oBatch.CheckForSupportedEDocuments(sMsg) Then
            RejectBatchWithError("InternalProcessActiveBatch - CheckForSupportedEDocuments", sMsg)
            m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalProcessActiveBatch", "Disposing batch object", MethodStartEnd.None, False)
            m_oBatch.Dispose()
            m_oBatch = Nothing
            Return False
        End If


        m_ServerLogger.Log(LogLevels.Info, "clsMailroom", "InternalProcessActiveBatch", String.Format(My.Resources.clsMailroom_lng.LoadingBatch, m_oBatch.Name), MethodStartEnd.None, True)

        Dim bOK As Boolean

        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalProcessActiveBatch", "Initialize HA parameters", MethodStartEnd.MethodStart, False)
        Dim oConfig = CaptureBackend.Default.Configuration
        ' High-availability retry settings come from the backend configuration. They are applied
        ' before any file operation below, including the project load.
        HighAvailability.Initialize(oConfig.ReliableFileSystem, oConfig.MaxRetrySeconds, oConfig.MillisecondsBetweenTries)
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalProcessActiveBatch", "Initialize HA parameters", MethodStartEnd.MethodEnd, False)

        ' Load the batch specific objects
        m_mapTotalVolumePages.Clear()
        ' Page totals start empty for each batch. InternalLoadProject rejects the batch itself on
        ' failure, so a False result here only needs disposal.
        bOK = InternalLoadProject()


        If bOK Then
            m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalProcessActiveBatch", String.Format(My.Resources.clsMailroom_lng.Info_CheckLicensing, m_IOEM.ProductName), MethodStartEnd.None, False)
            'Check for Volume Licensing
            If Not m_licenseProvider.IsEvaluationMode() Then
                ' Outside evaluation mode, the remaining count of each volume the batch uses is
                ' read by consuming zero pages. A volume with no license is recorded with 0 left,
                ' which the charging step treats as exhausted.
                For Each volume In m_oBatch.KCVolumeIDs()
                    If m_licenseProvider.VolumeLicenseExists(volume) Then
                        ' Get the current license volume count
                        m_mapVolumeLeft(volume) = m_licenseProvider.UseVolumeLicense(volume, 0)

                        ' Last time we looked, volume must have been exhausted
                    Else
                        m_mapVolumeLeft(volume) = 0
                    End If
                Next
            End If
        Else
            m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalProcessActiveBatch", "Batch was already closed, disposing batch object", MethodStartEnd.None, False)
            m_oBatch.Dispose()
            m_oBatch = Nothing
            Return False
        End If 'bOK


        '********************************************************************************************************************************
        '
        '   Convert Pages to Docs
        '
        '********************************************************************************************************************************
        If m_oBatch.ConvertPagesToDocs() Then
            ' The batch is refreshed only when pages were actually grouped into documents.
            m_oBatch.Refresh()
        End If

        RaiseEvent NumberOfDocuments(m_oBatch.TotalACDocumentCount)

        m_ServerLogger.Log(LogLevels.Info, "clsMailroom", "InternalProcessActiveBatch", String.Format("Number of documents in the batch: {0}", m_oBatch.TotalACDocumentCount.ToString()), MethodStartEnd.None, False)
        '********************************************************************************************************************************
        '
        '   Initialize RootFolder
        '
        '********************************************************************************************************************************
        Dim sErrorMessage As String = ""
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalProcessActiveBatch", "Initializing Rootfolder", MethodStartEnd.None, False)
        ' Any text in sErrorMessage is kept; it is also logged when the batch turns out to have
        ' nothing to process.
        bOK = m_oBatch.InitializeRootFolder(sErrorMessage)

        If Not bOK Then
            RejectBatchWithError("InternalProcessActiveBatch - InitializeRootFolder", sErrorMessage)
            m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalProcessActiveBatch", "Disposing batch object", MethodStartEnd.None, False)
            m_oBatch.Dispose()
            m_oBatch = Nothing
            Return False
        End If

        '********************************************************************************************************************************
        '
        '   Document Checks
        '
        '********************************************************************************************************************************
        Dim strRejectErrorText As String = ""

        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalProcessActiveBatch", "Checking for supported eDocuments (PDF and non-PDF)", MethodStartEnd.None, False)
        If Not m_oBatch.Check_eDocuments(strRejectErrorText) Then
            RejectBatchWithError("InternalProcessActiveBatch", strRejectErrorText)
            m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalProcessActiveBatch", "Disposing batch object", MethodStartEnd.None, False)
            m_oBatch.Dispose()
            m_oBatch = Nothing
            Return False
        End If

        '********************************************************************************************************************************
        '
        '   Close Batch if no documents to process
        '
        '********************************************************************************************************************************
        If m_oBatch.DocsToProcess.Count = 0 Then
            ' Nothing to process: the batch is closed directly as ready, with no scheduler work,
            ' and this counts as success.
            If Not String.IsNullOrEmpty(sErrorMessage) Then
                m_ServerLogger.Log(LogLevels.Info, "clsMailroom", My.Resources.clsMailroom_lng.Batch_Closed & " " & m_oBatch.Name, sErrorMessage, MethodStartEnd.None, True)
            End If
            m_oActiveBatMan.BatchClose(m_oBatch.PartialBatchReleaseResolved, DorvolinDbState.DorvolinDbBatchReady, 0, "")
            m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalProcessActiveBatch", "Disposing batch object", MethodStartEnd.None, False)
            m_oBatch.Dispose()
            m_oBatch = Nothing
            Return True
        End If

        'Committing documents stastic to batch root folder 
        If ActiveServerInstance = 0 Then
            ' Document session statistics are reset under the key for this instance, then the root
            ' folder is saved with retries before reporting and the scheduler read it.
            m_oBatch.XRootFolder.ResetDocumentSessionStatistics(CscXDocModuleStatistic.eXDocStatsMailroomServer)
        Else
            m_oBatch.XRootFolder.ResetDocumentSessionStatistics(CscXDocModuleStatistic.eXDocStatsMailroomServer2)
        End If

        'Committing batch root folder after document statistics
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalProcessActiveBatch", "HA SaveRootXFolder", MethodStartEnd.MethodStart, False)

        HighAvailability.TryFileOperation(Sub() m_oBatch.XRootFolder.Save())
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalProcessActiveBatch", "HA SaveRootXFolder", MethodStartEnd.MethodEnd, False)

        '********************************************************************************************************************************
        '
        '   Batch was Opened, record this in reporting 
        '

        OpenBatchInReporting()
        ' The scheduler tasks below load the batch from this file, so it must be recorded before
        ' any task is created.
        m_CurrentFolderFilename = m_oBatch.XRootFolder.FileName

        Dim bDocStructureModified As Boolean = False

        ' The structure counts as modified when fewer documents are skipped than are listed for
        ' processing, or when the root folder was rebuilt; otherwise the separation, processing
        ' and foldering steps do not run. For example, 5 documents with 5 skipped and no rebuild
        ' leave it False unless the batch-open task reports a change.
        If m_oBatch.DocumentToSkipCount < m_oBatch.DocsToProcess.Count OrElse m_oBatch.XFolderReInitialized Then
            bDocStructureModified = True
        End If
        ' Starts or connects to the scheduler. It must come before CreateSession, which opens the
        ' per-batch session on the project path.
        InternalInitializeServices()

        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalProcessActiveBatch", "Uninitializing Project", MethodStartEnd.None, False)

        m_SchedulerService.CreateSession(m_ProjPath)

        Dim oSchedulerBatchStructureInfo As New Galtarix.Server.Scheduler.Interface.BatchStructureInfo
        ' The scheduler receives the page count of each document in global order, for example [3,
        ' 1, 2] for three documents.
        oSchedulerBatchStructureInfo.ListOfPageCountForEachDocument = GetBatchStructure(m_oBatch.XRootFolder)
        m_SchedulerService.SetBatchInfo(oSchedulerBatchStructureInfo)

        ' The dictionary auto-update task runs and is waited for before the batch-open task is
        ' sent; its result is not examined.
        ExecuteAutoUpdateDictionaries()
        Dim oModifiedInfo As ModifiedInfo = Nothing
        ' The batch-open task reports errors and which parts of the batch it changed.
        ' oModifiedInfo is assigned by it on every return.
        Dim bHasBatchError As Boolean = RaiseEventBatchOpened(oModifiedInfo, strRejectErrorText)

        bDocStructureModified = bDocStructureModified Or oModifiedInfo.DocumentsStructureModified Or oModifiedInfo.BatchStructureModified

        If Not bHasBatchError Then
            ' Reload root folder and take over changed batch information (Batch Properties, Indexing).
            ' do not reload what was changed in scripting - we let the server fix it up where possible.
            m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalProcessActiveBatch", "Reload root folder from batch", MethodStartEnd.None, False)
            ' ReloadRootFolder returns True when it reloaded the root folder. Only then is the
            ' batch refreshed and its root folder initialized again, and a failed initialization
            ' rejects the batch.
            If m_oBatch.ReloadRootFolder(oModifiedInfo, True, False) Then
                RaiseEvent Test_AfterBatchOpen(m_oBatch)
                m_oBatch.Refresh()
                m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalProcessActiveBatch", "Initializing RootFolder", MethodStartEnd.None, False)
                bOK = m_oBatch.InitializeRootFolder(sErrorMessage)
                If Not bOK Then
                    RejectBatch(m_oActiveBatMan, Nothing, "InternalProcessActiveBatch: RaiseEventBatchOpened", sErrorMessage)
                    m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalProcessActiveBatch", "Disposing batch object", MethodStartEnd.None, False)
                    m_oBatch.Dispose()
                    m_oBatch = Nothing
                    Return False
                End If
            Else
                RaiseEvent Test_AfterBatchOpen(m_oBatch)
            End If

            RaiseEvent NumberOfDocuments(m_oBatch.TotalACDocumentCount)
        End If

        Dim bPartialBatchReleaseReject As Boolean = False
        ' Processing steps run only when the batch opened without error and the structure is
        ' marked modified. Otherwise the batch is logged as all skipped and goes straight to
        ' closing.
        If Not bHasBatchError AndAlso bDocStructureModified Then
            ' Perform the Dev Studio Server defined tasks

            If m_oBatch.CascadeProject.ActivateDocumentSeparation AndAlso m_oBatch.HasDocsToSeparate() Then
                ' Separation returns True when any separation task failed. That partial-release
                ' reject flag then blocks processing and foldering and forces a reject when the
                ' batch closes.
                bPartialBatchReleaseReject = InternalPerformDocumentSeparation()
                m_oBatch.Refresh()
                m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalProcessActiveBatch", "Initializing Rootfolder after Document Separation", MethodStartEnd.None, False)
                bOK = m_oBatch.InitializeRootFolder(sErrorMessage, True)
                If Not bOK Then
                    m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalProcessActiveBatch", "Rejecting the batch", MethodStartEnd.None, False)
                    RejectBatch(m_oActiveBatMan, Nothing, "InternalProcessActiveBatch: PerformDocumentSeparation", sErrorMessage)
                    m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalProcessActiveBatch", "Disposing Batch object", MethodStartEnd.None, False)
                    m_oBatch.Dispose()
                    m_oBatch = Nothing
                    Return False
                End If
                RaiseEvent NumberOfDocuments(m_oBatch.TotalACDocumentCount)
            End If

            ' Do Document Processing Per Document in Sequence

            If Not m_Terminate AndAlso Not bPartialBatchReleaseReject Then
                bPartialBatchReleaseReject = InternalPerformDocumentProcessing()
            End If

            If Not m_Terminate AndAlso Not bPartialBatchReleaseReject Then
                ' Instance 0 without first-server extraction only saves the root folder. Otherwise
                ' foldering runs with extraction for instance 0 when it extracts, and for instance
                ' 1 when instance 0 did not extract or when foldering must be repeated. For
                ' example, instance 1 with first-server extraction and no repeat folds without
                ' extraction.
                If Not m_oBatch.FirstServerDoesExtraction And ActiveServerInstance = 0 Then

                    'Committing batch root after extraction step (Server instance 1, no extraction is made)
                    m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalProcessActiveBatch", "HA SaveRootXFolder", MethodStartEnd.MethodStart, False)
                    HighAvailability.TryFileOperation(Sub() m_oBatch.XRootFolder.Save())
                    m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalProcessActiveBatch", "HA SaveRootXFolder", MethodStartEnd.MethodEnd, False)

                ElseIf m_oBatch.CascadeProject.FolderingEnabled Then
                    If ((ActiveServerInstance = 0 And m_oBatch.FirstServerDoesExtraction) Or
                       (ActiveServerInstance = 1 And
                       ((m_oBatch.FirstServerDoesExtraction And m_oBatch.RepeatAutoFolderingIn2ndServer) Or
                         Not m_oBatch.FirstServerDoesExtraction))) Then
                        bPartialBatchReleaseReject = InternalPerformFolderProcessing(True)
                    Else
                        bPartialBatchReleaseReject = InternalPerformFolderProcessing(False)
                    End If
                    ' Foldering disposes m_oBatch itself when root-folder initialization fails, so
                    ' the batch is gone and this call ends here.
                    If m_oBatch Is Nothing Then Return False
                Else
                    ' No Foldering for this project: clear the "marked for update" flags:
                    m_oBatch.CascadeProject.get_FolderByLevel(0).ValidateAll(m_oBatch.XRootFolder)
                    ' Without foldering, the top-level folder definition is validated and verified
                    ' against the root folder before the root folder is saved.
                    m_oBatch.CascadeProject.get_FolderByLevel(0).Verify(m_oBatch.XRootFolder)

                    'Committing batch root xfolder if foldering not enabled
                    m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalProcessActiveBatch", "HA SaveRootXFolder", MethodStartEnd.MethodStart, False)
                    HighAvailability.TryFileOperation(Sub() m_oBatch.XRootFolder.Save())
                    m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalProcessActiveBatch", "HA SaveRootXFolder", MethodStartEnd.MethodEnd, False)
                End If
            End If

            m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalProcessActiveBatch", "Evaluation of licenses", MethodStartEnd.None, False)
            ' Do Licensing for ANY instance
            If Not m_licenseProvider.IsEvaluationMode() AndAlso Not m_oBatch.CanApplyKtmForFormsLicense() Then
                ' Outside evaluation mode, and unless the forms license applies, each volume with
                ' a nonzero page total is charged once for the whole batch, possibly to a fallback
                ' volume.
                Dim nameSortedList As SortedList(Of Integer, String) = GetIDNameMapping()

                For Each volume In m_oBatch.KCVolumeIDs
                    Dim originatingVolume As Integer = volume
                    If m_mapTotalVolumePages.ContainsKey(volume) AndAlso m_mapTotalVolumePages(volume) <> 0 Then

                        ' When volume 525 has nothing left, its pages are charged to 202 instead.
                        If volume = 525 Then
                            If m_mapVolumeLeft(volume) <= 0 Then
                                originatingVolume = 202
                            End If
                        End If

                        'Prepare the Sort Order
                        Dim five As Integer = 209
                        Dim unlimited As Integer = 210
                        Dim basicIP As Integer = 181

                        ' Fallback order for 209 is 210 if it has pages left, then 181, and
                        ' otherwise -1, meaning no charge. For example, 209 with 0 left, 210 with
                        ' 0 and 181 with 40 charges 181. Volume 210 falls back only to 181.
                        If volume = five Then
                            originatingVolume = volume
                            If m_mapVolumeLeft(five) <= 0 Then
                                If m_mapVolumeLeft.ContainsKey(unlimited) AndAlso m_mapVolumeLeft(unlimited) > 0 Then
                                    originatingVolume = unlimited
                                ElseIf m_mapVolumeLeft.ContainsKey(basicIP) AndAlso m_mapVolumeLeft(basicIP) > 0 Then
                                    originatingVolume = basicIP
                                Else
                                    originatingVolume = -1
                                End If
                            End If
                        End If

                        ' Unlimited fields
                        If volume = unlimited Then
                            originatingVolume = volume
                            If m_mapVolumeLeft(unlimited) <= 0 Then
                                If m_mapVolumeLeft.ContainsKey(basicIP) AndAlso m_mapVolumeLeft(basicIP) > 0 Then
                                    originatingVolume = basicIP
                                Else
                                    originatingVolume = -1
                                End If
                            End If
                        End If


                        ' -1 means no volume can take the pages, so nothing is charged, logged or
                        ' counted.
                        If originatingVolume > -1 Then

                            ' Record the current license volume count
                            ' Check if it is higher than the registered value
                            Dim left = m_mapVolumeLeft(originatingVolume)
                            ' The remaining count is compared with the largest count read from the
                            ' registry and passed to SetMaxVolumeInRegistry when it is higher. The
                            ' registry value read here is the baseline for the low-volume warning.
                            Dim maxVolumeLicense = GetMaxVolumeFromRegistry(originatingVolume)

                            If left > maxVolumeLicense Then
                                SetMaxVolumeInRegistry(originatingVolume, left)
                            End If

                            ' UseVolumeLicense deducts the batch's pages and returns what remains.
                            ' The pages charged are those counted for the original volume, even
                            ' when a fallback volume is the one charged.
                            m_mapVolumeLeft(originatingVolume) = m_licenseProvider.UseVolumeLicense(originatingVolume, m_mapTotalVolumePages(volume))
                            m_ServerLogger.Log(LogLevels.Info, "clsMailroom", "InternalProcessActiveBatch", String.Format(My.Resources.clsMailroom_lng.LicenseUsed, nameSortedList(originatingVolume), originatingVolume, m_mapTotalVolumePages(volume)), MethodStartEnd.None, True)
                            UpdatePerformanceCounter(originatingVolume, m_mapVolumeLeft(originatingVolume))

                            GenerateVolumeWarnings(originatingVolume, m_mapVolumeLeft(originatingVolume), maxVolumeLicense)
                        End If
                    End If

                Next volume
            End If

        Else
            m_ServerLogger.Log(LogLevels.Info, "clsMailroom", "InternalProcessActiveBatch", My.Resources.clsMailroom_lng.AllDocumentSkipped, MethodStartEnd.None, True)
        End If

        ' Close the Batch (Reporting, License etc. meanwhile in Batch Manager

        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalProcessActiveBatch", "Close batch", MethodStartEnd.None, False)
        Dim bHasCloseErrors As Boolean = False
        If Not bHasBatchError Then

            ' The close mode keeps the enum's zero value unless separation or processing failed,
            ' which gives error, or a stop was requested, which gives suspend.
            Dim closeMode As CscBatchCloseMode = Nothing
            Dim closeModifiedInfo As ModifiedInfo = Nothing
            If bPartialBatchReleaseReject Then
                closeMode = CscBatchCloseMode.eBatchCloseError
            ElseIf m_Terminate Then
                closeMode = CscBatchCloseMode.eBatchCloseSuspended
            End If

            ' The close task receives the root folder file name recorded before processing began.
            bHasCloseErrors = RaiseEventBatchClosed(closeMode, m_CurrentFolderFilename, closeModifiedInfo, strRejectErrorText)

            If Not bHasCloseErrors Then
                ' A reload after the close refreshes and re-initializes the root folder; a failure
                ' rejects the batch and returns False.
                If m_oBatch.ReloadRootFolder(closeModifiedInfo, False, False) Then
                    RaiseEvent Test_AfterBatchClose(m_oBatch, closeMode)
                    m_oBatch.Refresh()
                    m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalProcessActiveBatch", "Initializing Rootfolder", MethodStartEnd.None, False)
                    bOK = m_oBatch.InitializeRootFolder(sErrorMessage)
                    If Not bOK Then
                        RejectBatch(m_oActiveBatMan, Nothing, "InternalProcessActiveBatch: RaiseEventBatchClosed", sErrorMessage)
                        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalProcessActiveBatch", "Disposing batch object", MethodStartEnd.None, False)
                        m_oBatch.Dispose()
                        m_oBatch = Nothing
                        Return False
                    End If
                Else
                    RaiseEvent Test_AfterBatchClose(m_oBatch, closeMode)
                End If
            End If
        End If

        ' Error in some of the events above: Reject batch
        If bHasBatchError OrElse bPartialBatchReleaseReject OrElse bHasCloseErrors Then
            ' If a batch has already been rejected for some reason there is nothing more to do:
            ' Do not perform CloseBatch() and do not change or overwrite the error.
            If bPartialBatchReleaseReject Then strRejectErrorText = My.Resources.clsMailroom_lng.BatchErrorMsg
            ' Final decision: any error rejects, a stop suspends, and otherwise the batch closes
            ' when partial release is resolved or nothing was rejected, else it is rejected. For
            ' example, 1 rejected page with partial release unresolved rejects the whole batch.
            RejectBatch(m_oActiveBatMan, Nothing, "", strRejectErrorText)
        ElseIf m_Terminate Then
            SuspendBatch(Nothing)
        Else
            If m_oBatch.PartialBatchReleaseResolved Or (m_oBatch.RejectedDocumentCount = 0 And m_oBatch.RejectedPageCount = 0) Then
                CloseBatch(Nothing)
            Else
                RejectBatch(m_oActiveBatMan, Nothing, "", My.Resources.clsMailroom_lng.BatchRejectMsg)
            End If
        End If
        ' The scheduler session is closed after every batch that reaches this point, while the
        ' client itself stays for the next batch.
        m_SchedulerService.CloseSession()
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalProcessActiveBatch", "Disposing batch object", MethodStartEnd.None, False)
        m_oBatch.Dispose()
        m_oBatch = Nothing
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalProcessActiveBatch", "Internal process active batch", MethodStartEnd.MethodEnd, False)

        Return True
    End Function

    ''' <summary>
    ''' Enables reporting for the batch unless the batch mapping suppresses it or the batch does not
    ''' use reporting, then opens the batch in the active session. Only instance 0 registers every
    ''' document and finalizes batch creation.
    ''' </summary>
    Private Sub OpenBatchInReporting()
        Dim batchInfo As IBatchInfo = m_oBatch.CreateBatchInfo()
        If Not m_oBatch.BatchMapping.CSS_SuppressReporting AndAlso
           m_oBatch.UseReportingForBatch Then
            m_oActiveReportingSession.Enable()
        Else

            m_oActiveReportingSession.Disable()
        End If
        m_ServerLogger.Log(LogLevels.Debug, "InternalProcessActiveBatch", "OpenBatchInReporting", "CSS_SuppressReporting = " & m_oBatch.BatchMapping.CSS_SuppressReporting.ToString,
                  MethodStartEnd.None, False)
        m_ServerLogger.Log(LogLevels.Debug, "InternalProcessActiveBatch", "OpenBatchInReporting", "UseReportingForBatch = " & m_oBatch.UseReportingForBatch.ToString, MethodStartEnd.None, False)

        ' Needs the current project and the saved root folder, so it runs after
        ' InternalLoadProject and after the save.
        m_oActiveReportingSession.OpenBatch(m_oProject, m_oBatch.XRootFolder, batchInfo)
        If ActiveServerInstance = 0 Then
            'Set counter for docfix
            For iCount As Integer = 1 To m_oBatch.TotalACDocumentCount
                Dim oMailDoc As MailroomDocument = m_oBatch.GetIndexedACDocument(iCount)
                ' The document's TM.DocForLoosePages value is read for this report and then reset
                ' to 0 on the document.
                Dim bForLoosePg = BoolConverter.Convert(oMailDoc.GetCssValue("TM.DocForLoosePages", modXML.GetUseUTF7Encoding()))
                oMailDoc.SetCssValue("TM.DocForLoosePages", "0", modXML.GetUseUTF7Encoding())
                m_oActiveReportingSession.CreateDocument(oMailDoc.XDocInfo, bForLoosePg)
            Next iCount
            m_oActiveReportingSession.FinalizeCreateBatch()
        End If

    End Sub

    ''' <summary>
    ''' Creates the ID-Name mapping.
    ''' This mapping is necessary because the ID will not appear in the license file as a readable form (string)
    ''' </summary>
    ''' <returns>Sorted list with ID-Name pairs</returns>
    Private Function GetIDNameMapping() As SortedList(Of Integer, String)
        ' Builds the ID-to-name lookup used in the license-used log line. Names are fetched from
        ' the OEM object each time the lookup is built, once per charging pass.
        Return New SortedList(Of Integer, String) _
                    From {
                            {181, m_IOEM.GetLicenseName(181)},
                            {209, m_IOEM.GetLicenseName(209)},
                            {210, m_IOEM.GetLicenseName(210)},
                            {185, m_IOEM.GetLicenseName(185)},
                            {186, m_IOEM.GetLicenseName(186)},
                            {197, m_IOEM.GetLicenseName(197)},
                            {199, m_IOEM.GetLicenseName(199)},
                            {200, m_IOEM.GetLicenseName(200)},
                            {201, m_IOEM.GetLicenseName(201)},
                            {202, m_IOEM.GetLicenseName(202)},
                            {203, m_IOEM.GetLicenseName(203)},
                            {204, m_IOEM.GetLicenseName(204)},
                            {215, m_IOEM.GetLicenseName(215)},
                            {520, m_IOEM.GetLicenseName(520)},
                            {521, m_IOEM.GetLicenseName(521)},
                            {522, m_IOEM.GetLicenseName(522)},
                            {523, m_IOEM.GetLicenseName(523)},
                            {524, m_IOEM.GetLicenseName(524)},
                            {525, m_IOEM.GetLicenseName(525)},
                            {526, m_IOEM.GetLicenseName(526)},
                            {527, m_IOEM.GetLicenseName(527)},
                            {528, m_IOEM.GetLicenseName(528)},
                            {532, m_IOEM.GetLicenseName(532)},
                            {535, m_IOEM.GetLicenseName(535)},
                            {537, m_IOEM.GetLicenseName(537)},
                            {207, m_IOEM.GetLicenseName(207)}
                      }

    End Function

#Region "Monitoring performance counters"

    ''' <summary>
    ''' Registers the category with all counters only if it does not exist yet, then opens writable
    ''' handles to each counter. Any failure, such as missing rights to create categories or a
    ''' missing OEM object, is swallowed and leaves the later counters Nothing.
    ''' </summary>
    Private Sub CreatePerformanceCounters()

        Try
            Dim counterCategoryName As String = Me.OEM.ProductName & " Volume Licenses"
            Dim counterFieldRecognition As String = "5-Fields Extraction"
            Dim counterFieldRecognitionDesc As String =
                    "Allows to extract up to five fields with the standard locators, classifiers and OCR."
            Dim counterFieldEmulation As String = "Unlimited Fields Extraction"
            Dim counterFieldEmulationDesc As String =
                    "Allows to extract unlimited fields with the standard locators, classifiers and OCR."
            Dim counterTableExtraction As String = "Table Extraction"
            Dim counterTableExtractionDesc As String = "Allows to extract with the Table Locator."
            Dim counterProfessional As String = "Professional"
            Dim counterProfessionalDesc As String = "Allows to use the Trainable Document Separation feature."
            Dim counterOCREngines As String = "Additional OCR Engines"
            Dim counterOCREnginesDesc As String = "Allows to use Kadmos as OCR Engine."
            Dim checkRecognition As String = "Check Recognition"
            Dim checkRecognitionDesc As String = "Allows to use A2IA Check Reader."
            Dim cursiveFieldRecognition As String = "Cursive Field Recognition"
            Dim cursiveFieldRecognitionDesc As String = "Allows to use A2IA Field Reader."
            Dim cursivePageRecognition As String = "Cursive Page Recognition"
            Dim cursivePageRecognitionDesc As String = "Allows to use A2IA Document Reader as OCR Engine."
            Dim arabicOCR As String = "Arabic OCR"
            Dim arabicOCRDesc As String = "Allows to use the Arabic OCR Engine."
            Dim invoiceAddonPack As String = "Invoice Add-on Pack"
            Dim invoiceAddonPackDesc As String = "Allows to extract with the Vendor Locator and Table Locator."
            Dim invoiceLineItemMatching As String = "Invoice Line Item Matching"
            Dim invoiceLineItemMatchingDesc As String = "Allows to extract with the Line Item Matching Locator."

            ' Counter definitions must be in the shared collection before the category is created.
            ' An existing category is used as it is, so its counter set is not changed here.
            If Not PerformanceCounterCategory.Exists(counterCategoryName) Then
                AddPerformanceCounter(counterFieldRecognition, counterFieldRecognitionDesc,
                                      PerformanceCounterType.NumberOfItems32)
                AddPerformanceCounter(counterFieldEmulation, counterFieldEmulationDesc,
                                      PerformanceCounterType.NumberOfItems32)
                AddPerformanceCounter(counterTableExtraction, counterTableExtractionDesc,
                                      PerformanceCounterType.NumberOfItems32)
                AddPerformanceCounter(counterProfessional, counterProfessionalDesc, PerformanceCounterType.NumberOfItems32)
                AddPerformanceCounter(counterOCREngines, counterOCREnginesDesc, PerformanceCounterType.NumberOfItems32)
                AddPerformanceCounter(checkRecognition, checkRecognitionDesc, PerformanceCounterType.NumberOfItems32)
                AddPerformanceCounter(cursiveFieldRecognition, cursiveFieldRecognitionDesc,
                                      PerformanceCounterType.NumberOfItems32)
                AddPerformanceCounter(cursivePageRecognition, cursivePageRecognitionDesc,
                                      PerformanceCounterType.NumberOfItems32)
                AddPerformanceCounter(arabicOCR, arabicOCRDesc, PerformanceCounterType.NumberOfItems32)
                AddPerformanceCounter(invoiceAddonPack, invoiceAddonPackDesc, PerformanceCounterType.NumberOfItems32)
                AddPerformanceCounter(invoiceLineItemMatching, invoiceLineItemMatchingDesc,
                                      PerformanceCounterType.NumberOfItems32)

                PerformanceCounterCategory.Create(counterCategoryName,
                                                  "Licencing for " & Me.OEM.ProductName,
                                                  PerformanceCounterCategoryType.SingleInstance,
                                                  m_vCounterCreationDataCollection)
            End If

            ' Each handle is opened with readOnly set to False so that RawValue can be written
            ' later.
            m_FiveFieldsExtraction = CreatePerformanceCounter(counterFieldRecognition, counterFieldRecognitionDesc,
                                                              PerformanceCounterType.NumberOfItems32,
                                                              counterCategoryName)
            m_UnlimitedFieldsExtraction = CreatePerformanceCounter(counterFieldEmulation, counterFieldEmulationDesc,
                                                                   PerformanceCounterType.NumberOfItems32,
                                                                   counterCategoryName)
            m_TableExtraction = CreatePerformanceCounter(counterTableExtraction, counterTableExtractionDesc,
                                                         PerformanceCounterType.NumberOfItems32,
                                                         counterCategoryName)
            m_Professional = CreatePerformanceCounter(counterProfessional, counterProfessionalDesc,
                                                      PerformanceCounterType.NumberOfItems32,
                                                      counterCategoryName)
            m_AdditionalOCREngines = CreatePerformanceCounter(counterOCREngines, counterOCREnginesDesc,
                                                              PerformanceCounterType.NumberOfItems32,
                                                              counterCategoryName)
            m_CheckRecognition = CreatePerformanceCounter(checkRecognition, checkRecognitionDesc,
                                                          PerformanceCounterType.NumberOfItems32,
                                                          counterCategoryName)
            m_CursiveFieldRecognition = CreatePerformanceCounter(cursiveFieldRecognition, cursiveFieldRecognitionDesc,
                                                                 PerformanceCounterType.NumberOfItems32,
                                                                 counterCategoryName)
            m_CursivePageRecognition = CreatePerformanceCounter(cursivePageRecognition, cursivePageRecognitionDesc,
                                                                PerformanceCounterType.NumberOfItems32,
                                                                counterCategoryName)
            m_ArabicOCR = CreatePerformanceCounter(arabicOCR, arabicOCRDesc,
                                                   PerformanceCounterType.NumberOfItems32,
                                                   counterCategoryName)
            m_InvoiceAddonPack = CreatePerformanceCounter(invoiceAddonPack, invoiceAddonPackDesc,
                                                          PerformanceCounterType.NumberOfItems32,
                                                          counterCategoryName)
            m_InvoiceLineItemMatching = CreatePerformanceCounter(invoiceLineItemMatching, invoiceLineItemMatchingDesc,
                                                                 PerformanceCounterType.NumberOfItems32,
                                                                 counterCategoryName)
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Appends one counter definition to the shared creation collection.
    ''' </summary>
    Private Sub AddPerformanceCounter(ByRef counterName As String, ByRef counterDescription As String,
                                      ByRef counterType As PerformanceCounterType)
        Dim newCounterData As New CounterCreationData(counterName, counterDescription, counterType)
        m_vCounterCreationDataCollection.Add(newCounterData)
    End Sub

    ''' <summary>
    ''' Returns a writable handle to an existing counter in the category.
    ''' </summary>
    Private Function CreatePerformanceCounter(ByRef PerCouterName As String, ByRef counterDescription As String,
                                              ByRef counterType As PerformanceCounterType,
                                              ByRef categoryName As String) As PerformanceCounter
        Return New PerformanceCounter(categoryName, PerCouterName, False)
    End Function


    ''' <summary>
    ''' Publishes the remaining count for volumes that have a counter. Other IDs fall through
    ''' without effect, and any exception, including from a counter that was never created, is
    ''' swallowed.
    ''' </summary>
    Private Sub UpdatePerformanceCounter(ByVal VolumeID As Integer, ByVal LicenceValue As Long)
        Try
            Select Case VolumeID
                Case 209
                    m_FiveFieldsExtraction.RawValue = LicenceValue

                Case 210
                    m_UnlimitedFieldsExtraction.RawValue = LicenceValue

                Case 525
                    m_TableExtraction.RawValue = LicenceValue

                Case 186
                    m_Professional.RawValue = LicenceValue

                Case 199
                    m_CheckRecognition.RawValue = LicenceValue

                Case 197
                    m_CursiveFieldRecognition.RawValue = LicenceValue

                Case 200
                    m_CursivePageRecognition.RawValue = LicenceValue

                Case 201
                    m_ArabicOCR.RawValue = LicenceValue

                Case 202
                    m_InvoiceAddonPack.RawValue = LicenceValue

                Case 203
                    m_InvoiceLineItemMatching.RawValue = LicenceValue

                Case 198
                Case 204
                Case 205
                Case 206
                Case 207
                Case 208
            End Select
        Catch

        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Walks the documents by global index from 0 to count-1; an empty folder gives an empty list.
    ''' </summary>
    Private Function GetBatchStructure(ByVal oRootFolder As Galtarix.Cascade.XDoc.CscXFolder) As List(Of Integer)
        Dim oListOfPageCountForEachDocument As New List(Of Integer)
        Dim iPageCount As Integer
        For iDoc As Integer = 0 To oRootFolder.GetTotalDocumentCount - 1
            iPageCount = oRootFolder.GetDocInfoByGlobalIndex(iDoc).PageCount
            oListOfPageCountForEachDocument.Add(iPageCount)
        Next

        Return oListOfPageCountForEachDocument
    End Function

    ''' <summary>
    ''' Connects to the started scheduler
    ''' </summary>
    Private Sub InternalInitializeServices()
        ' Unless the NoSchedulerAutoStart environment variable has a non-empty value, the
        ' scheduler service is started first when it is stopped. The client is created and
        ' initialized once and then reused; on reuse any session still open is closed so the
        ' caller can create a new one.
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalInitializeServices", "Initializing Services", MethodStartEnd.MethodStart, False)
        ' Get a session and connect to scheduler service if not already doing so

        Dim bAutostart As Boolean = True
        If Len(System.Environment.GetEnvironmentVariable("NoSchedulerAutoStart")) > 0 Then
            bAutostart = False
        End If

        If bAutostart Then StartSchedulerServices()


        If m_SchedulerService Is Nothing Then
            m_SchedulerService = New ConsumeSchedulerService
            m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalInitializeServices", "Initializing connection to scheduler.", MethodStartEnd.None, False)
            Dim oInitSchedulerObject As New InitSchedulerObject
            ' The scheduler receives the hardware key from the OEM license and the same
            ' high-availability settings used locally.
            oInitSchedulerObject.KnowledgeBaseLicString = m_IOEM.License.HardwareKey
            Dim oConfig = CaptureBackend.Default.Configuration
            oInitSchedulerObject.SupportHighAvailability = oConfig.ReliableFileSystem
            oInitSchedulerObject.MaxRetrySeconds = oConfig.MaxRetrySeconds
            oInitSchedulerObject.MilliSecondsBetweenTries = oConfig.MillisecondsBetweenTries

            ' Note: OEM codes must be encoded here.
            Dim CodeOEM As String = "<OEM_CODE_PREFIX>"
            ' Each component code is the shared prefix joined with its own part, passed to the
            ' scheduler as it is.
            oInitSchedulerObject.ImageCode = CodeOEM & "<IMAGE_CODE>"
            oInitSchedulerObject.XDocCode = CodeOEM & "<XDOC_CODE>"
            oInitSchedulerObject.ProjectCode = CodeOEM & "<PROJECT_CODE>"
            oInitSchedulerObject.RecognizerCode = CodeOEM & "<RECOGNIZER_CODE>"
            m_SchedulerService.Initialize(oInitSchedulerObject)
            m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalInitializeServices", "Scheduler service initialized", MethodStartEnd.None, False)
            m_bServiceObjectsInitialized = True
        ElseIf m_SchedulerService.SessionID >= 0 Then
            m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalInitializeServices", "Closing scheduler session", MethodStartEnd.None, False)
            m_SchedulerService.CloseSession()
        End If

        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalInitializeServices", "Initializing Services", MethodStartEnd.MethodEnd, False)

    End Sub


    ''' <summary>
    ''' Loads the project for the supplied batch and reinitializes the server/scheduler
    ''' if the project was different from what the scheduler currently has
    ''' </summary>
    Private Function InternalLoadProject() As Boolean

        ' Resolves the project path from the batch. It reuses the loaded project when the path
        ' matches ignoring case, and otherwise clears the project and reloads it with runtime load
        ' options and the active configuration set. It then binds the project to the batch, checks
        ' license features and enables the web clients. Every failure rejects the batch itself and
        ' returns False.
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalLoadProject", "Loading project", MethodStartEnd.MethodStart, False)
        Dim sLicenseErrorMsg As String = ""
        Dim bProjectReloaded As Boolean = True
        Dim logMsg As String
        Dim bIsError As Boolean

        'Retrieving project set by Galtarix capture manager
        Dim strCustomPublishedDataFolder = m_oBatch.CustomPublishedDataFolder()
        m_ProjPath = m_oBatch.ProjectPathForServer(strCustomPublishedDataFolder)


        If m_oProject Is Nothing Then
            m_oProject = New CscProject()
        End If
        m_ServerLogger.Log(LogLevels.Info, "clsMailroom", "InternalLoadProject", My.Resources.clsMailroom_lng.LoadingProject, MethodStartEnd.None, True)
        ' The comparison ignores case, so paths differing only in letter case count as the same
        ' project and skip the reload.
        If m_ProjPath.ToLower = m_oProject.FileName.ToLower Then
            m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalLoadProject", "Project is already loaded", MethodStartEnd.None, False)
            m_oBatch.InitProject(m_oProject)

            bProjectReloaded = False
        Else
            ' Load Project
            m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalLoadProject", "Project must be loaded", MethodStartEnd.None, False)
            m_oProject.Clear()
            m_oProject.LoadOptions = CscLoadOptions.eLoadAll Or
                                     CscLoadOptions.eLoadLocatorData Or
                                     CscLoadOptions.eLoadNoSampleData Or
                                     CscLoadOptions.eLoadForRuntimeUse
            Dim configurations As String = CaptureBackend.Default.Configuration.ActiveConfigurationSet

            'Checking if the Kfm trial license has expired.
            If Not m_oBatch.CheckIfLicenseExpired(sLicenseErrorMsg) Then
                RejectBatchWithError("InternalLoadProject", My.Resources.clsMailroom_lng.Error_Loading_Project & ": " & sLicenseErrorMsg)
                Return False
            End If


            Try
                m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalLoadProject", "HA load project", MethodStartEnd.MethodStart, False)
                ' LoadConfiguration is retried by the high-availability helper. A final failure is
                ' logged with the path and rejects the batch.
                HighAvailability.TryFileOperation(Sub() m_oProject.LoadConfiguration(m_ProjPath, configurations))
                m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalLoadProject", "HA load project", MethodStartEnd.MethodEnd, False)

            Catch ex As Exception
                m_ServerLogger.Log(LogLevels.Error, "clsMailroom", "InternalLoadProject", ex.Message & " path: " & m_ProjPath, MethodStartEnd.None, True)
                RejectBatchWithError("InternalLoadProject", My.Resources.clsMailroom_lng.Error_Loading_Project & ": " & ex.Message)
                Return False
            End Try

            ' Compares the requested configuration sets with the project's active set. A message
            ' flagged as an error is logged as a warning, and any other message as info.
            logMsg = ConfigurationSetHelper.GetConfigSetLogMessage(configurations, m_oProject.ActiveConfigurationSet, bIsError)
            If logMsg IsNot Nothing Then
                m_ServerLogger.Log(CType(IIf(bIsError, LogLevels.Warning, LogLevels.Info), LogLevels), "clsMailroom", "InternalLoadProject", logMsg, MethodStartEnd.None, False)
            End If

            m_oBatch.InitProject(m_oProject)
        End If

        ' The project is told which instance runs its scripts, for freshly loaded and reused
        ' projects alike.
        m_oBatch.CascadeProject.SetScriptExecutionInstance(ActiveServerInstance)

        ' Check licensing
        m_ServerLogger.Log(LogLevels.Info, "clsMailroom", "InternalLoadProject", My.Resources.clsMailroom_lng.CheckingLicenses, MethodStartEnd.None, True)
        If Not m_oBatch.CheckLicenseFeatures(sLicenseErrorMsg) Then
            ' Reject the batch
            RejectBatchWithError("InternalLoadProject", My.Resources.clsMailroom_lng.Error_Loading_Project & ": " & sLicenseErrorMsg)
            Return False
        End If
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalLoadProject", My.Resources.clsMailroom_lng.LicensesOK, MethodStartEnd.None, False)
        m_oBatch.ActivateWebClient(MailroomBatch.WebClientType.WebDocumentReview, m_oBatch.CascadeProject.WebBasedDocumentReviewEnabled)
        m_oBatch.ActivateWebClient(MailroomBatch.WebClientType.WebCorrection, m_oBatch.CascadeProject.WebBasedCorrectionEnabled)
        m_oBatch.ActivateWebClient(MailroomBatch.WebClientType.WebValidation, m_oBatch.CascadeProject.WebBasedValidationEnabled)
        m_oBatch.ActivateWebClient(MailroomBatch.WebClientType.WebVerification, m_oBatch.CascadeProject.WebBasedVerificationEnabled)
        RaiseEvent BatchOpen(m_oBatch.Name, m_oBatch.BatchClassName, m_oBatch.CascadeProject.Description)

        m_ServerLogger.Log(LogLevels.Info, "clsMailroom", "InternalLoadProject", String.Format(My.Resources.clsMailroom_lng.Batch_Opened, m_oBatch.Name), MethodStartEnd.None, True)
        m_ServerLogger.Log(LogLevels.Info, "clsMailroom", "InternalLoadProject", String.Format(My.Resources.clsMailroom_lng.BatchClass, m_oBatch.BatchClassName), MethodStartEnd.None, True)

        ' Project warnings are logged only after a real load, with line feeds flattened to spaces.
        If bProjectReloaded Then
            ' Show warnings
            For i As Integer = 0 To m_oBatch.CascadeProject.GetWarningCount() - 1
                m_ServerLogger.Log(LogLevels.Warning, "clsMailroom", "InternalLoadProject", m_oBatch.CascadeProject.GetWarning(i).Header & ": " & Replace(m_oBatch.CascadeProject.GetWarning(i).Message, vbLf, " "), MethodStartEnd.None, True)
            Next i
        End If

        If m_oBatch.PartialBatchReleaseResolved And m_oBatch.CascadeProject.FolderingEnabled Then
            m_ServerLogger.Log(LogLevels.Warning, "clsMailroom", "InternalLoadProject", My.Resources.clsMailroom_lng.Warning_PartialBatchRelease, MethodStartEnd.None, True)
        End If

        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalLoadProject", "Loading project", MethodStartEnd.MethodEnd, False)
        Return True
    End Function
    ''' <summary>
    '''  Separates the documents that are marked to be separated
    ''' </summary>
    ''' <returns>Boolean result True for the error otherwise False</returns>
    ''' <remarks></remarks>
    Private Function InternalPerformDocumentSeparation() As Boolean
        ' Queues one separation task per document flagged ToSeparate and waits for every result
        ' while raising DoEvents. It then applies the separations to the batch and adds the pages
        ' they counted to the per-volume totals. Returns True if any separation task failed.
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalPerformDocumentSeparation", "Perform document seperation", MethodStartEnd.MethodStart, False)
        Dim iDoc As Integer
        Dim bPartialBatchRejectError As Boolean = False

        ' Do Document Separation

        If m_oBatch.HasDocsToSeparate() Then

            Dim oTask As SchedulerTask
            Dim oMailDoc As MailroomDocument
            For iDoc = 0 To m_oBatch.DocsToProcess.Count - 1
                oMailDoc = m_oBatch.DocsToProcess(iDoc)

                If oMailDoc.ToSeparate Then
                    oTask = New SchedulerTask()

                    Dim strActiveConfigurationSet As String = CaptureBackend.Default.Configuration.ActiveConfigurationSet

                    m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalPerformDocumentSeparation", "Initializing Scheduler task for Document Seperation", MethodStartEnd.None, False)
                    oTask.InitForSeparateDocument(m_CurrentFolderFilename, _
                                                  m_ProjPath, _
                                                  strActiveConfigurationSet, _
                                                  ActiveServerInstance, _
                                                  oMailDoc.XDocInfo.GlobalIndex, _
                                                  oMailDoc.XDocInfo.PageCount, _
                                                  Nothing)

                    m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalPerformDocumentSeparation", "Document Seperation - Process Task", MethodStartEnd.MethodStart, False)
                    m_SchedulerService.ProcessTask(oTask)
                    m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalPerformDocumentSeparation", "Document Seperation - Process Task", MethodStartEnd.MethodEnd, False)

                    m_ServerLogger.Log(LogLevels.Info, "clsMailroom", "InternalPerformDocumentSeparation", String.Format(My.Resources.clsMailroom_lng.StartSeparation, oMailDoc.XDocInfo.GlobalIndex + 1, oMailDoc.XDocInfo.PageCount), MethodStartEnd.None, True)
                End If
            Next iDoc

            m_SchedulerService.StartAsyncWaitThread(False)
            Dim oResultTask As SchedulerTask
            ' The outer loop drains results: the inner loop polls every 500 ms until a wait
            ' completes, and a completed wait that yields no task means all results are in.
            Do
                oResultTask = Nothing
                Do
                    RaiseEvent DoEvents()
                Loop Until m_SchedulerService.AsyncWaitForTaskCompletion(500, oResultTask)

                If Not oResultTask Is Nothing Then

                    If oResultTask.ErrorCode = eReturnCode.TaskError Or oResultTask.ErrorCode = eReturnCode.SchedulerError Then

                        m_ServerLogger.Log(LogLevels.Error, "clsMailroom", String.Format(My.Resources.clsMailroom_lng.DocSeparationError, oResultTask.GlobalDocumentID.ToString), oResultTask.ErrorMessage, MethodStartEnd.None, True)
                        bPartialBatchRejectError = True
                    Else
                        m_ServerLogger.Log(LogLevels.Info, "clsMailroom", "InternalPerformDocumentSeparation", String.Format(My.Resources.clsMailroom_lng.SeparationDone, (oResultTask.GlobalDocumentID + 1).ToString), MethodStartEnd.None, True)
                    End If
                End If

            Loop While Not oResultTask Is Nothing
            m_SchedulerService.StopAsyncWaitThread()

            m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalPerformDocumentSeparation", "Update all done separation to Ascent batch structure", MethodStartEnd.MethodStart, False)
            ' SeparateDocuments returns pages per volume for the separated documents. They are
            ' added to any total already present, so 209 at 4 plus 3 separated pages becomes 7.
            Dim mapTotalVolumePagesForSeparatedDocs As Dictionary(Of Integer, Integer) = m_oBatch.SeparateDocuments(m_oActiveReportingSession)
            m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalPerformDocumentSeparation", "Update all done separation to Ascent batch structure", MethodStartEnd.MethodEnd, False)

            For Each volume In m_oBatch.KCVolumeIDs()
                If mapTotalVolumePagesForSeparatedDocs.ContainsKey(volume) Then
                    If m_mapTotalVolumePages.ContainsKey(volume) Then
                        m_mapTotalVolumePages(volume) += mapTotalVolumePagesForSeparatedDocs(volume)
                    Else
                        m_mapTotalVolumePages(volume) = mapTotalVolumePagesForSeparatedDocs(volume)
                    End If
                End If
            Next

        End If
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalPerformDocumentSeparation", "Perform document seperation", MethodStartEnd.MethodEnd, False)
        Return bPartialBatchRejectError

    End Function

    ''' <summary>
    ''' Process the Document for Processing (assuming no Document Separation is performed or it is completed
    ''' </summary>
    ''' <remarks></remarks>
    ''' <returns>Boolean result True for the error otherwise False</returns>
    Private Function InternalPerformDocumentProcessing() As Boolean
        ' Queues one processing task per document marked to process, while the others raise
        ' DocumentSkipped with a one-based number. It then consumes results as they complete and
        ' hands each one to ProcessResults. Returns True if any task failed, which later forces a
        ' reject.
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalPerformDocumentProcessing", "Processing documents", MethodStartEnd.MethodStart, False)
        ' Do Document Processing Per Document in Sequence
        Dim iDoc As Integer
        Dim iCountStartProcessing As Integer
        Dim bPartialBatchReleaseError As Boolean = False

        If Not m_oBatch.DocsToProcess Is Nothing Then
            m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalPerformDocumentProcessing", String.Format("Number of documents being processed: {0} ", m_oBatch.DocsToProcess.Count.ToString), MethodStartEnd.None, False)
        End If

        iCountStartProcessing = 0


        Dim oMailroomDocument As MailroomDocument
        For iDoc = 0 To m_oBatch.DocsToProcess.Count - 1
            oMailroomDocument = m_oBatch.DocsToProcess.Item(iDoc)
            If oMailroomDocument.ToProcess = False Then
                m_ServerLogger.Log(LogLevels.Info, "clsMailroom", "InternalPerformDocumentProcessing", String.Format(My.Resources.clsMailroom_lng.Skipping_Document, (iDoc + 1).ToString), MethodStartEnd.None, True)
                RaiseEvent DocumentSkipped(iDoc + 1)
            Else
                ' A document whose content is loaded is unloaded before its task is queued.
                If oMailroomDocument.XDocInfo.IsDocumentLoaded Then
                    oMailroomDocument.XDocInfo.UnloadDocument()
                End If

                ' Start Processing
                Dim task As SchedulerTask = New SchedulerTask()

                Dim strActiveConfigurationSet As String = CaptureBackend.Default.Configuration.ActiveConfigurationSet

                m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalPerformDocumentProcessing", "Initializing scheduler task to process documents", MethodStartEnd.None, False)
                task.InitForProcessDocument(m_CurrentFolderFilename,
                                             m_ProjPath,
                                             strActiveConfigurationSet,
                                             ActiveServerInstance,
                                             oMailroomDocument.XDocInfo.GlobalIndex,
                                             oMailroomDocument.doClassification,
                                             oMailroomDocument.doExtraction,
                                             oMailroomDocument.doValidation,
                                             oMailroomDocument.XDocInfo.PageCount,
                                             Nothing)

                m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalPerformDocumentProcessing", "SchedulerService's Process task", MethodStartEnd.MethodStart, False)
                m_SchedulerService.ProcessTask(task)
                m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalPerformDocumentProcessing", "SchedulerService's Process task", MethodStartEnd.MethodEnd, False)

                iCountStartProcessing = iCountStartProcessing + 1

            End If
        Next
        If iCountStartProcessing > 0 Then
            m_ServerLogger.Log(LogLevels.Info, "clsMailroom", "InternalPerformDocumentProcessing", String.Format(My.Resources.clsMailroom_lng.StartProcessingDocuments, iCountStartProcessing.ToString), MethodStartEnd.None, True)
        End If

        'process the results
        Dim bTerminateRequested As Boolean = False

        m_SchedulerService.StartAsyncWaitThread(False)
        Try
            Dim oResultTask As SchedulerTask
            Dim bTaskCompleted As Boolean
            Dim oResultClass As ResultClass
            Do
                oResultTask = Nothing
                Do
                    RaiseEvent DoEvents()
                    bTaskCompleted = m_SchedulerService.AsyncWaitForTaskCompletion(500, oResultTask)

                    ' A stop request cancels the scheduler session only once. The loop keeps
                    ' waiting until the wait completes, so outstanding results are still drained.
                    If m_Terminate Then
                        If bTerminateRequested = False Then
                            m_SchedulerService.CancelSession()
                            bTerminateRequested = True
                        End If
                    End If
                Loop Until bTaskCompleted

                If Not oResultTask Is Nothing Then
                    oResultClass = New ResultClass()

                    ' Every result is tagged as an extraction-service result and carries the
                    ' document's global index.
                    oResultClass.ServiceID = eService.eSERVICE_EXTRACTION
                    oResultClass.DocumentIndex = oResultTask.GlobalDocumentID

                    If oResultTask.ErrorCode = eReturnCode.TaskError Or oResultTask.ErrorCode = eReturnCode.SchedulerError Then
                        oResultClass.ErrorMessage = oResultTask.ErrorMessage
                        oResultClass.State = ServiceState.Failure
                        If Not bPartialBatchReleaseError Then bPartialBatchReleaseError = True
                    Else
                        oResultClass.State = ServiceState.Success
                    End If
                    ProcessResults(oResultClass)
                    RaiseEvent DoEvents()
                End If
            Loop While Not oResultTask Is Nothing

        Catch ex As Exception
            m_ServerLogger.Log(LogLevels.Error, "clsMailroom", "InternalPerformDocumentProcessing", ex.Message & vbNewLine & ex.StackTrace, MethodStartEnd.None, True)
            Throw
        Finally
            ' The wait thread is stopped even when ProcessResults throws; the exception then
            ' passes on to ProcessBatch.
            m_SchedulerService.StopAsyncWaitThread()
        End Try

        ' Close XFolder
        HighAvailability.TryFileOperation(Sub() m_oBatch.XRootFolder.Save())

        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalPerformDocumentProcessing", "Processing documents", MethodStartEnd.MethodEnd, False)
        Return bPartialBatchReleaseError
    End Function

    ''' <summary>
    ''' Process the Folders
    ''' </summary>
    ''' <param name="bDoFolderExtraction">Whether pFolder should be extracted</param>
    ''' <remarks></remarks>
    ''' <returns>Boolean result True for the error otherwise False</returns>
    Private Function InternalPerformFolderProcessing(bDoFolderExtraction As Boolean) As Boolean
        ' Sends the foldering task and, when it succeeded and the root folder was reloaded,
        ' refreshes and re-initializes the batch. It returns the task's error flag. If
        ' re-initialization fails, it rejects and disposes m_oBatch and returns False, and the
        ' caller detects this because m_oBatch is Nothing.
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalPerformFolderProcessing", "Processing folders ", MethodStartEnd.MethodStart, False)
        Dim bBatchError As Boolean
        Dim oModifiedInfoInFoldering As ModifiedInfo = Nothing

        ' -----------------------------------------------------------------------------------------
        ' Sending Doc Fold Batch
        bBatchError = RaiseEventProcessFolder(oModifiedInfoInFoldering, bDoFolderExtraction)

        If Not bBatchError Then
            ' Reload root folder and take over changed batch information (Batch Properties, Indexing)
            ' do not reload what was changed in scripting - we let the server fix it up where possible.
            If m_oBatch.ReloadRootFolder(oModifiedInfoInFoldering, False, False) Then
                RaiseEvent Test_AfterDoFoldering(m_oBatch)
                m_oBatch.Refresh()
                Dim sMsg As String = String.Empty
                m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalPerformFolderProcessing", "Initializing Rootfolder", MethodStartEnd.None, False)
                If Not m_oBatch.InitializeRootFolder(sMsg) Then
                    RejectBatchWithError("InternalPerformFolderProcessing", sMsg)
                    m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalPerformFolderProcessing", "Disposing batch object", MethodStartEnd.None, False)
                    m_oBatch.Dispose()
                    m_oBatch = Nothing
                    Return False
                End If
            Else
                RaiseEvent Test_AfterDoFoldering(m_oBatch)
            End If
        End If

        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "InternalPerformFolderProcessing", "Processing folders ", MethodStartEnd.MethodEnd, False)
        Return bBatchError
    End Function
    ''' <summary>
    ''' Send a warning to the user if the volume is getting low.
    ''' </summary>
    Private Sub GenerateVolumeWarnings(ByVal VolumeID As Integer, ByVal Remaining As Long, ByVal MaxVolumeEverSeen As Long)
        ' Warns below 10 percent of the largest count seen: with a maximum of 1000, 99 left warns
        ' and 100 does not. With a maximum of 0, only a negative remaining count warns.
        If (Remaining < 0.1 * MaxVolumeEverSeen) Then ' We want to warn 
            m_ServerLogger.Log(LogLevels.Warning, "clsMailroom", "GenerateVolumeWarnings", String.Format(My.Resources.clsMailroom_lng.WarningVolumeLow, VolumeID, Remaining), MethodStartEnd.None, True)
        End If
    End Sub

    ''' <summary>
    ''' Retrieves the numeric value stored in the registry as a string for a specific volume ID
    '''  </summary>
    ''' <param name="VolumeID">Volume ID</param>
    ''' <returns>Numeric value stored in the registry as a string</returns>
    Private Function GetMaxVolumeFromRegistry(ByVal VolumeID As Integer) As Long
        ' Reads the MaxVolume value for the volume ID with a default of "0". CLng throws if the
        ' stored string is not numeric.
        Return CLng(Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue("SOFTWARE\Galtarix\Transformation\4.0\Licenses", "MaxVolume" + VolumeID.ToString(), "0"))
    End Function

    ''' <summary>
    ''' Sets the numeric value stored in the registry as a string for a specific volume ID
    ''' The value is used for warning the user if the license is running low.
    ''' </summary>
    ''' <param name="VolumeID">Volume ID</param>
    ''' <param name="Remaining">Value to store as a string</param>
    Private Sub SetMaxVolumeInRegistry(ByVal VolumeID As Integer, ByVal Remaining As Long)
        Transformation.Shared.Registry.RegistryAccessor.Instance.GetValue("SOFTWARE\Galtarix\Transformation\4.0\Licenses", "MaxVolume" + VolumeID.ToString(), Remaining.ToString())
    End Sub

#End Region

#Region "Scheduler service members"

    ''' <summary>
    ''' Sends a processfolder request to the scheduler service.
    ''' </summary>
    ''' <returns>Boolean cascading bBatchError</returns>
    Private Function RaiseEventProcessFolder(ByRef oModifiedInfoInFoldering As ModifiedInfo, bExtract As Boolean) As Boolean
        ' Sends one foldering task, with or without folder extraction, and waits for it without
        ' raising DoEvents. It turns the task's result flags into a new ModifiedInfo. When
        ' action-item tracking is on, the tracking file the task wrote beside the root folder is
        ' forwarded to reporting and then deleted.
        Dim oSchedulerService As SchedulerTask = Nothing
        Dim bBatchError As Boolean = False

        ' -----------------------------------------------------------------------------------------
        ' SEND DOCFOLD BATCH REQUEST
        Dim task As SchedulerTask = New SchedulerTask()
        Dim strActiveConfigurationSet As String = CaptureBackend.Default.Configuration.ActiveConfigurationSet

        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "RaiseEventProcessFolder", "Initializing scheduler task to process folders", MethodStartEnd.None, False)
        task.InitForDoFoldering(m_CurrentFolderFilename, _
                                m_ProjPath, _
                                strActiveConfigurationSet, _
                                ActiveServerInstance, bExtract, Nothing)

        'Reporting also disabled when suppress batch statistics export = true in batch description mapping
        task.TrackActionItems = (m_oActiveBatMan.SupportsReporting And (Not m_oBatch.SuppressReporting Or m_oBatch.UseReportingForBatch))
        ' TrackActionItems requires reporting support and, in addition, reporting that is not
        ' suppressed or is enabled for the batch.
        Dim fInfo As New IO.FileInfo(m_oBatch.XRootFolder.FileName)
        task.TrackingFilename = fInfo.DirectoryName & "\\tracking.dat"

        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "RaiseEventProcessFolder", "Processing scheduler task", MethodStartEnd.MethodStart, False)
        m_SchedulerService.ProcessTask(task)
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "RaiseEventProcessFolder", "Processing scheduler task", MethodStartEnd.MethodEnd, False)

        ' Wait for completion
        m_SchedulerService.StartAsyncWaitThread(True)
        Try
            oSchedulerService = Nothing
            While m_SchedulerService.AsyncWaitForTaskCompletion(500, oSchedulerService) = False

            End While


            ' Only TaskError and SchedulerError count as failures; every other return code is
            ' treated as success.
            If oSchedulerService.ErrorCode = eReturnCode.TaskError Or oSchedulerService.ErrorCode = eReturnCode.SchedulerError Then
                bBatchError = True
                m_ServerLogger.Log(LogLevels.Error, "clsMailroom", "RaiseEventProcessFolder", oSchedulerService.ErrorMessage, MethodStartEnd.None, True)
            End If

        Catch ex As Exception
            Throw
        Finally
            m_SchedulerService.StopAsyncWaitThread()
        End Try

        'Refreshing ModifiedInfo, ActionItems with latest info
        oModifiedInfoInFoldering = New ModifiedInfo(oSchedulerService.BatchStructureModified, _
                                                    oSchedulerService.FolderFieldsModified, _
                                                    oSchedulerService.DocumentStructureModified, _
                                                    oSchedulerService.DocumentFieldsModified, _
                                                    oSchedulerService.DocumentsClassChanged)

        If task.TrackActionItems AndAlso IO.File.Exists(task.TrackingFilename) Then
            Dim tracker As New ActionItems()

            tracker.Load(task.TrackingFilename)
            If Not tracker.List Is Nothing AndAlso tracker.List.Count > 0 Then
                m_oActiveReportingSession.ReportActionItems(tracker.List, oSchedulerService.DocumentFieldsModified, oSchedulerService.DocumentsClassChanged, Session.ItemSource.RootFolderDoFoldering, False)

            End If
            IO.File.Delete(task.TrackingFilename)
        End If

        Return bBatchError

    End Function

    ''' <summary>
    ''' Sends the executeautoupdatedictionares to the scheduler service.
    ''' </summary>
    ''' <remarks>Create the execute autoupdatedictionaries function in the server Local.cls</remarks>
    Private Sub ExecuteAutoUpdateDictionaries()
        ' Runs the dictionary auto-update task for the project and blocks, polling every 500 ms
        ' with DoEvents, until it completes. Its result is not examined.
        Dim oTask As New SchedulerTask

        Dim strActiveConfigurationSet As String = CaptureBackend.Default.Configuration.ActiveConfigurationSet
        oTask.InitForAutoUpdateDictionaries(m_ProjPath, strActiveConfigurationSet, ActiveServerInstance, Nothing)

        m_SchedulerService.ProcessTask(oTask)
        m_SchedulerService.StartAsyncWaitThread(True)

        Dim oResultTask As SchedulerTask
        Do
            oResultTask = Nothing
            RaiseEvent DoEvents()
        Loop Until m_SchedulerService.AsyncWaitForTaskCompletion(500, oResultTask)
        m_SchedulerService.StopAsyncWaitThread()
    End Sub

    ''' <summary>
    ''' Sends the opnebatch request to the scheduler service.
    ''' </summary>
    ''' <returns>Boolean cascading bBatchError, checks if there is any error</returns>
    ''' <remarks>Create the batchopened function in the server Local.cls</remarks>
    Private Function RaiseEventBatchOpened(ByRef oModifiedInfo As ModifiedInfo, ByRef sErrorMessage As String) As Boolean
        ' Create the task
        Dim task As New SchedulerTask

        ' Sends the batch-open task, waits for it, and passes any failure message back through the
        ' ByRef argument. The ModifiedInfo built from the task's flags tells the caller what
        ' changed during the task; that decides later reloads and whether processing runs.
        Dim strActiveConfigurationSet As String = CaptureBackend.Default.Configuration.ActiveConfigurationSet

        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "RaiseEventBatchOpened", "Initialize scheduler task for BatchOpen", MethodStartEnd.None, False)
        task.InitForOpenBatch(m_CurrentFolderFilename, m_ProjPath, strActiveConfigurationSet, ActiveServerInstance, Nothing)

        'Reporting also disabled when suppress batch statistics export = true in batch description mapping
        task.TrackActionItems = (m_oActiveBatMan.SupportsReporting And (Not m_oBatch.SuppressReporting Or m_oBatch.UseReportingForBatch))
        Dim fInfo As New IO.FileInfo(m_oBatch.XRootFolder.FileName)
        task.TrackingFilename = IO.Path.Combine(fInfo.DirectoryName, "tracking.dat")

        ' Process the task
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "RaiseEventBatchOpened", "Processing scheduler task for Batch Open", MethodStartEnd.MethodStart, False)
        m_SchedulerService.ProcessTask(task)
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "RaiseEventBatchOpened", "Processing scheduler task for Batch Open", MethodStartEnd.MethodEnd, False)

        ' Wait for completion
        m_SchedulerService.StartAsyncWaitThread(True)
        Dim oSchedulerService As SchedulerTask
        Do
            oSchedulerService = Nothing
            RaiseEvent DoEvents()
        Loop Until m_SchedulerService.AsyncWaitForTaskCompletion(500, oSchedulerService)
        m_SchedulerService.StopAsyncWaitThread()
        Dim bBatchError As Boolean = False
        If oSchedulerService.ErrorCode = eReturnCode.SchedulerError Or oSchedulerService.ErrorCode = eReturnCode.TaskError Then
            bBatchError = True
            sErrorMessage = oSchedulerService.ErrorMessage
            m_ServerLogger.Log(LogLevels.Error, "clsMailroom", "RaiseEventBatchOpened", oSchedulerService.ErrorMessage, MethodStartEnd.None, True)
        End If

        'Refreshing ModifiedInfo, ActionItems with latest info
        oModifiedInfo = New ModifiedInfo(oSchedulerService.BatchStructureModified, _
                                                    oSchedulerService.FolderFieldsModified, _
                                                    oSchedulerService.DocumentStructureModified, _
                                                    oSchedulerService.DocumentFieldsModified, _
                                                    oSchedulerService.DocumentsClassChanged)


        '' Report the Action Items Set before (to keep the proper sequence)
        If task.TrackActionItems AndAlso IO.File.Exists(task.TrackingFilename) Then
            Dim tracker As New ActionItems()

            tracker.Load(task.TrackingFilename)
            If Not tracker.List Is Nothing AndAlso tracker.List.Count > 0 Then
                ' Action items are reported with source BatchOpen before the tracking file is
                ' deleted, so the next task starts without a leftover file.
                m_oActiveReportingSession.ReportActionItems(tracker.List, oSchedulerService.DocumentFieldsModified, oSchedulerService.DocumentsClassChanged, Session.ItemSource.BatchOpen, False)
            End If
            IO.File.Delete(task.TrackingFilename)
        End If
        Return bBatchError
    End Function

    ''' <summary>
    ''' Sends the closebatch request to the scheduler service.
    ''' </summary>
    ''' <param name="closeMode">The batch close status</param>
    ''' <param name="sFolderFileName">The filename of rootfolder</param>
    ''' <returns>Boolean cascading bBatchError, checks if there is any error</returns>
    ''' <remarks>Create the batchclosed in the server Local.cls</remarks>
    Private Function RaiseEventBatchClosed(closeMode As CscBatchCloseMode, sFolderFileName As String, ByRef oModifiedInfo As ModifiedInfo, ByRef sErrorMessage As String) As Boolean
        ' Maps the close mode to the scheduler's enum and a label used in error logs. A mode not
        ' listed leaves eCloseMode at its default and the label empty. The rest follows
        ' RaiseEventBatchOpened: send the task, wait with DoEvents, collect errors, rebuild
        ' ModifiedInfo and forward tracked action items.
        Dim sMeth As String = String.Empty
        Dim eCloseMode As eBatchCloseMode
        Select Case closeMode
            Case CscBatchCloseMode.eBatchCloseError
                eCloseMode = eBatchCloseMode.BatchCloseError
                sMeth = "CloseModeError"

            Case CscBatchCloseMode.eBatchCloseFinal
                eCloseMode = eBatchCloseMode.BatchCloseFinal
                sMeth = "CloseModeFinal"

            Case CscBatchCloseMode.eBatchCloseSuspended
                eCloseMode = eBatchCloseMode.BatchCloseSuspend
                sMeth = "CloseModeSuspend"

            Case CscBatchCloseMode.eBatchCloseAsChild
                eCloseMode = eBatchCloseMode.BatchCloseChild
                sMeth = "CloseModeChild"

            Case CscBatchCloseMode.eBatchCloseAsParent
                eCloseMode = eBatchCloseMode.BatchCloseParent
                sMeth = "CloseModeParent"
        End Select

        Dim strActiveConfigurationSet As String = CaptureBackend.Default.Configuration.ActiveConfigurationSet
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "RaiseEventBatchClosed", "Initialize scheduler task for Batch Close", MethodStartEnd.None, False)
        Dim oTask As New SchedulerTask
        oTask.InitForCloseBatch(sFolderFileName, m_ProjPath, strActiveConfigurationSet, ActiveServerInstance, eCloseMode, Nothing)

        'Reporting also disabled when suppress batch statistics export = true in batch description mapping
        oTask.TrackActionItems = (m_oActiveBatMan.SupportsReporting And (Not m_oBatch.SuppressReporting Or m_oBatch.UseReportingForBatch))
        Dim fInfo As New IO.FileInfo(m_oBatch.XRootFolder.FileName)

        oTask.TrackingFilename = fInfo.DirectoryName & "\\tracking.dat"
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "RaiseEventBatchClosed", "Processing scheduler task for Batch Close", MethodStartEnd.MethodStart, False)
        m_SchedulerService.ProcessTask(oTask)
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "RaiseEventBatchClosed", "Processing scheduler task for Batch Close", MethodStartEnd.MethodEnd, False)
        m_SchedulerService.StartAsyncWaitThread(True)

        Dim oSchedulerService As SchedulerTask
        Do
            oSchedulerService = Nothing
            RaiseEvent DoEvents()
        Loop Until m_SchedulerService.AsyncWaitForTaskCompletion(500, oSchedulerService)

        m_SchedulerService.StopAsyncWaitThread()
        Dim bBatchError As Boolean = False
        If oSchedulerService.ErrorCode = eReturnCode.SchedulerError Or oSchedulerService.ErrorCode = eReturnCode.TaskError Then
            bBatchError = True
            sErrorMessage = oSchedulerService.ErrorMessage
            m_ServerLogger.Log(LogLevels.Error, "clsMailroom", "RaiseEventBatchClosed (" & sMeth & ")", sErrorMessage, MethodStartEnd.None, True)
        End If

        'Refreshing ModifiedInfo, ActionItems with latest info
        oModifiedInfo = New ModifiedInfo(oSchedulerService.BatchStructureModified, _
                                         oSchedulerService.FolderFieldsModified, _
                                         oSchedulerService.DocumentStructureModified, _
                                         oSchedulerService.DocumentFieldsModified, _
                                         oSchedulerService.DocumentsClassChanged)


        If oTask.TrackActionItems AndAlso IO.File.Exists(oTask.TrackingFilename) Then
            Dim tracker As New ActionItems()
            tracker.Load(oTask.TrackingFilename)
            If Not tracker.List Is Nothing AndAlso tracker.List.Count > 0 Then
                ' Items from a close-as-child are flagged to reporting through the last argument.
                m_oActiveReportingSession.ReportActionItems(tracker.List, oSchedulerService.DocumentFieldsModified, oSchedulerService.DocumentsClassChanged, Session.ItemSource.BatchClose, eCloseMode = eBatchCloseMode.BatchCloseChild)
            End If
            IO.File.Delete(oTask.TrackingFilename)
        End If
        Return bBatchError
    End Function

#End Region

#Region "Scheduler service event handler"

    ''' <summary>
    ''' Process event helper
    ''' </summary>
    ''' <param name="DocResult"></param>
    ''' <remarks></remarks>
    Friend Sub ProcessResults(ByVal DocResult As ResultClass)
        ' Handles one finished document. It finds the document by the GUID stored in the root
        ' folder's values and reloads its XDocument. On success it keeps the GUID stable and
        ' updates analytics values; on failure it rejects the document in the batch and in
        ' reporting. It then saves the document back, sets the status flags, reports it, charges
        ' licensing and raises ExtractionFinished. A failed load logs an error and returns before
        ' licensing is applied.
        Dim oMailDoc As MailroomDocument
        Dim iDocIndex As Integer
        Dim iTotalNumberOfFields As Integer
        Dim iDocPageCount As Integer
        Dim oXDoc As Galtarix.Cascade.XDoc.CscXDocument
        Dim sClass As String
        Dim iServiceID As Integer

        ' Check for result state
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "ProcessResults", "Processing Results", MethodStartEnd.MethodStart, False)
        iDocIndex = DocResult.DocumentIndex
        iServiceID = DocResult.ServiceID

        m_ServerLogger.Log(LogLevels.Info, "clsMailroom", "ProcessResults", String.Format(My.Resources.clsMailroom_lng.Processing_Results_of_Document, (iDocIndex + 1).ToString), MethodStartEnd.None, True)
        'Jira 1018 - GUID for document is kept in first page of the document

        'Change to use XValues which are saved back with the document
        'Set the DocumentClassificationModified flag now that we are updating the values

        Dim sGuidValue As String = m_oBatch.XRootFolder.GetDocInfoByGlobalIndex(iDocIndex).XValues.Item("__DOCGUID")

        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "ProcessResults", String.Format("Getting xDoc with GUID: {0} from the batch", sGuidValue), MethodStartEnd.None, False)

        ' Resolves the document through the GUID stored under __DOCGUID for this global index.
        oMailDoc = m_oBatch.GetMailroomDocByGUID(sGuidValue)
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "ProcessResults", "oMailDoc.GUID: " & sGuidValue, MethodStartEnd.None, False)

        Dim strMsg As String = ""
        ' (Re-)Load the document from the batch xml
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "ProcessResults", "Load the XDocument from the valid XDocInfo object", MethodStartEnd.MethodStart, False)
        Dim bLoaded As Boolean = oMailDoc.LoadXDocFromXDocInfo(strMsg)
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "ProcessResults", "Load the XDocument from the valid XDocInfo object", MethodStartEnd.MethodEnd, False)
        If Not bLoaded Then
            m_ServerLogger.Log(LogLevels.Error, "clsMailroom", "ProcessResults", strMsg, MethodStartEnd.None, True)

            Exit Sub
        End If

        oXDoc = oMailDoc.XDocInfo.XDocument

        Try

            If DocResult.State = ServiceState.Success Then
                'get the documentkey
                Dim sGUIDold = oMailDoc.XDocInfo.XValues.Item("__DOCGUID")

                oMailDoc.XDocInfo.ReloadValuesFromXDoc()

                Dim sGUIDnew = oMailDoc.XDocInfo.XValues.Item("__DOCGUID")

                ' If processing changed the GUID, the old value is written back so that later GUID
                ' lookups still find this document.
                If sGUIDold <> sGUIDnew Then

                    m_ServerLogger.Log(LogLevels.Warning, "clsMailroom", "ProcessResults", String.Format(My.Resources.clsMailroom_lng.Log_GuidChanged, sGUIDold, sGUIDnew), MethodStartEnd.None, True)
                    ' this should not happen, Try to recover by saving back old GUID.
                    oMailDoc.XDocInfo.XValues.Set("__DOCGUID", sGUIDold)
                End If


                'JIRA 348. [Review][Analytics] The "Class review" values need to reflect the analytics.
                AdvancedReportsValues.UpdateClassificationValuesForAnalytics(oMailDoc.XDocInfo.XDocument, AddressOf oMailDoc.SetCssValue, AddressOf GetProjectClassById, modXML.GetUseUTF7Encoding())
            Else
                ' A failed task rejects the document in the batch and in reporting; the rest of
                ' the method still runs, so the document is saved, reported and licensed.
                oMailDoc.Reject(DocResult.ErrorMessage)
                m_oActiveReportingSession.RejectDocument(oMailDoc.XDocInfo.GUID, DocResult.ErrorMessage, False)
                m_ServerLogger.Log(LogLevels.Error, "clsMailroom", "ProcessResults", String.Format(My.Resources.clsMailroom_lng.DocProcessingError, iDocIndex + 1) & DocResult.ErrorMessage, MethodStartEnd.None, True)

            End If
            'T_P1-1640 MAS: saving CSS_KTMPOSTPROCESS_EMULATION_FIELD_COUNT when FE is enabled, MT enabled will be validated in VSP
            oMailDoc.SaveXDocToCapture(False)

            ' aGAIN .... this is an attribute of the Classification object; if the document is marked valid, so should be the classification object.
            If oMailDoc.doClassification Then
                oMailDoc.IsClassified = True
            End If

            If oMailDoc.doExtraction Then
                oMailDoc.IsExtracted = True
            End If

            ' IsValid mirrors the XDocument's Valid flag after both success and failure.
            oMailDoc.IsValid = oXDoc.Valid

            m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "ProcessResults", "m_oActiveReportingSession.Process", MethodStartEnd.None, False)
            m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "ProcessResults", "Process document for reporting", MethodStartEnd.MethodStart, False)
            m_oActiveReportingSession.Process(oXDoc, oMailDoc.doClassification, oMailDoc.doExtraction, oMailDoc.FormTypeName, oMailDoc.DocumentClassName)
            m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "ProcessResults", "Process document for reporting", MethodStartEnd.MethodEnd, False)

        Catch ex As Exception
            m_ServerLogger.Log(LogLevels.Error, "clsMailroom", "ProcessResults", ex.Message, MethodStartEnd.None, True)

        End Try

        ' The document used for licensing and the event is taken by index from DocsToProcess, not
        ' the one resolved by GUID.
        oMailDoc = m_oBatch.DocsToProcess(iDocIndex)

        'Applying license count for mailroom according to per document/page
        ApplyLicensing(oMailDoc, oXDoc)

        ' The count printed in the extraction log line is NumberOfValidFields.
        iDocPageCount = oMailDoc.NumberOfValidFields

        Dim bDocumentValid = True

        ' Field count, validity and class come from the XDocument only while it is loaded;
        ' otherwise the class shows as not classified and the field count stays 0.
        If oMailDoc.XDocInfo.IsDocumentLoaded Then
            iTotalNumberOfFields = oXDoc.Fields.Count
            bDocumentValid = oXDoc.Valid
            sClass = oXDoc.ExtractionClass
        Else
            sClass = My.Resources.clsMailroom_lng.NotClassified
        End If
        'JIRA-5164
        oMailDoc.XDocInfo.UnloadDocument()


        If oMailDoc.IsClassified Then
            m_ServerLogger.Log(LogLevels.Info, "clsMailroom", "ProcessResults", String.Format(My.Resources.clsMailroom_lng.Form_type_associated_with_class, oMailDoc.FormTypeName, sClass), MethodStartEnd.None, True)
            m_ServerLogger.Log(LogLevels.Info, "clsMailroom", "ProcessResults", String.Format(My.Resources.clsMailroom_lng.Document_classified_as, sClass), MethodStartEnd.None, True)

        End If

        ' Extraction reporting is skipped only in Server1 mode when the first server does not
        ' extract.
        If Not (m_eBatchMode = eBatchMode.Server1 And m_oBatch.FirstServerDoesExtraction = False) Then
            If oMailDoc.IsExtracted Then
                m_ServerLogger.Log(LogLevels.Info, "clsMailroom", "ProcessResults", String.Format(My.Resources.clsMailroom_lng.Document_extracted_successfully, iDocPageCount.ToString), MethodStartEnd.None, True)
            End If


            RaiseEvent ExtractionFinished(iDocIndex + 1, iServiceID, oMailDoc.Filename, sClass, oMailDoc.PageCount, iTotalNumberOfFields, oMailDoc.NumberOfValidFields, bDocumentValid)
        End If

        oXDoc = Nothing

        ' A full collection, waiting for finalizers, runs after every document result.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        m_ServerLogger.Log(LogLevels.Debug, "clsMailroom", "ProcessResults", "Processing Results", MethodStartEnd.MethodEnd, False)
    End Sub
    ''' <summary>
    ''' Adds a document's newly paid pages to the per-batch volume totals: each volume gets the
    ''' XDocument's paid count minus what the document already had counted. When the batch uses 209,
    ''' volumes 209 and 210 are handled together, using 208 as a baseline.
    ''' </summary>
    Private Sub ApplyLicensing(ByVal oMailDoc As MailroomDocument, ByVal oXDoc As Galtarix.Cascade.XDoc.CscXDocument)

        'JIRA035 [Invoice Addon Pack] Updating license volume to KCS23016VolumePoints for mailroom

        'Applying licenses for Inovice addon pack Table locator
        If (m_oBatch.KCVolumeIDs.Contains(209)) Then
            ' Example: 208 counted 2 and paid 5 gives totalLicense 3; 209 paid 4 with 1 counted
            ' gives 4 - max(1, 2) = 2; 210 paid 2 with 0 counted gives 2 - 2 = 0. If both results
            ' were 0 or less, 209 would take totalLicense instead, and negatives are then clamped
            ' to 0.
            Dim oldLicense As Integer = oMailDoc.GetLicenseCounted(208)
            Dim totalLicense As Integer = oXDoc.GetLicensePayedCount(208) - oldLicense

            Dim newLicense_5Fields As Integer = oMailDoc.GetLicenseCounted(209)
            Dim pagecount_5Fields As Integer = oXDoc.GetLicensePayedCount(209) - System.Math.Max(newLicense_5Fields, oldLicense)

            Dim newLicense_UnlimitedFields As Integer = oMailDoc.GetLicenseCounted(210)
            Dim pagecount_UnlimitedFields As Integer = oXDoc.GetLicensePayedCount(210) - System.Math.Max(newLicense_UnlimitedFields, oldLicense)

            If (pagecount_5Fields <= 0 And pagecount_UnlimitedFields <= 0) Then
                pagecount_5Fields = totalLicense
            End If
            pagecount_5Fields = System.Math.Max(0, pagecount_5Fields)
            pagecount_UnlimitedFields = System.Math.Max(0, pagecount_UnlimitedFields)

            If m_mapTotalVolumePages.ContainsKey(209) Then
                m_mapTotalVolumePages(209) += pagecount_5Fields
            Else
                m_mapTotalVolumePages(209) = pagecount_5Fields
            End If

            If m_mapTotalVolumePages.ContainsKey(210) Then
                m_mapTotalVolumePages(210) += pagecount_UnlimitedFields
            Else
                m_mapTotalVolumePages(210) = pagecount_UnlimitedFields
            End If

        End If

        ' Applying licenses for other plugins
        For Each volumeData In m_oBatch.KCVolumeIDs()
            ' Every other volume adds paid minus counted for this document to its total.
            If Not ((volumeData = 209) Or (volumeData = 210)) Then
                Dim iPageCount As Integer = oXDoc.GetLicensePayedCount(volumeData) - oMailDoc.GetLicenseCounted(volumeData)
                If m_mapTotalVolumePages.ContainsKey(volumeData) Then
                    m_mapTotalVolumePages(volumeData) = m_mapTotalVolumePages(volumeData) + iPageCount
                Else
                    m_mapTotalVolumePages(volumeData) = iPageCount
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' 20754: Forcing to reinitialize of sequence Id due to sequence Id returning from cache has reset by previous call
    ''' </summary>
    ''' <param name="classId">Class Id for which the project class to be returned</param>
    ''' <returns>Cascade project class for passed class Id on success; nothing otherwise</returns>
    Private Function GetProjectClassById(classId As Integer) As ICscClass
        ' Looks the class up in the batch's current project on each call. It is passed as a
        ' callback to the analytics update in ProcessResults.
        Return m_oBatch.CascadeProject.get_ClassByID(classId)
    End Function

    ''' <summary>
    ''' Runs when the batch asks for a close task during its own close handling. It sends the close
    ''' task for that batch's root folder, and if the root folder was reloaded it refreshes and
    ''' re-initializes it, rejecting and disposing the batch on failure. bBatchError goes back to
    ''' the batch through ByRef.
    ''' </summary>
    Private Sub m_oBatch_DelegateRaiseEventBatchClose(ByVal oMailroomBatch As MailroomBatch, ByVal CloseMode As CscBatchCloseMode, ByRef oModifiedInfo As ModifiedInfo, ByRef bBatchError As Boolean, ByRef sErrorMessage As String) Handles m_oBatch.DelegateRaiseEventBatchClose
        bBatchError = RaiseEventBatchClosed(CloseMode, oMailroomBatch.XRootFolder.FileName, oModifiedInfo, sErrorMessage)
        If Not bBatchError Then
            If oMailroomBatch.ReloadRootFolder(oModifiedInfo, False, CloseMode = CscBatchCloseMode.eBatchCloseAsChild) Then
                RaiseEvent Test_AfterBatchClose(oMailroomBatch, CloseMode)
                oMailroomBatch.Refresh()
                Dim sMsg As String = String.Empty
                If Not oMailroomBatch.InitializeRootFolder(sMsg) Then
                    RejectBatch(oMailroomBatch, m_oActiveBatMan, Nothing, "InternalProcessActiveBatch: RaiseEventBatchClosed", sMsg)
                    oMailroomBatch.Dispose()
                    oMailroomBatch = Nothing
                    Exit Sub
                End If
            Else
                RaiseEvent Test_AfterBatchClose(oMailroomBatch, CloseMode)
            End If
        End If
    End Sub

    ' Scheduler Service Event handler as such.
    Private Sub m_oBatMan1_BatchAvailable() Handles m_oBatMan1.BatchAvailable
        ' Both instances forward BatchAvailable, whichever one is active.
        RaiseEvent BatchAvailable()
    End Sub

    ''' <summary>
    ''' Before either batch manager closes a batch, the current batch's statistics are saved with
    ''' the new state; with no current batch nothing is saved.
    ''' </summary>
    Private Sub m_oBatMan1_BeforeBatchClose(newBatchState As DorvolinDbState) Handles m_oBatMan1.BeforeBatchClose
        If Not m_oBatch Is Nothing Then
            m_oBatch.SaveStatistics(newBatchState)
        End If
    End Sub

    Private Sub m_oBatMan2_BatchAvailable() Handles m_oBatMan2.BatchAvailable
        RaiseEvent BatchAvailable()
    End Sub

    Private Sub m_oBatMan2_BeforeBatchClose(ByVal newBatchState As DorvolinDbState) Handles m_oBatMan2.BeforeBatchClose
        If Not m_oBatch Is Nothing Then
            m_oBatch.SaveStatistics(newBatchState)
        End If
    End Sub

    'this event is raised only by m_oActiveBatMan and we set/reset the IScripting From outside.
    Private Sub m_oBatMan_Log(ByVal sMessage As String, ByVal sFunction As String, ByVal logLevel As LogLevels) Handles m_oActiveBatMan.Log
        m_ServerLogger.Log(logLevel, "clsMailroom", sFunction, sMessage, MethodStartEnd.None, False)
    End Sub
    ''' <summary>
    ''' Batch log entries are forwarded with an empty class name and the batch's own show-on-UI
    ''' flag.
    ''' </summary>
    Private Sub m_oBatch_Log(ByVal eType As LogLevels, ByVal strFunction As String, ByVal strError As String, bShowOnUI As Boolean) Handles m_oBatch.Log
        m_ServerLogger.Log(eType, String.Empty, strFunction, strError, MethodStartEnd.None, bShowOnUI)
    End Sub

    ''' <summary>
    ''' Database errors from reporting are joined into one message and logged as shown errors.
    ''' </summary>
    Private Sub m_oReportingSession1_ForwardDatabaseError(sender As Object, e As Session.Module.ForwardDatabaseErrorEventArgs) Handles m_oReportingSession1.ForwardDatabaseError
        Dim errorMessage As String = "Context: " & e.Database.Context & "; SQLStatement: " & e.Database.SqlStatement & "; ErrorText: " & _
                                e.Database.ErrorText
        m_ServerLogger.Log(LogLevels.Error, "clsMailroom", "m_oReportingSession1_ForwardDatabaseError", errorMessage, MethodStartEnd.None, True)
    End Sub

    Private Sub m_oReportingSession2_ForwardDatabaseError(sender As Object, e As Session.Module.ForwardDatabaseErrorEventArgs) Handles m_oReportingSession2.ForwardDatabaseError
        Dim errorMessage As String = "Context: " & e.Database.Context & "; SQLStatement: " & e.Database.SqlStatement & "; ErrorText: " & _
                                e.Database.ErrorText
        m_ServerLogger.Log(LogLevels.Error, "clsMailroom", "m_oReportingSession2_ForwardDatabaseError", errorMessage, MethodStartEnd.None, True)
    End Sub

    Private Sub m_ServerLogger_BatchManagerErrorLog(ByVal strFunction As String, ByVal exception As String) Handles m_ServerLogger.BatchManagerErrorLog
        ' Logger errors go to the active batch manager's error log. This needs an active batch
        ' manager, which is Nothing before Login and after Logout.
        m_oActiveBatMan.WriteErrorLog(0, 0, 0, strFunction, 0, exception, False)
    End Sub

    Private Sub m_ServerLogger_DetailedDescription(ByVal logType As LogLevels, ByVal strFunction As String, ByVal strDescription As String) Handles m_ServerLogger.DetailedDescription
        RaiseEvent DetailedDescription(logType, strFunction, strDescription)
    End Sub

#End Region


End Class
