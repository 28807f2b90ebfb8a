' Runs a batch-processing module that works through a runtime session. The constructor sets up
' resources and component licensing. Login opens the session and starts the daily log.
' ProcessBatch then opens batches one at a time, loads the project the batch maps to, and passes
' each eligible document to an online learning manager. Each batch is closed as scanned, suspended
' or failed. Every log line gets a running number that continues across the day's file, is
' appended under a named mutex shared with other processes, and is also raised as an event. The
' shared terminate flag and signal let StopBatch end the document loop from another thread, so the
' calls must run in this order: constructor, Login, ProcessBatch as often as needed, then Logout.
Option Strict Off
Option Explicit On 
Imports Galtarix.AC7.Mailroom.BatchData
Imports Galtarix.Mailroom.NewSamples
Imports Galtarix.Shared.FileFunctions
Imports System.Globalization
Imports Galtarix.Cascade
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Project

''' <summary>
''' Holds one batch manager session, the daily log state and the last loaded project, and all of
''' these persist across ProcessBatch calls.
''' </summary>
Public Class clsKBModule
#Region "Interface of the  class"
    ''' <summary>
    ''' The text passed here has no process id prefix, unlike the line written to the log file;
    ''' LogDebug is the exception and passes the full file line.
    ''' </summary>
    Public Event LogEvent(ByVal type As Galtarix.Mailroom.Common.modMain.eLogType, ByVal info As String)
    Public Event BatchOpen(ByVal BatchName As String, ByVal BatchClass As String)
    ''' <summary>
    ''' bTerminate is true when a stop request caused the batch to be suspended rather than closed
    ''' as scanned.
    ''' </summary>
    Public Event BatchClosed(ByVal bTerminate As Boolean, ByVal strDescription As String)
    Public Event DetailedDescription(ByVal errType As Galtarix.Mailroom.Common.modMain.eLogType, ByVal strFunction As String, ByVal strDescription As String)
    ''' <summary>
    ''' The second argument counts the documents already passed: 0 before the first one, and equal
    ''' to the total once the loop finishes without a stop.
    ''' </summary>
    Public Event NumberOfDocuments(ByVal NumberOfDocuments As Integer, ByVal DocID As Integer)
    Public Event BatchAvailable()
#End Region

    ' required variables
    Public Shared m_Terminate As Boolean = False
    Public Shared m_StopBackgroundThreads As Boolean = False
    ''' <summary>
    ''' Handed to each OnlineLearningManager, so setting it in StopBatch can end any wait that
    ''' manager is blocked in.
    ''' </summary>
    Public Shared m_TerminateWaitingSignal As clsSignal = New clsSignal()

    ''' <summary>
    ''' Created only in Login and set to Nothing in Logout, so every member that uses it needs a
    ''' successful Login first.
    ''' </summary>
    Private WithEvents m_BatMan As AC7.BatchData.ACBatchManager
    Private WithEvents m_oBatch As MailroomBatch
    ''' <summary>
    ''' Keeps the "no active batch" message to one log line per idle stretch; it is reset as soon as
    ''' a batch opens.
    ''' </summary>
    Private m_NoActiveBatchMessageDisplayed As Boolean = False
    Private m_IOEM As Galtarix.OEM.IOEM_KBModuleServer
    Private m_sCaptureAppTitle As String = String.Empty

    ''' <summary>
    ''' On the first Log call the thread cultures are captured into the two fields below; every
    ''' later call copies them back onto the calling thread.
    ''' </summary>
    Private m_bFirstLog As Boolean = True
    Private m_Culture As CultureInfo
    Private m_UICulture As CultureInfo

    ''' <summary>
    ''' A named system mutex, so several processes writing the same daily file take turns line by
    ''' line.
    ''' </summary>
    Private m_LogMutex As System.Threading.Mutex

    Private m_PrivateFolder As String

    ' temporary variables used in a processing roullete
    Private m_bWarnedAboutMaxDocCountReached As Boolean
    ''' <summary>
    ''' Full path of today's log file, set by CreateDailyLogfileName; LogToFile writes nowhere
    ''' useful before Login or ProcessBatch has set it.
    ''' </summary>
    Private m_DailyLogfile As String
    ''' <summary>
    ''' Running line number; when today's file already exists it continues from the number on that
    ''' file's last line.
    ''' </summary>
    Private m_ErrorNumber As Integer

    ' Current project
    Private m_CurrentProject As CscProject = Nothing
    ''' <summary>
    ''' Path of the cached project. It is blank while a load is in progress, so a failed load forces
    ''' a reload on the next batch.
    ''' </summary>
    Private m_CurrentProjectPath As String = ""

    Private WithEvents m_OnlineLearningManager As Galtarix.Mailroom.NewSamples.OnlineLearningManager

    ''' <summary>
    ''' Shared, so any thread can call it; the flag is polled between batches and between documents,
    ''' and the signal wakes blocked online learning waits.
    ''' </summary>
    Public Shared Sub StopBatch()
        m_Terminate = True
        m_TerminateWaitingSignal.SetSignal()
    End Sub

    Private Sub m_oBatMan_BatchAvailable() Handles m_BatMan.BatchAvailable
        RaiseEvent BatchAvailable()
    End Sub

    Public Function getBatchManager() As AC7.BatchData.ACBatchManager
        Return m_BatMan
    End Function

    ''' <summary>
    ''' With no OEM object, resources and licensing come from InitOem, and a failure there throws.
    ''' With one, the given object and folder are used and only component licensing runs, with its
    ''' result not checked.
    ''' </summary>
    Public Sub New(Optional ByVal OEM As Galtarix.OEM.IOEM_KBModuleServer = Nothing, Optional ByVal OEMFolder As String = "")
        m_sCaptureAppTitle = AC7.BatchDef.AscentInfo.AppTitleWithoutVersion
        ' OEM is the interface for getting the resources for the current application version
        If (OEM Is Nothing) Then
            If (Not InitOem()) Then
                Throw New Exception("OEM initialization failed!")
            End If
        Else
            m_IOEM = OEM
            m_PrivateFolder = OEMFolder
            InitComponent_Licensing()
        End If

    End Sub


    Public ReadOnly Property BatchNotificationAvailable() As Boolean
        Get
            ' Reads from the batch manager, so this throws until Login has created it.
            Return (m_BatMan.BatchNotificationAvailable)
        End Get
    End Property


    Private ReadOnly Property OEMPrivateFolder() As String
        Get
            Return m_PrivateFolder
        End Get
    End Property

#Region "OEM functions"


    Public ReadOnly Property OEM() As Galtarix.OEM.IOEM_KBModuleServer
        Get
            Return m_IOEM
        End Get
    End Property


#End Region

    ''' <summary>
    ''' Forwards the batch object's log events into the common Log path. Option Strict Off lets the
    ''' ErrorTypes value pass where eLogType is expected.
    ''' </summary>
    Private Sub m_oBatch_BatchLog(ByVal eType As AC7.Mailroom.Common.Global.ErrorTypes, ByVal strFunction As String, ByVal strError As String) Handles m_oBatch.Log
        Log(eType, strFunction, strError)
    End Sub
    Private Sub m_oBatch_LogDebug(ByVal eType As AC7.Mailroom.Common.Global.ErrorTypes, ByVal strFunction As String, ByVal strError As String) Handles m_oBatch.LogDebug
        LogDebug(eType, strFunction, strError)
    End Sub

    ''' <summary>
    ''' Writes only when the DEBUGKBMODULE environment variable exists, whatever its value; it takes
    ''' a number from the same counter as Log, but raises no DetailedDescription.
    ''' </summary>
    Private Sub LogDebug(ByVal eType As Galtarix.Mailroom.Common.modMain.eLogType, ByVal strFunction As String, Optional ByVal strError As String = "", Optional ByVal lErrNumber As Integer = 0)

        If Not System.Environment.GetEnvironmentVariables.Contains("DEBUGKBMODULE") Then
            Return

        End If
        Dim strLog As String
        Dim iErrorNumber As Integer
        Dim strTime As String
        Dim strLogType As String
        Dim strAdd As String
        strLogType = ""
        ' Advances the shared counter, so debug lines and normal lines share one numbering
        ' sequence.
        iErrorNumber = IncreaseErrorNumber()
        strTime = Format(Now, "T")
        Select Case eType
            Case Galtarix.Mailroom.Common.modMain.eLogType.ERR
                strLogType = "[Error]  "
                If Len(strError) = 0 Then
                    ' With no message, the text is built from the legacy Err object and Erl, which
                    ' describe the last error raised in this context.
                    strError = "Error #" & Err.Number & " occurred in " & Err.Source & " in line " & Erl() & ": " & Err.Description
                Else
                    strError = My.Resources.clsKBModule_lng.ErrorInFunction & strFunction & ": " & strError
                End If
            Case Galtarix.Mailroom.Common.modMain.eLogType.WARN
                strLogType = "[Warning]"
            Case Galtarix.Mailroom.Common.modMain.eLogType.Info
                strLogType = "[Info]   "
        End Select


        ' m_ErrorNumber already holds the number issued above, so this matches what iErrorNumber
        ' would give.
        strAdd = (System.Diagnostics.Process.GetCurrentProcess.Id.ToString("00000") & " " & strTime & " " & strLogType & " " & Format(m_ErrorNumber, "00000000") & " " & strError)
        strLog = strAdd
        LogToFile(strLog)

        RaiseEvent LogEvent(eType, strLog)

    End Sub

    Private Sub BatchLog(ByVal eType As AC7.Mailroom.Common.Global.ErrorTypes, ByVal strFunction As String, ByVal strError As String)
        Log(eType, strFunction, strError)
    End Sub

    ''' <summary>
    ''' Central log routine: it numbers the entry, formats it by severity, appends it to the daily
    ''' file and raises both DetailedDescription and LogEvent.
    ''' </summary>
    Private Sub Log(ByVal eType As Galtarix.Mailroom.Common.modMain.eLogType, ByVal strFunction As String, Optional ByVal strError As String = "", Optional ByVal lErrNumber As Integer = 0)
        Dim strLog As String
        Dim iErrorNumber As Integer
        Dim strTime As String
        Dim strLogType As String
        Dim strAdd As String
        strLogType = ""
        iErrorNumber = IncreaseErrorNumber()

        ' Log can be reached from event handlers on other threads, so reapplying the first-seen
        ' culture keeps the time format and resource strings the same on every line.
        If m_bFirstLog Then

            m_Culture = System.Threading.Thread.CurrentThread.CurrentCulture
            m_UICulture = System.Threading.Thread.CurrentThread.CurrentUICulture

            m_bFirstLog = False

        Else

            System.Threading.Thread.CurrentThread.CurrentCulture = m_Culture
            System.Threading.Thread.CurrentThread.CurrentUICulture = m_UICulture

        End If

        strTime = Format(Now, "T")
        ' Raised with the raw function name and message, before the severity prefix and number are
        ' added.
        RaiseEvent DetailedDescription(eType, strFunction, strError)
        Select Case eType
            Case Galtarix.Mailroom.Common.modMain.eLogType.ERR
                strLogType = "[Error]  "
                ' Reading Err or Erl, or the resource string, can fail here; the catch falls back
                ' to a bare "Error: " so logging itself never throws from this step.
                Try
                    If Len(strError) = 0 Then
                        strError = "Error #" & Err.Number & " occurred in " & Err.Source & " in line " & Erl() & ": " & Err.Description
                    Else
                        strError = My.Resources.clsKBModule_lng.ErrorInFunction & strFunction & ": " & strError
                    End If

                Catch ex As Exception
                    strError = "Error: "
                End Try
            Case Galtarix.Mailroom.Common.modMain.eLogType.WARN
                strLogType = "[Warning]"
            Case Galtarix.Mailroom.Common.modMain.eLogType.Info
                strLogType = "[Info]   "
        End Select
        ' The file line is process id (five digits), long time, padded severity tag, eight-digit
        ' number and message, for example "04712 10:15:02 [Info]    00000042 Batch closed".
        strAdd = (System.Diagnostics.Process.GetCurrentProcess.Id.ToString("00000") & " " & strTime & " " & strLogType & " " & Format(iErrorNumber, "00000000") & " " & strError)
        strLog = strAdd

        LogToFile(strLog)
        ' The event copy drops the process id, which only helps tell processes apart inside a
        ' shared file.
        strAdd = (strTime & " " & strLogType & " " & Format(iErrorNumber, "00000000") & " " & strError)
        strLog = strAdd
        RaiseEvent LogEvent(eType, strLog)
    End Sub


    ''' <summary>
    ''' Opens, writes and closes the file for each line while holding the cross-process mutex, so no
    ''' handle stays open between calls.
    ''' </summary>
    Private Sub LogToFile(ByVal strLog As String)
        Dim objFile As IO.StreamWriter = Nothing

        MutexLock()
        Try
            ' AppendText and CreateText both give a writer at the end of the file; the branch only
            ' picks between an existing file and a new one.
            If System.IO.File.Exists(m_DailyLogfile) Then
                objFile = System.IO.File.AppendText(m_DailyLogfile)
            Else
                objFile = System.IO.File.CreateText(m_DailyLogfile)
            End If
            objFile.WriteLine(strLog)
            objFile.Close()
        Catch ex As Exception
            If Not objFile Is Nothing Then
                objFile.Close()
            End If

            ' If the log file cannot be written, the error goes to the batch manager's error log
            ' instead. The mutex is released even when this call throws.
            m_BatMan.WriteErrorLog(Nothing, Nothing, Nothing, "LogToFile", Nothing, ex.Message, False)
        Finally
            MutexUnlock()
        End Try
    End Sub


    Private Sub LogMessage(ByVal type As Galtarix.Mailroom.Common.modMain.eLogType, ByVal S As String)
        RaiseEvent LogEvent(type, S)
    End Sub


    ''' <summary>
    ''' The file name is the prefix, an underscore and the date as four-digit year, two-digit month
    ''' and two-digit day, with ".txt"; a new file is started each calendar day when this runs
    ''' again.
    ''' </summary>
    Private Sub CreateDailyLogfileName(ByVal sLogFilePrefix As String)

        Dim strTime As String
        Dim sLogFilename As String

        strTime = CStr(Format(Year(Now), "0000") & Format(Month(Now), "00") & Format(Day(Now), "00"))
        sLogFilename = sLogFilePrefix & "_" & strTime & ".txt"


        m_DailyLogfile = AC7.Mailroom.Common.Global.LogFilePath() & "\" & sLogFilename
        ' Seeding from the existing file keeps numbers rising across process restarts on the same
        ' day; a new day's file starts again at 1.
        If System.IO.File.Exists(m_DailyLogfile) Then
            m_ErrorNumber = GetCurrentErrorNumber()
        Else
            m_ErrorNumber = 0
        End If

        ' The directory is checked after the counter is seeded, which is harmless because a
        ' missing directory means the file does not exist either.
        If Not System.IO.Directory.Exists(AC7.Mailroom.Common.Global.LogFilePath()) Then
            System.IO.Directory.CreateDirectory(AC7.Mailroom.Common.Global.LogFilePath())
        End If

    End Sub


    ''' <summary>
    ''' Recovers the running number from the last line of today's log so numbering resumes where it
    ''' stopped.
    ''' </summary>
    Private Function GetCurrentErrorNumber() As Integer
        Dim strErrorNumber As String
        Dim strTemp As String
        Dim lStart As Integer
        Dim strLogfile As String
        Dim objFile As IO.StreamReader = Nothing

        strTemp = ""
        strLogfile = m_DailyLogfile

        If System.IO.File.Exists(strLogfile) Then
            MutexLock()

            Try
                objFile = System.IO.File.OpenText(strLogfile)
                ' Each pass keeps the previous line before reading the next, so when ReadLine
                ' returns Nothing, strErrorNumber holds the last line, or "" for an empty file.
                Do
                    strErrorNumber = strTemp
                    strTemp = objFile.ReadLine
                Loop Until strTemp Is Nothing
                ' The fourth argument of Replace is the start position, not a count, so every
                ' space is removed; this also strips the padding after the severity tag.
                strErrorNumber = Replace(strErrorNumber, " ", "", 1)
                lStart = InStr(strErrorNumber, "]")
            Finally
                If Not objFile Is Nothing Then
                    objFile.Close()
                End If
                MutexUnlock()
            End Try
            ' For the example line "04712 10:15:02 [Info]    00000042 Batch closed", stripping
            ' gives "0471210:15:02[Info]00000042Batchclosed". The first "]" is at 19, so Mid reads
            ' "00000042" and the function returns 42. A last line with no "]" is read from its
            ' first character instead.
            If Not IsNumeric(Mid(strErrorNumber, lStart + 1, 8)) Or strErrorNumber = "" Then
                Return 0
            Else
                Return Mid(strErrorNumber, lStart + 1, 8)
            End If
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' The mutex is created lazily on first use; WaitOne blocks until any other process holding it
    ''' releases it.
    ''' </summary>
    Friend Sub MutexLock()
        If m_LogMutex Is Nothing Then
            MutexCreate()
        End If

        m_LogMutex.WaitOne()
    End Sub

    Friend Sub MutexUnlock()
        ' A mutex can only be released by the thread that acquired it, so each lock and unlock
        ' pair is kept inside one Try/Finally on one thread.
        m_LogMutex.ReleaseMutex()
    End Sub

    ''' <summary>
    ''' Builds an access rule that gives full control to the account the fixed SID string resolves
    ''' to, so processes under different accounts can open the same named mutex.
    ''' </summary>
    Private Sub MutexCreate()

        Const MutexName As String = "GALTARIX_KBModule_LOG_MUTEX"

        Dim NtAcc As System.Security.Principal.NTAccount
        Dim mutexIsNew As Boolean
        Dim SI As System.Security.Principal.SecurityIdentifier = New System.Security.Principal.SecurityIdentifier("S-1-1-0")
        NtAcc = CType(SI.Translate(GetType(System.Security.Principal.NTAccount)), System.Security.Principal.NTAccount)

        Dim mtxSec As System.Security.AccessControl.MutexSecurity
        Dim mtxRule As System.Security.AccessControl.MutexAccessRule = New System.Security.AccessControl.MutexAccessRule(NtAcc, System.Security.AccessControl.MutexRights.FullControl, System.Security.AccessControl.AccessControlType.Allow)
        mtxSec = New System.Security.AccessControl.MutexSecurity()
        mtxSec.AddAccessRule(mtxRule)

        ' initiallyOwned is False, so creation never takes ownership; if the name already exists,
        ' the existing mutex is opened and mutexIsNew is not used.
        m_LogMutex = New System.Threading.Mutex(False, MutexName, mutexIsNew, mtxSec)
    End Sub

    ''' <summary>
    ''' Both Log and LogDebug call this once per entry, so numbers rise by exactly one for each line
    ''' written.
    ''' </summary>
    Private Function IncreaseErrorNumber() As Integer
        m_ErrorNumber = m_ErrorNumber + 1
        Return (m_ErrorNumber)
    End Function

    ''' <summary>
    ''' Loads resources for the running program and applies license data; any failure returns False,
    ''' and the constructor then throws.
    ''' </summary>
    Private Function InitOem() As Boolean
        Dim sLocation As String
        Dim sDirectory As String
        Dim oLicenceData As Galtarix.Mailroom.Licensing.LicenseData50

        sLocation = System.Reflection.Assembly.GetExecutingAssembly().Location
        ' Cuts the assembly path at the last backslash to get its folder; resources are looked up
        ' there or in the private subfolder.
        sDirectory = sLocation.Substring(0, sLocation.LastIndexOf("\"c))

        Dim ConfigFile As String = System.AppDomain.CurrentDomain.SetupInformation.ConfigurationFile
        If Not ConfigFile Is Nothing AndAlso ConfigFile.Length > 0 Then
            ' The private subfolder name is read only when the application has a configuration
            ' file; otherwise it stays Nothing.
            m_PrivateFolder = GetPrivateFolder(ConfigFile)
        End If

        Dim OEM As New Galtarix.OEM.OEMInfo
        Dim folder As String
        ' Falls back to the assembly folder when no private folder is configured or it does not
        ' exist on disk.
        If System.IO.Directory.Exists(sDirectory & "\" & m_PrivateFolder) Then
            folder = sDirectory & "\" & m_PrivateFolder
        Else
            folder = sDirectory
        End If
        Try
            m_IOEM = OEM.InitKBModuleServerResources(folder, folder)
        Catch ex As Exception
            Return False
        End Try

        If m_IOEM Is Nothing Then
            Return False
        End If


        Dim pLicenseProvider As New Galtarix.Licensing.clsLicenseProvider
        ' License data is looked up by the resource title; Nothing ends initialization with False.
        oLicenceData = pLicenseProvider.GetLicDataAC(m_IOEM.MsgBoxTitle)
        If oLicenceData Is Nothing Then
            Return False
        End If

        'New Licensing
        m_IOEM.License.SetLicense(oLicenceData)

        ' Component licensing runs last, so it only happens once resources and license data were
        ' set up successfully.
        If Not (InitComponent_Licensing()) Then
            Return (False)
        End If

        Return True

    End Function

    ''' <summary>
    ''' Must run before ProcessBatch or Logout. It creates the batch manager and logs in, passing
    ''' bShowDialog, the credentials and True through to the session call.
    ''' </summary>
    Public Function Login(ByRef errDescription As String, ByVal bShowDialog As Boolean, ByVal UserName As String, ByVal Password As String) As Boolean
        Dim bError As Boolean
        bError = False
        ' A failure to set up the log file is caught here so the session login is still attempted.
        Try
            ' Open the Logfile
            CreateDailyLogfileName(m_IOEM.LogFilePrefix)
        Catch ex As Exception
            bError = True
            ' Well... errors will not be logged ;-)
        End Try

        Try
            ' A new batch manager is created on every Login; the version string comes from the
            ' executing assembly's file version.
            m_BatMan = New AC7.BatchData.ACBatchManager("LCI.KBModule", "LCI.KBModule", System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location).FileVersion, "", "")

            ' In non-GUI Mode, when using a service, do not allow Ascent to display logindialogs for security reasons
            m_BatMan.LoginToRuntimeSession(bShowDialog, UserName, Password, True)

            ' These lines are logged only after the session login returned, so they confirm a
            ' usable session.
            Log(Galtarix.Mailroom.Common.modMain.eLogType.Info, "", String.Format(My.Resources.clsKBModule_lng.Log_VersionInfo, Me.OEM.MsgBoxTitle, System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location).FileVersion.ToString))
            Log(Galtarix.Mailroom.Common.modMain.eLogType.Info, "", String.Format(My.Resources.clsKBModule_lng.Info_LoginToAscentSuccessful, m_sCaptureAppTitle))
        Catch ex As Exception
            ' Message and stack trace go into one log entry, but only the message is handed back
            ' to the caller.
            Log(Galtarix.Mailroom.Common.modMain.eLogType.ERR, "Login", ex.Message & vbNewLine & ex.StackTrace)
            errDescription = ex.Message
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Every exception is swallowed, including when no Login happened; afterwards m_BatMan is
    ''' Nothing, so Login is needed again before processing.
    ''' </summary>
    Public Sub Logout()
        Try
            m_BatMan.Dispose()
            m_BatMan = Nothing

            Log(Galtarix.Mailroom.Common.modMain.eLogType.Info, "", String.Format(My.Resources.clsKBModule_lng.Info_LogoutFromAscentSuccessful, m_sCaptureAppTitle))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' With a positive BatchID only that batch is opened, once. Otherwise batches are opened with
    ''' BatchOpenNext until none is left or StopBatch sets the terminate flag.
    ''' </summary>
    Public Shadows Sub ProcessBatch(ByVal BatchID As Integer, Optional bDisplayNoActivateBatchMsg As Boolean = False)
        Dim bContinue As Boolean

        ' Open the Logfile
        CreateDailyLogfileName(m_IOEM.LogFilePrefix)

        bContinue = True

        ' Passed ByRef into InternalProcessActiveBatch and set early there, so the catch below can
        ' close the batch with the right partial-release setting.
        Dim bPartialBatchRelease As Boolean = False

        Try
            Do While (bContinue = True) AndAlso (m_Terminate = False)

                ' Any value of 0 or less means "take the next available batch" rather than a batch
                ' id.
                If BatchID > 0 Then
                    bContinue = m_BatMan.BatchOpen(BatchID, AC7.BatchData.ACBatchManager.bmProcessMode.bmProcessModeNormal)
                Else
                    bContinue = m_BatMan.BatchOpenNext(AC7.BatchData.ACBatchManager.bmProcessMode.bmProcessModeNormal)
                End If

                If Not (bContinue) Then

                    ' bDisplayNoActivateBatchMsg forces the message even when it was already
                    ' logged in this idle stretch.
                    If (Not (m_NoActiveBatchMessageDisplayed)) Or bDisplayNoActivateBatchMsg Then
                        m_NoActiveBatchMessageDisplayed = True
                        Log(Galtarix.Mailroom.Common.modMain.eLogType.Info, "", My.Resources.clsKBModule_lng.NoActiveBatch)
                    End If

                    ' Collecting before returning frees objects left over from the last batch
                    ' while the caller waits for the next one.
                    GC.Collect()
                    GC.WaitForPendingFinalizers()

                    Return
                Else

                    m_NoActiveBatchMessageDisplayed = False
                    ' Hosts get the batch and class name before any document work begins.
                    RaiseEvent BatchOpen(m_BatMan.ActiveBatch.Name, m_BatMan.ActiveBatch.BatchClassName)

                    InternalProcessActiveBatch(m_BatMan.ActiveBatch, bPartialBatchRelease)

                End If

                'Call the Garbage Collector to free resources used by Ascent
                GC.Collect()

                ' A specific batch id is processed once; the loop only continues in open-next
                ' mode.
                If BatchID > 0 Then
                    Return
                End If

            Loop
        Catch ex As Exception
            Log(Galtarix.Mailroom.Common.modMain.eLogType.ERR, "ProcessBatch", ex.Message)
            Log(Galtarix.Mailroom.Common.modMain.eLogType.ERR, "ProcessBatch", ex.StackTrace)
            ' Any exception escaping batch processing closes the still-open batch with
            ' DorvolinDbScanError and the exception message.
            If Not (m_BatMan.ActiveBatch Is Nothing) Then
                CloseBatchWithError("ProcessBatch", ex.Message, bPartialBatchRelease)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Processes the batch the manager just opened and closes it itself on normal completion. On
    ''' failure it disposes the batch object and rethrows, leaving the close to ProcessBatch. The
    ''' return value is always True.
    ''' </summary>
    Private Function InternalProcessActiveBatch(ByVal ACDBBatch As ACDB.Batch, ByRef PartialBatchRelease As Boolean) As Boolean
        Dim strBatchName As String = m_BatMan.ActiveBatch.Name
        Dim strBatchClassName As String = m_BatMan.ActiveBatch.BatchClassName
        Dim strError As String = ""
        Dim bBatchClosedWithError As Boolean = False
        Dim lDocuments As Integer
        Dim oDoc As Mailroom.BatchData.MailroomDocument = Nothing

        Dim sCurrentProjectPath As String = ""

        Log(Galtarix.Mailroom.Common.modMain.eLogType.Info, "", String.Format(My.Resources.clsKBModule_lng.BatchOpened, strBatchName, strBatchClassName))
        ' Wraps the opened database batch; PartialBatchReleaseResolved is copied out at once so a
        ' later failure can still close the batch correctly.
        m_oBatch = New Mailroom.BatchData.MailroomBatch(m_BatMan.BatchManagerInfo, ACDBBatch, m_IOEM, Mailroom.BatchData.MailroomBatch.eModuleType.KBModule, False)
        PartialBatchRelease = m_oBatch.PartialBatchReleaseResolved


        Dim lDocID As Integer
        Dim result As Galtarix.Mailroom.NewSamples.OnlineLearningManager.eProcessResult


        ' Open the project
        Dim xLearningObjectFolderParent As String = m_oBatch.CustomPublishedDataFolder("LCI.Mailroom")
        ' For publish versions other than AC10, a published data folder that does not exist is
        ' replaced by an empty string before the project path is resolved.
        If (m_oBatch.BatchMapping.GetPublishCaptureVersion() <> AC7.BatchDef.AscentInfo.eCaptureVersion.AC10) Then
            If (Not (System.IO.Directory.Exists(xLearningObjectFolderParent))) Then
                xLearningObjectFolderParent = ""
            End If
        End If
        Try
            sCurrentProjectPath = m_oBatch.ProjectPath(xLearningObjectFolderParent)
            ' The project is reloaded only when the path differs from the cached one; consecutive
            ' batches of the same project reuse the loaded instance.
            If (Not (m_CurrentProjectPath = sCurrentProjectPath)) Then
                m_CurrentProjectPath = ""
                ' Runtime-settings load options are set before Load; the path is recorded only
                ' after Load succeeds.
                m_CurrentProject = New CscProjectClass
                m_CurrentProject.LoadOptions = CscLoadOptions.CscLoadOptionRuntimeSettings
                m_CurrentProject.Load(sCurrentProjectPath)
                m_CurrentProjectPath = sCurrentProjectPath
            End If

            ' Runs on every batch, cached project or not; if this or the load fails, the batch
            ' object is disposed and the error goes back to ProcessBatch.
            m_oBatch.InitProject(m_CurrentProject)
        Catch
            m_oBatch.Dispose()
            Throw
        End Try

        ' Create batch folder here (Save... function does not create anything on calling with first param = nothing
        If Not (m_oBatch.InitializeRootFolder(strError)) Then
            m_oBatch.Dispose()
            Throw New Exception(strError)
        End If

        ' Get number of documents
        lDocuments = m_oBatch.TotalACDocumentCount

        ' Reset per batch so the max-document warning appears at most once for each batch.
        m_bWarnedAboutMaxDocCountReached = False

        ' Reset document statistics counter (to avoid accumulating of this value within resluser.dll)
        m_oBatch.XRootFolder.ResetDocumentSessionStatistics(CscXDocModuleStatistic.CscXDocModuleStatisticMailroom)

        ' Alle Dokumente durchlaufen (Actions ausführen)
        If m_CurrentProject.OLEnabled Then
            ' These totals go to ProcessDoc with each document and are logged after the loop only
            ' when greater than zero.
            Dim lCopied As Integer
            Dim lFaxApproved As Integer
            Try

                ' Initialize OL manager
                m_OnlineLearningManager = New Galtarix.Mailroom.NewSamples.OnlineLearningManager(m_TerminateWaitingSignal)

                ' Initializes high availability setting
                m_OnlineLearningManager.InitHighAvailability(
                    m_oBatch.SupportHighAvailability, m_oBatch.ACBatchSetup.ACConfig.MaxRetrySeconds, m_oBatch.ACBatchSetup.ACConfig.MilliSecondsBetweenTries)

                ' Init ol queues
                m_OnlineLearningManager.InitBatch(m_CurrentProject, m_BatMan.ActiveBatch.Name, m_BatMan.ActiveBatch.BatchClassName)

                ' Walk through all documents
                    For lDocID = 1 To lDocuments
                        ' Cleared at the start of each pass so, if an exception occurs, the catch
                        ' rejects only a document fetched in the current pass.
                        oDoc = Nothing

                        ' Checked before each document, so a stop leaves the rest of the batch
                        ' untouched; the batch is then closed as suspended below.
                        If m_Terminate Then
                            Exit For
                        End If

                        ' Progress is reported before each document, giving 0 before the first of
                        ' 3, then 1 and 2.
                        RaiseEvent NumberOfDocuments(lDocuments, lDocID - 1)

                        oDoc = m_oBatch.GetIndexedACDocument(lDocID)
                        ' Only documents that exist, are not rejected, are not already released
                        ' and have no rejected pages are processed; the rest are neither processed
                        ' nor marked completed.
                        If Not (oDoc Is Nothing) AndAlso (Not (oDoc.IsRejected)) AndAlso (Not (oDoc.Released)) AndAlso (Not (oDoc.HasRejectedPages)) Then

                            Dim XDocInfo As CscXDocInfo
                            XDocInfo = oDoc.XDocInfo

                            ' OL process the document
                            result = m_OnlineLearningManager.ProcessDoc(XDocInfo, lCopied, lFaxApproved)

                            ' Reaching the maximum count does not stop the loop: the document is
                            ' still marked completed, and the batch is logged as closed with a
                            ' warning.
                            If result = Galtarix.Mailroom.NewSamples.OnlineLearningManager.eProcessResult.eperMaxDocCountReached Then
                                If Not m_bWarnedAboutMaxDocCountReached Then
                                    Log(Galtarix.Mailroom.Common.modMain.eLogType.WARN, "", String.Format(My.Resources.clsKBModule_lng.MaxDocCountReached, m_IOEM.ProductNameProjectBuilder))
                                    bBatchClosedWithError = True
                                    m_bWarnedAboutMaxDocCountReached = True
                                End If
                            End If

                            ' Marked completed for this module, whether or not the max-document
                            ' limit was hit.
                            oDoc.SetCompleted("LCI.KBModule")

                        End If

                    Next lDocID
                ' Cleared so the catch below cannot reject the last document after the loop has
                ' finished.
                oDoc = Nothing
                If Not (m_Terminate) Then
                    ' The final progress event is skipped after a stop, so hosts do not show the
                    ' batch as complete.
                    RaiseEvent NumberOfDocuments(lDocuments, lDocuments)
                End If
            Catch ex As Exception
                ' On failure the document being processed, if any, is rejected, the OL queues are released and
                ' the batch is disposed. The exception is then rethrown, and ProcessBatch closes
                ' the batch with DorvolinDbScanError.
                If (Not (oDoc Is Nothing)) Then
                    oDoc.Reject(ex.Message)
                End If
                If Not (m_OnlineLearningManager Is Nothing) Then
                    m_OnlineLearningManager.DeinitBatch()
                End If
                m_OnlineLearningManager = Nothing
                m_oBatch.Dispose()
                Throw ex
            End Try

            ' A failed queue release does not fail the batch; it only changes the closing message
            ' to the warning form.
            If Not (m_OnlineLearningManager.DeinitBatch()) Then
                bBatchClosedWithError = True
            End If
            m_OnlineLearningManager = Nothing

            If lCopied > 0 Then
                Log(Galtarix.Mailroom.Common.modMain.eLogType.Info, "", String.Format(My.Resources.clsKBModule_lng.XDocsCopiedGeneric, lCopied.ToString))
            End If
            If lFaxApproved > 0 Then
                Log(Galtarix.Mailroom.Common.modMain.eLogType.Info, "", String.Format(My.Resources.clsKBModule_lng.XDocsCopiedSpecific, lFaxApproved.ToString))
            End If
        Else
            Log(Galtarix.Mailroom.Common.modMain.eLogType.Info, "", My.Resources.clsKBModule_lng.BatchNotEnabled)
        End If


        ' A stop request suspends the batch without updating statistics; otherwise statistics are
        ' written and the batch moves on as scanned.
        If (m_Terminate) Then
            m_BatMan.BatchClose(m_oBatch.PartialBatchReleaseResolved,
                                ACDB.DorvolinDbState.DorvolinDbSuspended, 0, "")
        Else
            m_oBatch.UpdateDocumentStatistics(True)
            m_BatMan.BatchClose(m_oBatch.PartialBatchReleaseResolved, ACDB.DorvolinDbState.DorvolinDbScanned, 0, "")
        End If

        If (m_Terminate) Then
            Log(Galtarix.Mailroom.Common.modMain.eLogType.Info, "", String.Format(My.Resources.clsKBModule_lng.BatchSuspended, strBatchName, strBatchClassName))
        Else
            If (bBatchClosedWithError) Then
                Log(Galtarix.Mailroom.Common.modMain.eLogType.Info, "", String.Format(My.Resources.clsKBModule_lng.BatchClosedWithWarning, strBatchName, strBatchClassName))
            Else
                Log(Galtarix.Mailroom.Common.modMain.eLogType.Info, "", String.Format(My.Resources.clsKBModule_lng.BatchClosed, strBatchName, strBatchClassName))
            End If
        End If

        ' The event text uses the suspended or plain closed message only; the closed-with-warning
        ' distinction appears only in the log.
        RaiseEvent BatchClosed(m_Terminate, String.Format(If(m_Terminate, My.Resources.clsKBModule_lng.BatchSuspended, My.Resources.clsKBModule_lng.BatchClosed), strBatchName, strBatchClassName))

        m_oBatch.Dispose()

        Return True
    End Function


    ''' <summary>
    ''' Logs and closes the active batch in the error state, then tells hosts through BatchClosed.
    ''' It reads ActiveBatch, so callers check that a batch is open first.
    ''' </summary>
    Private Sub CloseBatchWithError(ByVal sFunction As String, ByVal sError As String, ByVal PartialBatchRelease As Boolean)
        Log(Galtarix.Mailroom.Common.modMain.eLogType.Info, "", My.Resources.clsKBModule_lng.BatchClosedWithError & " " & m_BatMan.ActiveBatch.Name)
        ' The batch is closed in the DorvolinDbScanError state, with the error text passed as the
        ' reason.
        m_BatMan.BatchClose(PartialBatchRelease, ACDB.DorvolinDbState.DorvolinDbScanError, 0, sError)
        RaiseEvent BatchClosed(m_Terminate, My.Resources.clsKBModule_lng.BatchClosedWithError)
    End Sub

    ''' <summary>
    ''' Activates project, document and image component licensing in that order; the first
    ''' activation that throws stops the sequence and returns False.
    ''' </summary>
    Private Function InitComponent_Licensing() As Boolean
        Try
            Dim oLic2 As Galtarix.Cascade.Project.CscProjectLicensing = New CscProjectLicensing()
            oLic2.ActivateLicense("<licensee>", "endless", "", 0)
        Catch ex As Exception
            Return False
        End Try

        Try
            Dim oLic3 As Galtarix.Cascade.XDoc.CscXDocLicensing = New Galtarix.Cascade.XDoc.CscXDocLicensing()
            oLic3.ActivateLicense("<licensee>", "endless", "", 0)
        Catch ex As Exception
            Return False
        End Try

        Try
            Dim oLic4 As Galtarix.Cascade.Image.CscImageLicensing = New Galtarix.Cascade.Image.CscImageLicensing()
            oLic4.ActivateLicense("<licensee>", "endless", "", 0)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Sends the online learning manager's log events into the common Log path so they get numbered
    ''' and written to the daily file.
    ''' </summary>
    Private Sub m_OnlineLearningManager_Log(ByVal LogType As Galtarix.Mailroom.Common.modMain.eLogType, ByVal FunctionName As String, ByVal strError As String) Handles m_OnlineLearningManager.Log
        Log(LogType, FunctionName, strError)
    End Sub

End Class
