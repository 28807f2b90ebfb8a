' A Windows form that hosts an online learning server object. It logs the server in on first
' activation and then drives it with a one-second timer that counts down a polling interval and
' calls ProcessBatch when the count reaches zero. The server raises events for log messages, batch
' open and close, document progress and batch availability, and these update the counters, labels,
' progress bar and status bar. A batch id above zero on the command line makes the form process
' one batch and close. Closing sets m_bTerminated and asks the server to stop, but the close is
' cancelled while a batch is in process.
Imports Galtarix.Capture.KBModule

Imports System.Threading
Imports Galtarix.Mailroom.Common
Imports Galtarix.Shared
Imports Galtarix.Mailroom.Logger
Imports Galtarix.Capture.Mailroom.Common.Classes
Imports Galtarix.Transformation.Shared.CommandLine

Partial Public Class frmMain
    ''' <summary>
    ''' Activated fires each time the form gains focus, so this flag limits the startup work to the
    ''' first time.
    ''' </summary>
    Private m_bActivated As Boolean = False
    Private m_bLoggedIn As Boolean = False
    Private WithEvents m_KBModule As OnlineLearningServer
    Private m_MsgBoxTitle As String = "Knowledge Base Learning Server"
    Friend m_OEMPrivateFolder As String = ""
    ''' <summary>
    ''' Polling interval in seconds. It is set to 60 at first activation, and the polling dialog can
    ''' change it to any value from 1 to 86400.
    ''' </summary>
    Dim m_nInterval As Integer
    ''' <summary>
    ''' Seconds left before the next ProcessBatch call. Each one-second tick decrements it, and a
    ''' tick that finds zero starts processing.
    ''' </summary>
    Dim m_nNextPoll As Integer = 0
    Dim m_NumberOfWarnings As Integer = 0
    Dim m_NumberOfErrors As Integer = 0
    ''' <summary>
    ''' Set when closing begins. It stops status and time panel updates and keeps the timer from
    ''' being re-enabled after a batch.
    ''' </summary>
    Dim m_bTerminated As Boolean = False
    ''' <summary>
    ''' Set by the BatchAvailable event and consumed on the next tick, which zeroes the countdown so
    ''' processing starts at once.
    ''' </summary>
    Dim m_bTryToOpenNextBatch As Boolean = False
    ''' <summary>
    ''' Taken from the command line when above zero and passed to ProcessBatch. A nonzero value
    ''' makes the form close after one batch.
    ''' </summary>
    Dim m_lBatchId As Integer
    ''' <summary>
    ''' True between BatchOpen and BatchClosed. FormClosing cancels any close while it is set.
    ''' </summary>
    Dim m_InProcess As Boolean
    Private Const nCONTEXTID As Integer = 5
    ''' <summary>
    ''' Clears the batch labels and progress bar. It is called when a batch opens and after every
    ''' ProcessBatch call returns.
    ''' </summary>
    Private Sub Init()
        Me.lblBNameVal.Text = ""
        Me.lblBClassVal.Text = ""
        Me.prbBatchProgress.Value = 0
        Me.prbBatchProgress.Text = "0 / 0"
    End Sub

    Private Sub InitToolbar()
        Me.UltraToolbarsManager1.Tools("Batch").SharedProps.Caption = My.Resources.frmMain_lng.TOOL_Batch
        Me.UltraToolbarsManager1.Tools("Options").SharedProps.Caption = My.Resources.frmMain_lng.TOOL_Options
        Me.UltraToolbarsManager1.Tools("Help").SharedProps.Caption = My.Resources.frmMain_lng.TOOL_Help
        Me.UltraToolbarsManager1.Tools("Exit").SharedProps.Caption = My.Resources.frmMain_lng.TOOL_Exit
        Me.UltraToolbarsManager1.Tools("Polling...").SharedProps.Caption = My.Resources.frmMain_lng.TOOL_Polling
        Me.UltraToolbarsManager1.Tools("Process Next Batch").SharedProps.Caption = My.Resources.frmMain_lng.TOOL_ProcessNextBatch
        Me.UltraToolbarsManager1.Tools("About...").SharedProps.Caption = My.Resources.frmMain_lng.TOOL_About
        Me.UltraToolbarsManager1.Tools("Index ...").SharedProps.Caption = My.Resources.frmMain_lng.TOOL_Index

        Call modToolbar.DefineAcceleratorKeys(Me.UltraToolbarsManager1, "SOFTWARE\Galtarix\Transformation\4.0\Languages")
    End Sub

    Private Sub frmMain_Activated(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles MyBase.Activated
        Dim sConfigurationFile As String

        If m_bActivated = False Then
            ' The private folder is derived from the configuration file path and stays empty when
            ' there is none. It is later handed to the polling dialog.
            sConfigurationFile = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile
            If Not sConfigurationFile Is Nothing Then
                If sConfigurationFile.Length > 0 Then
                    m_OEMPrivateFolder = FileFunctions.GetPrivateFolder(sConfigurationFile)
                End If
            End If

            m_bActivated = True

            InitToolbar()

            Me.Refresh()

            ' Show busy cursor
            Me.Cursor = Cursors.WaitCursor

            If Not System.Diagnostics.EventLog.SourceExists("Application") Then
                System.Diagnostics.EventLog.CreateEventSource("Application", "Application")
            End If

            ' Set initial poll interval, in seconds
            m_nInterval = 60

            ' The timer starts only after a successful login. With the default countdown of 1, the
            ' first tick drops it to 0 and the second tick processes, roughly two seconds after
            ' startup.
            If AC_Login() Then
                EnableTimer()
            End If

            ' Reset cursor
            Me.Cursor = Cursors.Default

        End If
    End Sub

    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) _
        Handles Me.FormClosed
        ' The timer is stopped first so no tick reaches the server after it has been logged out
        ' and disposed.
        DisableTimer()

        ' Set busy cursor
        Me.Cursor = Cursors.WaitCursor

        AC_Logout()

        ' Reset cursor
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub lbLogs_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbLogs.DoubleClick
        If lbLogs.SelectedItem IsNot Nothing Then
            MsgBox(lbLogs.SelectedItem, MsgBoxStyle.OkOnly, m_KBModule.OEM.MsgBoxTitle)
        End If
    End Sub

    ''' <summary>
    ''' If the server cannot be constructed, the error is logged and shown and End stops the process
    ''' at once. If login fails, the form closes and False is returned, so the caller never enables
    ''' the timer.
    ''' </summary>
    Private Function AC_Login() As Boolean
        Dim bResult As Boolean
        Dim objException As Exception = Nothing

        Dim objCmdLine As CommonCommandLineOptions = Nothing
        Dim sPass As String = ""
        Dim sUser As String = ""
        Dim bNoBoost As Boolean = False

        AC_Login = False
        bResult = False

        Try
            ' The server is built from the current m_IOEM, and m_IOEM is then replaced by the
            ' server's OEM property, which later code reads for titles and help paths.
            m_KBModule = New OnlineLearningServer(m_IOEM, "")
            m_IOEM = m_KBModule.OEM
        Catch ex As Exception
            Log("Error: " + ex.Message)
            MsgBox("Error: " + ex.Message, MsgBoxStyle.OkOnly, m_MsgBoxTitle)
            End
        End Try

        objCmdLine = New CommandLineParser(New CommandLineParserSettings() With {.AllowHyphenParameter = True}).ParseArguments(Of CommonCommandLineOptions)(Environment.GetCommandLineArgs())

        ' Each option is optional. A missing user name or password is passed to Login as an empty
        ' string.
        If objCmdLine.BatchId > 0 Then
            m_lBatchId = objCmdLine.BatchId
        End If

        If Not String.IsNullOrEmpty(objCmdLine.Username) Then
            sUser = objCmdLine.Username
        End If

        If Not String.IsNullOrEmpty(objCmdLine.Password) Then
            sPass = objCmdLine.Password
        End If

        If objCmdLine.NoBoost Then
            bNoBoost = True
        End If

        bResult = m_KBModule.Login(objException, True, sUser, sPass, My.Settings.ReportingEnabled, bNoBoost)

        If Not bResult Then
            If Not objException Is Nothing AndAlso TypeOf objException Is System.Runtime.InteropServices.COMException Then

                Dim comException As System.Runtime.InteropServices.COMException
                comException = DirectCast(objException, System.Runtime.InteropServices.COMException)
                ' Only a COM failure with this one error code gets a message box. Every other
                ' login failure closes the form without a message.
                If (comException.ErrorCode = CInt(&H80041984)) Then

                    MessageBox.Show(comException.Message, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
            Me.Close()
            Return False
        End If

        m_bLoggedIn = True
        Return True

    End Function

    Public Sub ResumeStartUp()
        If m_IOEM IsNot Nothing Then
            m_IOEM.HideSplash()
        End If
    End Sub

    ''' <summary>
    ''' Does nothing if the server was never created. The forced collection and finalizer wait let
    ''' finalizers of the released server objects run before closing continues.
    ''' </summary>
    Private Sub AC_Logout()
        If (m_KBModule Is Nothing) Then
            Return
        End If

        m_KBModule.Logout()

        m_KBModule.Dispose()

        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    Private Sub EnableTimer(Optional ByVal I As Integer = 1)
        Me.Timer.Interval = 1000
        Me.Timer.Enabled = True

        ' Reset Next Poll
        m_nNextPoll = I

        ' Change Status
        If m_bTerminated = False Then
            Me.stbMain.Panels("State").Text = My.Resources.frmMain_lng.StatusInfo_Idle
        End If

    End Sub

    Private Sub DisableTimer()
        Me.Timer.Enabled = False
        m_nNextPoll = 0
    End Sub

    ''' <summary>
    ''' Selecting the last item scrolls the list to the newest entry. Refresh repaints at once
    ''' because messages arrive while ProcessBatch is running on the UI thread.
    ''' </summary>
    Private Sub Log(ByVal S As String)
        Me.lbLogs.Items.Add(S)
        Me.lbLogs.SelectedIndex = Me.lbLogs.Items.Count - 1
        Me.lbLogs.Refresh()
    End Sub

    ''' <summary>
    ''' Errors and warnings are counted and the counter labels refreshed before the message is
    ''' appended. Info and any other level are only appended.
    ''' </summary>
    Private Sub m_KBModule_Log(ByVal eType As LogLevels, ByVal S As String) Handles m_KBModule.LogEvent
        Select Case eType
            Case LogLevels.Error
                m_NumberOfErrors = m_NumberOfErrors + 1
                ActionDetailedDescription()

            Case LogLevels.Warning
                m_NumberOfWarnings = m_NumberOfWarnings + 1
                ActionDetailedDescription()

            Case LogLevels.Info
                'Continue to LOG
        End Select

        Log(S)
    End Sub

    Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        Dim responds As Integer
        Dim dlg As dlgPolling

        Dim sKey As String = e.Tool.Key
        Select Case sKey
            Case "Index ..."
                If m_KBModule.OEM IsNot Nothing Then
                    ShowWebHelp(nCONTEXTID, "Server", Galtarix.Mailroom.Common.modMain.GetWebHelpRegistryPath((m_IOEM.RegSection)), "HelpRootPath", m_KBModule.OEM.MsgBoxTitle)
                End If

            Case "Exit"
                Me.Close()

            Case "Process Next Batch"
                ' Manual processing runs only while the timer is enabled, which rules out the time
                ' before login and the time during a batch, since processing disables the timer.
                If Timer.Enabled = True Then
                    DisableTimer()

                    m_KBModule.ProcessBatch(m_lBatchId, True)

                    ' Restore
                    Init()

                    If m_lBatchId > 0 Then
                        Me.Close()
                        Exit Sub
                    End If

                    ' Check if terminated
                    If m_bTerminated Then
                        Exit Sub
                    End If

                    ' Restarts the countdown at the full interval after a manual batch.
                    EnableTimer(m_nInterval)

                End If

            Case "Polling..."
                dlg = New dlgPolling
                ' The dialog returns the chosen interval. A result equal to the current interval
                ' means nothing changed.
                responds = dlg.Start(m_nInterval, m_KBModule.OEM, m_OEMPrivateFolder, Not m_KBModule.BatchNotificationAvailable)
                If responds = m_nInterval Then
                    Exit Sub
                End If

                ' Results of zero or less are ignored, and results above 86400 show a range
                ' message. For example, 5400 writes 01:30:00, while 90 goes through SetTimer and
                ' shows 01:30.
                If responds > 0 Then
                    If responds > 0 And responds <= 86400 Then
                        m_nInterval = responds

                        ' If within one hour, change timer
                        m_nNextPoll = m_nInterval

                        ' Intervals of an hour or more are shown as hh:mm:ss with hours not capped
                        ' in the Time panel (index 2). Shorter ones use the mm:ss form.
                        If m_nNextPoll >= 3600 Then
                            Me.stbMain.Panels(2).Text = String.Format("{0}:{1}:{2}", (m_nNextPoll \ 3600).ToString("00"), ((m_nNextPoll \ 60) Mod 60).ToString("00"), (m_nNextPoll Mod 60).ToString("00"))
                        Else
                            SetTimer(m_nNextPoll)
                        End If

                    Else
                        MessageBox.Show(My.Resources.frmMain_lng.MsgError_PollingIntervalOutOfRange, m_KBModule.OEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

                    End If

                End If

            Case "About..."
                If m_KBModule.OEM IsNot Nothing Then
                    m_KBModule.OEM.ShowAbout(Me)
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Runs once per second. With a 60-second interval, EnableTimer(60) is followed by 60
    ''' decrementing ticks, and the 61st tick processes.
    ''' </summary>
    Private Sub tmrPolling_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer.Tick

        If m_bTerminated Then
            Me.Close()
            Exit Sub
        End If

        If (m_bTryToOpenNextBatch) Then
            m_nNextPoll = 0
            m_bTryToOpenNextBatch = False

        End If

        If m_KBModule Is Nothing Then
            Log("Error: m_KBModule is nothing in tmrPolling_Tick function")
            Exit Sub
        End If

        If m_nNextPoll > 0 Then
            m_nNextPoll -= 1
            GC.Collect()
        Else
            DisableTimer()

            ' The batch runs synchronously on the UI thread. The timer was disabled first so ticks
            ' pumped by DoEvents in the progress handler cannot start a second batch.
            m_KBModule.ProcessBatch(m_lBatchId, False)

            ' Restore
            Init()

            If m_lBatchId > 0 Then
                Me.Close()
                Exit Sub
            End If

            ' Check if terminated
            If m_bTerminated Then
                Exit Sub
            End If

            EnableTimer(m_nInterval)

        End If

        ' After a batch, m_nNextPoll holds the full interval, so the panel shows the restarted
        ' countdown.
        SetTimer(m_nNextPoll)

        ' While minimized, the caption shows the countdown. frmMain_Resize restores the title when
        ' the window is restored.
        If WindowState = FormWindowState.Minimized Then
            Me.Text = String.Format(My.Resources.frmMain_lng.CaptionMinimized_Polling, Me.stbMain.Panels("Time").Text)
        End If

    End Sub

    ''' <summary>
    ''' Always formats as mm:ss with minutes uncapped. For example, 3725 gives secVal 5 and minVal
    ''' 62, shown as 62:05.
    ''' </summary>
    Private Sub SetTimer(ByVal TimeVal As Integer)
        Dim minVal As Integer
        Dim secVal As Integer

        If TimeVal < 60 Then
            secVal = TimeVal
            minVal = 0
        Else
            secVal = TimeVal Mod 60
            ' TimeVal minus secVal is a multiple of 60, so the division is exact before CInt.
            minVal = CInt((TimeVal - secVal) / 60)

        End If

        If m_bTerminated = False Then
            Me.stbMain.Panels("Time").Text = String.Format("{0}:{1}", minVal.ToString("00"), secVal.ToString("00"))
        End If
    End Sub

    Private Sub m_objKBModule_BatchOpen(ByVal BatchName As String, ByVal BatchClass As String) Handles m_KBModule.BatchOpen
        Init()

        ' Ampersands are doubled so the labels show a literal & rather than a mnemonic underline.
        Me.lblBClassVal.Text = BatchClass.Replace("&", "&&")
        Me.lblBNameVal.Text = BatchName.Replace("&", "&&")

        m_InProcess = True
        Me.stbMain.Panels("State").Text = My.Resources.frmMain_lng.StatusInfo_Processing
    End Sub

    ''' <summary>
    ''' m_InProcess is cleared first so the FormClosing handler lets this close through when
    ''' bTerminate is set.
    ''' </summary>
    Private Sub m_objKBModule_BatchClosed(ByVal bTerminate As Boolean, ByVal batchDescription As String) Handles m_KBModule.BatchClosed
        m_InProcess = False
        If bTerminate Then
            Me.Close()
        End If
    End Sub

    Private Sub m_objKBModule_NumberOfDocuments(ByVal NumberOfDocuments As Integer, ByVal DocID As Integer) Handles m_KBModule.NumberOfDocuments
        ' Maximum is set before Value so a DocID above the previous maximum does not fall outside
        ' the progress bar's range.
        Me.prbBatchProgress.Maximum = NumberOfDocuments
        Me.prbBatchProgress.Value = DocID
        Me.prbBatchProgress.Text = DocID.ToString + " / " + NumberOfDocuments.ToString
        Me.prbBatchProgress.Refresh()

        If Not m_bTerminated Then
            ' DoEvents keeps the form painting and responsive during a long batch. It is skipped
            ' once closing has begun.
            Application.DoEvents()
        End If

    End Sub

    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        m_NumberOfErrors = 0
        m_NumberOfWarnings = 0
        Me.lblNumberOfWarnings.Text = m_NumberOfWarnings.ToString
        Me.lblNumberOfErrors.Text = m_NumberOfErrors.ToString
    End Sub


    Private Sub ActionDetailedDescription()
        Me.lblNumberOfWarnings.Text = m_NumberOfWarnings.ToString
        Me.lblNumberOfErrors.Text = m_NumberOfErrors.ToString
    End Sub

    ''' <summary>
    ''' The handler only sets a flag, and the actual processing happens on the next timer tick.
    ''' </summary>
    Private Sub m_objKBModule_BatchAvailable() Handles m_KBModule.BatchAvailable
        m_bTryToOpenNextBatch = True
    End Sub


    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
        Handles Me.FormClosing
        ' Every close attempt asks the running batch to stop and marks the form terminated. While
        ' a batch is in process, the close is cancelled and the status shows closing, and a later
        ' BatchClosed with its terminate flag set closes the form.
        OnlineLearningServer.StopBatch()
        m_bTerminated = True
        If m_InProcess Then
            Me.stbMain.Panels("State").Text = My.Resources.frmMain_lng.StatusInfo_Closing
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Any exception from hiding the splash or setting the title is swallowed, so loading
    ''' continues.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles Me.Load
        Try
            ResumeStartUp()
            If Not m_IOEM Is Nothing Then
                Me.Text = m_IOEM.MsgBoxTitle
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles Me.Resize
        If WindowState <> FormWindowState.Minimized AndAlso (Not m_IOEM Is Nothing) Then
            Me.Text = m_IOEM.MsgBoxTitle
        End If
    End Sub
End Class
