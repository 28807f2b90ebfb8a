''' <summary>
''' Writes timestamped, numbered log lines to a text file and raises OnLog with each finished line.
''' The target file is picked by CreateDailyLogfile (prefix plus a yyyyMMdd date under
''' LocalLogFilePath) or by CreateLogPerBatch (prefix plus a cleaned-up name in a given folder). One
''' of these must run before Log, because Log appends to whatever path m_strLogfile holds. When the
''' chosen file already exists, GetLastLineNumber reads its last line so numbering carries on from
''' where it stopped.
''' </summary>
Public Class Logger
    Private m_strLogfile As String
    ''' <summary>
    ''' Running line counter, written as an eight-digit field in each line and parsed back by
    ''' GetLastLineNumber.
    ''' </summary>
    Private m_LogLineNumber As Integer
    Private m_LogFilePrefix As String
    Private m_LogFileExtension As String
    ''' <summary>
    ''' Only CreateLogPerBatch sets this, and nothing resets it, so a later CreateDailyLogfile call
    ''' still writes dated lines.
    ''' </summary>
    Private m_bLogWithDate As Boolean = False

    Public Event OnLog(ByVal sLogString As String)

' ---------------------------------------------------------------------------
    ' Constants
    ' ---------------------------------------------------------------------------
    Private Const FORMAT_LOCAL_HOUR_MIN_SEC As String = "T"
    Private Const LOGFILEFOLDER As String = "Logs"

    Public Enum ErrorTypes
        etError
        etWarning
        etInfo
    End Enum

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="logFilePrefix">Special name of log file - use application name instead of "Debug" (which conflicts with Desktop)</param>
    ''' <param name="logFileExtension">Ensure log file has custom extension (when created outside scope of Desktop)</param>
    Public Sub New(ByVal logFilePrefix As String, logFileExtension As String, createLogFileNow As Boolean)
        m_LogFilePrefix = logFilePrefix
        m_LogFileExtension = logFileExtension
        ' Passing False leaves m_strLogfile as Nothing until a Create method runs; until then
        ' LogStringToFile's exception is swallowed, so no line is written, but OnLog still fires.
        If createLogFileNow Then
            CreateDailyLogfile()
        End If
    End Sub

    Public Shared ReadOnly Property LocalLogFilePath As String
        Get
            Return ACApplication.LocalPath & "\" & LOGFILEFOLDER
        End Get
    End Property

    Public ReadOnly Property DailyLogfile As String
        Get
            Return m_strLogfile
        End Get
    End Property

    Public ReadOnly Property LogLineNumber As Integer
        Get
            Return m_LogLineNumber
        End Get
    End Property

    Public Sub IncreaseErrorNumber()
        m_LogLineNumber = m_LogLineNumber + 1
    End Sub

    Public Sub Log(ByVal eType As ErrorTypes, ByVal strFunction As String, _
                      Optional ByVal strError As String = "", Optional ByVal lErrNumber As Long = 0, Optional ByVal debug As Boolean = False, Optional showMilliseconds As Boolean = False)

        Dim strMsg As String
        Dim strTemp As String
        Dim strType As String = String.Empty
        Dim ThisInstant As DateTime
        Dim sHoursMilliseconds As String

        ' increase Log line number
        IncreaseErrorNumber()

        ThisInstant = Now()
        ' Debug or millisecond mode gives a fixed HH:mm:ss:fff layout, e.g. 14:05:09:007;
        ' otherwise the time follows the culture pattern.
        If debug Or showMilliseconds Then
            sHoursMilliseconds = String.Join("", Format(ThisInstant.Hour, "00"), ":", Format(ThisInstant.Minute, "00"), ":", Format(ThisInstant.Second, "00"), ":", Format(ThisInstant.Millisecond, "000"))
        Else
            sHoursMilliseconds = Format(ThisInstant, FORMAT_LOCAL_HOUR_MIN_SEC)
        End If

        ' make date string
        strMsg = ""
        If m_bLogWithDate Then
            ' yyyyMMdd followed by a space, only for per-batch logs.
            strMsg = String.Join("", {Format(Now.Year, "0000"), Format(Now.Month, "00"), Format(Now.Day, "00"), " "})
        End If

        ' see what type
        Select Case eType
            Case ErrorTypes.etError
                strType = " [Error]  "

                ' An empty message makes the entry from the current VB Err state and Erl, so it is
                ' only meaningful inside an active error handler.
                If strError = "" Then
                    strError = String.Join("", "Error #", Err().Number, " occurred in ", Err().Source, " in line ", Erl(), ": ", Err().Description)
                Else

                    strError = String.Join("", "Error in function ", strFunction, ": ", strError)

                End If
            Case ErrorTypes.etWarning
                strType = " [Warning]"
                ' The function name is added only when one is given; Info below follows the same
                ' rule.
                If strFunction <> "" Then
                    strError = String.Join("", strFunction, ": ", strError)
                End If
            Case ErrorTypes.etInfo
                strType = " [Info]   "
                If strFunction <> "" Then
                    strError = String.Join("", strFunction, ": ", strError)
                End If
        End Select
        If debug Then
            ' Replacing the leading space with D keeps the type field the same width, e.g. "
            ' [Info]   " becomes "D[Info]   ".
            strType = strType.Replace(" [", "D[")
        End If
        ' The result looks like "14:05:09  [Info]    00000042 Main: msg". GetLastLineNumber
        ' depends on this order, with the eight-digit number directly after the first "]".
        strMsg = String.Join("", strMsg, sHoursMilliseconds, " ", strType, " ", Format(LogLineNumber, "00000000"), " ", strError)

        LogStringToFile(strMsg)

        ' The event fires whether or not the file write succeeded.
        RaiseEvent OnLog(strMsg)
    End Sub

    ''' <summary>
    ''' Create log file (named similar to batch name) in specified directory.
    ''' </summary>
    ''' <param name="sLogDir"></param>
    ''' <param name="sLogName"></param>
    ''' <remarks></remarks>
    Public Sub CreateLogPerBatch(ByVal sLogDir As String, ByVal sLogName As String)
        Dim sTempStr As String
        Dim strLine As String
        Dim textstreamOut As System.IO.StreamWriter
        Dim textstreamIn As System.IO.StreamReader
        Dim pos As Integer

        ' remove illegal chars
        sLogName = sLogName.Replace("\", "_")
        sLogName = sLogName.Replace("/", "_")
        sLogName = sLogName.Replace(":", "_")
        sLogName = sLogName.Replace("*", "_")
        sLogName = sLogName.Replace("?", "_")
        sLogName = sLogName.Replace("<", "_")
        sLogName = sLogName.Replace(">", "_")
        sLogName = sLogName.Replace("|", "_")
        sLogName = sLogName.Replace("""", "_")

        ' The extension is appended as given, so it must include its own dot.
        sTempStr = m_LogFilePrefix & "_" & sLogName & m_LogFileExtension

        If System.IO.Directory.Exists(sLogDir) = False Then
            System.IO.Directory.CreateDirectory(sLogDir)
        End If

        ' see if file already exists
        If System.IO.File.Exists(sLogDir & "\" & sTempStr) Then
            ' file exists, set name and get last line number
            m_strLogfile = sLogDir & "\" & sTempStr
            ' Continues the existing numbering rather than restarting at 1.
            m_LogLineNumber = GetLastLineNumber()
        Else
            ' Create file
            textstreamOut = System.IO.File.CreateText(sLogDir & "\" & sTempStr)
            textstreamOut.Close()

            ' File created - set variables
            m_strLogfile = sLogDir & "\" & sTempStr
            m_LogLineNumber = 0
        End If
        m_bLogWithDate = True
    End Sub

    Public Sub CreateDailyLogfile()
        Dim strTemp As String, strDate As String
        Dim textstreamOut As System.IO.StreamWriter

        ' The date is taken at call time, so a long-running instance keeps writing to the same
        ' file until this method is called again.
        strDate = String.Join("", Format(Year(Now), "0000"), Format(Month(Now), "00"), Format(Day(Now), "00"))
        strTemp = m_LogFilePrefix & "_" & strDate & m_LogFileExtension

        If System.IO.Directory.Exists(LocalLogFilePath) = False Then
            System.IO.Directory.CreateDirectory(LocalLogFilePath)
        End If

        ' see if file already exists
        If System.IO.File.Exists(LocalLogFilePath & "\" & strTemp) Then
            ' file exists, set name and get last line number
            m_strLogfile = LocalLogFilePath & "\" & strTemp
            m_LogLineNumber = GetLastLineNumber()
        Else
            ' Create file
            textstreamOut = System.IO.File.CreateText(LocalLogFilePath & "\" & strTemp)
            textstreamOut.Close()

            ' File created - set variables
            m_strLogfile = LocalLogFilePath & "\" & strTemp
            m_LogLineNumber = 0
        End If
    End Sub

    Private Function GetLastLineNumber() As Integer

        Dim textstreamIn As System.IO.StreamReader
        Dim strMsg As String
        Dim strTemp As String
        Dim pos As Integer

        strMsg = ""
        ' file exists, set name and get last line number
        If System.IO.File.Exists(m_strLogfile) = True Then
            textstreamIn = System.IO.File.OpenText(m_strLogfile)
            ' Each pass keeps the previous line in strTemp; when ReadLine returns Nothing, strTemp
            ' holds the file's last line, or "" for an empty file.
            Do
                strTemp = strMsg
                strMsg = textstreamIn.ReadLine()
            Loop Until strMsg Is Nothing
            textstreamIn.Close()
            ' Without spaces, a line becomes e.g. "14:05:09[Info]00000042Main:msg", so the eight
            ' characters after "]" are the number, with or without the D marker.
            strTemp = Replace(strTemp, " ", "", , )

            pos = InStr(strTemp, "]")
            ' An empty last line, or text after "]" that is not numeric, restarts numbering at 0.
            ' With no "]" at all, pos is 0 and Mid reads from the first character.
            If Not IsNumeric(Mid(strTemp, pos + 1, 8)) Or strTemp = "" Then
                GetLastLineNumber = 0
            Else
                ' The eight-character string is converted implicitly to Integer.
                GetLastLineNumber = Mid(strTemp, pos + 1, 8)
            End If
        Else
            GetLastLineNumber = 0
        End If
    End Function

    Private Sub LogStringToFile(ByVal logLine As String)
        Dim objStream As System.IO.StreamWriter = Nothing
        Try
            ' Any exception here is swallowed, so a failed write never reaches Log's caller; the
            ' catch only closes an opened stream.
            If System.IO.File.Exists(DailyLogfile) Then
                objStream = System.IO.File.AppendText(DailyLogfile)
            Else
                objStream = System.IO.File.CreateText(DailyLogfile)
            End If
            objStream.WriteLine(logLine)
            objStream.Close()
        Catch ex As Exception
            If objStream IsNot Nothing Then
                objStream.Close()
            End If
        End Try
    End Sub
End Class
