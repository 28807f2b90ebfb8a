Imports System.IO
Imports System.Threading
Imports System.Security.AccessControl
Imports System.Security.Principal
Imports Galtarix.AC7.Mailroom.Common


''' <summary>
''' Keeps the daily log file name and the running entry number; the numbering is per process, and
''' reads of the file are guarded by a machine-wide mutex.
''' </summary>
Friend Module modErrorLogging

    #Region "Member variables"

    Private m_strDailyLogfile As String
    Private m_Mutex As Mutex = Nothing
    Private m_ErrorNumber As Integer

    #End Region

    #Region "Publics"
    Public Const LOGFILEPREFIXFORKOFAX As String = "KTM"

    Public Function DailyLogfile() As String
        Return m_strDailyLogfile
    End Function

    Public Function ErrorNumber() As Integer
        Return m_ErrorNumber
    End Function

    ''' <summary>
    ''' Returns the incremented value, so after a reset to 0 the first entry gets number 1.
    ''' </summary>
    Public Function IncreaseErrorNumber() As Integer
        m_ErrorNumber = m_ErrorNumber + 1
        IncreaseErrorNumber = m_ErrorNumber
    End Function

    ''' <summary>
    ''' Builds PREFIX_YYYYMMDD.txt, so each new day starts a fresh file.
    ''' </summary>
    Public Sub CreateDailyLogfileName(ByVal sLogFilePrefix As String)

        Dim sToday As String
        Dim sTemp As String

        'Todays date
        sToday = Format(Year(Now()), "0000") & Format(Month(Now()), "00") & Format(Day(Now()), "00")
        'New filename for the logfile
        sTemp = sLogFilePrefix & "_" & sToday & ".txt"
        'Extend path
        m_strDailyLogfile = Galtarix.AC7.Mailroom.Common.[Global].LogFilePath() & "\" & sTemp

        ' fetch the last written error-number, if the logfile already exists
        If File.Exists(m_strDailyLogfile) Then
            ' Numbering continues from the last entry when the file already exists.
            m_ErrorNumber = GetCurrentErrorNumber()
        Else
            m_ErrorNumber = 0
        End If

        ' check if the logfile-path still exists, create it if necessary
        If Not Directory.Exists(Galtarix.AC7.Mailroom.Common.[Global].LogFilePath()) Then
            Directory.CreateDirectory(Galtarix.AC7.Mailroom.Common.[Global].LogFilePath())
        End If

    End Sub

    #End Region

    #Region "Privates"

    ''' <summary>
    ''' Only the last line counts: after blanks are removed, up to eight characters after its first
    ''' ']' must be numeric (e.g. "] 00000042" gives 42); otherwise 0.
    ''' </summary>
    Private Function GetCurrentErrorNumber() As Integer

        Dim sLast As String
        Dim sTemp As String
        Dim iPos As Integer

        If File.Exists(m_strDailyLogfile) Then
            ' lock mutex
            MutexLock()

            Try
                With File.OpenText(m_strDailyLogfile)
                    Try
                        sTemp = ""
                        Do
                            'Remember the last line written earlier
                            sLast = sTemp
                            'Read the next line
                            sTemp = .ReadLine()
                        Loop Until sTemp Is Nothing

                        'Strip out all blanks
                        sLast = Replace(sLast, " ", "")

                        'Search for the closing square bracket
                        iPos = InStr(sLast, "]")
                    Finally
                        ' close textfile
                        .Close()
                    End Try
                End With
            Finally
                MutexUnlock()
            End Try

            'If the string after the closing bracket isn't numeric, than the errornumber will be set to 0
            If Not (IsNumeric(Mid(sLast, iPos + 1, 8))) Or sLast = vbNullString Then
                Return (0)
            Else
                Return (CType(Mid(sLast, iPos + 1, 8), Integer))
            End If
        Else
            ' file does not exist
            Return 0
        End If

    End Function

    ''' <summary>
    ''' The mutex is created on first use, not owned initially, so WaitOne is what takes ownership.
    ''' </summary>
    Friend Sub MutexLock()
        'init if necessary
        If m_Mutex Is Nothing Then MutexCreate()
        m_Mutex.WaitOne()
    End Sub

    Friend Sub MutexUnlock()
        ' Must run on the thread that called MutexLock, because a Mutex is owned by a thread.
        m_Mutex.ReleaseMutex()
    End Sub

    Private Sub MutexCreate()

        ' get the account for everyone
        Dim sid As New SecurityIdentifier("S-1-1-0")
        ' Translating the SID gives the localized name of the Everyone account.
        Dim account As NTAccount = DirectCast(sid.Translate(GetType(NTAccount)), NTAccount)

        ' grant full access to the mutex
        Dim rule As New MutexAccessRule(account, MutexRights.FullControl, AccessControlType.Allow)
        Dim sec As New MutexSecurity()
        sec.AddAccessRule(rule)

        ' create the mutex
        Dim createdNew As Boolean
        ' The Global prefix shares the mutex across all sessions, including the service session.
        m_Mutex = New Mutex(False, "Global\GALTARIX_MAILROOM_LOG_MUTEX", createdNew, sec)
    End Sub

    #End Region

End Module
