' Runs an unattended capture module that opens batches from a batch manager, feeds each eligible
' document to an online learning manager and closes each batch as ready, suspended or failed.
' Login must be called first: it sets the daily log file, creates the batch manager and starts the
' reporting session that ProcessBatch and InternalProcessActiveBatch use later. ProcessBatch loops
' over batches and hands each open one to InternalProcessActiveBatch, which builds a
' MailroomBatch, loads or reuses the project and walks the documents. The shared terminate flag
' and waiting signal let StopBatch interrupt this loop from another thread. All log output goes
' through Log or LogDebug, which number each line, append it to a daily file under a named system
' mutex and raise LogEvent.
Imports Galtarix.Capture.BatchData
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.Project
Imports System
Imports System.Diagnostics
Imports System.IO
Imports System.Threading
Imports System.Globalization
Imports System.Security.Principal
Imports System.Security.AccessControl
Imports Galtarix.Capture.Mailroom.BatchData
Imports Galtarix.Mailroom.NewSamples
Imports Galtarix.Reporting.Integration
Imports Galtarix.Mailroom.Reporting.Session
Imports Galtarix.OEM
Imports Galtarix.Capture.Mailroom.Common
Imports Galtarix.Mailroom.Common

Namespace Galtarix.Capture.KBModule
Public Class clsKBModule

#Region "Constants"
    ''' <summary>
    ''' Shared stop flag read by ProcessBatch, by the document loop and when choosing between
    ''' suspending and releasing a batch; once set it stays set for the whole process, because
    ''' nothing shown resets it.
    ''' </summary>
    Public Shared m_Terminate As Boolean = False
    Public Shared m_StopBackgroundThreads As Boolean = False
    ''' <summary>
    ''' Passed to each OnlineLearningManager, so setting it in StopBatch also releases that manager
    ''' from any wait on it.
    ''' </summary>
    Public Shared m_TerminateWaitingSignal As New Galtarix.[Shared].FileFunctions.clsSignal()   'New signal object to decrease CPU load if no docs to process

#End Region

#Region "Properties"
    Public Event LogEvent(ByVal type As Galtarix.Mailroom.Common.modMain.eLogType, ByVal info As String)
    Public Event BatchOpen(ByVal BatchName As String, ByVal BatchClass As String)
    Public Event BatchClosed(ByVal bTerminate As Boolean, ByVal strDescription As String)

    Public Event DetailedDescription(ByVal errType As Galtarix.Mailroom.Common.modMain.eLogType, ByVal strFunction As String, ByVal strDescription As String)
    Public Event NumberOfDocuments(ByVal NumberOfDocuments As Integer, ByVal DocID As Integer)
    Public Event BatchAvailable()

    ''' <summary>
    ''' Sets the flag before signalling, so a thread woken by the signal already sees the stop
    ''' request when it checks the flag.
    ''' </summary>
    Public Shared Sub StopBatch()
        m_Terminate = True

        m_TerminateWaitingSignal.SetSignal()        'Let signal set event to avoid waiting for signal
    End Sub

    Private WithEvents m_BatMan As ACBatchManager
    Private WithEvents m_oReportingSession As KBLearningServer
    Private WithEvents m_oBatch As MailroomBatch

    ''' <summary>
    ''' Keeps ProcessBatch from logging the no-active-batch message on every poll: it is set after
    ''' the first message and cleared again whenever a batch opens.
    ''' </summary>
    Private m_NoActiveBatchMessageDisplayed As Boolean = False

    Private m_IOEM As IOEM_KBModuleServer

    Private m_sCaptureAppTitle As String = String.Empty
    ''' <summary>
    ''' True until the first Log call, which records the thread's culture; every later Log call puts
    ''' that culture back on the calling thread.
    ''' </summary>
    Private m_bFirstLog As Boolean = True
    Private m_ExtendedLogging As Boolean = False
    Private m_Culture As CultureInfo
    Private m_UICulture As CultureInfo
    ''' <summary>
    ''' Created lazily by MutexLock; guards the daily log file for LogToFile and
    ''' GetCurrentErrorNumber.
    ''' </summary>
    Private m_LogMutex As System.Threading.Mutex
    Private m_PrivateFolder As String
    ''' <summary>
    ''' Reset per batch in InternalProcessActiveBatch so the max-document-count warning is logged at
    ''' most once per batch.
    ''' </summary>
    Private m_bWarnedAboutMaxDocCountReached As Boolean
#End Region

    ' Possible events
    Private Sub m_oBatMan_BatchAvailable() Handles m_BatMan.BatchAvailable
        RaiseEvent BatchAvailable()
    End Sub

    Public Function getBatchManager() As ACBatchManager
        Return m_BatMan
    End Function

    ''' <summary>
    ''' With no OEM object, InitOem builds one and activates licensing, and any failure throws; with
    ''' a supplied OEM, licensing is activated but its result is not checked. Extended logging is
    ''' turned on when the DEBUGKBMODULE environment variable exists or the shared setting for this
    ''' OEM says so.
    ''' </summary>
    Public Sub New(Optional ByVal OEM As IOEM_KBModuleServer = Nothing, Optional ByVal OEMFolder As String = "")
        ' Registered first so that Galtarix.Reporting.Integration can be found in this module's
        ' folder when later code needs it.
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf Me.CurrentDomain_AssemblyResolve

        m_sCaptureAppTitle = Galtarix.Capture.BatchDef.AscentInfo.AppTitleWithoutVersion

        If (OEM Is Nothing) Then
            If (InitOem() = False) Then
                Throw New Exception("OEM initialization failed!")
            End If
        Else
            m_IOEM = OEM
            m_PrivateFolder = OEMFolder

            Me.InitComponent_Licensing()
        End If

        If m_ExtendedLogging = False Then
            m_ExtendedLogging = (System.Environment.GetEnvironmentVariables.Contains("DEBUGKBMODULE") OrElse Galtarix.Capture.Mailroom.Common.[Global].IsExtendedLoggingActivated(m_IOEM))
        End If
    End Sub 'New

    Public ReadOnly Property BatchNotificationAvailable() As Boolean
        Get
            Return (m_BatMan.BatchNotificationAvailable)
        End Get
    End Property

    Private ReadOnly Property OEMPrivateFolder() As String
        Get
            Return (m_PrivateFolder)
        End Get
    End Property

    Public ReadOnly Property OEM() As IOEM_KBModuleServer
        Get
            Return (m_IOEM)
        End Get
    End Property

    Private Sub m_oBatch_BatchLog(ByVal eType As Galtarix.Capture.Mailroom.Common.[Global].ErrorTypes, ByVal strFunction As String, ByVal strError As String) Handles m_oBatch.Log
        Log(eType, strFunction, strError)
    End Sub

    Private Sub m_oBatch_LogDebug(ByVal eType As Galtarix.Capture.Mailroom.Common.[Global].ErrorTypes, ByVal strFunction As String, ByVal strError As String) Handles m_oBatch.LogDebug
        LogDebug(eType, strFunction, strError)
    End Sub

    ''' <summary>
    ''' Writes only when extended logging is on, so lines come from this method solely in debug
    ''' mode; it shares the running number with Log, so debug and normal lines stay in one sequence
    ''' in the file.
    ''' </summary>
    Private Sub LogDebug(ByVal eType As Galtarix.Mailroom.Common.modMain.eLogType, ByVal strFunction As String, Optional ByVal strError As String = "", Optional ByVal lErrNumber As Integer = 0)
        If (m_ExtendedLogging = False) Then
            Exit Sub
        End If

        Dim strLog As String
        Dim strTime As String
        Dim sType As String = ""

        ' Uses the incremented field directly rather than the return value; the number written
        ' below is m_ErrorNumber after this increment.
        IncreaseErrorNumber()
        strTime = Format(Now, "T")

        Select Case eType
            Case Galtarix.Mailroom.Common.modMain.eLogType.elogError
                sType = "[Error]  "
                If Len(strError) = 0 Then
                    'Security OK
                    strError = "Error #" & CStr(Err.Number) & " occurred in " & Err.Source & " in line " & CStr(Erl()) & ": " & Err.Description
                Else
                    strError = My.Resources.clsKBModule_lng.ErrorInFunction & strFunction & ": " & strError
                End If
            Case Galtarix.Mailroom.Common.modMain.eLogType.eLogWarning
                sType = "[Warning]"
            Case Galtarix.Mailroom.Common.modMain.eLogType.eLogInfo
                sType = "[Info]   "
        End Select

        ' Always true at this point because of the early exit above, so every line written here
        ' carries a "D" before its type tag, for example "D[Info]".
        If (m_ExtendedLogging = True) Then
            sType = "D" & sType
        End If

        ' Line layout: five-digit process ID, time, type tag, eight-digit running number, message;
        ' GetCurrentErrorNumber relies on the number directly following the first "]".
        strLog = Process.GetCurrentProcess.Id.ToString("00000") & " " & strTime & " " & sType & " " & Format(m_ErrorNumber, "00000000") & " " & strError

        LogToFile(strLog)

        RaiseEvent LogEvent(eType, strLog)
    End Sub

    Private Sub BatchLog(ByVal eType As Galtarix.Capture.Mailroom.Common.[Global].ErrorTypes, ByVal strFunction As String, ByVal strError As String)
        Log(eType, strFunction, strError)
    End Sub

    ''' <summary>
    ''' Central logger: it numbers the line, restores the culture, raises DetailedDescription with
    ''' the raw text, writes the line with process ID to the file and raises LogEvent without the
    ''' process ID.
    ''' </summary>
    Private Sub Log(ByVal eType As Galtarix.Mailroom.Common.modMain.eLogType, ByVal strFunction As String, Optional ByVal strError As String = "", Optional ByVal lErrNumber As Integer = 0)
        Dim strLog As String
        Dim strTime As String
        Dim sType As String = ""
        Dim iErrorNumber As Integer

        iErrorNumber = IncreaseErrorNumber()

        ' The first call records the culture of the calling thread; later calls force that culture
        ' back on whatever thread logs, so formatted times and resource texts use the same
        ' culture.
        If (m_bFirstLog = True) Then
            m_Culture = Thread.CurrentThread.CurrentCulture
            m_UICulture = Thread.CurrentThread.CurrentUICulture
            m_bFirstLog = False
        Else
            'Avoid destroyed / non accessible databases
            Thread.CurrentThread.CurrentCulture = m_Culture
            Thread.CurrentThread.CurrentUICulture = m_UICulture
        End If

        strTime = Format(Now, "T")

        ' Raised before the message is reformatted, so listeners get the original function name
        ' and error text.
        RaiseEvent DetailedDescription(eType, strFunction, strError)

        Select Case eType
            Case Galtarix.Mailroom.Common.modMain.eLogType.elogError
                sType = "[Error]  "
                ' Building the error text can fail, for example if the resource lookup throws; the
                ' line is then still written with a bare "Error: " text.
                Try
                    If Len(strError) = 0 Then
                        'Security OK
                        strError = "Error #" & CStr(Err.Number) & " occurred in " & Err.Source & " in line " & CStr(Erl()) & ": " & Err.Description
                    Else
                        strError = My.Resources.clsKBModule_lng.ErrorInFunction & strFunction & ": " & strError
                    End If
                Catch e As Exception
                    strError = "Error: "
                End Try
            Case Galtarix.Mailroom.Common.modMain.eLogType.eLogWarning
                sType = "[Warning]"
            Case Galtarix.Mailroom.Common.modMain.eLogType.eLogInfo
                sType = "[Info]   "
        End Select

        strLog = Process.GetCurrentProcess.Id.ToString("00000") & " " & strTime & " " & sType & " " & Format(iErrorNumber, "00000000") & " " & strError

        LogToFile(strLog)

        ' The event text drops the process ID that the file line carries, so listeners see time,
        ' type, number and message only.
        strLog = strTime & " " & sType & " " & Format(iErrorNumber, "00000000") & " " & strError
        RaiseEvent LogEvent(eType, strLog)
    End Sub

    Private Sub LogToFile(ByVal strLog As String)
        Dim sWriter As StreamWriter = Nothing

        ' The mutex is released in Finally, also when the error-log call below throws.
        MutexLock()

        Try
            'Security OK
            If System.IO.File.Exists(m_DailyLogfile) Then
                sWriter = System.IO.File.AppendText(m_DailyLogfile)
            Else
                sWriter = System.IO.File.CreateText(m_DailyLogfile)
            End If
            sWriter.WriteLine(strLog)
            sWriter.Close()
        Catch ex As Exception
            If (sWriter IsNot Nothing) Then
                sWriter.Close()
            End If

            If (m_BatMan IsNot Nothing) Then
                m_BatMan.WriteErrorLog(0, 0, 0, "LogToFile", 0, ex.Message, False)
            End If
        Finally
            MutexUnlock()
        End Try
    End Sub

    Private Sub LogMessage(ByVal type As Galtarix.Mailroom.Common.modMain.eLogType, ByVal S As String)
        RaiseEvent LogEvent(type, S)
    End Sub

    Private m_DailyLogfile As String

    ''' <summary>
    ''' Builds the path as log folder, prefix, underscore, four-digit year, two-digit month and day,
    ''' then ".txt"; for prefix "KB" the name is "KB_" plus eight date digits plus ".txt". Called at
    ''' login and again before each ProcessBatch so a new day switches to a new file.
    ''' </summary>
    Private Sub CreateDailyLogfileName(ByVal sLogFilePrefix As String)
        Dim sDate As String
        Dim sDailyLogfileName As String

        sDate = Format(Year(Now), "0000") + Format(Month(Now), "00") + Format(Day(Now), "00")
        sDailyLogfileName = sLogFilePrefix + "_" + sDate + ".txt"

        m_DailyLogfile = Galtarix.Capture.Mailroom.Common.[Global].LogFilePath() & "\" & sDailyLogfileName

        ' Continuing an existing daily file resumes its numbering from the last line; a new file
        ' restarts at zero, so the first line written gets number 1.
        If (System.IO.File.Exists(m_DailyLogfile)) Then
            m_ErrorNumber = GetCurrentErrorNumber()
        Else
            m_ErrorNumber = 0
        End If

        ' The folder is created only after the existence check above; when it is missing that
        ' check is false and numbering starts at zero.
        If (Directory.Exists(Galtarix.Capture.Mailroom.Common.[Global].LogFilePath()) = False) Then
            Directory.CreateDirectory(Galtarix.Capture.Mailroom.Common.[Global].LogFilePath())
        End If
    End Sub

    Private m_ErrorNumber As Integer

    ''' <summary>
    ''' Reads the whole file under the log mutex, keeps the last non-empty line seen before end of
    ''' file, strips all spaces and takes the eight characters after the first "]".
    ''' </summary>
    Private Function GetCurrentErrorNumber() As Integer
        Dim S As String
        Dim smaller As String
        Dim sReader As StreamReader = Nothing
        Dim pos As Integer

        S = ""

        If (System.IO.File.Exists(m_DailyLogfile)) Then
            MutexLock()

            Try
                sReader = System.IO.File.OpenText(m_DailyLogfile)

                ' When ReadLine returns Nothing, smaller still holds the previous line, which is
                ' the last line of the file.
                Do
                    smaller = S
                    S = sReader.ReadLine()
                Loop While (S IsNot Nothing)

                ' Example: "01234 10:15:30 [Info]    00000042 Batch opened" becomes
                ' "0123410:15:30[Info]00000042Batchopened"; the first "]" is followed by
                ' "00000042", giving 42.
                smaller = Replace(smaller, " ", "")
                pos = InStr(smaller, "]")
            Finally
                If (sReader IsNot Nothing) Then
                    sReader.Close()
                End If

                MutexUnlock()
            End Try

            ' An empty file leaves smaller empty, and a last line without a numeric field after
            ' "]" also gives zero.
            If (IsNumeric(Mid(smaller, pos + 1, 8)) = False) Or (smaller = "") Then
                Return 0
            Else
                Return (CInt(Mid(smaller, pos + 1, 8)))
            End If
        Else
            Return (0)
        End If
    End Function

    ''' <summary>
    ''' Creates the mutex on first use, then blocks until no other thread or process that opens the
    ''' same named mutex holds it.
    ''' </summary>
    Friend Sub MutexLock()
        If (m_LogMutex Is Nothing) Then
            MutexCreate()
        End If

        m_LogMutex.WaitOne()
    End Sub

    Friend Sub MutexUnlock()
        m_LogMutex.ReleaseMutex()
    End Sub

    ''' <summary>
    ''' Opens or creates a system-wide named mutex, so every process using this name serializes its
    ''' log writes; the access rule grants full control to the account that the SID translates to,
    ''' so processes under other accounts can open it as well.
    ''' </summary>
    Private Sub MutexCreate()
        Dim securityIdentifier As New SecurityIdentifier("S-1-1-0")

        Dim ntAccount As NTAccount = CType(securityIdentifier.Translate(GetType(NTAccount)), NTAccount)
        Dim mutexAccessRule As MutexAccessRule = New MutexAccessRule(ntAccount, MutexRights.FullControl, AccessControlType.Allow)

        Dim mutexSecurity As MutexSecurity = New MutexSecurity()
        mutexSecurity.AddAccessRule(mutexAccessRule)

        Dim blNew As Boolean

        ' False means the mutex is not owned on creation; blNew reports whether it already existed
        ' and is not used further.
        m_LogMutex = New Mutex(False, "GALTARIX_KBModule_LOG_MUTEX", blNew, mutexSecurity)
    End Sub

    ''' <summary>
    ''' Not atomic or locked; concurrent callers in one process can end up with the same number.
    ''' </summary>
    Private Function IncreaseErrorNumber() As Integer
        m_ErrorNumber = m_ErrorNumber + 1

        Return (m_ErrorNumber)
    End Function

    ''' <summary>
    ''' Chooses the OEM resource folder, initializes the OEM object, reads license data and
    ''' activates component licensing, returning False at the first failed step; only a license read
    ''' failure with a message is logged.
    ''' </summary>
    Private Function InitOem() As Boolean
        Dim objLicenseProvider As Galtarix.Licensing.clsLicenseProvider
        Dim objLicenseData As Galtarix.Mailroom.Licensing.LicenseData50
        Dim sError As String
        Dim sModulePath As String = System.Reflection.Assembly.GetExecutingAssembly.Location
        Dim sModuleFolder As String = sModulePath.Substring(0, sModulePath.LastIndexOf("\"c))
        Dim sConfigFilename As String = System.AppDomain.CurrentDomain.SetupInformation.ConfigurationFile

        ' The private folder name is derived from the application configuration file; with no
        ' configuration file it stays Nothing.
        If sConfigFilename IsNot Nothing AndAlso sConfigFilename.Length > 0 Then
            m_PrivateFolder = Galtarix.[Shared].FileFunctions.GetPrivateFolder(sConfigFilename)
        End If

        Dim oOemInfo As New OEMInfo()
        Dim sOemResourcesFolder As String
        ' Uses the private subfolder under the module folder when it exists, otherwise the module
        ' folder itself.
        If Directory.Exists(sModuleFolder + "\" + m_PrivateFolder) Then
            sOemResourcesFolder = sModuleFolder + "\" + m_PrivateFolder
        Else
            sOemResourcesFolder = sModuleFolder
        End If

        Try
            m_IOEM = oOemInfo.InitKBModuleServerResources(sOemResourcesFolder, sOemResourcesFolder)
        Catch ex As Exception
            Return (False)
        End Try

        If (m_IOEM Is Nothing) Then
            Return (False)
        End If

        ' License data is fetched with the OEM message box title, and any error text comes back
        ' through sError.
        objLicenseProvider = New Galtarix.Licensing.clsLicenseProvider
        sError = String.Empty
        objLicenseData = objLicenseProvider.GetLicDataAC(m_IOEM.MsgBoxTitle, sError)

        If IsNothing(objLicenseData) Then
            If (String.IsNullOrEmpty(sError) = False) Then
                Log(Galtarix.Mailroom.Common.modMain.eLogType.elogError, "InitOEM", sError)
            End If

            Return (False)
        Else
            m_IOEM.License.SetLicense(objLicenseData)
        End If

        ' Component licensing is activated only after the license data has been set on the OEM
        ' object.
        If (InitComponent_Licensing() = False) Then
            Return (False)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Must run before ProcessBatch, because it creates m_BatMan and m_oReportingSession, which the
    ''' batch code uses without checks. Returns False with errDescription set when the batch manager
    ''' login fails; reporting setup failures are not caught here.
    ''' </summary>
    Public Function Login(ByRef errDescription As String, ByVal bShowDialog As Boolean, ByVal UserName As String, ByVal Password As String, ByVal reportingEnabled As Boolean, Optional ByVal bNoBoost As Boolean = False) As Boolean
        Dim bNoLogfile As Boolean = False

        ' A failure here only means errors from the login below are not written to the log; the
        ' login still goes ahead.
        Try
            CreateDailyLogfileName(m_IOEM.LogFilePrefix)  'Init MELTEMEX logging
        Catch ex As Exception
            bNoLogfile = True
        End Try

        Try
            ' The ByPassBoost setting is applied after construction and before the runtime session
            ' login.
            m_BatMan = New ACBatchManager("MELTEMEX.KBModule", "MELTEMEX.KBModule", m_IOEM.GaltarixVersion, "", "", "Server")    'Log into Galtarix Capture
            m_BatMan.ByPassBoost = bNoBoost
            m_BatMan.LoginToRuntimeSession(bShowDialog, UserName, Password, True)

            Log(modMain.eLogType.elogInfo, "", String.Format(My.Resources.clsKBModule_lng.Log_VersionInfo, Me.OEM.MsgBoxTitle, m_IOEM.GaltarixVersion))
            Log(modMain.eLogType.elogInfo, "", String.Format(My.Resources.clsKBModule_lng.Info_LoginToAscentSuccessful, m_sCaptureAppTitle))
        Catch ex As Exception
            If (bNoLogfile = False) Then
                Log(modMain.eLogType.elogError, "", String.Format(My.Resources.clsKBModule_lng.Log_VersionInfo, Me.OEM.MsgBoxTitle, m_IOEM.GaltarixVersion))
                Log(modMain.eLogType.elogError, "Login", ex.Message)
            End If

            errDescription = ex.Message

            Return (False)
        End Try

        'Init learning server 
        Dim oSessionInfo As ISessionInfo = Galtarix.Reporting.Integration.Reporting.CreateSessionInfo()
        oSessionInfo.AppId = ""
        oSessionInfo.ModuleName = MailroomBatch.eModuleType.eBA_DocProcessor.ToString
        oSessionInfo.ModuleId = "MELTEMEX.KBModule"
        ' SiteID is a string; it is converted only when non-empty, so an empty ID leaves the
        ' session's SiteId unset, while a non-numeric one makes CInt throw.
        If String.IsNullOrEmpty(m_BatMan.BatchManagerInfo.SiteID) = False Then
            oSessionInfo.SiteId = CInt(m_BatMan.BatchManagerInfo.SiteID)
        End If
        oSessionInfo.SiteName = m_BatMan.BatchManagerInfo.SiteName
        oSessionInfo.Station = m_BatMan.BatchManagerInfo.StationID
        oSessionInfo.UserId = m_BatMan.BatchManagerInfo.UserID
        oSessionInfo.UserName = m_BatMan.BatchManagerInfo.UserName

        ' The constructor argument is True when the caller disabled reporting or the batch manager
        ' lacks reporting support; per-batch enabling happens later in InternalProcessActiveBatch.
        m_oReportingSession = New KBLearningServer(reportingEnabled = False OrElse m_BatMan.SupportsReporting = False)
        Me.m_oReportingSession.Start(oSessionInfo)

        LogDebug(modMain.eLogType.elogInfo, "Login", String.Format(My.Resources.clsKBModule_lng.Info_KCSupportsReporting, m_BatMan.SupportsReporting))

        Return (True)
    End Function

    ''' <summary>
    ''' Errors while disposing the batch manager are swallowed so that the reporting session is
    ''' still stopped; it is enabled just before Stop.
    ''' </summary>
    Public Sub Logout()
        Try
            m_BatMan.Dispose()
            Me.m_BatMan = Nothing
            Log(modMain.eLogType.elogInfo, "", String.Format(My.Resources.clsKBModule_lng.Info_LogoutFromAscentSuccessful, m_sCaptureAppTitle))
        Catch ex As Exception
        End Try

        If (Me.m_oReportingSession IsNot Nothing) Then
            Me.m_oReportingSession.Enable()
            Me.m_oReportingSession.Stop()
        End If
    End Sub

    ''' <summary>
    ''' A positive BatchID opens that batch once; zero or less keeps opening the next available
    ''' batch until none opens or termination is requested.
    ''' </summary>
    Public Sub ProcessBatch(ByVal BatchID As Integer, Optional ByVal bDisplayNoActivateBatchMsg As Boolean = False)
        CreateDailyLogfileName(m_IOEM.LogFilePrefix)  'Just for the case the logging date has changed

        Dim bOpenSuccess As Boolean = True
        Dim bPartialBatchRelease As Boolean = False

        Try
            ' bOpenSuccess is set only from the open calls, so the loop leaves through Exit While
            ' when no batch opens or after a single given batch, or when m_Terminate becomes True.
            While ((bOpenSuccess = True) AndAlso (m_Terminate = False))
                If (BatchID > 0) Then
                    bOpenSuccess = m_BatMan.BatchOpen(BatchID, ACBatchManager.bmProcessMode.ePM_eProcess)
                Else
                    bOpenSuccess = m_BatMan.BatchOpenNext(ACBatchManager.bmProcessMode.ePM_eProcess)
                End If

                If (bOpenSuccess = False) Then
                    'Message: No active batch
                    If (m_NoActiveBatchMessageDisplayed = False) Or (bDisplayNoActivateBatchMsg = True) Then
                        m_NoActiveBatchMessageDisplayed = True
                        Log(modMain.eLogType.elogInfo, "", My.Resources.clsKBModule_lng.NoActiveBatch)
                    End If
                    GC.Collect()
                    GC.WaitForPendingFinalizers()

                    Exit While
                End If

                ' Cleared once a batch opens, so the next empty poll logs the no-active-batch
                ' message again.
                m_NoActiveBatchMessageDisplayed = False
                RaiseEvent BatchOpen(m_BatMan.ActiveBatch.Name, m_BatMan.ActiveBatch.BatchClassName)

                ' bPartialBatchRelease is filled in by InternalProcessActiveBatch and kept for
                ' CloseBatchWithError if an exception follows; the second argument makes a
                ' rejected single batch stop the module.
                InternalProcessActiveBatch(m_BatMan.ActiveBatch, (BatchID > 0), bPartialBatchRelease)

                GC.Collect()

                If (BatchID > 0) Then
                    Exit While
                End If
            End While

        Catch ex As Exception
            Log(modMain.eLogType.elogError, "ProcessBatch", ex.Message)
            Log(modMain.eLogType.elogError, "ProcessBatch", ex.StackTrace)

            ' A batch is closed with error only when the batch manager still has one open; an
            ' exception after the batch was already closed is only logged.
            If m_BatMan.ActiveBatch IsNot Nothing Then
                CloseBatchWithError("ProcessBatch", ex.Message, bPartialBatchRelease)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Processes one open batch: rejects it if its electronic documents are unsupported, sets up
    ''' reporting and the project, runs every eligible document through online learning, then closes
    ''' the batch in reporting and in the batch manager. Exceptions after project setup dispose
    ''' m_oBatch and go up to ProcessBatch.
    ''' </summary>
    Private Sub InternalProcessActiveBatch(ByVal ACDBBatch As ACDB.Batch, ByVal terminateOnBatchClose As Boolean, ByRef PartialBatchRelease As Boolean)
        Dim m_sBatchName As String = ""
        Dim m_sBatchClass As String = ""
        Dim i As Integer
        Dim sError As String = ""
        Dim bWarning As Boolean = False
        Dim oDoc2 As MailroomDocument = Nothing
        Dim m_sBatchJobFolder As String

        m_sBatchName = m_BatMan.ActiveBatch.Name
        m_sBatchClass = m_BatMan.ActiveBatch.BatchClassName
        m_sBatchJobFolder = ""

        ' Batch opened successful
        Log(modMain.eLogType.elogInfo, "", String.Format(My.Resources.clsKBModule_lng.BatchOpened, m_sBatchName, m_sBatchClass))

        ' m_oBatch is a WithEvents field, so its Log and LogDebug events reach this class's log
        ' while the batch is processed.
        m_oBatch = New MailroomBatch(m_BatMan.BatchManagerInfo, ACDBBatch, m_IOEM, MailroomBatch.eModuleType.eBA_DocProcessor, False, m_oReportingSession)

        ' On rejection the batch is closed through RejectBatchErrorCase and BatchClosed is raised
        ' here, so ProcessBatch gets no exception and goes on to the next batch.
        If (m_oBatch.CheckForSupportedEDocuments(sError) = False) Then
            Log(modMain.eLogType.elogError, "InternalProcessActiveBatch", sError)
            Log(modMain.eLogType.elogInfo, "InternalProcessActiveBatch", String.Format(My.Resources.clsKBModule_lng.BatchRejected, m_sBatchName))

            MailroomBatch.RejectBatchErrorCase(m_BatMan, m_oBatch.PartialBatchReleaseResolved, sError)

            If (terminateOnBatchClose) Then
                m_Terminate = True
            End If

            RaiseEvent BatchClosed(m_Terminate, String.Format(My.Resources.clsKBModule_lng.BatchRejected, m_sBatchName))

            m_oBatch.Dispose()
            Exit Sub
        End If

        ' Stored before any step below can throw, so ProcessBatch can close with the right
        ' partial-release setting.
        PartialBatchRelease = m_oBatch.PartialBatchReleaseResolved

        'Init reporting
        If m_oBatch.BatchMapping.CSS_SuppressReporting OrElse m_oBatch.UseReportingForBatch = False Then
            m_oReportingSession.Disable()
        Else
            m_oReportingSession.Enable()
        End If

        Me.LogDebug(modMain.eLogType.elogInfo, "InternalProcessActiveBatch", String.Format(My.Resources.clsKBModule_lng.Info_SuppressReporting, m_oBatch.BatchMapping.CSS_SuppressReporting.ToString()))
        Me.LogDebug(modMain.eLogType.elogInfo, "InternalProcessActiveBatch", String.Format(My.Resources.clsKBModule_lng.Info_UseReportingForBatch, m_oBatch.UseReportingForBatch.ToString()))

        'Init project
        Dim sPublishedDataFolder As String = m_oBatch.CustomPublishedDataFolder("MELTEMEX.Mailroom")
        ' For publish versions other than AC7, a missing published data folder is replaced by an
        ' empty string before the project path is resolved.
        If m_oBatch.BatchMapping.GetPublishCaptureVersion() <> Galtarix.Capture.BatchDef.AscentInfo.eCaptureVersion.eAC7 Then
            If Not System.IO.Directory.Exists(sPublishedDataFolder) Then
                sPublishedDataFolder = ""
            End If
        End If

        Dim sProjectPath As String = m_oBatch.ProjectPath(sPublishedDataFolder)
        Try
            ' The loaded project is cached across batches and reloaded only when the batch uses a
            ' different project path.
            If Not sProjectPath = m_CurrentProjectPath Then
                ' Clearing the path first means a failed load leaves no matching path, so the next
                ' batch tries again instead of using a half-loaded project.
                m_CurrentProjectPath = ""
                m_CurrentProject = New CscProject
                m_CurrentProject.LoadOptions = CscLoadOptions.CscLoadOptionsProjectFile
                m_CurrentProject.Load(sProjectPath)
                m_CurrentProjectPath = sProjectPath
            End If

            m_oBatch.InitProject(m_CurrentProject)
        Catch
            m_oBatch.Dispose()
            Throw
        End Try

        ' The error text is not logged here; the exception goes to ProcessBatch, which logs it and
        ' closes the batch with an error.
        If Not m_oBatch.InitializeRootFolder(sError) Then
            m_oBatch.Dispose()
            Throw New System.Exception(sError)  'Already logged
        End If

        ' Read once; documents are addressed by index 1 to this count.
        Dim l_iNumberOfDocuments As Integer = m_oBatch.TotalACDocumentCount
        m_bWarnedAboutMaxDocCountReached = False

        ' Clears the document count statistics on the root folder before this batch's documents
        ' are processed.
        m_oBatch.XRootFolder.ResetDocumentSessionStatistics(CscXDocModuleStatistic.cscDocModuleStatisticDocCount)

        'SINGLE FILE LEARNING
        Dim l_oBatchInfo As IBatchInfo = m_oBatch.CreateBatchInfo()

        ' The reporting batch is opened before any document is processed, so RejectDocument and
        ' CloseBatch below have an open batch.
        m_oReportingSession.OpenBatch(m_CurrentProject, m_oBatch.XRootFolder, l_oBatchInfo)

        ' Without online learning enabled in the project, no document is touched and the batch is
        ' only logged as not enabled, then closed as usual.
        If (m_CurrentProject.OLEnabled = True) Then
            Dim processResult As OnlineLearningManager.eProcessResult
            Dim DocsCopiedGeneric As Integer
            Dim DocsCopiedSpecific As Integer

            Dim l_oCscXDocInfo As CscXDocInfo

            Try
                ' A new manager is made per batch and dropped after DeinitBatch, so each batch
                ' starts with fresh online learning state.
                m_OnlineLearningManager = New Galtarix.Mailroom.NewSamples.OnlineLearningManager(clsKBModule.m_TerminateWaitingSignal)
                m_OnlineLearningManager.InitHighAvailability(m_oBatch.SupportHighAvailability, m_oBatch.ACBatchSetup.ACConfig.MaxRetrySeconds, m_oBatch.ACBatchSetup.ACConfig.MilliSecondsBetweenTries)
                m_OnlineLearningManager.InitBatch(m_CurrentProject, m_BatMan.ActiveBatch.Name, m_BatMan.ActiveBatch.BatchClassName)

                ' Termination is checked before each document, so a stop request ends the batch
                ' after the current document.
                For i = 1 To l_iNumberOfDocuments
                    oDoc2 = Nothing

                    If (m_Terminate = True) Then
                        Exit For
                    End If

                    ' Reports progress as documents already done, for example 0 of 10 before the
                    ' first document and 9 of 10 before the last.
                    RaiseEvent NumberOfDocuments(l_iNumberOfDocuments, i - 1)

                    oDoc2 = CType(m_oBatch.GetIndexedACDocument(i), MailroomDocument)

                    If Not oDoc2 Is Nothing Then
                        ' Rejected or released documents and those with rejected pages are skipped
                        ' and not marked completed.
                        If (oDoc2.IsRejected = False) AndAlso (oDoc2.Released = False) AndAlso (oDoc2.HasRejectedPages = False) Then
                            l_oCscXDocInfo = oDoc2.XDocInfo
                            ' The two copy counters are passed by reference on every call.
                            processResult = m_OnlineLearningManager.ProcessDoc(l_oCscXDocInfo, DocsCopiedGeneric, DocsCopiedSpecific)

                            ' Reaching the maximum does not stop the loop; the document is still
                            ' marked completed and a warning is logged once per batch.
                            If (processResult = OnlineLearningManager.eProcessResult.eMaxDocCountReached) Then
                                If (m_bWarnedAboutMaxDocCountReached = False) Then
                                    Log(modMain.eLogType.elogWarning, "", String.Format(My.Resources.clsKBModule_lng.MaxDocCountReached, Me.OEM.ProductNameProjectBuilder))
                                    bWarning = True
                                    m_bWarnedAboutMaxDocCountReached = True
                                End If
                            End If

                            oDoc2.SetCompleted()
                        End If
                    End If

                Next i

                oDoc2 = Nothing

                ' The final 10-of-10 progress event is raised only when the loop ran to the end.
                If (m_Terminate = False) Then
                    RaiseEvent NumberOfDocuments(l_iNumberOfDocuments, l_iNumberOfDocuments)
                End If
            Catch e As Exception
                ' oDoc2 is the document being processed, if any. It is rejected in both the batch
                ' and reporting, then the batch object is disposed and the exception goes up to
                ' ProcessBatch, which closes the batch with an error.
                If Not oDoc2 Is Nothing Then
                    oDoc2.Reject(e.Message)
                    Me.m_oReportingSession.RejectDocument(oDoc2.XDocInfo.GUID, e.Message, False)
                End If

                If m_OnlineLearningManager IsNot Nothing Then
                    m_OnlineLearningManager.DeinitBatch()
                End If
                m_OnlineLearningManager = Nothing

                m_oBatch.Dispose()
                Throw e
            End Try

            ' A failed deinit does not fail the batch; it only turns the close message into the
            ' with-warning variant.
            If (m_OnlineLearningManager.DeinitBatch() = False) Then
                bWarning = True
            End If

            m_OnlineLearningManager = Nothing

            'SINGLE FILE LEARNING START
            'copy documents for  generic and specific class for smp learning
            If (DocsCopiedGeneric > 0) Then
                Log(modMain.eLogType.elogInfo, "", String.Format(My.Resources.clsKBModule_lng.XDocsCopiedGeneric, DocsCopiedGeneric.ToString))
            End If
            If (DocsCopiedSpecific > 0) Then
                Log(modMain.eLogType.elogInfo, "", String.Format(My.Resources.clsKBModule_lng.XDocsCopiedSpecific, DocsCopiedSpecific.ToString))
            End If
            'SINGLE FILE LEARNING END
        Else
            Log(modMain.eLogType.elogInfo, "", My.Resources.clsKBModule_lng.BatchNotEnabled)
        End If


        ' On termination the batch is closed as suspended both in reporting and in the batch
        ' manager, so it can be processed again later.
        If (Me.m_Terminate = True) Then
            'close reporting session in case of termination
            Me.m_oReportingSession.CloseBatch(m_oBatch.XRootFolder, BatchState.BatchSuspended)

            m_BatMan.BatchClose(m_oBatch.PartialBatchReleaseResolved, ACDB.DorvolinDbState.DorvolinDbBatchSuspended, 0, "")
        Else
            ' The reporting state depends on whether this module is the last in the workflow:
            ' partial success if not, full success if it is.
            If m_oBatch.IsLastModule(Me.m_BatMan.UniqueID) = False Then
                'close reporting session (session is not ending)
                Me.m_oReportingSession.CloseBatch(m_oBatch.XRootFolder, BatchState.BatchPartSuccess)
            Else
                'it was the last module in the ACD workflow ... 
                'ending the reporting session
                Me.m_oReportingSession.CloseBatch(m_oBatch.XRootFolder, BatchState.BatchSuccess)
            End If

            m_BatMan.BatchClose(m_oBatch.PartialBatchReleaseResolved, ACDB.DorvolinDbState.DorvolinDbBatchReady, 0, "")
        End If
        If (m_Terminate = True) Then
            Log(modMain.eLogType.elogInfo, "", String.Format(My.Resources.clsKBModule_lng.BatchSuspended, m_sBatchName, m_sBatchClass))
        Else
            If (bWarning = True) Then
                Log(modMain.eLogType.elogInfo, "", String.Format(My.Resources.clsKBModule_lng.BatchClosedWithWarning, m_sBatchName, m_sBatchClass))
            Else
                Log(modMain.eLogType.elogInfo, "", String.Format(My.Resources.clsKBModule_lng.BatchClosed, m_sBatchName, m_sBatchClass))
            End If
        End If

        ' The event text is the suspended or closed message; the with-warning variant is used only
        ' in the log line above.
        RaiseEvent BatchClosed(m_Terminate, String.Format(If(m_Terminate, My.Resources.clsKBModule_lng.BatchSuspended, My.Resources.clsKBModule_lng.BatchClosed), m_sBatchName, m_sBatchClass))

        m_oBatch.Dispose()
    End Sub

    ''' <summary>
    ''' Closes the active batch in the error state with sError as the reason and raises BatchClosed;
    ''' the reporting batch is closed as a total failure only when a batch object with a root folder
    ''' exists.
    ''' </summary>
    Private Sub CloseBatchWithError(ByVal sFunction As String, ByVal sError As String, ByVal PartialBatchRelease As Boolean)
        Log(modMain.eLogType.elogInfo, "", My.Resources.clsKBModule_lng.BatchClosedWithError & " " & m_BatMan.ActiveBatch.Name)

        ' m_oBatch may already be disposed here because InternalProcessActiveBatch disposes it
        ' before rethrowing; only its reference and root folder are checked.
        If (m_oBatch IsNot Nothing) AndAlso (m_oBatch.XRootFolder IsNot Nothing) Then
            Me.m_oReportingSession.CloseBatch(m_oBatch.XRootFolder, BatchState.BatchTotalFailure)
        End If

        m_BatMan.BatchClose(PartialBatchRelease, ACDB.DorvolinDbState.DorvolinDbBatchError, 0, sError)

        RaiseEvent BatchClosed(m_Terminate, My.Resources.clsKBModule_lng.BatchClosedWithError)
    End Sub

    'License keys (placeholders)
    Private Const PROJECT_LICENSE_KEY As Integer = 0
    Private Const XDOC_LICENSE_KEY As Integer = 0
    Private Const IMAGE_LICENSE_KEY As Integer = 0

    ''' <summary>
    ''' Activates the project, XDoc and image component licenses in that order and returns False at
    ''' the first activation that throws, leaving the later ones unactivated.
    ''' </summary>
    Private Function InitComponent_Licensing() As Boolean
        Dim CapLic As CscProjectLicensing
        Dim oCscXDocLicense As CscXDocLicensing
        Dim oCscImageLicense As CscImageLicensing

        Try
            CapLic = New CscProjectLicensing
            CapLic.ActivateLicense("Galtarix Development GmbH", "endless", "", PROJECT_LICENSE_KEY)
        Catch ex As Exception
            Return (False)
        End Try

        Try
            oCscXDocLicense = New CscXDocLicensing
            oCscXDocLicense.ActivateLicense("Galtarix Development GmbH", "endless", "", XDOC_LICENSE_KEY)
        Catch ex As Exception
            Return (False)
        End Try

        Try
            oCscImageLicense = New CscImageLicensing
            oCscImageLicense.ActivateLicense("Galtarix Development GmbH", "endless", "", IMAGE_LICENSE_KEY)
        Catch ex As Exception
            Return (False)
        End Try

        Return (True)
    End Function

    ''' <summary>
    ''' Disconnects project licensing through a new licensing object.
    ''' </summary>
    Friend Sub DeinitLicensing()
        Dim CapLic As CscProjectLicensing

        CapLic = New CscProjectLicensing
        CapLic.Disconnect()
    End Sub

    ''' <summary>
    ''' Online learning log events go into the same numbered log as this class's own messages.
    ''' </summary>
    Private Sub m_OnlineLearningManager_Log(ByVal LogType As modMain.eLogType, ByVal FunctionName As String, ByVal strError As String) Handles m_OnlineLearningManager.Log
        Log(LogType, FunctionName, strError)
    End Sub

    Private Sub m_OnlineLearningManager_LogDebug(ByVal LogType As modMain.eLogType, ByVal FunctionName As String, ByVal strError As String) Handles m_OnlineLearningManager.LogDebug
        LogDebug(LogType, FunctionName, strError)
    End Sub

    ''' <summary>
    ''' Registered as a handler in the constructor and called by the runtime whenever an assembly
    ''' fails to load; returning Nothing lets the normal load failure go ahead.
    ''' </summary>
    Private Shared Function CurrentDomain_AssemblyResolve(ByVal sender As Object, ByVal args As ResolveEventArgs) As System.Reflection.Assembly
        ' Matches the simple assembly name, so satellite resources are left alone. The file in the
        ' module folder is loaded whatever version was asked for.
        If String.Equals(New System.Reflection.AssemblyName(args.Name).Name, "Galtarix.Reporting.Integration", StringComparison.OrdinalIgnoreCase) Then
            Dim sModulePath As String = System.Reflection.Assembly.GetExecutingAssembly.Location
            Dim sModuleFolder As String = sModulePath.Substring(0, sModulePath.LastIndexOf("\"c))

            Dim oAssembly As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(sModuleFolder + "\Galtarix.Reporting.Integration.dll")

            Return oAssembly
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Turns the reporting database error into one error log line with context, SQL statement and
    ''' error text.
    ''' </summary>
    Private Sub m_oReportingSession_ForwardDatabaseError(ByVal sender As Object, ByVal e As Galtarix.Mailroom.Reporting.Session.[Module].ForwardDatabaseErrorEventArgs) Handles m_oReportingSession.ForwardDatabaseError
        Dim Msg As String = "Context: " & e.Database.Context & "; " & "SQLStatement: " & e.Database.SqlStatement & "; " & "ErrorText: " & e.Database.ErrorText

        Log(modMain.eLogType.elogError, "m_oReportingSession_ForwardDatabaseError", Msg, 555)
    End Sub

    ''' <summary>
    ''' Lets the batch object record statistics for the state the batch is about to get, before the
    ''' batch manager closes it.
    ''' </summary>
    Private Sub m_BatMan_BeforeBatchClose(ByVal newBatchState As ACDB.DorvolinDbState) Handles m_BatMan.BeforeBatchClose
        If (Me.m_oBatch IsNot Nothing) Then
            Me.m_oBatch.UpdateStatistics(newBatchState)
        End If
    End Sub

    ''' <summary>
    ''' Project cache shared across batches; see the path comparison in InternalProcessActiveBatch.
    ''' </summary>
    Private m_CurrentProject As CscProject = Nothing
    Private m_CurrentProjectPath As String = ""

    ' Online learning
    Private WithEvents m_OnlineLearningManager As OnlineLearningManager
End Class
End Namespace
