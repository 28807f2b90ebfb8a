' Drives a server-side batch module: it logs into one or two batch manager instances, opens their
' batches in turn and runs each one through an out-of-process scheduler. It does this by
' submitting open, separation, document processing, foldering and close tasks and waiting for each
' to complete. The private steps share the current batch, the active manager, the scheduler
' connection, the project path and the root folder file name, so InternalProcessActiveBatch must
' set these up in order. Hosts call the constructor, Login, ProcessBatch as often as needed and
' Logout, and follow progress through the events. Page usage per volume license is summed per
' batch and charged at its end.
Imports System.IO
Imports System.Reflection
Imports System.Globalization
Imports System.Threading
Imports System.Resources
Imports System.ServiceProcess
Imports Galtarix.AC7.BatchData
Imports Galtarix.Mailroom.Common
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Server.Scheduler.[Interface]
Imports Galtarix.Licensing
Imports Galtarix.AC7.BatchDef
Imports Galtarix.AC7.Mailroom.BatchData
Imports Galtarix.AC7.Mailroom.Common
Imports Galtarix.[Shared]
Imports Galtarix.AC7.Server.Mailroom.modLicensing
''' <summary>
''' Holds per-host state; only the stop flag, the performance counter fields and the counter
''' creation collection are Shared, so only those are common to every instance in the process.
''' </summary>
Public Class clsMailroom

#Region "Member variables"
    ''' <summary>
    ''' Stop request shared by every instance. StopBatch sets it, and ProcessBatch checks it before
    ''' each batch. The document-processing wait cancels the scheduler session once it sees it,
    ''' later stages are then skipped, and unless a stage failed the batch is closed in suspend mode
    ''' and suspended. Its value also travels with every BatchClosed event.
    ''' </summary>
    Public Shared m_Terminate As Boolean = False

    ''' <summary>
    ''' OEM server object supplying product name, log file prefix, message box title and license
    ''' hardware key. It comes from the constructor argument or from InitOem; when InitOem returns
    ''' early it can stay Nothing, while Login, ProcessBatch and the counter setup all read from it.
    ''' </summary>
    Private m_IOEM As Galtarix.OEM.IOEM_Server

    Private m_sCaptureAppTitle As String = String.Empty
    Private m_Event As Threading.ManualResetEvent
    ''' <summary>
    ''' Licensing provider used for the evaluation-mode checks and for volume license consumption.
    ''' ProcessBatch calls Init on it every run, and Logout cleans it up and sets it to Nothing.
    ''' </summary>
    Private m_ModuleLicensing As Galtarix.Licensing.ILicenseProvider


    ''' <summary>
    ''' Alias for whichever of m_oBatMan1 or m_oBatMan2 is current, chosen by
    ''' SetActiveBatchManagerInstance. Because it is declared WithEvents, assigning it moves the Log
    ''' handler to the new manager, so only the active instance's log events are forwarded. Batch
    ''' opening, closing and rejection all go through it.
    ''' </summary>
    Private WithEvents m_oActiveBatMan As Galtarix.AC7.BatchData.ACBatchManager
    ''' <summary>
    ''' Index of the active manager, 0 or 1. It is written into log prefixes as #01 or #02, selects
    ''' the batch's module type and statistics slot, and is passed to every scheduler task and as
    ''' the project's script execution instance.
    ''' </summary>
    Private m_lActiveBatManInstance As Int32
    Private WithEvents m_oBatMan1 As Galtarix.AC7.BatchData.ACBatchManager
    Private WithEvents m_oBatMan2 As Galtarix.AC7.BatchData.ACBatchManager
    ''' <summary>
    ''' Decides which manager instances Login creates: Server1 creates only the first, Server2 only
    ''' the second, and Both creates the two, which ProcessBatch then alternates between.
    ''' </summary>
    Public Enum eBatchMode
        Both = 0
        Server1 = 1
        Server2 = 2
    End Enum
    Private m_eBatchMode As eBatchMode
    ''' <summary>
    ''' Batch currently being processed. InternalProcessActiveBatch disposes any previous one before
    ''' creating the next and sets it to Nothing on each path that drops the batch; its log and
    ''' close-delegate events are handled in this class.
    ''' </summary>
    Private WithEvents m_oBatch As Galtarix.AC7.Mailroom.BatchData.MailroomBatch
    Private m_sPrivateFolder As String
    Private m_bRemotingInitialized As Boolean = False

    ''' <summary>
    ''' Project file path resolved by InternalLoadProject for the current batch; CreateSession and
    ''' every scheduler task receive it.
    ''' </summary>
    Private m_ProjPath As String
    Private m_NumberOfServices As Int32 = 1
    ''' <summary>
    ''' Root folder file name captured once the current batch's root folder is initialized. The
    ''' separation, processing, foldering, open and final close tasks all point at this file.
    ''' </summary>
    Private m_CurrentFolderFilename As String

    Private m_SchedulerService As ConsumeSchedulerService = Nothing

    ''' <summary>
    ''' Upper bound in milliseconds for StartServiceByName, which waits in one-second steps, so a
    ''' service that never reaches Running is given up after about 60 polls.
    ''' </summary>
    Private Const SERVICE_START_TIMEOUT As Integer = 60000
    Private Const SERVICE_START_TRIES As Integer = 1000
    Private Const SERVICE_STOP_TIMEOUT As Integer = 60000
    Private Const SERVICE_STOP_TRIES As Integer = 1000

    Private m_oBinarizer As Galtarix.Cascade.ColorProc.CscColorProcessing

    Private m_ServiceMutex As New Object()

    ''' <summary>
    ''' Culture and UI culture captured by the first Log call and reapplied to the calling thread on
    ''' every later Log call.
    ''' </summary>
    Private m_culture As System.Globalization.CultureInfo
    Private m_uiculture As System.Globalization.CultureInfo

    Private m_bFirstLog As Boolean = True

    ''' <summary>
    ''' Pages used in the current batch per volume license ID, summed from separation and from each
    ''' document's results. InternalProcessActiveBatch clears it at the start of each batch and
    ''' charges it against the licensing provider near the end.
    ''' </summary>
    Private m_mapTotalVolumePages As New Dictionary(Of Int32, Int32)
    ''' <summary>
    ''' Remaining count per volume license ID as last returned by the licensing provider, or 0 where
    ''' no license exists. It is not cleared between batches, and the charging step uses it to pick
    ''' a fallback license when one is exhausted.
    ''' </summary>
    Private m_mapVolumeLeft As New Dictionary(Of Int32, Int32)
    ''' <summary>
    ''' Cleared at the start of ProcessBatch; if it is True after a batch fails to process,
    ''' ProcessBatch stops and returns False instead of trying the next batch.
    ''' </summary>
    Private m_bPageLicenseExceeded As Boolean = False

    ''' <summary>
    ''' True once InternalInitializeServices has created and initialized the scheduler connection.
    ''' UninitializeAll resets it, and ProcessBatch uses it to tear down leftovers from an earlier
    ''' run first.
    ''' </summary>
    Private m_bServiceObjectsInitialized As Boolean = False
    Private m_bInteractiveMode As Boolean = False

    ''' <summary>
    ''' Localized strings for the log and status messages, looked up by name from this assembly's
    ''' resources.
    ''' </summary>
    Private m_oResMgr As ResourceManager = New ResourceManager("Galtarix.AC7.Server.Mailroom.clsMailroom_lng", GetType(clsMailroom).Module.Assembly)
    ''' <summary>
    ''' Project cached between batches. InternalLoadProject reloads it only when a batch needs a
    ''' different project file, and UninitializeAll and Logout clear it.
    ''' </summary>
    Private m_oProject As CscProject
#End Region 'Member variables

#Region "Public Events"
    ''' <summary>
    ''' Raised by ProcessResults once per finished document, unless the mode is Server1 and the
    ''' batch's FirstServerDoesExtraction is False. The document ID is the 1-based global index and
    ''' the service ID is always 1.
    ''' </summary>
    Public Event ExtractionFinished(ByVal docID As Int32, ByVal serviceID As Int32, ByVal fileName As String, ByVal className As String, ByVal NumberOfPages As Int32, ByVal TotalNumberOfFields As Int32, ByVal NumberOfValidFields As Int32, ByVal DocumentValid As Boolean)
    Public Event ChildServices(ByVal NumberOfChildServices As Int32)
    Public Event BatchOpen(ByVal batchName As String, ByVal batchClass As String, ByVal projectDescription As String)
    Public Event NumberOfDocuments(ByVal NumberOfDocuments As Int32)
    ''' <summary>
    ''' Raised after every close, suspend or rejection with the stop flag and a localized
    ''' description; ProcessBatch also raises it with the scheduler-unavailable or error text when
    ''' an exception ends processing.
    ''' </summary>
    Public Event BatchClosed(ByVal bTerminate As Boolean, ByVal strDescription As String)
    Public Event BatchClosing()
    Public Event ServiceBusy(ByVal ServiceID As Int32)
    Public Event ServiceIdle(ByVal ServiceID As Int32)
    Public Event DocumentSkipped(ByVal DocID As Int32)
    ''' <summary>
    ''' Raised by Log for every message before it is written to the file; the text already carries
    ''' the #NN instance prefix unless bNoHash was passed.
    ''' </summary>
    Public Event DetailedDescription(ByVal errType As ErrorTypes, ByVal strFunction As String, ByVal strDescription As String)
    ''' <summary>
    ''' Raised on each round of the scheduler wait loops, except the foldering wait, and after each
    ''' processed document, so a host can keep its own message handling going while a batch runs.
    ''' </summary>
    Public Event DoEvents()
    ''' <summary>
    ''' Forwarded from both manager instances, whichever one is active.
    ''' </summary>
    Public Event BatchAvailable()

    ''' <summary>
    ''' The Test_ events after open, close and foldering fire whether or not the root folder was
    ''' reloaded; Test_ExportXMLRuntime fires before the batch object is built.
    ''' </summary>
    Public Event Test_AfterBatchOpen(ByVal oMailroomBatch As MailroomBatch)
    Public Event Test_AfterBatchClose(ByVal oMailroomBatch As MailroomBatch, ByVal CloseMode As CscBatchCloseMode)
    Public Event Test_AfterDoFoldering(ByVal oMailroomBatch As MailroomBatch)
    Public Event Test_ExportXMLRuntime(ByVal oACDBBatch As ACDB.Batch)
#End Region    'Public Events

#Region "Event Handling"
    ''' <summary>
    ''' Handles a close request raised by the batch object itself: it sends a close task for the
    ''' batch's root folder file to the scheduler and reports any failure back through bBatchError.
    ''' On success with a reload, the batch is refreshed and its root folder initialized again; if
    ''' that fails, the batch is rejected through the active manager and disposed before returning.
    ''' </summary>
    Private Sub m_oBatch_DelegateRaiseEventBatchClose(ByVal oMailroomBatch As MailroomBatch, ByVal CloseMode As CscBatchCloseMode, ByRef oModifiedInfo As ModifiedInfo, ByRef bBatchError As Boolean, ByRef sErrorMessage As String) Handles m_oBatch.DelegateRaiseEventBatchClose
        ' True here means the close task failed or was cancelled, with the scheduler's message in
        ' sErrorMessage.
        bBatchError = RaiseEventBatchClosed(CloseMode, oMailroomBatch.XRootFolder.FileName, oModifiedInfo, sErrorMessage)
        If Not bBatchError Then
            Dim bBool As Boolean
            Dim sError As String

            If oMailroomBatch.ReloadRootFolder(oModifiedInfo, False) Then
                RaiseEvent Test_AfterBatchClose(oMailroomBatch, CloseMode)
                oMailroomBatch.Refresh()
                sError = String.Empty
                bBool = oMailroomBatch.InitializeRootFolder(sError)
                If Not bBool Then
                    RejectBatch(oMailroomBatch, m_oActiveBatMan, Nothing, "InternalProcessActiveBatch: RaiseEventBatchClosed", sError)
                    oMailroomBatch.Dispose()
                    oMailroomBatch = Nothing
                    Exit Sub
                End If
            Else
                'Raising this event for well defined unit tests
                RaiseEvent Test_AfterBatchClose(oMailroomBatch, CloseMode)
            End If
        End If
    End Sub

    Private Sub m_oBatMan1_BatchAvailable() Handles m_oBatMan1.BatchAvailable
        RaiseEvent BatchAvailable()
    End Sub

    ''' <summary>
    ''' Guarded because m_oBatch is Nothing between batches; otherwise the batch statistics are
    ''' brought up to date just before the manager closes its batch.
    ''' </summary>
    Private Sub m_oBatMan1_BeforeBatchClose() Handles m_oBatMan1.BeforeBatchClose
        If Not m_oBatch Is Nothing Then
            m_oBatch.UpdateStatistics()
        End If
    End Sub

    Private Sub m_oBatMan2_BatchAvailable() Handles m_oBatMan2.BatchAvailable
        RaiseEvent BatchAvailable()
    End Sub

    Private Sub m_oBatMan2_BeforeBatchClose() Handles m_oBatMan2.BeforeBatchClose
        If Not m_oBatch Is Nothing Then
            m_oBatch.UpdateStatistics()
        End If
    End Sub


    'Logging via events of the active batch manager
    Private Sub m_oBatMan_Log(ByVal sMessage As String, ByVal sFunction As String, ByVal ErrorType As Logger.ErrorTypes) Handles m_oActiveBatMan.Log
        ' Translates the manager's own log levels into this class's ErrorTypes; any other level is
        ' dropped. Only the manager currently held in m_oActiveBatMan reaches this handler.
        Select Case ErrorType
            Case Galtarix.AC7.BatchData.Logger.ErrorTypes.Error
                Log(ErrorTypes.Error, sFunction, sMessage)
            Case Galtarix.AC7.BatchData.Logger.ErrorTypes.Info
                Log(ErrorTypes.Info, sFunction, sMessage)
            Case Galtarix.AC7.BatchData.Logger.ErrorTypes.Warning
                Log(ErrorTypes.Warning, sFunction, sMessage)
        End Select
    End Sub

    'Logging in the current, active batch manager instance
    Private Sub m_oBatch_Log(ByVal eType As ErrorTypes, ByVal strFunction As String, ByVal strError As String) Handles m_oBatch.Log
        Log(eType, strFunction, strError)
    End Sub

    'Logging debug information in the current, active batch manager instance
    Private Sub m_oBatch_LogDebug(ByVal eType As ErrorTypes, ByVal strFunction As String, ByVal strError As String) Handles m_oBatch.LogDebug
        LogDebug(eType, strFunction, strError)
    End Sub
#End Region 'Event Handling

#Region "Code for Performance Counter"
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

#Region "Constructors"
    ''' <summary>
    ''' Creates the licensing provider first, then obtains the OEM object, then the performance
    ''' counters, whose category name needs the OEM product name. BatchMode only takes effect at
    ''' Login.
    ''' </summary>
    Public Sub New(Optional ByVal BatchMode As eBatchMode = eBatchMode.Both, Optional ByVal OEM As Galtarix.OEM.IOEM_Server = Nothing, Optional ByVal OEMFolder As String = "")
        m_sCaptureAppTitle = Galtarix.AC7.BatchDef.AscentInfo.AppTitleWithoutVersion
        m_ModuleLicensing = New Galtarix.Licensing.clsKCLicenseProvider()
        ' In this single-line If, everything after Else runs only when an OEM object was passed,
        ' including InitComponentLicensing. Otherwise InitOem does the lookup and calls
        ' InitComponentLicensing itself once a license is set.
        If OEM Is Nothing Then InitOem() Else : m_IOEM = OEM : m_sPrivateFolder = OEMFolder : InitComponentLicensing()

        ' Any failure inside is swallowed, leaving the Shared counters unset.
        CreatePerformanceCounters()

        m_eBatchMode = BatchMode
    End Sub
#End Region

#Region "Public Properties and Methods"
    ''' <summary>
    ''' Replaces the licensing provider after construction. It must happen before ProcessBatch,
    ''' which calls Init on whichever provider is held.
    ''' </summary>
    Public Sub ReplaceModuleLicensing(ByVal oModuleLicensing As Galtarix.Licensing.ILicenseProvider)
        Me.m_ModuleLicensing = oModuleLicensing
    End Sub

    Public ReadOnly Property CaptureAppTitle() As String
        Get
            Return m_sCaptureAppTitle
        End Get
    End Property

    ''' <summary>
    ''' Reads from the active manager, so it needs a successful Login first; before that the alias
    ''' is Nothing.
    ''' </summary>
    Public ReadOnly Property BatchNotificationAvailable() As Boolean
        Get
            Return m_oActiveBatMan.BatchNotificationAvailable
        End Get
    End Property

    Public ReadOnly Property OEMPrivateFolder() As String
        Get
            Return (m_sPrivateFolder)
        End Get
    End Property

    Public ReadOnly Property OEM() As Galtarix.OEM.IOEM_Server
        Get
            Return m_IOEM
        End Get
    End Property

    ''' <summary>
    ''' Shared, so it stops the batch loop of every instance in the process.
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

#Region "Galtarix Module-Specific Modifications"

#Region "Private methods"
    ''' <summary>
    ''' Finds the OEM resources next to this assembly and sets the module license. The folder of the
    ''' executing assembly is combined with the private folder name from the application
    ''' configuration file. For example, an assembly in ...\Bin with private folder P uses ...\Bin\P
    ''' if that directory exists and ...\Bin otherwise.
    ''' </summary>
    Private Sub InitOem()
        Dim sDLLLocation As String = [Assembly].GetExecutingAssembly().Location
        Dim sFolder As String = (sDLLLocation.Substring(0, sDLLLocation.LastIndexOf("\"c)))
        Dim oLicDataAC As Galtarix.Mailroom.Licensing.LicenseData50
        Dim oLicProvider As clsLicenseProvider
        ' The private folder is only read when the AppDomain has a configuration file; otherwise
        ' m_sPrivateFolder keeps its current value.
        Dim configFile As String = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile
        If configFile IsNot Nothing AndAlso configFile.Length > 0 Then
            m_sPrivateFolder = FileFunctions.GetPrivateFolder(configFile)
        End If
        Dim oInfo As New Galtarix.OEM.OEMInfo()
        Dim sPrivateFolder As String
        If Directory.Exists(sFolder & "\" & Me.m_sPrivateFolder) Then
            sPrivateFolder = sFolder & "\" & Me.m_sPrivateFolder
        Else
            sPrivateFolder = sFolder
        End If
        Try
            m_IOEM = oInfo.InitServerResources(sPrivateFolder)
        Catch ex As Exception
            Exit Sub
        End Try
        If m_IOEM Is Nothing Then Exit Sub
        'Get Licensing
        oLicProvider = New clsLicenseProvider
        ' License data is looked up by the OEM message box title. Without it the OEM object gets
        ' no license and component licensing is not initialized, and the method returns silently,
        ' as it does when InitServerResources throws or returns Nothing.
        oLicDataAC = oLicProvider.GetLicDataAC(m_IOEM.MsgBoxTitle)
        If oLicDataAC Is Nothing Then Exit Sub
        m_IOEM.License.SetLicense(oLicDataAC)
        'Initialize component licensing and exit on failure
        If InitComponentLicensing() = False Then Exit Sub
    End Sub

    ''' <summary>
    ''' Starts a Windows service and waits until it reports Running. A service already Running
    ''' returns True at once without logging; a StartPending one is only waited for; any other state
    ''' triggers Start. Each poll sleeps one second and adds 1000 ms, so after
    ''' SERVICE_START_TIMEOUT, 60 polls, it logs an error and returns False. Exceptions are retried
    ''' immediately without sleeping.
    ''' </summary>
    Private Function StartServiceByName(ByVal sServiceName As String, ByRef sServiceDisplayName As String) As Boolean
        Dim bRunning As Boolean
        Dim bStartCalled As Boolean = False
        Dim iStartAttempts As Int32 = 0
        Dim iTotalWaitingTime As Int32 = 0
        Dim oSC As ServiceController = New ServiceController

        oSC.ServiceName = sServiceName
        ' Read before the loop and outside the Try, so the caller has the display name for its own
        ' messages even when starting fails.
        sServiceDisplayName = oSC.DisplayName
        Do While bRunning = False
            Try
                ' ServiceController caches Status until Refresh is called, so each pass refreshes
                ' before reading it.
                oSC.Refresh()
                If bStartCalled = False Then
                    'Try to start
                    If oSC.Status <> ServiceControllerStatus.Running And oSC.Status <> ServiceControllerStatus.StartPending Then
                        oSC.Start()
                        bStartCalled = True
                    ElseIf oSC.Status = ServiceControllerStatus.Running Then
                        Return True
                    Else
                        bStartCalled = True
                    End If
                End If
                If bStartCalled Then
                    If iTotalWaitingTime < SERVICE_START_TIMEOUT Then
                        If oSC.Status <> ServiceControllerStatus.Running Then
                            'Wait until timeout to check again if running
                            iTotalWaitingTime = iTotalWaitingTime + 1000
                            System.Threading.Thread.Sleep(1000)
                        Else
                            If oSC.Status = ServiceControllerStatus.Running Then
                                bRunning = True
                            End If
                        End If
                    Else
                        Log(ErrorTypes.Error, "StartServiceByName", String.Format(m_oResMgr.GetString("Error_StartingService"), sServiceDisplayName))
                        Return False
                    End If
                End If
            Catch ex As Exception
                ' The counter goes 1, 2, 3 over the first three exceptions; the fourth finds it
                ' above 2, logs and gives up.
                If iStartAttempts > 2 Then
                    Log(ErrorTypes.Error, String.Format("StartServiceByName {0}", sServiceDisplayName), String.Format("{0} ({1})", ex.Message, m_oResMgr.GetString("Error_StartingService_AdditionalInfo")))
                    Return False
                Else
                    iStartAttempts = iStartAttempts + 1
                End If
            End Try
        Loop
        Log(ErrorTypes.Info, "StartServiceByName", String.Format(m_oResMgr.GetString("Info_ServiceStarted"), sServiceDisplayName))
        Return True
    End Function

    ''' <summary>
    ''' Starts the service named Server Scheduler only when it exists and reports Stopped. If
    ''' reading its status throws, as ServiceController does for a service that is not installed, no
    ''' start is attempted. A failed start is thrown as an exception, which ProcessBatch's handler
    ''' logs before rejecting the open batch.
    ''' </summary>
    Private Sub StartSchedulerServices()
        Dim sSchedulerServiceName As String = ""
        Dim bIsSchedulerStopped As Boolean = False

        'Scheduler
        Const SCHEDULER_SERVICE_NAME As String = "Server Scheduler"
        Dim oSC As ServiceController = New ServiceController
        Try
            oSC.ServiceName = SCHEDULER_SERVICE_NAME
            If oSC.Status = ServiceControllerStatus.Stopped Then
                bIsSchedulerStopped = True
            End If
        Catch ex As Exception
            'Ignore?
        End Try
        oSC.Dispose()

        If bIsSchedulerStopped Then
            Log(ErrorTypes.Info, "ProcessBatch", m_oResMgr.GetString("Info_StartingServices"))
            ' Logged under ProcessBatch because this only runs inside that call.
            If Not StartServiceByName(SCHEDULER_SERVICE_NAME, sSchedulerServiceName) Then
                Throw New Exception("StartServices: " & String.Format(m_oResMgr.GetString("Error_StartingServiceFailed"), sSchedulerServiceName) & String.Format(" ({0})", m_oResMgr.GetString("Error_StartingService_AdditionalInfo")))
            End If
        End If
    End Sub
#End Region

#Region "Functions"
    ''' <summary>
    ''' Tears down the scheduler connection and the cached project. An open session (SessionID 0 or
    ''' more) is closed before Deinitialize, and clearing m_oProject makes InternalLoadProject load
    ''' the project file again for the next batch.
    ''' </summary>
    Private Sub UninitializeAll()
        If Not m_SchedulerService Is Nothing Then
            If m_SchedulerService.SessionID >= 0 Then
                m_SchedulerService.CloseSession()
            End If
            m_SchedulerService.Deinitialize()
            m_SchedulerService = Nothing
        End If

        If Not m_oProject Is Nothing Then
            m_oProject.Clear()
            m_oProject = Nothing
        End If

        m_bServiceObjectsInitialized = False
    End Sub

    ''' <summary>
    ''' Returns True only when the service exists and reports Running; any error while reading its
    ''' status yields False.
    ''' </summary>
    Private Function IsServiceRunning(ByVal sServiceName As String) As Boolean
        Dim oSC As ServiceController = New ServiceController
        Try
            oSC.ServiceName = sServiceName
            If oSC.Status = ServiceControllerStatus.Running Then
                Return True
            End If
        Catch ex As Exception
            'Ignore?
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Writes a debug line only when the DEBUGMAILROOM environment variable is present, whatever
    ''' its value. It uses the same sequence counter and line layout as Log, but raises no
    ''' DetailedDescription event and does not touch the thread culture; the number written is read
    ''' back through ErrorNumber after the increment.
    ''' </summary>
    Public Sub LogDebug(ByVal eType As ErrorTypes, ByVal strFunction As String, Optional ByVal strError As String = "", Optional ByVal lErrNumber As Integer = 0)
        Dim strLog As String, strTime As String
        Dim strType As String = ""
        If Not System.Environment.GetEnvironmentVariables.Contains("DEBUGMAILROOM") Then Exit Sub 'Debugging disabled
        IncreaseErrorNumber()
        strTime = Format(Now, "T")

        ' Format("00", "") yields "00", so instance 0 is written as #01 and instance 1 as #02.
        strError = "#" & Format(m_lActiveBatManInstance + 1, Format("00", "")) & " " & strError
        Select Case eType
            Case ErrorTypes.Error
                strType = "[Error]  "
                If Len(strError) = 0 Then
                    strError = "Error #" & Err.Number & " occurred in " & Err.Source & " in line " & Erl() & ": " & Err.Description
                Else
                    strError = m_oResMgr.GetString("Error in function") & strFunction & ": " & strError
                End If
            Case ErrorTypes.Warning
                strType = "[Warning]"
            Case ErrorTypes.Info
                strType = "[Info]   "
        End Select
        ' Line layout: process ID padded to five digits, the time in the long time pattern, a type
        ' tag padded to nine characters, the sequence number padded to eight digits, then the
        ' message. Process 312 writing entry 42 starts with 00312, then the time, [Info] and
        ' 00000042.
        strLog = System.Diagnostics.Process.GetCurrentProcess.Id.ToString("00000") & " " & strTime & " " & strType & " " & Format(ErrorNumber(), "00000000") & " " & strError
        LogToFile(strLog)
    End Sub

    ''' <summary>
    ''' Main logging entry used by every step. It takes the next sequence number, pins the thread
    ''' culture and prefixes the instance tag. It then notifies listeners through
    ''' DetailedDescription, formats the error text and hands the line to LogToFile.
    ''' </summary>
    Public Sub Log(ByVal eType As ErrorTypes, ByVal strFunction As String, Optional ByVal strError As String = "", Optional ByVal lErrNumber As Integer = 0, Optional ByVal bNoHash As Boolean = False)
        Dim strLog As String
        Dim strTime As String
        Dim strType As String = ""
        Dim lErrorNumber As Int32

        ' IncreaseErrorNumber returns the new number and is shared with LogDebug, so debug and
        ' normal lines are numbered in one sequence.
        lErrorNumber = IncreaseErrorNumber()

        'In cases where the application does some processing on a different thread, 
        'the log messages don’t use the user culture or the user interface culture in effect. 
        'Obviously, the culture of the log messages is important for international users.
        'Therefore, setting the culture and the user interface culture that were in effect when 
        'the API was called on the thread executed by the .NET Framework in the method to be invoked.
        If m_bFirstLog Then
            ' The first call, on whatever thread makes it, fixes the cultures; every later call
            ' overwrites the calling thread's cultures and leaves them set afterwards.
            m_culture = Thread.CurrentThread.CurrentCulture
            m_uiculture = Thread.CurrentThread.CurrentUICulture
            m_bFirstLog = False
        Else
            Thread.CurrentThread.CurrentCulture = m_culture
            Thread.CurrentThread.CurrentUICulture = m_uiculture
        End If

        strTime = Format(Now, "T")

        ' LoginInstance passes bNoHash in Both mode, so the version and login lines carry no #NN
        ' tag.
        If bNoHash = False Then
            strError = "#" & Format(m_lActiveBatManInstance + 1, Format("00", "")) & " " & strError
        End If

        ' Listeners receive the text before the localized Error in function prefix is added below.
        RaiseEvent DetailedDescription(eType, strFunction, strError)
        Select Case eType
            Case ErrorTypes.Error
                strType = "[Error]  "
                Try
                    ' An error with no text at all is described from the VB Err object. If reading
                    ' Err or the resource string throws, the message is replaced by a bare Error:
                    ' text instead of stopping the log.
                    If Len(strError) = 0 Then
                        strError = "Error #" & Err.Number & " occurred in " & Err.Source & " in line " & Erl() & ": " & Err.Description
                    Else
                        ' With a function name, the resource text, the name and a colon go in
                        ' front of the message; without one the message is kept as it is.
                        If Len(strFunction) > 0 Then
                            strError = m_oResMgr.GetString("Error in function") & strFunction & ": " & strError
                        End If
                    End If
                Catch ex As Exception
                    strError = "Error: "
                End Try
            Case ErrorTypes.Warning
                strType = "[Warning]"
            Case ErrorTypes.Info
                strType = "[Info]   "
        End Select
        strLog = System.Diagnostics.Process.GetCurrentProcess.Id.ToString("00000") & " " & strTime & " " & strType & " " & Format(lErrorNumber, "00000000") & " " & strError

        LogToFile(strLog)
    End Sub

    ''' <summary>
    ''' Appends one entry to the daily log file, serialized by MutexLock and MutexUnlock. Entries go
    ''' into a Static buffer kept per instance, and a successful write flushes the whole buffer in
    ''' one WriteLine and empties it. A failed write is retried up to five times, 50 ms apart; after
    ''' the fifth failure the error goes to the manager's error log and the Application event log,
    ''' and the unwritten text stays buffered for the next call.
    ''' </summary>
    Private Sub LogToFile(ByVal strLog As String)
        Static slogCount As String
        Dim swrite As StreamWriter = Nothing
        Dim i As Int32 = 0

        MutexLock()

        Static lMaxLogCount As Int32 = 5

        ' vbNullString and an empty string compare equal in VB, so an empty or Nothing buffer
        ' means nothing is pending.
        If Not slogCount = vbNullString Then
            slogCount = slogCount & vbNewLine & strLog
        Else
            slogCount = strLog
        End If

        While i < lMaxLogCount      'Retry if writing to file fails
            Try
                If IO.File.Exists(DailyLogfile()) Then
                    swrite = IO.File.AppendText(DailyLogfile())
                Else
                    swrite = IO.File.CreateText(DailyLogfile())
                End If
                swrite.WriteLine(slogCount)
                swrite.Close()
                slogCount = vbNullString
                Exit While
            Catch exc As Exception
                'Problem writing to log file. Maybe another thread is already trying to write.
                If Not swrite Is Nothing Then swrite.Close()
                i = i + 1
                System.Threading.Thread.Sleep(50)
                If i >= lMaxLogCount Then
                    'Problem was not resolved with the retries
                    Try
                        ' Any failure in this fallback, such as no active manager yet or an event
                        ' log source that cannot be written, is swallowed by the empty Catch.
                        m_oActiveBatMan.WriteErrorLog(0, 0, 0, "LogToFile", 0, exc.Message, False)
                        Dim oEventLog As New System.Diagnostics.EventLog
                        oEventLog.Log = "Application"
                        oEventLog.Source = m_IOEM.MsgBoxTitle
                        oEventLog.WriteEntry(exc.Message, EventLogEntryType.Warning)
                        oEventLog.WriteEntry(strLog, EventLogEntryType.Information)
                    Catch
                    End Try
                End If
            End Try
        End While

        MutexUnlock()
    End Sub

    ''' <summary>
    ''' Maps a volume license ID to its localized display name; an ID without a case yields an empty
    ''' string.
    ''' </summary>
    Private Function GetLicensIDText(ByVal id As Integer) As String
        Dim strText As String = ""

        Select Case id
            Case 181
                strText = m_oResMgr.GetString("Full text OCR")
            Case 197
                strText = m_oResMgr.GetString("A2iA FieldReader")
            Case 199
                strText = m_oResMgr.GetString("A2iA CheckReader")
            Case 200
                strText = m_oResMgr.GetString("A2iA DocumentReader")
            Case 201
                strText = m_oResMgr.GetString("VERUS OCR")
            Case Else

        End Select

        Return strText

    End Function
#End Region

#Region "Batch processing control"
    '- MUST be called in a Try/Catch block .....In case of errors, suspends batch, releases Document license, throws exception
    Private Sub SuspendBatch(ByVal oModifiedInfo As ModifiedInfo)
        ' The batch object suspends itself through the active manager with the given change flags;
        ' the BatchClosed event then carries the current stop flag.
        m_oBatch.SuspendBatch(m_oActiveBatMan, oModifiedInfo)
        Log(ErrorTypes.Info, "", m_oResMgr.GetString("Batch Suspended") & " " & m_oBatch.Name)
        RaiseEvent BatchClosed(m_Terminate, m_oResMgr.GetString("Batch Suspended"))
    End Sub

    ''' <summary>
    ''' BatchClosing is raised before the batch is closed, so listeners see it while it is still
    ''' open; BatchClosed follows after the log entry.
    ''' </summary>
    Private Sub CloseBatch(ByVal oModifiedInfo As ModifiedInfo)
        RaiseEvent BatchClosing()
        m_oBatch.CloseBatch(m_oActiveBatMan, oModifiedInfo)
        Log(ErrorTypes.Info, "", m_oResMgr.GetString("Batch Closed") & " " & m_oBatch.Name)
        RaiseEvent BatchClosed(m_Terminate, m_oResMgr.GetString("Batch Closed"))
    End Sub

    '- Should be surrounded by a Try/Catch block in case of error (see calling code)!!
    Private Sub RejectBatchWithError(ByVal sFunction As String, ByVal sError As String)
        ' Rejection goes through the Shared RejectBatchErrorCase with the active manager, but
        ' m_oBatch is still read for the partial release setting and the name, so a batch object
        ' must exist.
        Log(ErrorTypes.Error, sFunction, sError)
        MailroomBatch.RejectBatchErrorCase(m_oActiveBatMan, m_oBatch.PartialBatchReleaseResolved, sError)
        Log(ErrorTypes.Info, "", m_oResMgr.GetString("Batch Rejected with Error") & " " & m_oBatch.Name)
        RaiseEvent BatchClosed(m_Terminate, m_oResMgr.GetString("Batch Rejected with Error"))
    End Sub

    '- Should be surrounded by a Try/Catch block in case of error (see calling code)!!
    Public Sub RejectBatch(ByVal oBatchManager As ACBatchManager, ByVal oModifiedInfo As ModifiedInfo, ByVal sFunction As String, ByVal sErrMsg As String)
        RejectBatch(m_oBatch, oBatchManager, oModifiedInfo, sFunction, sErrMsg)
    End Sub

    ''' <summary>
    ''' Logs the reason as an error, rejects the given batch through the given manager, then logs
    ''' and reports the rejection. Within this class the change flags are always passed as Nothing.
    ''' </summary>
    Public Sub RejectBatch(ByVal oMailroomBatch As Galtarix.AC7.Mailroom.BatchData.MailroomBatch, ByVal oBatchManager As ACBatchManager, ByVal oModifiedInfo As ModifiedInfo, ByVal sFunction As String, ByVal sErrMsg As String)
        Log(ErrorTypes.Error, sFunction, sErrMsg)
        oMailroomBatch.RejectBatch(oBatchManager, oModifiedInfo, sErrMsg)
        Log(ErrorTypes.Info, "", m_oResMgr.GetString("Batch Rejected") & " " & oMailroomBatch.Name)
        RaiseEvent BatchClosed(m_Terminate, m_oResMgr.GetString("Batch Rejected"))
    End Sub
#End Region

#Region "Session"
    ''' <summary>
    ''' Creates the daily log file name, logs into the manager instance or instances selected by the
    ''' batch mode, then makes instance 0 active for Server1 and Both, or 1 for Server2. In Both
    ''' mode instance 1 logs in second, and m_lActiveBatManInstance is set before each login so its
    ''' log lines carry the right tag. Any login exception returns False with the message in
    ''' errDescription.
    ''' </summary>
    Public Function Login(ByRef errDescription As String, _
        ByVal bShowDialog As Boolean, ByVal UserName As String, ByVal Password As String) As Boolean
        Dim bCreateLogFailed As Boolean = False

        Try
            ' CreateDailyLogfileName MUST be called in a Try/Catch block
            CreateDailyLogfileName(Me.m_IOEM.LogFilePrefix)
        Catch ex As System.Exception
            ' A failed log file setup is remembered so LoginInstance can retry it once a manager
            ' session exists; the login error below is only logged when the first attempt
            ' succeeded.
            bCreateLogFailed = True
        End Try

        Try
            If m_eBatchMode = eBatchMode.Server1 Or m_eBatchMode = eBatchMode.Both Then
                m_lActiveBatManInstance = 0
                m_oBatMan1 = LoginInstance(bCreateLogFailed, bShowDialog, UserName, Password, "LCI.Mailroom")
            End If
            If m_eBatchMode = eBatchMode.Server2 Or m_eBatchMode = eBatchMode.Both Then
                m_lActiveBatManInstance = 1
                m_oBatMan2 = LoginInstance(bCreateLogFailed, bShowDialog, UserName, Password, "LCI.MailroomInst2")
            End If
        Catch ex As System.Exception
            If bCreateLogFailed = False Then
                Log(ErrorTypes.Info, "", String.Format(m_oResMgr.GetString("Log_VersionInfo"), Me.OEM.ProductName & " " & Me.OEM.ModuleName, FileVersionInfo.GetVersionInfo([Assembly].GetExecutingAssembly().Location).FileVersion))
                Log(ErrorTypes.Error, "Login", ex.Message)
            End If
            errDescription = ex.Message
            Return False
        End Try

        Select Case m_eBatchMode
            Case eBatchMode.Both
                ' ProcessBatch switches instances before its first open, so in Both mode instance
                ' 1 is actually tried first. The sequence is 0 here, then 1 after the switch, and
                ' 0 again if 1 has nothing.
                SetActiveBatchManagerInstance(0)
                'Default: This controls the fairness in distributing batches between the two server instances. It means if an instance 
                'has open a batch and an instance does not have an opened batch, the latter one will load the next batch unless the other 
                'batch is opened by the other instance before it could be acquired.
            Case eBatchMode.Server1
                SetActiveBatchManagerInstance(0)
            Case eBatchMode.Server2
                SetActiveBatchManagerInstance(1)
        End Select

        Return True
    End Function

    ''' <summary>
    ''' Creates a batch manager under the given module ID, logs into the runtime session, and
    ''' retries the log file name if it failed earlier. It then writes the version and login lines
    ''' once: for the single configured instance, or in Both mode only for the first ID and without
    ''' the #NN tag.
    ''' </summary>
    Private Function LoginInstance(ByVal bCreateLogFailed As Boolean, ByVal bShowDialog As Boolean, ByVal UserName As String, ByVal Password As String, ByVal sModuleId As String) As ACBatchManager

        Dim oBatchManager As ACBatchManager = New ACBatchManager(sModuleId, "Galtarix.Server.Mailroom", FileVersionInfo.GetVersionInfo([Assembly].GetExecutingAssembly().Location).FileVersion, "", "")
        oBatchManager.LoginToRuntimeSession(bShowDialog, UserName, Password, True)

        If bCreateLogFailed Then
            CreateDailyLogfileName(Me.m_IOEM.LogFilePrefix)
        End If

        ' Trace: in Server1 or Server2 mode the lines are always written; in Both mode only for
        ' LCI.Mailroom, so they appear once although two instances log in.
        If m_eBatchMode <> eBatchMode.Both Or (m_eBatchMode = eBatchMode.Both And sModuleId = "LCI.Mailroom") Then
            If m_eBatchMode <> eBatchMode.Both Then
                Log(ErrorTypes.Info, "", String.Format(m_oResMgr.GetString("Log_VersionInfo"), Me.OEM.MsgBoxTitle, FileVersionInfo.GetVersionInfo([Assembly].GetExecutingAssembly().Location).FileVersion))
                Log(ErrorTypes.Info, "", String.Format(m_oResMgr.GetString("Info_LoginToAscentSuccessful"), m_sCaptureAppTitle))
            Else
                Log(ErrorTypes.Info, "", String.Format(m_oResMgr.GetString("Log_VersionInfo"), Me.OEM.MsgBoxTitle, FileVersionInfo.GetVersionInfo([Assembly].GetExecutingAssembly().Location).FileVersion), , True)
                Log(ErrorTypes.Info, "", String.Format(m_oResMgr.GetString("Info_LoginToAscentSuccessful"), m_sCaptureAppTitle), 0, True)
            End If
        End If

        Return oBatchManager
    End Function

    ''' <summary>
    ''' Releases what Login and ProcessBatch built: both managers, the active alias, the cached
    ''' project and the licensing provider. Each release sits in its own Try with an empty Catch, so
    ''' one failure does not skip the rest.
    ''' </summary>
    Public Sub Logout()
        Try
            If Not (m_oBatMan1 Is Nothing) Then
                m_oBatMan1.Dispose()
                m_oBatMan1 = Nothing
            End If
        Catch ex As System.Exception
        End Try

        Try
            If Not (m_oBatMan2 Is Nothing) Then
                m_oBatMan2.Dispose()
                m_oBatMan2 = Nothing
            End If
            m_oActiveBatMan = Nothing
        Catch ex As System.Exception
        End Try

        Try
            If Not (m_oProject Is Nothing) Then
                m_oProject.Clear()
                m_oProject = Nothing
            End If
        Catch ex As System.Exception
        End Try

        Try
            If Not (m_ModuleLicensing Is Nothing) Then
                m_ModuleLicensing.CleanupLicensing()
                m_ModuleLicensing = Nothing
            End If
        Catch ex As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Points the alias at manager 0 or 1 and records the index. An index other than 0 or 1 only
    ''' updates the index. If the selected manager was never logged in, as with instance 0 in
    ''' Server2 mode, it throws with the 1-based instance number in the message.
    ''' </summary>
    Private Sub SetActiveBatchManagerInstance(ByVal lActiveBatManInstance As Integer)
        m_lActiveBatManInstance = lActiveBatManInstance
        If lActiveBatManInstance = 0 Then
            m_oActiveBatMan = m_oBatMan1
        ElseIf lActiveBatManInstance = 1 Then
            m_oActiveBatMan = m_oBatMan2
        End If
        If m_oActiveBatMan Is Nothing Then
            Throw New System.Exception(String.Format(m_oResMgr.GetString("BatchManagerIsNothing"), (lActiveBatManInstance + 1).ToString()))
        End If
    End Sub

    ''' <summary>
    ''' Only Both mode alternates, 0 to 1 and 1 to 0; in Server1 and Server2 mode the active
    ''' instance never changes.
    ''' </summary>
    Private Sub SwitchActiveBatchManagerInstance()
        If m_eBatchMode = eBatchMode.Server1 Then
            'Nothing to do
        ElseIf m_eBatchMode = eBatchMode.Server2 Then
            'Nothing to do
        ElseIf m_eBatchMode = eBatchMode.Both Then
            If m_lActiveBatManInstance = 0 Then
                SetActiveBatchManagerInstance(1)
            ElseIf m_lActiveBatManInstance = 1 Then
                SetActiveBatchManagerInstance(0)
            End If
        End If
    End Sub

#End Region

#Region "Batch processing loop"
    ''' <summary>
    ''' Processes batches until none is left, a stop is requested, or a single batch was asked for.
    ''' A positive batchID opens just that batch and returns after it. Returns True when at least
    ''' one batch was processed, after the single requested batch whatever its outcome, or when a
    ''' stop ends the loop. Returns False when no batch was found at the first attempt, when a
    ''' failed batch leaves m_bPageLicenseExceeded set, or on an exception.
    ''' </summary>
    Public Function ProcessBatch(ByVal batchID As Integer, ByVal bDisplayNoActivateBatchMsg As Boolean, ByVal bProcessSingleBatchOnly As Boolean, ByVal bInteractiveMode As Boolean) As Boolean
        Dim bRet As Boolean
        Dim numberOfBatchesOpened As Int32 = 0
        Dim bProcessed As Boolean

        m_bInteractiveMode = bInteractiveMode

        'Create the daily log file in case the log path has changed in the registry
        CreateDailyLogfileName(Me.m_IOEM.LogFilePrefix)

        ' Leftovers from an earlier run are torn down, so this run starts with no scheduler
        ' session and no cached project.
        If m_bServiceObjectsInitialized Then
            UninitializeAll()
        End If

        m_bPageLicenseExceeded = False

        ' The licensing provider is initialized on every run, before any batch is opened and its
        ' volumes read.
        m_ModuleLicensing.Init()

        ' bRet = True during processing.
        ' bRet = False when no more active batch. 
        bRet = True
        Try
            ' bRet stays True while batches are found. The stop flag is only checked between
            ' batches here; a running batch reacts to it through its own checks.
            While bRet = True AndAlso m_Terminate = False

                SwitchActiveBatchManagerInstance()

                ' Create the daily error logfile
                CreateDailyLogfileName(Me.m_IOEM.LogFilePrefix)

                ' BatchOpen and BatchOpenNext open in edit mode and return False when nothing
                ' could be opened.
                If batchID > 0 Then
                    bRet = m_oActiveBatMan.BatchOpen(batchID, ACBatchManager.bmProcessMode.bmEditMode)
                Else
                    bRet = m_oActiveBatMan.BatchOpenNext(ACBatchManager.bmProcessMode.bmEditMode)
                    ' Trace in Both mode: starting on instance 0, the pass switches to 1; if 1 has
                    ' no batch it switches back to 0 and tries there. The next pass switches
                    ' again, so the instances take turns.
                    If bRet = False And m_eBatchMode = eBatchMode.Both Then
                        SwitchActiveBatchManagerInstance()
                        bRet = m_oActiveBatMan.BatchOpenNext(ACBatchManager.bmProcessMode.bmEditMode)
                    End If
                End If

                If bRet = False Then
                    ' The No active Batch line is only written after at least one batch in this
                    ' call, or when the caller asked for it.
                    If numberOfBatchesOpened > 0 OrElse bDisplayNoActivateBatchMsg Then
                        Log(ErrorTypes.Info, "", m_oResMgr.GetString("No active Batch"))
                    End If

                    UninitializeAll()
                    'uninitialize the scheduler in a Multi thread context

                    GC.Collect()
                    GC.WaitForPendingFinalizers()

                    ' True tells the caller that work was done in this call; False means no batch
                    ' was available at all.
                    If numberOfBatchesOpened > 0 Then
                        Return True
                    Else
                        Return False
                    End If
                End If

                ' A batch counts only when InternalProcessActiveBatch returns True. That includes
                ' batches closed because every document was skipped and batches rejected at the
                ' end, but not batches given up earlier.
                bProcessed = InternalProcessActiveBatch(m_oActiveBatMan.ActiveBatch)
                If bProcessed Then
                    numberOfBatchesOpened = numberOfBatchesOpened + 1
                Else
                    ' A failed batch with the page license flag set ends the whole run with False.
                    If m_bPageLicenseExceeded Then
                        UninitializeAll()
                        Return False
                    End If
                End If
                GC.Collect()
                ' With a specific batch ID or the single-batch option, the run ends after this one
                ' batch, whatever its outcome.
                If batchID > 0 OrElse bProcessSingleBatchOnly Then
                    UninitializeAll()
                    Return True
                End If
            End While

        Catch ex As Exception
            ' An inner FaultException from System.ServiceModel is treated as the scheduler being
            ' unavailable: the open batch is suspended with all change flags False instead of
            ' being rejected.
            If TypeOf ex.InnerException Is System.ServiceModel.FaultException Then
                If Not m_oActiveBatMan.ActiveBatch Is Nothing Then
                    SuspendBatch(New ModifiedInfo(False, False, False, False, False))
                End If
                Dim sError As String = m_oResMgr.GetString("SchedulerNotAvailable")
                Log(ErrorTypes.Error, "ProcessBatch", sError)
                RaiseEvent BatchClosed(m_Terminate, sError)
            Else
                ' Any other exception rejects the open batch with the exception text, and both the
                ' message and the stack trace are logged.
                If Not m_oActiveBatMan.ActiveBatch Is Nothing Then
                    RejectBatchWithError("ProcessBatch", ex.Message)
                End If
                Log(ErrorTypes.Error, "ProcessBatch", ex.Message)
                Log(ErrorTypes.Error, "ProcessBatch", ex.StackTrace)
                RaiseEvent BatchClosed(m_Terminate, m_oResMgr.GetString("Batch Closed with Error"))
            End If
            UninitializeAll()
            Return False
        End Try

        UninitializeAll()
        Return True
    End Function

    ''' <summary>
    ''' Runs one opened batch end to end. Returns True once it reaches a close decision, or when no
    ''' document needed work; returns False when the batch was rejected or dropped earlier. Order:
    ''' build the batch object, check document types, load the project, read remaining volumes and
    ''' initialize the root folder. Then it opens a scheduler session, sends the open task,
    ''' separates, processes and folders the documents, charges volume licenses, sends the close
    ''' task, and finally closes, suspends or rejects the batch.
    ''' </summary>
    Private Function InternalProcessActiveBatch(ByVal oACDBBatch As ACDB.Batch) As Boolean
        ' The previous batch object is disposed first; reassigning the WithEvents field then moves
        ' its handlers to the new batch.
        If Not m_oBatch Is Nothing Then
            m_oBatch.Dispose()
            m_oBatch = Nothing
        End If

        Dim oStructureInfo As BatchStructureInfo
        Dim bBool As Boolean
        Dim iTotalPageCount As Integer

        RaiseEvent Test_ExportXMLRuntime(oACDBBatch)

        ' Every assignment in this class sets the index to 0 or 1, so exactly one of these
        ' branches builds the batch, tagged with the matching module type.
        If m_lActiveBatManInstance = 0 Then
            m_oBatch = New MailroomBatch(m_oActiveBatMan.BatchManagerInfo, oACDBBatch, m_IOEM, MailroomBatch.eModuleType.LegacyServer1, False)
        End If
        If m_lActiveBatManInstance = 1 Then
            m_oBatch = New MailroomBatch(m_oActiveBatMan.BatchManagerInfo, oACDBBatch, m_IOEM, MailroomBatch.eModuleType.LegacyServer2, False)
        End If
        Log(ErrorTypes.Info, "", String.Format(m_oResMgr.GetString("LoadingBatch"), m_oBatch.Name))

        'Stop processing of not supported document types here
        Dim sErrorMessage As String = ""
        ' Unsupported document types reject the whole batch before the project is loaded.
        If m_oBatch.Check_eDocuments(sErrorMessage) = False Then
            ' Reject batch
            RejectBatchWithError("InternalProcessActiveBatch", sErrorMessage)
            Return False
        End If
        ' HAFileOperations receives this batch's HA settings before any HA_ call below loads the
        ' project or saves the root folder.
        HAFileOperations.InitializeHAParameters(m_oBatch.SupportHighAvailability, m_oBatch.ACBatchSetup.ACConfig.MaxRetrySeconds, m_oBatch.ACBatchSetup.ACConfig.MilliSecondsBetweenTries)
        ' Page counts start empty for each batch, while the remaining volumes in m_mapVolumeLeft
        ' are kept.
        m_mapTotalVolumePages.Clear()
        bBool = InternalLoadProject()
        If bBool Then

            If Not m_ModuleLicensing.IsEvaluationMode() Then
                Dim Volume As Integer

                ' Outside evaluation mode, each volume ID of the batch gets its remaining count. A
                ' volume without a license is recorded as 0, which the charging step treats as
                ' exhausted.
                For Each Volume In m_oBatch.KCVolumeIDs

                    If m_ModuleLicensing.VolumeLicenseExists(Volume) Then
                        m_mapVolumeLeft(Volume) = m_ModuleLicensing.UseVolumeLicense(Volume, 0)    'We don't know how many pages so 0 just to initialize. Cascade request 4254
                    Else
                        m_mapVolumeLeft(Volume) = 0
                    End If
                Next
            End If

            LogDebug(ErrorTypes.Info, "InternalProcessActiveBatch", String.Format(m_oResMgr.GetString("Info_CheckLicensing"), m_IOEM.ProductName))

        End If

        ' InternalLoadProject has already rejected the batch whenever it returns False, so only
        ' the object is dropped here.
        If Not bBool Then
            m_oBatch.Dispose()
            m_oBatch = Nothing
            Return False
        End If

        If m_oBatch.ConvertPagesToDocs Then
            m_oBatch.Refresh()
        End If

        RaiseEvent NumberOfDocuments(m_oBatch.TotalACDocumentCount)

        iTotalPageCount = m_oBatch.GetTotalPageCount()

        Dim sError As String = ""
        bBool = m_oBatch.InitializeRootFolder(sError)  '-- To add a XFolder in the CaptureFolder collection and treat the LoadXFolderFromFile() error properly
        ' When every document is skipped, the batch is closed as completed with no scheduler work,
        ' and True is returned so ProcessBatch counts it. A root folder error is only logged in
        ' this case, not treated as a rejection.
        If m_oBatch.DocsToProcess.Count = 0 Then
            ' All documents skipped so do not reject batch
            If Not String.IsNullOrEmpty(sError) Then
                Log(ErrorTypes.Info, m_oResMgr.GetString("Batch Closed") & " " & m_oBatch.Name, sError)
            End If
            m_oActiveBatMan.BatchClose(m_oBatch.PartialBatchReleaseResolved, ACDB.DorvolinDbState.BatchState_Completed, 0, "")
            m_oBatch.Dispose()
            m_oBatch = Nothing
            RaiseEvent BatchClosed(m_Terminate, String.Empty)
            Return True
        End If

        If m_lActiveBatManInstance = 0 Then
            ' Session statistics are reset in the slot of the instance doing the work, and the
            ' root folder is saved before the initialization result is checked.
            m_oBatch.XRootFolder.ResetDocumentSessionStatistics(Galtarix.Cascade.XDoc.CscXDocModuleStatistic.CscModuleServer1)
        Else
            m_oBatch.XRootFolder.ResetDocumentSessionStatistics(Galtarix.Cascade.XDoc.CscXDocModuleStatistic.CscModuleServer2)
        End If
        HAFileOperations.HA_SaveRootXFolder(m_oBatch.XRootFolder)

        If bBool = False Then
            ' Documents selected to process but error loading them so reject batch.
            RejectBatchWithError("InternalProcessActiveBatch - InitializeRootFolder", sError)
            m_oBatch.Dispose()
            m_oBatch = Nothing
            Return False
        End If

        ' Start the session inside the service.
        ' There is just one batch active that we want to process.

        m_CurrentFolderFilename = m_oBatch.XRootFolder.FileName

        Dim bChangeMade As Boolean = False  ' Was any change made to the batch why end of processing?
        ' Trace: with 5 documents to process and 3 of them to skip, 3 < 5 marks a change; with all
        ' 5 skipped nothing changed unless the folder was reinitialized. Without a change,
        ' separation, processing, foldering and license charging are skipped below.
        If m_oBatch.DocumentToSkipCount < m_oBatch.DocsToProcess.Count OrElse m_oBatch.XFolderReInitialized Then
            bChangeMade = True  ' Any change suppose anyhow loading of a new data tree
        End If

        ' Starts or reuses the scheduler connection and closes any session left open, before a new
        ' session is created for this project.
        InternalInitializeServices()

        ' Session Functionality of the service.
        m_SchedulerService.CreateSession(m_ProjPath)

        oStructureInfo = New BatchStructureInfo()
        ' One entry per document in global index order, holding its page count; for example 2, 1
        ' and 4 for a three-document batch.
        oStructureInfo.ListOfPageCountForEachDocument = GetBatchStructure(m_oBatch.XRootFolder)
        m_SchedulerService.SetBatchInfo(oStructureInfo)

        'Send "OpenBatch" to processing service

        Dim oInFolderModifiedInfo As ModifiedInfo = Nothing
        Dim bBatchError As Boolean = False
        ' True here means the open task failed or was cancelled. The returned change flags are
        ' filled in every case, and a structural change made while opening also counts as a
        ' change.
        bBatchError = RaiseEventBatchOpened(oInFolderModifiedInfo, sErrorMessage)   ' Pass root XFolder to processing
        bChangeMade = bChangeMade Or oInFolderModifiedInfo.DocumentsStructureModified Or oInFolderModifiedInfo.BatchStructureModified
        If bBatchError = False Then
            ' When the open task's flags require a reload, the batch is refreshed and the root
            ' folder initialized again; a failure there rejects and drops the batch.
            If m_oBatch.ReloadRootFolder(oInFolderModifiedInfo, True) Then
                RaiseEvent Test_AfterBatchOpen(m_oBatch)
                m_oBatch.Refresh()
                bBool = m_oBatch.InitializeRootFolder(sError)
                If bBool = False Then
                    RejectBatch(m_oActiveBatMan, Nothing, "InternalProcessActiveBatch: RaiseEventBatchOpened", sError)
                    m_oBatch.Dispose()
                    m_oBatch = Nothing
                    Return False
                End If
            Else
                'Raising this event for well defined unit tests
                RaiseEvent Test_AfterBatchOpen(m_oBatch)
            End If

            RaiseEvent NumberOfDocuments(m_oBatch.TotalACDocumentCount)
        End If

        Dim bDoFoldering As Boolean = False
        ' bDoFoldering serves as the failure flag of the stages below. Separation, document
        ' processing and foldering each return True on failure, and a True value skips the
        ' remaining stages, selects the error close mode and leads to rejection.
        If bBatchError = False AndAlso bChangeMade = True Then
            'Perform document separation
            If m_oBatch.CascadeProject.ActivateDocumentSeparation Then
                ' Separation runs only when the project enables it and at least one document is
                ' marked for it.
                If m_oBatch.HasDocsToSeparate() Then
                    bDoFoldering = InternalPerformDocumentSeparation()
                    ' A Folder.xfd left in the batch image path after separation is deleted
                    ' through the HA helper and the in-memory root folder released. The batch is
                    ' then refreshed and its root folder initialized again, and the new document
                    ' count is reported.
                    If File.Exists(m_oBatch.BatchImagePath & "\Folder.xfd") Then
                        HAFileOperations.HA_DeleteFile(m_oBatch.BatchImagePath & "\Folder.xfd")
                        m_oBatch.FreeXRootFolder()
                    End If
                    m_oBatch.Refresh()
                    bBool = m_oBatch.InitializeRootFolder(sError)
                    If bBool = False Then
                        RejectBatch(m_oActiveBatMan, Nothing, "InternalProcessActiveBatch: PerformDocumentSeparation", sError)
                        m_oBatch.Dispose()
                        m_oBatch = Nothing
                        Return False
                    End If
                    RaiseEvent NumberOfDocuments(m_oBatch.TotalACDocumentCount)
                End If
            End If

            'Perform Document processing

            If m_Terminate = False AndAlso bDoFoldering = False Then
                bDoFoldering = InternalPerformDocumentProcessing()
            End If

            'Perform Folder processing

            If m_Terminate = False AndAlso bDoFoldering = False Then
                If Not m_oBatch.FirstServerDoesExtraction And m_lActiveBatManInstance = 0 Then
                    'Folders are processed only in the second Server instance, but the first one does classification.
                    'The first instance just saves the XFolder for history.
                    HAFileOperations.HA_SaveRootXFolder(m_oBatch.XRootFolder)
                Else
                    If m_oBatch.CascadeProject.FolderingEnabled Then
                        ' Folder extraction is requested in three cases: instance 0 when it does
                        ' extraction, instance 1 when the first instance extracts and foldering is
                        ' to be repeated, and instance 1 when the first instance does not extract.
                        ' It is off only for instance 1 when the first instance extracts without
                        ' the repeat.
                        If (m_lActiveBatManInstance = 0 And m_oBatch.FirstServerDoesExtraction) Or (m_lActiveBatManInstance = 1 And m_oBatch.FirstServerDoesExtraction And m_oBatch.RepeatAutoFolderingIn2ndServer) Or (m_lActiveBatManInstance = 1 And Not m_oBatch.FirstServerDoesExtraction) Then
                            bDoFoldering = InternalPerformFolderProcessing(True)
                        Else
                            bDoFoldering = InternalPerformFolderProcessing(False)
                        End If
                        ' InternalPerformFolderProcessing rejects, disposes and clears the batch
                        ' when the root folder cannot be initialized again, so this exits with
                        ' False.
                        If m_oBatch Is Nothing Then Return False
                    Else
                        'Perform validation of no folders are configured.
                        m_oBatch.CascadeProject.get_FolderByLevel(0).ValidateAll(m_oBatch.XRootFolder)
                        m_oBatch.CascadeProject.get_FolderByLevel(0).Verify(m_oBatch.XRootFolder)
                        ' Save added because m_oBatch.CascadeProject.Verify called above modifies the XRootFolder
                        HAFileOperations.HA_SaveRootXFolder(m_oBatch.XRootFolder)

                    End If
                End If
            End If
            ' Charging runs outside evaluation mode, unless CanApplyKtmForFormsLicense is True.
            ' Each volume with pages is charged to its own ID unless that ID is exhausted (0 or
            ' less left). Then 525 falls to 202, and 209 falls to the first of 210 and 181 with a
            ' positive count. 210 falls to 181 if that count is positive. With no fallback, 209 or
            ' 210 are not charged. A remaining count above the stored maximum first raises that
            ' maximum.
            If Not m_ModuleLicensing.IsEvaluationMode() Then

                If Not m_oBatch.CanApplyKtmForFormsLicense Then
                    Dim br As Int32
                    For Each br In m_oBatch.KCVolumeIDs
                        Dim licenseId As Int32 = br
                        If m_mapTotalVolumePages.ContainsKey(br) AndAlso m_mapTotalVolumePages(br) <> 0 Then
                            ' Some pages have been processed

                            If br = 525 AndAlso m_mapVolumeLeft(br) <= 0 Then
                                licenseId = 202    'Merge counters
                            End If
                            Dim iBas As Int32 = 209
                            Dim iAdv As Int32 = 210
                            Dim iFull As Int32 = 181
                            If br = iBas Then
                                licenseId = br
                                If m_mapVolumeLeft(iBas) <= 0 Then
                                    ' Basic would be consumed...
                                    If m_mapVolumeLeft.ContainsKey(iAdv) AndAlso m_mapVolumeLeft(iAdv) > 0 Then
                                        licenseId = iAdv                ' Prefer Adv license when both Adv and Bas licenses present
                                    ElseIf m_mapVolumeLeft.ContainsKey(iFull) AndAlso m_mapVolumeLeft(iFull) > 0 Then
                                        licenseId = iFull                   ' Else try Full Text OCR license
                                    Else
                                        licenseId = -1  ' No licence
                                    End If
                                End If
                            End If

                            If br = iAdv Then
                                licenseId = br
                                If m_mapVolumeLeft(iAdv) <= 0 Then
                                    If m_mapVolumeLeft.ContainsKey(iFull) AndAlso m_mapVolumeLeft(iFull) > 0 Then
                                        licenseId = iFull                   ' Else try Full Text OCR license
                                    Else
                                        licenseId = -1  ' No licence
                                    End If
                                End If
                            End If

                            ' Worked example: 40 pages on 209 with 209 at 0 left and 210 at 500
                            ' left. licenseId becomes 210, and the stored maximum for 210 is
                            ' raised if 500 is above it. UseVolumeLicense(210, 40) returns the new
                            ' remaining count, and the warning compares it with the maximum read
                            ' before this update.
                            If licenseId > -1 Then
                                Dim iRemaining As Int32 = m_mapVolumeLeft(licenseId)    ' Check if need to update registry...
                                Dim nMaxVolumN As Int32 = GetMaxVolumeFromRegistry(licenseId)   ' Get the max volume number ever seen in this license.
                                If iRemaining > nMaxVolumN Then
                                    SetMaxVolumeInRegistry(licenseId, iRemaining)
                                End If
                                m_mapVolumeLeft(licenseId) = m_ModuleLicensing.UseVolumeLicense(licenseId, m_mapTotalVolumePages(br))
                                UpdatePerformanceCounter(licenseId, m_mapVolumeLeft(licenseId))
                                GenerateVolumeWarnings(licenseId, m_mapVolumeLeft(licenseId), nMaxVolumN)
                            End If
                        End If
                    Next
                End If
            End If
        Else
            ' Reached when the open task failed or no change was made; separation, processing,
            ' foldering and charging are all skipped.
            Log(ErrorTypes.Info, "", m_oResMgr.GetString("AllDocumentSkipped"))
        End If

        Dim bCloseError As Boolean = False
        If bBatchError = False Then
            ' Close mode is Error when a stage failed, otherwise Suspend when a stop was
            ' requested, otherwise Final. No close task is sent when the open task failed.
            Dim CloseMode As CscBatchCloseMode = CscBatchCloseMode.CscBatchCloseMode_Final
            Dim oInFoldModifiedInfo As ModifiedInfo = Nothing
            If bDoFoldering Then
                CloseMode = CscBatchCloseMode.CscBatchCloseMode_Error
            Else
                If m_Terminate Then
                    CloseMode = CscBatchCloseMode.CscBatchCloseMode_Suspend
                End If
            End If

            bCloseError = RaiseEventBatchClosed(CloseMode, m_CurrentFolderFilename, oInFoldModifiedInfo, sErrorMessage)   ' Create new root XFolder in processing
            If bCloseError = False Then
                If m_oBatch.ReloadRootFolder(oInFoldModifiedInfo, False) Then
                    RaiseEvent Test_AfterBatchClose(m_oBatch, CloseMode)
                    m_oBatch.Refresh()
                    bBool = m_oBatch.InitializeRootFolder(sError)
                    If bBool = False Then
                        RejectBatch(m_oActiveBatMan, Nothing, "InternalProcessActiveBatch: RaiseEventBatchClosed", sError)
                        m_oBatch.Dispose()
                        m_oBatch = Nothing
                        Return False
                    End If
                Else
                    'Raising this event for well defined unit tests
                    RaiseEvent Test_AfterBatchClose(m_oBatch, CloseMode)
                End If
            End If
        End If

        ' Final decision: a failed open task, stage or close task rejects, using the stage error
        ' text when a stage failed and the scheduler's message otherwise. A stop suspends the
        ' batch. Partial batch release, or no rejected documents and pages, closes it. For
        ' example, 10 documents with 1 rejected and no partial release end rejected.
        If bBatchError OrElse bDoFoldering OrElse bCloseError Then
            If bDoFoldering Then
                sErrorMessage = m_oResMgr.GetString("BatchErrorMsg")
            End If
            RejectBatch(m_oActiveBatMan, Nothing, "", sErrorMessage)
        ElseIf m_Terminate Then
            'Batch is terminated (due to a service/app error)
            SuspendBatch(Nothing)
        ElseIf m_oBatch.PartialBatchReleaseResolved Or (m_oBatch.RejectedDocumentCount = 0 And m_oBatch.RejectedPageCount = 0) Then
            CloseBatch(Nothing)
        Else
            'No partial batch release and there are rejected pages
            RejectBatch(m_oActiveBatMan, Nothing, "", m_oResMgr.GetString("BatchRejectMsg"))
        End If

        ' The session is closed only after the batch has been handed back to its manager; the
        ' connection itself stays for the next batch until UninitializeAll.
        m_SchedulerService.CloseSession()
        m_oBatch.Dispose()
        m_oBatch = Nothing
        Return True
    End Function
#End Region

#Region "Performance Counters"
    ''' <summary>
    ''' Creates the volume license counter category, named after the OEM product, with its 11
    ''' counters when it does not exist yet. It then opens each counter for writing into the Shared
    ''' fields. Every failure is swallowed, leaving some or all counters Nothing, and
    ''' UpdatePerformanceCounter tolerates that.
    ''' </summary>
    Private Sub CreatePerformanceCounters()
        Try
            Dim sCounterCategory As String = m_IOEM.ProductName & " Volume Licenses"

            Dim sCounter5Fields As String = "5-Fields Extraction"
            Dim sDescr5Fields As String = "Allows to extract up to five fields with the standard locators, classifiers and OCR."

            Dim sCounterUnlimitedFields As String = "Unlimited Fields Extraction"
            Dim sDescrUnlimitedFields As String = "Allows to extract unlimited fields with the standard locators, classifiers and OCR."

            Dim sCounterTableExtraction As String = "Table Extraction"
            Dim sDescrTableExtraction As String = "Allows to extract with the Table Locator."

            Dim sCounterProfessional As String = "Professional"
            Dim sDescrProfessional As String = "Allows to use the Trainable Document Separation feature."

            Dim sCounterOCREngines As String = "Additional OCR Engines"
            Dim sDescrOCREngines As String = "Allows to use Kadmos as OCR Engine."

            Dim sCounterCheck As String = "Check Recognition"
            Dim sDescrCheck As String = "Allows to use A2IA Check Reader."

            Dim sCounterField As String = "Cursive Field Recognition"
            Dim sDescrField As String = "Allows to use A2IA Field Reader."

            Dim sCounterPage As String = "Cursive Page Recognition"
            Dim sDescrPage As String = "Allows to use A2IA Document Reader as OCR Engine."

            Dim sCounterVerus As String = "Arabic OCR"
            Dim sDescrVerus As String = "Allows to use Verus as OCR Engine."

            Dim sCounterInvoice As String = "Invoice Add-on Pack"
            Dim sDescrInvoice As String = "Allows to extract with the Vendor Locator, Invoice Evaluator and Table Locator."

            Dim sCounterLineItemMatching As String = "Invoice Line Item Matching"
            Dim sDescrLineItemMatching As String = "Allows to extract with the Line Item Matching Locator."

            If Not PerformanceCounterCategory.Exists(sCounterCategory) Then
                AddPerformanceCounter(sCounter5Fields, sDescr5Fields, PerformanceCounterType.NumberOfItems32)
                AddPerformanceCounter(sCounterUnlimitedFields, sDescrUnlimitedFields, PerformanceCounterType.NumberOfItems32)
                AddPerformanceCounter(sCounterTableExtraction, sDescrTableExtraction, PerformanceCounterType.NumberOfItems32)
                AddPerformanceCounter(sCounterProfessional, sDescrProfessional, PerformanceCounterType.NumberOfItems32)
                AddPerformanceCounter(sCounterOCREngines, sDescrOCREngines, PerformanceCounterType.NumberOfItems32)
                AddPerformanceCounter(sCounterCheck, sDescrCheck, PerformanceCounterType.NumberOfItems32)
                AddPerformanceCounter(sCounterField, sDescrField, PerformanceCounterType.NumberOfItems32)
                AddPerformanceCounter(sCounterPage, sDescrPage, PerformanceCounterType.NumberOfItems32)
                AddPerformanceCounter(sCounterVerus, sDescrVerus, PerformanceCounterType.NumberOfItems32)
                AddPerformanceCounter(sCounterInvoice, sDescrInvoice, PerformanceCounterType.NumberOfItems32)
                AddPerformanceCounter(sCounterLineItemMatching, sDescrLineItemMatching, PerformanceCounterType.NumberOfItems32)

                ' PerformanceCounterCategory.Create registers all collected counters at once as a
                ' single-instance category.
                PerformanceCounterCategory.Create(sCounterCategory, "Licencing for " & m_IOEM.ProductName, PerformanceCounterCategoryType.SingleInstance, m_vCounterCreationDataCollection)
            End If

            m_FiveFieldsExtraction = CreatePerformanceCounter(sCounter5Fields, sDescr5Fields, PerformanceCounterType.NumberOfItems32, sCounterCategory)
            m_UnlimitedFieldsExtraction = CreatePerformanceCounter(sCounterUnlimitedFields, sDescrUnlimitedFields, PerformanceCounterType.NumberOfItems32, sCounterCategory)
            m_TableExtraction = CreatePerformanceCounter(sCounterTableExtraction, sDescrTableExtraction, PerformanceCounterType.NumberOfItems32, sCounterCategory)

            m_Professional = CreatePerformanceCounter(sCounterProfessional, sDescrProfessional, PerformanceCounterType.NumberOfItems32, sCounterCategory)
            m_AdditionalOCREngines = CreatePerformanceCounter(sCounterOCREngines, sDescrOCREngines, PerformanceCounterType.NumberOfItems32, sCounterCategory)

            m_CheckRecognition = CreatePerformanceCounter(sCounterCheck, sDescrCheck, PerformanceCounterType.NumberOfItems32, sCounterCategory)
            m_CursiveFieldRecognition = CreatePerformanceCounter(sCounterField, sDescrField, PerformanceCounterType.NumberOfItems32, sCounterCategory)
            m_CursivePageRecognition = CreatePerformanceCounter(sCounterPage, sDescrPage, PerformanceCounterType.NumberOfItems32, sCounterCategory)

            m_ArabicOCR = CreatePerformanceCounter(sCounterVerus, sDescrVerus, PerformanceCounterType.NumberOfItems32, sCounterCategory)

            m_InvoiceAddonPack = CreatePerformanceCounter(sCounterInvoice, sDescrInvoice, PerformanceCounterType.NumberOfItems32, sCounterCategory)
            m_InvoiceLineItemMatching = CreatePerformanceCounter(sCounterLineItemMatching, sDescrLineItemMatching, PerformanceCounterType.NumberOfItems32, sCounterCategory)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Shared collection filled by AddPerformanceCounter and consumed by
    ''' PerformanceCounterCategory.Create; it is only filled when the category is missing.
    ''' </summary>
    Private Shared m_vCounterCreationDataCollection As New CounterCreationDataCollection
    Private Sub AddPerformanceCounter(ByRef counterName As String, ByRef counterDescription As String, ByRef counterType As PerformanceCounterType)
        Dim oVCounterCreationData As New CounterCreationData(counterName, counterDescription, counterType)
        m_vCounterCreationDataCollection.Add(oVCounterCreationData)
    End Sub

    ''' <summary>
    ''' Opens an existing counter by category and name with readOnly False, so its RawValue can be
    ''' written.
    ''' </summary>
    Private Function CreatePerformanceCounter(ByRef PerCouterName As String, ByRef counterDescription As String, ByRef counterType As PerformanceCounterType, ByRef categoryName As String) As PerformanceCounter
        Dim oPerfCounter As New PerformanceCounter(categoryName, PerCouterName, False)
        Return oPerfCounter

    End Function

    ''' <summary>
    ''' Publishes the remaining count of a volume license on its counter. Each of 209, 210, 525,
    ''' 186, 527, 199, 197, 200, 201, 202 and 203 has a counter; any other ID is ignored, and a
    ''' failure such as a counter left Nothing is swallowed.
    ''' </summary>
    Private Sub UpdatePerformanceCounter(ByVal VolumeID As Integer, ByVal LicenceValue As Integer)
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
                Case 527
                    m_AdditionalOCREngines.RawValue = LicenceValue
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
            End Select

        Catch
            '' Do not raise an exception if it's not possible to update performances counters
        End Try
    End Sub
#End Region

#Region "Private methods"
    ''' <summary>
    ''' Lists the page count of each document in the root folder in global index order; an empty
    ''' folder gives an empty list.
    ''' </summary>
    Private Function GetBatchStructure(ByVal oRootFolder As CscXFolder) As List(Of Integer)
        Dim iPageCount As Integer
        Dim iDocumentCount As Integer
        Dim oStructure As New List(Of Integer)
        Dim i As Integer

        iDocumentCount = oRootFolder.GetTotalDocumentCount()
        For i = 0 To iDocumentCount - 1
            iPageCount = oRootFolder.GetDocInfoByGlobalIndex(i).PageCount()
            oStructure.Add(iPageCount)
        Next

        Return oStructure
    End Function
    ''' <summary>
    ''' Makes sure the scheduler service is running and connected. A non-empty NoSchedulerAutoStart
    ''' environment variable skips starting the Windows service. The connection is created once per
    ''' run, with the license hardware key and the HA settings of the batch current at that moment;
    ''' later batches reuse it and only have an open session closed.
    ''' </summary>
    Private Sub InternalInitializeServices()
        '-- The scheduler is started unless the environment variable is set
        Dim bSchedulerAutoStart As Boolean = True
        Dim sSchedulerAutoStartValue As String = Environment.GetEnvironmentVariable("NoSchedulerAutoStart")
        If Len(sSchedulerAutoStartValue) > 0 Then
            bSchedulerAutoStart = False
        End If

        If bSchedulerAutoStart Then
            StartSchedulerServices()
        End If

        If m_SchedulerService Is Nothing Then
            m_SchedulerService = New ConsumeSchedulerService()
            LogDebug(ErrorTypes.Info, "", m_oResMgr.GetString("Connection to scheduler initialised"))
            Dim oInitInfo As New InitSchedulerObject
            oInitInfo.KnowledgeBaseLicString = m_IOEM.License.HardwareKey
            oInitInfo.SupportHighAvailability = m_oBatch.SupportHighAvailability
            oInitInfo.HAMaxRetrySeconds = m_oBatch.ACBatchSetup.ACConfig.MaxRetrySeconds
            oInitInfo.HAMilliSecondsBetweenTries = m_oBatch.ACBatchSetup.ACConfig.MilliSecondsBetweenTries

            Dim strLicenseHeader As String = "<LICENSE_HEADER>"

            oInitInfo.ImageCode = strLicenseHeader & "<IMAGE_LICENSE_CODE>"
            oInitInfo.XDocCode = strLicenseHeader & "<XDOC_LICENSE_CODE>"
            oInitInfo.ProjectCode = strLicenseHeader & "<PROJECT_LICENSE_CODE>"
            oInitInfo.RecognizerCode = strLicenseHeader & "<RECOGNIZER_LICENSE_CODE>"
            m_SchedulerService.Initialize(oInitInfo)

            m_bServiceObjectsInitialized = True
        Else
            If m_SchedulerService.SessionID >= 0 Then
                m_SchedulerService.CloseSession()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resolves the project path for the batch and loads the project unless the cached one already
    ''' holds that file. It then checks license features, activates the web clients and reports the
    ''' opened batch. Every failure rejects the batch with error and returns False.
    ''' </summary>
    Private Function InternalLoadProject() As Boolean
        Dim sError As String = ""
        Dim bSuccess As Boolean = False
        Dim iWarningCnt As Integer
        Dim i As Integer
        ' Both instances look up the published data folder under the LCI.Mailroom module ID.
        Dim strPublishCapture As String = m_oBatch.CustomPublishedDataFolder("LCI.Mailroom")

        ' For publish versions other than defPostCapture_74, a published folder that does not
        ' exist is not passed to ProjectPath; for that version it is passed as found.
        If m_oBatch.BatchMapping.GetPublishCaptureVersion() <> AscentInfo.eCaptureVersion.defPostCapture_74 Then
            If Not System.IO.Directory.Exists(strPublishCapture) Then
                strPublishCapture = ""
            End If
        End If

        m_ProjPath = m_oBatch.ProjectPath(strPublishCapture)

        If m_oProject Is Nothing Then
            m_oProject = New CscProjectClass
        End If

        Log(ErrorTypes.Info, "", m_oResMgr.GetString("LoadingProject"))

        ' Reuse trace: a later batch of the same project file only reinitializes the batch with
        ' the loaded project. A different file clears the project, checks license expiry and loads
        ' the new file through HA_LoadProject.
        If m_oProject.FileName = m_ProjPath Then
            m_oBatch.InitProject(m_oProject)
            bSuccess = False
        Else
            Dim bBool As Boolean

            'Load Project
            m_oProject.Clear()
            Dim InFolderError As String = String.Empty

            m_oProject.LoadOptions = CscLoadOptions.CscLoadOptionRuntime
            If m_oBatch.CheckIfLicenseExpired(sError) = False Then
                RejectBatchWithError("InternalLoadProject", m_oResMgr.GetString("Error Loading Project") & ": " & sError)
                Return False
            End If
            bBool = HAFileOperations.HA_LoadProject(m_oProject, m_ProjPath, InFolderError)
            If bBool = False Then
                RejectBatchWithError("InternalLoadProject", m_oResMgr.GetString("Error Loading Project") & ": " & InFolderError)
                Return False
            End If
            m_oBatch.InitProject(m_oProject)

        End If

        ' Set on every batch because, in Both mode, the cached project may last have run for the
        ' other instance.
        m_oBatch.CascadeProject.SetScriptExecutionInstance(m_lActiveBatManInstance)

        Log(ErrorTypes.Info, "", m_oResMgr.GetString("CheckingLicenses"))
        ' License features are checked for every batch, including when the project was reused.
        If m_oBatch.CheckLicenseFeatures(sError) = False Then
            RejectBatchWithError("InternalLoadProject", m_oResMgr.GetString("Error Loading Project") & ": " & sError)
            Return False
        End If
        LogDebug(ErrorTypes.Info, "", m_oResMgr.GetString("LicensesOK"))
        bSuccess = True

        ' Each web client type is switched on or off from the matching project setting.
        m_oBatch.ActivateWebClient(MailroomBatch.WebClientType.Review, m_oBatch.CascadeProject.WebBasedDocumentReviewEnabled)
        m_oBatch.ActivateWebClient(MailroomBatch.WebClientType.Correction, m_oBatch.CascadeProject.WebBasedCorrectionEnabled)
        m_oBatch.ActivateWebClient(MailroomBatch.WebClientType.Validation, m_oBatch.CascadeProject.WebBasedValidationEnabled)
        m_oBatch.ActivateWebClient(MailroomBatch.WebClientType.Verification, m_oBatch.CascadeProject.WebBasedVerificationEnabled)

        RaiseEvent BatchOpen(m_oBatch.Name, m_oBatch.BatchClassName, m_oBatch.CascadeProject.Description)
        Log(ErrorTypes.Info, "", String.Format(m_oResMgr.GetString("Batch Opened"), m_oBatch.Name))
        Log(ErrorTypes.Info, "", String.Format(m_oResMgr.GetString("BatchClass"), m_oBatch.BatchClassName))
        If (bSuccess = True) Then
            iWarningCnt = m_oBatch.CascadeProject.GetWarningCount()
            ' Project warnings are logged one per line, with line feeds turned into spaces.
            For i = 0 To iWarningCnt - 1
                Log(ErrorTypes.Warning, "", m_oBatch.CascadeProject.GetWarning(i).Header & ": " & Replace(m_oBatch.CascadeProject.GetWarning(i).Message, vbLf, " "))
            Next
        End If
        If m_oBatch.PartialBatchReleaseResolved And m_oBatch.CascadeProject.FolderingEnabled Then
            Log(ErrorTypes.Warning, "InternalLoadProject", m_oResMgr.GetString("Warning_PartialBatchRelease"))
        End If

        Return True
    End Function

    ''' <summary>
    ''' Sends one separation task per document marked ToSeparate and waits for all of them. It then
    ''' lets the batch split the documents and adds the pages per volume reported by
    ''' SeparateDocuments to m_mapTotalVolumePages. Returns True when any task failed or was
    ''' cancelled.
    ''' </summary>
    Private Function InternalPerformDocumentSeparation() As Boolean
        Dim bError As Boolean = False
        Dim iDocIndex As Integer
        Dim oMailDoc As MailroomDocument
        Dim oTask As SchedulerTask
        Dim oTaskFromTaskDone As SchedulerTask
        Dim bBool As Boolean
        Dim iId As Int32
        Dim mapVolumePageOfSeparations As Dictionary(Of Int32, Int32)

        If m_oBatch.HasDocsToSeparate() Then
            For iDocIndex = 0 To m_oBatch.DocsToProcess.Count - 1
                oMailDoc = m_oBatch.DocsToProcess(iDocIndex)
                If oMailDoc.ToSeparate Then
                    oTask = New SchedulerTask()
                    oTask.InitForSeparateDocument(m_CurrentFolderFilename, m_ProjPath, m_lActiveBatManInstance, oMailDoc.XDocInfo.GlobalIndex, oMailDoc.XDocInfo.PageCount)
                    m_SchedulerService.ProcessTask(oTask)
                    Log(ErrorTypes.Info, "", String.Format(m_oResMgr.GetString("StartSeparation"), oMailDoc.XDocInfo.GlobalIndex + 1, oMailDoc.XDocInfo.PageCount))
                End If
                oMailDoc = Nothing
            Next

            ' Start waiting all modules finished.
            m_SchedulerService.StartAsyncWaitThread(False)

            ' The inner loop repeats the wait, raising DoEvents each time, until it reports True.
            ' The outer loop ends at the first such wake-up that delivers no task.
            Do

                oTaskFromTaskDone = Nothing

                Do
                    RaiseEvent DoEvents()
                    bBool = m_SchedulerService.AsyncWaitForTaskCompletion(500, oTaskFromTaskDone)
                Loop While bBool = False

                If Not oTaskFromTaskDone Is Nothing Then
                    If oTaskFromTaskDone.ErrorCode = eReturnCode.ReturnCodeError Or oTaskFromTaskDone.ErrorCode = eReturnCode.ReturnCodeCancel Then
                        Log(ErrorTypes.Error, String.Format(m_oResMgr.GetString("DocSeparationError"), oTaskFromTaskDone.GlobalDocumentID.ToString()), oTaskFromTaskDone.ErrorMessage)
                        bError = True
                    Else
                        Log(ErrorTypes.Info, "", String.Format(m_oResMgr.GetString("SeparationDone"), (oTaskFromTaskDone.GlobalDocumentID + 1).ToString()))
                    End If
                End If

            Loop While Not oTaskFromTaskDone Is Nothing

            ' Terminate the thread to wait on complete event.
            m_SchedulerService.StopAsyncWaitThread()

            ' Example: separation reporting 12 pages for a volume already at 30 leaves 42; a
            ' volume not counted yet starts at 12.
            mapVolumePageOfSeparations = m_oBatch.SeparateDocuments()
            For Each iId In m_oBatch.KCVolumeIDs
                If mapVolumePageOfSeparations.ContainsKey(iId) Then
                    If m_mapTotalVolumePages.ContainsKey(iId) Then
                        ' Some pages have been processed
                        m_mapTotalVolumePages(iId) += mapVolumePageOfSeparations(iId)   ' Update the licence count.
                    Else
                        m_mapTotalVolumePages(iId) = mapVolumePageOfSeparations(iId)   ' Keep a count for the licence
                    End If
                End If
            Next
        End If
        Return bError
    End Function

    ''' <summary>
    ''' Sends one processing task per document marked ToProcess, with its classification, extraction
    ''' and validation flags, and reports the others as skipped by 1-based number. Each completed
    ''' task is handled through ProcessResults, and a stop during the wait cancels the scheduler
    ''' session once. It then saves the root folder and returns True when any task failed or was
    ''' cancelled; exceptions are logged and rethrown after the wait thread is stopped.
    ''' </summary>
    Private Function InternalPerformDocumentProcessing() As Boolean
        Dim iNumberOfStartedTasks As Int32 = 0

        Dim bDoFoldering As Boolean = False
        Dim iDocNo As Int32
        Dim oTask As SchedulerTask

        For iDocNo = 0 To m_oBatch.DocsToProcess.Count - 1
            Dim docInfo As MailroomDocument = m_oBatch.DocsToProcess(iDocNo)
            If Not docInfo.ToProcess Then
                Log(ErrorTypes.Info, "", String.Format(m_oResMgr.GetString("Skipping Document"), (iDocNo + 1).ToString()))
                RaiseEvent DocumentSkipped(iDocNo + 1)
            Else

                'Unload document if already loaded, since it can be modified by Cascade objects
                If docInfo.XDocInfo.IsDocumentLoaded Then
                    docInfo.XDocInfo.UnloadDocument()
                End If
                oTask = New SchedulerTask()
                oTask.InitForProcessDocument(m_CurrentFolderFilename, m_ProjPath, m_lActiveBatManInstance, docInfo.XDocInfo.GlobalIndex, docInfo.doClassification, docInfo.doExtraction, docInfo.doValidation, docInfo.XDocInfo.PageCount)
                m_SchedulerService.ProcessTask(oTask)
                iNumberOfStartedTasks = iNumberOfStartedTasks + 1
            End If
        Next

        If iNumberOfStartedTasks > 0 Then
            Log(ErrorTypes.Info, "", String.Format(m_oResMgr.GetString("StartProcessingDocuments"), iNumberOfStartedTasks.ToString()))
        End If

        Dim bTasksCancelled As Boolean = False
        ' Start waiting all modules finished.
        m_SchedulerService.StartAsyncWaitThread(False)
        Try
            Dim oTaskFromTaskDone As SchedulerTask
            Dim bBool As Boolean
            Do
                oTaskFromTaskDone = Nothing

                Do
                    RaiseEvent DoEvents()
                    bBool = m_SchedulerService.AsyncWaitForTaskCompletion(500, oTaskFromTaskDone)
                    ' CancelSession is sent only once; the loop keeps collecting the cancelled
                    ' tasks until the scheduler delivers no more.
                    If m_Terminate AndAlso bTasksCancelled = False Then
                        m_SchedulerService.CancelSession()
                        bTasksCancelled = True
                    End If
                Loop While bBool = False

                If Not oTaskFromTaskDone Is Nothing Then
                    Dim oResult As New ResultClass

                    ' Every result gets ServiceID 1 and the 0-based global index of its document.
                    oResult.ServiceID = 1
                    oResult.DocumentIndex = oTaskFromTaskDone.GlobalDocumentID

                    If oTaskFromTaskDone.ErrorCode = eReturnCode.ReturnCodeError Or oTaskFromTaskDone.ErrorCode = eReturnCode.ReturnCodeCancel Then
                        oResult.ErrorMessage = oTaskFromTaskDone.ErrorMessage
                        oResult.State = ServiceState.ssFailure
                        If bDoFoldering = False Then bDoFoldering = True
                    Else
                        oResult.State = ServiceState.ssSuccess
                    End If

                    ProcessResults(oResult)
                    RaiseEvent DoEvents()
                End If

            Loop While oTaskFromTaskDone IsNot Nothing

        Catch ex As Exception
            Log(ErrorTypes.Error, "InternalPerformDocumentProcessing", ex.Message & vbCrLf & ex.StackTrace)
            Throw
        Finally
            ' Terminate the thread to wait on complete event.
            m_SchedulerService.StopAsyncWaitThread()
        End Try

        m_oBatch.XRootFolder.Save()     ' Update root folder and image information i.e. progress bar results

        Return bDoFoldering

    End Function

    ''' <summary>
    ''' Sends the foldering task, with or without folder extraction, and returns True on failure.
    ''' When the reload succeeds but the root folder cannot be initialized again, the batch is
    ''' rejected, disposed and cleared here and True is returned; the caller detects this through
    ''' m_oBatch being Nothing.
    ''' </summary>
    Private Function InternalPerformFolderProcessing(ByVal bDoFolderExtraction As Boolean) As Boolean
        Dim bBatchError As Boolean
        Dim oModifiedInfo As ModifiedInfo = Nothing
        bBatchError = RaiseEventProcessFolder(oModifiedInfo, bDoFolderExtraction)
        If bBatchError = False Then
            Dim bBool As Boolean
            Dim sError As String
            If m_oBatch.ReloadRootFolder(oModifiedInfo, False) Then
                RaiseEvent Test_AfterDoFoldering(m_oBatch)
                m_oBatch.Refresh()
                sError = String.Empty
                bBool = m_oBatch.InitializeRootFolder(sError)
                If bBool = False Then
                    RejectBatchWithError("InternalPerformFolderProcessing", sError)
                    m_oBatch.Dispose()
                    m_oBatch = Nothing
                    Return True
                End If
            Else
                'Raising this event for well defined unit tests
                RaiseEvent Test_AfterDoFoldering(m_oBatch)
            End If
        End If
        Return bBatchError
    End Function

    Private Sub GenerateVolumeWarnings(ByVal VolumeID As Integer, ByVal Remaining As Integer, ByVal MaxVolumeEverSeen As Integer)
        ' Warns when less than a tenth of the largest count ever stored remains. With a maximum of
        ' 1000, 99 left warns and 100 does not; with a stored maximum of 0, only a negative count
        ' warns.
        If Remaining < (0.1 * MaxVolumeEverSeen) Then
            'Warn user if below 10% 
            Log(ErrorTypes.Warning, "", String.Format(m_oResMgr.GetString("WarningVolumeLow"), VolumeID, Remaining))
        End If
    End Sub

    Private Function GetMaxVolumeFromRegistry(ByVal VolumeID As Integer) As Integer
        ' Reads the stored maximum from the per-user settings under MaxVolume followed by the ID,
        ' such as MaxVolume209, defaulting to 0.
        Return CInt(Galtarix.[Shared].Registry.GetUserSettings("SOFTWARE\Galtarix\Transformation\4.0", "Licenses", "MaxVolume" & VolumeID.ToString, "0"))
    End Function

    Private Sub SetMaxVolumeInRegistry(ByVal VolumeID As Integer, ByVal Remaining As Integer)
        ' Save the max volume ever seen for this licence id
        Galtarix.[Shared].Registry.SaveUserSettings("SOFTWARE\Galtarix\Transformation\4.0", "Licenses", "MaxVolume" & VolumeID.ToString, Remaining.ToString)
    End Sub

    ''' <summary>
    ''' Sends one foldering task and repeats the wait, without raising DoEvents, until it reports
    ''' completion. The change flags are built from the completed task after the wait thread is
    ''' stopped, also on error; an exception during the wait is rethrown after the thread is
    ''' stopped.
    ''' </summary>
    Private Function RaiseEventProcessFolder(ByRef oModifiedInfoInFoldering As ModifiedInfo, ByVal bExtract As Boolean) As Boolean
        Dim oTaskFromTaskDone As SchedulerTask = Nothing
        Dim bError As Boolean = False
        Dim oTask As SchedulerTask
        Dim bTaskDone As Boolean

        oTask = New SchedulerTask()
        oTask.InitForDoFoldering(m_CurrentFolderFilename, m_ProjPath, m_lActiveBatManInstance, bExtract)
        m_SchedulerService.ProcessTask(oTask)
        ' Start waiting all modules finished.
        m_SchedulerService.StartAsyncWaitThread(True)

        Try
            oTaskFromTaskDone = Nothing
            Do
                bTaskDone = m_SchedulerService.AsyncWaitForTaskCompletion(500, oTaskFromTaskDone)
            Loop While bTaskDone = False

            If oTaskFromTaskDone.ErrorCode = eReturnCode.ReturnCodeError Or oTaskFromTaskDone.ErrorCode = eReturnCode.ReturnCodeCancel Then
                bError = True
                Log(ErrorTypes.Error, "RaiseEventProcessFolder", oTaskFromTaskDone.ErrorMessage)
            End If
        Catch ex As Exception
            Throw
        Finally
            ' Terminate the thread to wait on complete event.
            m_SchedulerService.StopAsyncWaitThread()
        End Try

        oModifiedInfoInFoldering = New ModifiedInfo(oTaskFromTaskDone.BatchStructureModified, _
                    oTaskFromTaskDone.FolderFieldsModified, _
                    oTaskFromTaskDone.DocumentStructureModified, _
                    oTaskFromTaskDone.DocumentFieldsModified, _
                    oTaskFromTaskDone.DocumentsClassChanged)

        Return bError

    End Function

    ''' <summary>
    ''' Sends the open-batch task for the root folder file and waits for it, raising DoEvents on
    ''' each round. A cancelled or failed task returns True with its message in sErrorMessage; the
    ''' change flags the task reports are returned in every case.
    ''' </summary>
    Private Function RaiseEventBatchOpened(ByRef oModifiedInfo As ModifiedInfo, ByRef sErrorMessage As String) As Boolean
        Dim bEventError As Boolean = False
        Dim bTaskDone As Boolean
        Dim oTask As SchedulerTask

        oTask = New SchedulerTask()
        oTask.InitForOpenBatch(m_CurrentFolderFilename, m_ProjPath, m_lActiveBatManInstance)

        ' Start thread to wait maxTask SchedulerTask eventes.
        m_SchedulerService.ProcessTask(oTask)
        bTaskDone = False
        m_SchedulerService.StartAsyncWaitThread(True)

        Dim oTaskFromTaskDone As SchedulerTask
        Do
            oTaskFromTaskDone = Nothing

            RaiseEvent DoEvents()

            bTaskDone = m_SchedulerService.AsyncWaitForTaskCompletion(500, oTaskFromTaskDone)
        Loop While bTaskDone = False

        m_SchedulerService.StopAsyncWaitThread()

        If oTaskFromTaskDone.ErrorCode = eReturnCode.ReturnCodeCancel Or oTaskFromTaskDone.ErrorCode = eReturnCode.ReturnCodeError Then
            bEventError = True
            sErrorMessage = oTaskFromTaskDone.ErrorMessage
            Log(ErrorTypes.Error, "RaiseEventBatchOpened", oTaskFromTaskDone.ErrorMessage)
        End If

        oModifiedInfo = New ModifiedInfo(oTaskFromTaskDone.BatchStructureModified, _
            oTaskFromTaskDone.FolderFieldsModified, _
            oTaskFromTaskDone.DocumentStructureModified, _
            oTaskFromTaskDone.DocumentFieldsModified, _
            oTaskFromTaskDone.DocumentsClassChanged)

        Return bEventError
    End Function

    ''' <summary>
    ''' Maps the capture close mode to the scheduler's close mode and a short name used in the error
    ''' log entry. It then sends the close task for the given folder file and waits for it, as the
    ''' open step does. Returns True with the scheduler's message on cancel or error, and the
    ''' reported change flags in all cases.
    ''' </summary>
    Private Function RaiseEventBatchClosed(ByVal CloseMode As CscBatchCloseMode, ByVal sFolderFileName As String, ByRef oModifiedInfo As ModifiedInfo, ByRef sErrorMessage As String) As Boolean
        Dim eSchedulerCloseMode As Galtarix.Server.Scheduler.[Interface].eBatchCloseMode
        Dim bEventError As Boolean = False
        Dim bTaskDone As Boolean
        Dim oTask As SchedulerTask = New SchedulerTask()
        Dim oTaskFromTaskDone As SchedulerTask
        Dim sCloseName As String = String.Empty

        Select Case CloseMode
            Case CscBatchCloseMode.CscBatchCloseMode_Error
                eSchedulerCloseMode = Galtarix.Server.Scheduler.[Interface].eBatchCloseMode.BatchCloseModeError
                sCloseName = "CloseModeError"
            Case CscBatchCloseMode.CscBatchCloseMode_Final
                eSchedulerCloseMode = Galtarix.Server.Scheduler.[Interface].eBatchCloseMode.BatchCloseModeFinal
                sCloseName = "CloseModeFinal"
            Case CscBatchCloseMode.CscBatchCloseMode_Suspend
                eSchedulerCloseMode = Galtarix.Server.Scheduler.[Interface].eBatchCloseMode.BatchCloseModeSuspend
                sCloseName = "CloseModeSuspend"
            Case CscBatchCloseMode.CscBatchCloseMode_ChildrenClose
                eSchedulerCloseMode = Galtarix.Server.Scheduler.[Interface].eBatchCloseMode.BatchCloseModeChildrenClose
                sCloseName = "CloseModeChild"
            Case CscBatchCloseMode.CscBatchCloseMode_ParentClose
                eSchedulerCloseMode = Galtarix.Server.Scheduler.[Interface].eBatchCloseMode.BatchCloseModeParentClose
                sCloseName = "CloseModeParent"
        End Select

        oTask.InitForCloseBatch(sFolderFileName, m_ProjPath, m_lActiveBatManInstance, eSchedulerCloseMode)
        ' Processing service
        ' Start thread to wait maxTask SchedulerTask eventes.
        m_SchedulerService.ProcessTask(oTask)
        bTaskDone = False
        m_SchedulerService.StartAsyncWaitThread(True)
        Do
            oTaskFromTaskDone = Nothing

            RaiseEvent DoEvents()

            bTaskDone = m_SchedulerService.AsyncWaitForTaskCompletion(500, oTaskFromTaskDone)
        Loop While bTaskDone = False

        ' Terminate the thread to wait on complete event.
        m_SchedulerService.StopAsyncWaitThread()

        If oTaskFromTaskDone.ErrorCode = eReturnCode.ReturnCodeCancel Or oTaskFromTaskDone.ErrorCode = eReturnCode.ReturnCodeError Then
            bEventError = True
            sErrorMessage = oTaskFromTaskDone.ErrorMessage
            Log(ErrorTypes.Error, "RaiseEventBatchClosed (" & sCloseName & ")", sErrorMessage)
        End If

        oModifiedInfo = New ModifiedInfo(oTaskFromTaskDone.BatchStructureModified, _
            oTaskFromTaskDone.FolderFieldsModified, _
            oTaskFromTaskDone.DocumentStructureModified, _
            oTaskFromTaskDone.DocumentFieldsModified, _
            oTaskFromTaskDone.DocumentsClassChanged)

        Return bEventError
    End Function

    ''' <summary>
    ''' Applies one finished document's result to the batch. It finds the document by the GUID
    ''' stored with its root folder entry, loads its XDoc, updates report values or rejects the
    ''' document, and saves it back. It then adds its license page usage to m_mapTotalVolumePages
    ''' and reports the outcome. If the XDoc cannot be loaded, the error is logged and nothing else
    ''' is done for that document.
    ''' </summary>
    Private Sub ProcessResults(ByVal DocResult As ResultClass)
        Dim bOK As Boolean
        Dim bValidDoc As Boolean
        Dim iAllFieldCount As Integer
        Dim strClassName As String
        Dim iValidFieldCount As Integer
        Dim iDocID As Int32 = DocResult.DocumentIndex
        Dim iServiceID As Int32 = DocResult.ServiceID
        Dim iVolCount As Int32
        Dim iExtractedDocGuidID As String
        Dim oMailDoc As MailroomDocument
        Dim oDocInfo As CscXDocInfo
        Dim oXDoc As Galtarix.Cascade.XDoc.CscXDocument

        Log(ErrorTypes.Info, "", String.Format(m_oResMgr.GetString("Processing Results of Document"), (iDocID + 1).ToString()))

        oDocInfo = CType(m_oBatch.XRootFolder.GetDocInfoByGlobalIndex(iDocID), CscXDocInfo)
        iExtractedDocGuidID = oDocInfo.XValues("__DOCGUID")
        oMailDoc = m_oBatch.GetMailroomDocByGUID(iExtractedDocGuidID)
        LogDebug(ErrorTypes.Info, "", "oMailDoc.GUID: " & iExtractedDocGuidID)
        Dim sLoadXdocError As String = ""
        bOK = oMailDoc.LoadXDoc(m_oBatch.SupportHighAvailability, sLoadXdocError)
        If bOK = False Then
            Log(ErrorTypes.Error, "ProcessResults", sLoadXdocError)
            Exit Sub
        End If
        oXDoc = oMailDoc.XDocInfo.XDocument

        Try
            If DocResult.State = ServiceState.ssSuccess Then
                ' The XDoc values written by the scheduler are reloaded, but the GUID used to find
                ' the document is kept: if it changed, a warning is logged and the old one
                ' restored.
                Dim sDocGUIDOld As String = oMailDoc.XDocInfo.XValues("__DOCGUID")
                oMailDoc.XDocInfo.ReloadXValuesFromXDoc()
                Dim sDocGUIDNew As String = oMailDoc.XDocInfo.XValues("__DOCGUID")
                If sDocGUIDOld <> sDocGUIDNew Then
                    Log(ErrorTypes.Warning, "ProcessResults", String.Format(m_oResMgr.GetString("Log_GuidChanged"), sDocGUIDOld, sDocGUIDNew))
                    oMailDoc.XDocInfo.XValues.Set("__DOCGUID", sDocGUIDOld)
                End If

                Dim bClassificationConfident As Boolean = Not oMailDoc.XDocInfo.XDocument.ClassificationUnconfident
                Dim oClassificationResult As Galtarix.Cascade.XDoc.ICscResult = oMailDoc.XDocInfo.XDocument.ClassificationResult
                If oClassificationResult IsNot Nothing Then
                    Dim iSuggestedClass As Int32
                    Dim oSuggestedClass As CscClass

                    ' The final class wins when it is set, otherwise the best class is used; its
                    ' confidence is written as a percentage, for example 0.5 as 50.
                    If oClassificationResult.FinalClassId(0) <> 0 Then
                        iSuggestedClass = oClassificationResult.FinalClassId(0)
                    Else
                        iSuggestedClass = oClassificationResult.BestClassId(0)
                    End If
                    oSuggestedClass = m_oBatch.CascadeProject.ClassByID(iSuggestedClass)
                    If Not oSuggestedClass Is Nothing Then
                        oMailDoc.SetCSSValue("Galtarix.Transformation.Reports.SuggestedDocumentType", oSuggestedClass.Name, m_oBatch.UseUTF7Encoding)
                    End If
                    oMailDoc.SetCSSValue("Galtarix.Transformation.Reports.ClassificationConfidence", (oClassificationResult.Confidence(iSuggestedClass) * 100).ToString(), m_oBatch.UseUTF7Encoding)
                End If
                ' Written as 1 or 0 from the XDoc's unconfident flag, even when there is no
                ' classification result.
                oMailDoc.SetCSSValue("Galtarix.Transformation.Reports.ClassificationIsConfident", CStr(IIf(bClassificationConfident, "1", "0")), m_oBatch.UseUTF7Encoding)
            Else
                ' A failed or cancelled task rejects only this document, with the scheduler's
                ' message, and the batch continues.
                oMailDoc.Reject(DocResult.ErrorMessage)
                Log(ErrorTypes.Error, "", String.Format(m_oResMgr.GetString("DocProcessingError"), iDocID + 1) & DocResult.ErrorMessage)
            End If

            oMailDoc.SaveXDocToCapture()

            ' The done flags are raised only for the steps the document was asked to do.
            If oMailDoc.doClassification Then oMailDoc.IsClassified = True
            If oMailDoc.doExtraction Then oMailDoc.IsExtracted = True
            oMailDoc.IsValid = oXDoc.Valid

        Catch ex As Exception
            Log(ErrorTypes.Error, "ProcessResults", ex.Message)
        End Try

        oMailDoc = m_oBatch.DocsToProcess(iDocID)

        Dim iLicenseGoneFull As Int32
        Dim iLicenseGoneBase As Int32
        Dim iLicenseRemainingFull As Int32
        Dim iLicenseRemainingBase As Int32
        Dim iLicenseGoneAdd As Int32
        Dim iLicenseRemainingAdd As Int32
        Dim iVolCountFull As Int32

        ' Pages for 209, together with 210 when the batch has it, are derived from the counters
        ' stored in the XDoc, the counts already recorded for the document, and the counts for
        ' 208. Example: XDoc counter 6 for 209, with 2 recorded on 209 and 4 on 208, gives 6 minus
        ' the larger of 2 and 4, so 2 pages.
        If m_oBatch.KCVolumeIDs.Contains(209) Then
            iLicenseGoneFull = oMailDoc.GetLicenseCounted(208)
            iLicenseGoneBase = oMailDoc.GetLicenseCounted(209)
            iLicenseRemainingFull = oMailDoc.GetLicenseCounterFromXDoc(208, oXDoc)
            iLicenseRemainingBase = oMailDoc.GetLicenseCounterFromXDoc(209, oXDoc)

            iVolCountFull = iLicenseRemainingFull - iLicenseGoneFull

            iVolCount = iLicenseRemainingBase - System.Math.Max(iLicenseGoneBase, iLicenseGoneFull)

            If m_oBatch.KCVolumeIDs.Contains(210) Then
                iLicenseGoneAdd = oMailDoc.GetLicenseCounted(210)
                iLicenseRemainingAdd = oMailDoc.GetLicenseCounterFromXDoc(210, oXDoc)

                Dim iVolCountAdd As Int32 = iLicenseRemainingAdd - System.Math.Max(iLicenseGoneAdd, iLicenseGoneFull)

                ' When both the 209 and 210 results are 0 or less, 209 takes the 208 difference
                ' instead; both results are then clamped at 0 before being added.
                If iVolCount <= 0 And iVolCountAdd <= 0 Then
                    iVolCount = iVolCountFull
                End If
                iVolCount = System.Math.Max(0, iVolCount)
                iVolCountAdd = System.Math.Max(0, iVolCountAdd)
                If m_mapTotalVolumePages.ContainsKey(209) Then
                    m_mapTotalVolumePages(209) += iVolCount
                Else
                    m_mapTotalVolumePages(209) = iVolCount
                End If
                If m_mapTotalVolumePages.ContainsKey(210) Then
                    m_mapTotalVolumePages(210) += iVolCountAdd
                Else
                    m_mapTotalVolumePages(210) = iVolCountAdd
                End If
            Else
                ' Without 210, the 208 difference replaces a 209 result of 0 or less, again
                ' clamped at 0.
                If iVolCount <= 0 Then
                    iVolCount = iVolCountFull
                End If
                iVolCount = System.Math.Max(0, iVolCount)
                If m_mapTotalVolumePages.ContainsKey(209) Then
                    m_mapTotalVolumePages(209) += iVolCount
                Else
                    m_mapTotalVolumePages(209) = iVolCount
                End If
            End If

        End If

        Dim iVolume As Int32
        Dim iVolCountOther As Int32
        ' Every other volume adds the plain difference between its XDoc counter and the count
        ' already recorded for the document, without clamping.
        For Each iVolume In m_oBatch.KCVolumeIDs

            If iVolume = 209 Or iVolume = 210 Then
                ' Already done
            Else
                iVolCountOther = oMailDoc.GetLicenseCounterFromXDoc(iVolume, oXDoc) - oMailDoc.GetLicenseCounted(iVolume)

                If m_mapTotalVolumePages.ContainsKey(iVolume) Then
                    m_mapTotalVolumePages(iVolume) += iVolCountOther
                Else
                    m_mapTotalVolumePages(iVolume) = iVolCountOther
                End If
            End If
        Next

        iValidFieldCount = oMailDoc.NumberOfValidFields
        bValidDoc = True
        ' Field count and validity come from the XDoc only while it is loaded. Otherwise the count
        ' stays 0, the document counts as valid and its class is reported as not classified.
        If oMailDoc.XDocInfo.IsDocumentLoaded Then
            iAllFieldCount = oXDoc.Fields.Count
            bValidDoc = oXDoc.Valid
            strClassName = oXDoc.ExtractionClass
        Else
            strClassName = m_oResMgr.GetString("NotClassified")
        End If
        oMailDoc.XDocInfo.UnloadDocument()
        If oMailDoc.IsClassified Then
            Log(ErrorTypes.Info, "", String.Format(m_oResMgr.GetString("Form type associated with class"), oMailDoc.FormTypeName, strClassName))
            Log(ErrorTypes.Info, "", String.Format(m_oResMgr.GetString("Document classified as"), strClassName))
        End If

        ' The test is on the configured mode, not the active instance. Only a Server1 module whose
        ' batch has FirstServerDoesExtraction False skips the extraction line and
        ' ExtractionFinished; in Both mode they are raised for every document.
        If Not (m_eBatchMode = eBatchMode.Server1 And Not m_oBatch.FirstServerDoesExtraction) Then
            If oMailDoc.IsExtracted Then
                Log(ErrorTypes.Info, "", String.Format(m_oResMgr.GetString("Document extracted successfully"), iValidFieldCount.ToString()))
            End If

            RaiseEvent ExtractionFinished(iDocID + 1, iServiceID, oMailDoc.Filename, strClassName, oMailDoc.PageCount, iAllFieldCount, oMailDoc.NumberOfValidFields, bValidDoc)
        End If

    End Sub

#End Region    'Private functions

#End Region 'Galtarix Module-Specific Modifications

End Class
