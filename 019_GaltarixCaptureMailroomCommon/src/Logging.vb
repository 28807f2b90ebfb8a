' Keeps one shared Logger for the current batch and routes all module logging through it.
' StartBatchLogging must run first: it creates the per-batch log, decides whether extended logging
' is on, and writes a header with the title and software version. Log and LogDebug both go through
' InternalLog, which drops messages while no logger exists.
Imports System.Environment
Imports Galtarix.Capture.BatchData
Imports Galtarix.OEM


Public Module Logging

    Private m_oLogger As Logger
    Private m_bLoggingInitialized As Boolean = False
    Private m_bExtendedLogging As Boolean = False


    Public ReadOnly Property ExtendedLogging() As Boolean
        Get
            Return m_bExtendedLogging
        End Get
    End Property

    Public ReadOnly Property LoggingInitialized() As Boolean
        Get
            Return m_bLoggingInitialized
        End Get
    End Property

    Public Sub Log(ByVal eType As Logger.ErrorTypes, ByVal strFunction As String, ByVal strLogText As String, Optional ByVal nErrNumber As Integer = 0)
        InternalLog(eType, strFunction, strLogText, nErrNumber)
    End Sub

    Public Sub LogDebug(ByVal eType As Logger.ErrorTypes, ByVal strFunction As String, ByVal strLogText As String, Optional ByVal nErrNumber As Integer = 0)
        ' Entries reach the logger only when extended logging is on, and they are flagged with
        ' debug set to True.
        If m_bExtendedLogging Then InternalLog(eType, strFunction, strLogText, nErrNumber, True)
    End Sub

    Public Sub StartBatchLogging(logPath As String, logName As String, iOem As IOEM_BaseRichClient)
        ' Rich clients take the log file prefix from the OEM object itself.
        StartBatchLogging(logPath, logName, iOem.LogFilePrefix, iOem)
    End Sub

    Public Sub StartBatchLogging(logPath As String, logName As String, logFilePrefix As String, iOem As IOEM_Base)
        m_oLogger = New Logger(logFilePrefix)
        m_oLogger.CreateLogPerBatch(logPath, logName)

        m_bLoggingInitialized = True

        ' Reset on every start so a previous batch's setting does not carry over. Each check below
        ' tests only that the variable exists, not its value.
        m_bExtendedLogging = False
        If TypeOf iOem Is IOEM_Server Or TypeOf iOem Is IOEM_Server2 Then
            m_bExtendedLogging = GetEnvironmentVariables().Contains("DEBUGMAILROOM")
        ElseIf TypeOf iOem Is IOEM_KBModuleServer Then
            m_bExtendedLogging = GetEnvironmentVariables().Contains("DEBUGKBMODULE")
        ElseIf TypeOf iOem Is IOEM_DocumentReview Then
            m_bExtendedLogging = GetEnvironmentVariables().Contains("KTM_DR_ExtendedLogging")
        ElseIf TypeOf iOem Is IOEM_Correction Or TypeOf iOem Is IOEM_Validation Or TypeOf iOem Is IOEM_Verification Then
            m_bExtendedLogging = GetEnvironmentVariables().Contains("KTM_Val_ExtendedLogging")
        End If

        ' Consulted only when no environment variable turned extended logging on, for example a
        ' server without DEBUGMAILROOM set.
        If Not m_bExtendedLogging Then m_bExtendedLogging = IsExtendedLoggingActivated(iOem)

        m_oLogger.Log(Logger.ErrorTypes.Information, "", iOem.MsgBoxTitle + " (Software Version: " + iOem.GaltarixVersion + ")")

        If m_bExtendedLogging Then
            m_oLogger.Log(Logger.ErrorTypes.Information, "", "Extended logging active.")
        End If

    End Sub

    Public Sub EndBatchLogging()
        ' Later Log calls are ignored until the next StartBatchLogging, but LoggingInitialized
        ' stays True.
        m_oLogger = Nothing
    End Sub

    Private Sub InternalLog(ByVal eType As Logger.ErrorTypes, ByVal strFunction As String, ByVal strLogText As String, Optional ByVal nErrNumber As Integer = 0, Optional ByVal debug As Boolean = False)
        ' Calls made before StartBatchLogging or after EndBatchLogging are silently skipped.
        If m_oLogger IsNot Nothing Then
            m_oLogger.Log(eType, strFunction, strLogText, nErrNumber, debug)
        End If
    End Sub
End Module
