Imports System.IO
Imports System.Threading
Imports Galtarix.Mailroom.Logger
Imports Galtarix.OEM

Namespace Logging
Public Class ServerLogger
   Private _isFrstLog As Boolean = True
   Private _culture As Globalization.CultureInfo
   Private _uiCulture As Globalization.CultureInfo
   Private _logMutex As Mutex

   ''' <summary>Aktueller Name der Logdatei in der die Daten geschrieben werden.</summary>
   Private _dailyLogfile As String
   ''' <summary>Fehlernummer, wird mit einem Log immer um 1 erhoeht. </summary>
   Private _errorNumber As Integer

   ''' <summary>
   ''' Zieht aktuelle Structure mit Fehlerdaten ab.
   ''' </summary>
   ''' <param name="info">Fehlerstructure</param>
   Public Event LogEvent(type As LogLevels, info As String)

   ''' <summary>
   ''' sends detailed eror description of an error
   ''' </summary>
   ''' <param name="strFunction">name of the faling function</param>
   ''' <param name="strDescription">error description</param>
   Public Event DetailedDescription(logType As LogLevels, strFunction As String, strDescription As String)

   ''' <summary>
   ''' Raises an error that needs to be shown in a messagebox in the ui thread.
   ''' </summary>
   ''' <param name="strFunction">Name of the function that has thrown the error</param>
   ''' <param name="exception">exception textnormally represented by an <see cref="System.Exception"/>.</param>
   Public Event BatchManagerErrorLog(strFunction As String, exception As String)

   ''' <summary>
   ''' -1 leaves the instance suffix off the error number. Other values are zero-based and shown one
   ''' higher.
   ''' </summary>
   Public Property ServerInstance As Integer = -1

   ''' <summary>
   ''' Each instance subscribes to the shared BatchLogger event, so every batch log entry is also
   ''' routed through Log. The handler is never removed.
   ''' </summary>
   Public Sub New()
      AddHandler BatchLogger.OnBatchLog, AddressOf m_BatchLogger_event
   End Sub

   ''' <summary>
   ''' Shift Log Routine, uses ODTF and normal functions
   ''' to call log.
   ''' </summary>
   ''' <param name="eType">Logtype</param>
   ''' <param name="strClass"></param>
   ''' <param name="strFunction">Name of the sender funktion</param>
   ''' <param name="strError">Error message if necessary</param>
   ''' <param name="raiseLogUI">Is set to true it shows the message in the user interface status window, too</param>
   ''' <remarks></remarks>
   Public Sub Log(ByVal eType As LogLevels, ByVal strClass As String, ByVal strFunction As String, ByVal strError As String,
                  Optional ByVal startEnd As MethodStartEnd = MethodStartEnd.None, Optional ByVal raiseLogUI As Boolean = False)

      ' The number is taken before the level check, so Debug entries also advance the counter even
      ' though they never show it.
      Dim sErrorNumber As String = GetErrorNumber()
      Dim sText As String

      If (eType = LogLevels.Debug) Then
         sText = GetLogMessage(eType, strFunction, strError)
         ApplicationLogger.Message(eType, strClass, strFunction, sText, startEnd)

      Else

         ' The first non-Debug call stores the thread cultures. Later calls restore them, which
         ' undoes any culture change made in between, so time stamps keep one format. Debug
         ' entries skip this step.
         If (_isFrstLog = True) Then
            _culture = Thread.CurrentThread.CurrentCulture
            _uiCulture = Thread.CurrentThread.CurrentUICulture
            _isFrstLog = False
         Else
            Thread.CurrentThread.CurrentCulture = _culture
            Thread.CurrentThread.CurrentUICulture = _uiCulture
         End If

         ' The "T" pattern is the long time format of the restored culture.
         Dim sTime = GetTimeStamp()
         Dim sType = GetLogType(eType, False)
         sText = GetLogMessage(eType, strFunction, strError)

         ApplicationLogger.Message(eType, strClass, strFunction, sText, startEnd)

         ' The UI events fire only on request. LogEvent gets time, caption, number and text
         ' separated by single spaces.
         If raiseLogUI Then
            RaiseEvent DetailedDescription(eType, strFunction, strError)  ' logeinträge die aus der logtabelle kommen
            RaiseEvent LogEvent(eType, String.Format("{0} {1} {2} {3}", sTime, sType, sErrorNumber, sText))
         End If
      End If

   End Sub

   ''' <summary>
   ''' Returns the next error-number for the logfile to display
   ''' </summary>
   ''' <returns>Simple increasing error number.</returns>
   Private Function GetErrorNumber() As String
      ' The number is padded to eight digits, e.g. 42 becomes "00000042". GetCurrentErrorNumber
      ' reads exactly these eight characters back.
      Dim sErrorNumber As String = Format(IncreaseErrorNumber(), "00000000")

      If (ServerInstance <> -1) Then
         sErrorNumber = $"{sErrorNumber} #{Format(ServerInstance + 1, Format("00", ""))}"
      End If

      Return sErrorNumber
   End Function

   ''' <summary>
   ''' Returns the current time for the log entry
   ''' </summary>
   ''' <returns>Formatted time string.</returns>
   Private Function GetTimeStamp() As String
      Return Format(Now, "T")
   End Function


   ''' <summary>
   ''' Returns the log-message for a level and caption
   ''' </summary>
   ''' <param name="eType">Logtype</param>
   ''' <param name="strFunction">Name of the calling function</param>
   ''' <param name="strMessage">Parameter for advanced error checking</param>
   ''' <returns>String to output for the current message</returns>
   ''' <remarks>Based on different parameters differnt error messages can be composed</remarks>
   Private Shared Function GetLogMessage(eType As LogLevels, strFunction As String, strMessage As String) As String

      ' Only Error entries are reworded. All other levels pass the message through unchanged.
      Select Case eType
         Case LogLevels.Error

            ' Any failure while building the text gives "Error: " instead of an exception from the
            ' logger.
            Try
               ' Len returns 0 for Nothing too. An empty message falls back to the global Err
               ' object, so it only says something right after an error was caught.
               If Len(strMessage) = 0 Then
                  Return $"Error #{Err.Number} occurred in {Err.Source} in line {Erl()}: {Err.Description}"
               Else
                  Return $"{My.Resources.ServerLogger_lng.ErrorInFunction}{strFunction}: {strMessage}"
               End If

            Catch ex As Exception
               Return "Error: "
            End Try

         Case Else
            Return strMessage
      End Select

   End Function


   ''' <summary>
   ''' Simpel load routine to download log type of specified log message
   ''' </summary>
   ''' <param name="eType">Level type</param>
   ''' <param name="debug">For future use!</param>
   ''' <returns>Composed string with textual description.</returns>
   Private Function GetLogType(eType As LogLevels, debug As Boolean) As String
      ' An unknown level gives an empty caption.
      Dim sCaption = ""

      Select Case eType
         Case LogLevels.Error
            sCaption = "[Error]  "

         Case LogLevels.Warning
            sCaption = "[Warning]"

         Case LogLevels.Info
            sCaption = "[Info]   "

         Case LogLevels.Debug
            sCaption = "[Debug]   "

      End Select

      Return sCaption
   End Function

   Public Sub CreateDailyLogfileName(sLogFilePrefix As String)
      Dim sPart1 As String, sPart2 As String
      ' The file name is "<prefix>_yyyyMMdd.txt" in the log folder.
      sPart1 = Format(Year(Now()), "0000")
      sPart2 = Format(Month(Now()), "00")
      sPart2 = sPart2 & Format(DateAndTime.Day(Now()), "00")

      Dim sFilename, sPath As String
      sFilename = sLogFilePrefix & "_" & sPart1 & sPart2 & ".txt"
      sPath = $"{LogFilePath()}\{sFilename}"
      ' The counter is reloaded only when the path changes, i.e. on the first call or a new day.
      ' An existing file continues its numbering, and a new file starts at 0, so its first entry
      ' is 1.
      If sPath <> _dailyLogfile Then
         _dailyLogfile = sPath
         If File.Exists(_dailyLogfile) Then
            _errorNumber = GetCurrentErrorNumber()
         Else
            _errorNumber = 0
         End If
         If Not Directory.Exists(LogFilePath()) Then
            Directory.CreateDirectory(LogFilePath())
         End If
      End If
   End Sub

   ''' <summary>
   '''  Reads number of last error in current logfile
   ''' </summary>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Private Function GetCurrentErrorNumber() As Integer
      Dim sLastLine As String
      If File.Exists(_dailyLogfile) Then

         'read last error number in file
         MutexLock()
         ' The mutex is held while reading so no other process writes to the file at the same
         ' time.
         Dim objStreamReader As StreamReader = Nothing
         Dim sText As String = ""
         Dim nPos As Integer
         Try
            objStreamReader = File.OpenText(_dailyLogfile)
            sLastLine = ""
            ' The loop keeps the line before the one just read. VB treats Nothing and "" as equal, so
            ' it stops at end of file or at the first empty line.
            Do
               sText = sLastLine
               sLastLine = objStreamReader.ReadLine()
               If sLastLine = vbNullString Then Exit Do
            Loop
            ' With spaces removed, the eight digits must directly follow the first "]", the end of
            ' the level caption.
            sText = Replace(sText, " ", "")
            nPos = InStr(sText, "]")
         Finally
            If objStreamReader IsNot Nothing Then objStreamReader.Close()
            MutexUnlock()
         End Try
         ' An empty or non-numeric last line restarts numbering at 0.
         If Not IsNumeric(Mid$(sText, nPos + 1, 8)) Or String.IsNullOrEmpty(sText) Then
            GetCurrentErrorNumber = 0
         Else
            GetCurrentErrorNumber = Convert.ToInt32(Mid$(sText, nPos + 1, 8))
         End If
      Else
         GetCurrentErrorNumber = 0
      End If
   End Function

   ''' <summary>
   ''' Locking the mutex to prevent parallel write jobs!
   ''' </summary>
   Friend Sub MutexLock()
      ' The mutex is created on the first lock.
      If _logMutex Is Nothing Then MutexCreate()
      _logMutex.WaitOne()
   End Sub

   ''' <summary>
   ''' Resets the mutex after writing to it.
   ''' </summary>
   Friend Sub MutexUnlock()
      ' Must run on the thread that called MutexLock, otherwise ReleaseMutex throws.
      _logMutex.ReleaseMutex()
   End Sub

   ''' <summary>
   ''' Creates the mutex when module starts
   ''' </summary>
   Private Sub MutexCreate()

      ' The well-known SID is used rather than a name so the translation works on any OS language.
      Dim id = New System.Security.Principal.SecurityIdentifier("S-1-1-0") ' = "world"
      Dim acc = CType(id.Translate(GetType(System.Security.Principal.NTAccount)), System.Security.Principal.NTAccount)
      Dim mar = New System.Security.AccessControl.MutexAccessRule(acc, System.Security.AccessControl.MutexRights.FullControl, System.Security.AccessControl.AccessControlType.Allow)
      Dim mSec = New System.Security.AccessControl.MutexSecurity
      mSec.AddAccessRule(mar)

      Dim createdNewMutex As Boolean
      ' A named mutex is shared by every process using this name. Full control for everyone lets
      ' processes under other accounts open it. It is not owned on creation, so only WaitOne locks
      ' it.
      _logMutex = New System.Threading.Mutex(False, "GALTARIX_KBModule_LOG_MUTEX", createdNewMutex, mSec)

   End Sub

   Private Function IncreaseErrorNumber() As Integer
      _errorNumber += 1
      Return _errorNumber
   End Function

   Private Sub m_BatchLogger_event(logLevels As LogLevels, className As String, methodName As String, logMessage As String, startEnd As MethodStartEnd, bRaiseLogUI As Boolean)
      Me.Log(logLevels, className, methodName, logMessage, startEnd, bRaiseLogUI)
   End Sub

End Class
End Namespace
