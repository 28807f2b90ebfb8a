' Runs a desktop front end that polls for mailroom batches, processes them one at a time and shows
' their progress. The Activated handler parses the command line, creates the mailroom object, logs
' in and starts the polling timer. The Load handler reads settings from the current user's
' registry, and FormClosed saves them and logs out. tmrPolling counts m_nNextPoll down and calls
' ProcessBatch when it reaches zero, with m_bProcessBatch stopping a second run from starting
' while one is active. Mailroom events are queued as ActionInfo entries under a lock and drained
' on the form by UpdateGUIActions. A close requested mid-batch is deferred through m_bTerminate.
Imports kfsBatchMode = Galtarix.Server.Scheduler.Interface.BatchMode
Imports Galtarix.Mailroom.Logger
Imports Galtarix.Transformation.Shared.CommandLine

Public Class frmMain
    Inherits System.Windows.Forms.Form
    Private Const PerformanceCounterCategoryName As String = "Server Scheduler"
    Private Const ExtractionProcessesUtilization As String = "ExtractionProcess utilization (%)"
    ''' <summary>
    ''' Stays Nothing when the counter category is not registered, and UpdateCPUUsage then shows 0.
    ''' </summary>
    Private m_ExtractionProcessesUtilization As System.Diagnostics.PerformanceCounter = Nothing
    ''' <summary>
    ''' Polling interval in seconds, as SetTimer formats it. It defaults to 60, is read from the
    ''' registry at load and is written back on close.
    ''' </summary>
    Private m_nInterval As Integer
    ''' <summary>
    ''' Countdown that each polling tick decrements; when it reaches 0 the tick processes a batch.
    ''' </summary>
    Private m_nNextPoll As Integer
    Private WithEvents m_objMailroom As Galtarix.Capture.Server.Mailroom.clsMailroom
    ''' <summary>
    ''' Progress counter for the batch bar. Init and NumberOfDocuments reset it to 0, ProcessBatch
    ''' presets it to 1, and each extracted or skipped document advances it.
    ''' </summary>
    Private m_currDisplayedDocId As Integer = 0
    Private m_ErrorNumber As Integer = 0
    ''' <summary>
    ''' When True, the next DisplayAndUpdateTree call clears the tree before adding its row.
    ''' </summary>
    Private m_bDisplayDocIDChanged As Boolean = True
    ''' <summary>
    ''' Path of the extracted document from the last ExtractionFinished action;
    ''' DisplayBatchInformation loads it and then empties it.
    ''' </summary>
    Private m_ImageToDisplay As String
    Private Const MAX_LOGDISPLAY As Short = 100 'the max number of display lines
    Public Delegate Sub DelegateForDisplayInformation()
    Public Delegate Sub DelegateForEnableTimer()
    Public Delegate Sub DelegateForUpdateTree(ByVal colName As String, ByVal colText As String, ByVal colorID As Integer)
    Public Delegate Sub DelegateForServiceStatus(ByVal ServiceID As Integer, ByVal bRunning As Boolean)
    Private m_fnDisplayInfo As DelegateForDisplayInformation
    Private m_fnEnableTimer As DelegateForEnableTimer
    Private m_fnUpdateTree As DelegateForUpdateTree
    Private m_fnServiceStatus As DelegateForServiceStatus
    Private m_nNumberOfDocuments As Integer = 0
    ''' <summary>
    ''' Queue filled by the mailroom event handlers and emptied by UpdateGUIActions. Both sides lock
    ''' the list itself, so adds wait while a drain is in progress.
    ''' </summary>
    Private m_oActionInfos As New System.Collections.Generic.List(Of ActionInfo)
    Private m_className As String
    Private m_bDisplayDoc As Boolean
    Private m_OEMMsgBoxTitle As String
    ''' <summary>
    ''' Selects which Action method UpdateGUIActions sends an entry to.
    ''' </summary>
    Private Enum ActionInfoType
        DetailedDescription = 0
        ExtractionFinished = 1
        DocumentSkipped = 2
    End Enum
    ''' <summary>
    ''' Carries one event's arguments. DetailedDescription fills the level, function and
    ''' description; ExtractionFinished fills the document id, file name and class; DocumentSkipped
    ''' fills only the document id.
    ''' </summary>
    Private Class ActionInfo
        Friend m_eActionInfoType As ActionInfoType
        Friend m_bRunning As Boolean
        Friend m_nDocID As Integer
        Friend m_eErrType As LogLevels
        Friend m_sFunction As String
        Friend m_sDescription As String
        Friend m_sFilename As String
        Friend m_sClassName As String
        Public Sub New()
            m_bRunning = False
        End Sub
    End Class
    ''' <summary>
    ''' Replaces the toolbar captions with localized strings. The tool keys used here must match the
    ''' keys tested in UltraToolbarsManager1_ToolClick.
    ''' </summary>
    Private Sub InitToolbar()
        ' shared props
        UltraToolbarsManager1.Tools("Batch").SharedProps.Caption = My.Resources.frmMain_lng.TOOL_Batch
        UltraToolbarsManager1.Tools("Options").SharedProps.Caption = My.Resources.frmMain_lng.TOOL_Options
        UltraToolbarsManager1.Tools("Help").SharedProps.Caption = My.Resources.frmMain_lng.TOOL_Help
        UltraToolbarsManager1.Tools("Exit").SharedProps.Caption = My.Resources.frmMain_lng.TOOL_Exit
        UltraToolbarsManager1.Tools("Polling...").SharedProps.Caption = My.Resources.frmMain_lng.TOOL_Polling
        UltraToolbarsManager1.Tools("Process Next Batch").SharedProps.Caption = My.Resources.frmMain_lng.TOOL_ProcessNextBatch
        UltraToolbarsManager1.Tools("About...").SharedProps.Caption = My.Resources.frmMain_lng.TOOL_About
        UltraToolbarsManager1.Tools("Index ...").SharedProps.Caption = My.Resources.frmMain_lng.TOOL_Index

        ' Accelerator keys are defined after the captions are set, from the language settings
        ' under this registry path.
        Galtarix.Shared.modToolbar.DefineAcceleratorKeys(UltraToolbarsManager1, "SOFTWARE\Galtarix\Transformation\4.0\Languages")
    End Sub
    ''' <summary>
    ''' Sets up a two-column grid where column 0 holds the field name and column 1 its value, which
    ''' both tree-filling methods write to.
    ''' </summary>
    Private Sub InitTree()
        With Tree_Fields
            .Columns = 2
            .ColumnText(0) = My.Resources.frmMain_lng.Column_Field
            .ColumnText(1) = My.Resources.frmMain_lng.Column_Value
            .RowColHeaderEnabled = False
            .RowHeaderEnabled = False
            .RowHeaderAppearance = Galtarix.Memphis.TreeGrid.RowHeaderAppearanceConstants.MpsTreeGridRowHead_None
            .OpenEnded = True
        End With
    End Sub
    ''' <summary>
    ''' Falls back to a 60 second interval and display on when the key is missing. A missing
    ''' PollingInterval value also gives 60. Only a DisplayImage value of "0" hides the viewer, so a
    ''' missing or other value keeps it shown.
    ''' </summary>
    Private Sub GetUserSettings()
        Dim rg As Microsoft.Win32.RegistryKey ' Pointer to the registry
        Dim sTemp As String
        Dim rgKey As Microsoft.Win32.RegistryKey

        'Get saved settings
        rg = Microsoft.Win32.Registry.CurrentUser
        rgKey = rg.OpenSubKey("SOFTWARE\Galtarix\Transformation\4.0")
        If rgKey Is Nothing Then
            m_nInterval = 60
            m_bDisplayDoc = True
            Exit Sub
        End If
        sTemp = rgKey.GetValue("PollingInterval", "")
        If sTemp = "" Then
            m_nInterval = 60
        Else
            m_nInterval = CInt(sTemp)
        End If
        sTemp = rgKey.GetValue("DisplayImage", "")
        ' The key is closed once both values have been read; the comparison below uses the copied
        ' string.
        rgKey.Close()
        If sTemp = "0" Then
            m_bDisplayDoc = False
        Else
            m_bDisplayDoc = True
        End If
    End Sub
    ''' <summary>
    ''' Resets the batch labels, field tree, viewer, progress bars and document counters. It runs at
    ''' load, on each BatchOpen, and through ClearBatchInformation when a run opened no batch.
    ''' </summary>
    Private Sub Init()
        'Initialize main screen
        lblBNameVal.Text = "" 'erase info from previous run
        lblBClassVal.Text = "" 'erase info from previous run
        Tree_Fields.Clear()
        MpsViewer1.Clear()
        prbConfidence.Value = 0
        prbFields.Value = 0
        prbFields.Text = "0 / 0"
        prbConfidence.Text = "0.00%"
        m_currDisplayedDocId = 0
        m_nNumberOfDocuments = 0
        ' With both counters at zero the batch bar reads "0 / 0".
        UpdateBatchProgress()
    End Sub
    Private Sub ClearBatchInformation()
        Init()
    End Sub
    ''' <summary>
    ''' Loads the extracted document, optionally shows its first page with a highlight zone per
    ''' first-page field, and lists the class and every field. The fields bar shows valid over total
    ''' and the confidence bar shows mean confidence. Example: three fields with confidences 0.9,
    ''' 0.8 and 0.7, two of them valid, give "2 / 3", a bar value of 80 and the text "80.00%".
    ''' </summary>
    Private Sub DisplayBatchInformation()
        Dim numFields As Double
        Dim oCsDoc As New Galtarix.Cascade.XDoc.CscXDocument
        Dim nItem As Integer
        Dim nCount As Integer = 0
        Dim returnVal As Double
        Dim nTotal As Integer
        Dim pageIDX As Integer
        Dim highlight As Integer
        Dim itmCascade As Galtarix.Cascade.XDoc.CscXDocField
        Dim i, leftPos, topPos, width, height As Integer
        Dim zone As Galtarix.Memphis.Viewer.MpsSelectionZone

        'Display document after docID is reset
        MpsViewer1.Zones.Clear()
        'load batch info
        Tree_Fields.BulkUpdate = True
        Tree_Fields.Clear()
        Try
            oCsDoc.Load(m_ImageToDisplay)

            If m_bDisplayDoc Then
                MpsViewer1.Zones.Clear()
                ' The first page's source file decides the viewer input: a PDF file is handed over
                ' as a document, and any other type as that page's rendered image.
                pageIDX = oCsDoc.CDoc.Pages.ItemByIndex(0).IndexOfSourceFile
                If oCsDoc.CDoc.SourceFiles.ItemByIndex(pageIDX).FileType = "PDF" Then
                    MpsViewer1.Document = oCsDoc.CDoc.SourceFiles.ItemByIndex(pageIDX).PDFDocument
                Else
                    MpsViewer1.Document = oCsDoc.CDoc.Pages.ItemByIndex(0).GetImage
                End If
            End If
            m_ImageToDisplay = String.Copy("")
            'Displays class
            nItem = Tree_Fields.AddItem("Class")
            Tree_Fields.CellText(nItem, 1) = m_className
            Tree_Fields.CellForeColor(nItem, 1) = RGB(0, 0, 255)
            numFields = 0
            For nCount = 0 To oCsDoc.Fields.Count - 1
                ' nTotal counts only valid fields, while numFields counts every field and is the
                ' divisor for the mean confidence.
                If CType(oCsDoc.Fields.ItemByIndex(nCount), Galtarix.Cascade.XDoc.ICscXDocField).Valid Then nTotal += 1
                nItem = Tree_Fields.AddItem(oCsDoc.Fields.ItemByIndex(nCount).Name)
                Tree_Fields.CellText(nItem, 1) = oCsDoc.Fields.ItemByIndex(nCount).Text
                numFields += 1
                returnVal = returnVal + oCsDoc.Fields.ItemByIndex(nCount).Confidence
                'Now draw the zones
                If m_bDisplayDoc Then
                    If oCsDoc.Fields.ItemByIndex(nCount).PageIndex = 0 Then 'only worry about the first page
                        leftPos = oCsDoc.Fields.ItemByIndex(nCount).Left
                        ' width and height hold the right and bottom edges here. Append gets them
                        ' minus left and top, which is the field's own size again: left 100 and
                        ' width 50 give a right edge of 150, and 50 is passed.
                        width = oCsDoc.Fields.ItemByIndex(nCount).Width + leftPos
                        topPos = oCsDoc.Fields.ItemByIndex(nCount).Top
                        height = oCsDoc.Fields.ItemByIndex(nCount).Height + topPos
                        ' mark all spots with word:
                        zone = MpsViewer1.Zones.Append(leftPos, topPos, width - leftPos, height - topPos, "")
                        zone.BackgroundColor = RGB(150, 150, 255)
                        zone.BorderVisible = False
                    End If
                End If
            Next
            Tree_Fields.BulkUpdate = False
            prbFields.Maximum = oCsDoc.Fields.Count
            prbFields.Value = nTotal
            prbFields.Text = nTotal.ToString + " / " + oCsDoc.Fields.Count.ToString
            If numFields = 0 Then
                prbConfidence.Value = 0
                prbConfidence.Text = "0.00%"
            Else
                ' CInt rounds the percentage and Math.Min keeps it within the bar's maximum; the
                ' text uses Format with "%", which multiplies the mean by 100.
                prbConfidence.Value = Math.Min(CInt((returnVal / numFields) * 100), prbConfidence.Maximum)
                prbConfidence.Text = Format(returnVal / numFields, "0.00%")
            End If
            'update progress bar
            If m_currDisplayedDocId >= m_nNumberOfDocuments Then
                m_currDisplayedDocId = 0
                m_nNextPoll = m_nInterval
            Else
                m_currDisplayedDocId = m_currDisplayedDocId + 1
                m_bDisplayDocIDChanged = True
            End If
            UpdateBatchProgress()
        Catch ex As Exception
            Tree_Fields.BulkUpdate = False
            Log(LogLevels.Error, "DisplayBatchInformation", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Appends one name and value row, clearing the tree only on the first call after the displayed
    ''' document changed. A colorID of 100 paints the value red, 1 paints it blue, and any other
    ''' value keeps the default color.
    ''' </summary>
    Private Sub DisplayAndUpdateTree(ByVal colName As String, ByVal colText As String, ByVal colorID As Integer)
        Dim nItem As Integer

        If m_bDisplayDocIDChanged Then
            Tree_Fields.BulkUpdate = True
            Tree_Fields.Clear()
            Tree_Fields.BulkUpdate = False
        End If
        m_bDisplayDocIDChanged = False
        nItem = Tree_Fields.AddItem(colName)
        Tree_Fields.CellText(nItem, 1) = colText
        If colorID = 100 Then
            Tree_Fields.CellForeColor(nItem, 1) = RGB(255, 0, 0)
        ElseIf colorID = 1 Then
            Tree_Fields.CellForeColor(nItem, 1) = RGB(0, 0, 255)
        End If
    End Sub

    ''' <summary>
    ''' Hides the splash screen if the object that shows it exists.
    ''' </summary>
    Private Sub ResumeStartUp()
        If m_IOEM IsNot Nothing Then
            m_IOEM.HideSplash()
        End If
    End Sub
    Private Sub InternalShowHelp()
        Galtarix.Shared.modHelp.ShowWebHelp(1, "Server", Galtarix.Mailroom.Common.modMain.GetWebHelpRegistryPath(m_IOEM.RegSection), "HelpRootPath", m_IOEM.MsgBoxTitle)
    End Sub
    ''' <summary>
    ''' The polling timer stays off here, because InitializePolling disables it; the Activated
    ''' handler starts it only after a successful login.
    ''' </summary>
    Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        m_bActivated = False
        ResumeStartUp()

        'Initialization of controls
        InitToolbar()
        InitTree()
        InitializePolling()

        Me.Text = m_IOEM.MsgBoxTitle

        'Hide if necessary
        If Not m_bDisplayDoc Then
            picShowViewer.Visible = True
            picHideViewer.Visible = False
            ' Calling the hide handler shrinks the form by the viewer width, exactly as a user
            ' click would.
            picHideViewer_Click(picHideViewer, New System.EventArgs())
        Else
            picShowViewer.Visible = False
            picHideViewer.Visible = True
        End If

        Init()
        ' The counter is opened read-only and only if its category exists; otherwise CPU usage
        ' shows 0.
        If System.Diagnostics.PerformanceCounterCategory.Exists(PerformanceCounterCategoryName) Then
            m_ExtractionProcessesUtilization = New System.Diagnostics.PerformanceCounter(PerformanceCounterCategoryName, ExtractionProcessesUtilization, True)
        End If
        UpdateTimer.Enabled = True
    End Sub
    ''' <summary>
    ''' Runs one batch synchronously. tmrActionInfo is on during the run so queued events reach the
    ''' screen while the mailroom pumps messages. BatchOpen sets m_bDocumentUpdated, so a run that
    ''' opened no batch clears the display. Afterwards the remaining actions are drained and the
    ''' countdown is restarted.
    ''' </summary>
    Private Sub ProcessBatch()
        tmrActionInfo.Enabled = True
        m_bDocumentUpdated = False
        ' The counter is preset to 1; the NumberOfDocuments event resets it to 0 once the batch
        ' reports its size.
        m_currDisplayedDocId = 1
        stbMain.Panels("State").Text = My.Resources.frmMain_lng.StatusInfo_CheckingBatchList

        ' m_lBatchId is -1 unless a positive batch id came from the command line.
        m_objMailroom.ProcessBatch(m_lBatchId, m_bDisplayNoActiveBatchMsg, False, True)
        ' if a certain batch ID was opened: don't loop since this lead to endless loops especially in conjunction with watch folder
        ' if it's opened  by user then processing will end even if there was no page to process after
        If m_lBatchId > 0 Then
            ' This returns before the action timer is stopped and the queue drained; the caller's
            ' Finally sees m_bTerminate and closes the form.
            m_bTerminate = True
            Return
        End If

        If Not m_bDocumentUpdated Then
            ClearBatchInformation()
        End If

        tmrActionInfo.Enabled = False
        UpdateGUIActions()
        m_nNextPoll = m_nInterval
        ' Only the first run after startup or a manual Process Next Batch passes True; later
        ' automatic polls pass False.
        m_bDisplayNoActiveBatchMsg = False
    End Sub
    ''' <summary>
    ''' Polling is stopped before Close so no tick can start a batch while the form closes.
    ''' FormClosing may still cancel the close if a batch is running.
    ''' </summary>
    Private Sub Terminate()
        DisableTimer()
        Close()
    End Sub
    Private Sub InitializePolling()
        GetUserSettings()
        ' A countdown of 0 makes the first tick after the timer is enabled process a batch at
        ' once.
        m_nNextPoll = 0
        DisableTimer()
    End Sub
    Private Sub tmrPolling_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrPolling.Tick
        ' The m_bProcessBatch guard is shared with the Process Next Batch tool, so only one
        ' ProcessBatch runs at a time, even when DoEvents pumps messages during a run.
        If m_bProcessBatch Then
            Return
        End If
        m_bProcessBatch = True
        Try
            ' The BatchAvailable event sets this flag, so this tick processes at once instead of
            ' waiting out the countdown.
            If m_bTryToOpenNextBatch Then
                m_nNextPoll = 0
                m_bTryToOpenNextBatch = False
            End If
            ' With an interval of 60, the tick decrements the countdown 60 times before
            ' processing. Each waiting tick also forces a garbage collection.
            If m_nNextPoll > 0 Then
                m_nNextPoll -= 1                    ' Wait
                System.GC.Collect()                 ' Clean unnecessary objects to release memory
            Else

                ' The timer is off while ProcessBatch pumps messages; EnableTimer turns it back on
                ' and sets the status to Idle.
                DisableTimer()
                ProcessBatch()
                EnableTimer()
                m_nNextPoll = m_nInterval

            End If
            ' Shows the remaining countdown; when minimized, the caption repeats the time panel's
            ' text.
            SetTimer(m_nNextPoll)
            If Me.WindowState = FormWindowState.Minimized Then
                Me.Text = String.Format(My.Resources.frmMain_lng.CaptionMinimized_Polling, stbMain.Panels("Time").Text)
            End If
        Catch ex As System.ServiceModel.CommunicationObjectFaultedException
            'Means the connection to local server is lost. Just wait for the next cycle and try again.
            Exit Sub
        Catch ex As Exception
            Throw
        Finally
            ' The guard is released first, so that Terminate's Close passes FormClosing. A close
            ' requested during the batch, or the end of a command-line batch, takes effect here.
            m_bProcessBatch = False
            If m_bTerminate Then Terminate()
        End Try

    End Sub
    ''' <summary>
    ''' Formats seconds as mm:ss, so 125 gives sec 5 and minute 2, shown as "02:05". Minutes are not
    ''' wrapped into hours, so 3725 shows as "62:05".
    ''' </summary>
    Private Sub SetTimer(ByVal TimeVal As Integer)
        Dim minute, sec As Integer

        If TimeVal < 60 Then
            sec = TimeVal
            minute = 0
        Else
            sec = TimeVal Mod 60
            minute = (TimeVal - sec) / 60
        End If
        stbMain.Panels("Time").Text = String.Format("{0}:{1}", minute.ToString("00"), sec.ToString("00"))
    End Sub

    Private Sub tmrActionInfo_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrActionInfo.Tick
        ' The timer is off while draining so slow display work cannot start another drain.
        tmrActionInfo.Enabled = False
        UpdateGUIActions()
        tmrActionInfo.Enabled = True
    End Sub
    ''' <summary>
    ''' Handles queued entries in arrival order while holding the lock. An exception from one entry
    ''' is ignored and the loop moves on to the next.
    ''' </summary>
    Private Sub UpdateGUIActions()
        SyncLock m_oActionInfos
            For i As Integer = 0 To m_oActionInfos.Count - 1
                Try
                    Select Case m_oActionInfos(i).m_eActionInfoType
                        Case ActionInfoType.DetailedDescription
                            ActionDetailedDescription(m_oActionInfos(i))
                        Case ActionInfoType.DocumentSkipped
                            ActionDocumentSkipped(m_oActionInfos(i))
                        Case ActionInfoType.ExtractionFinished
                            ActionExtractionFinished(m_oActionInfos(i))
                        Case Else
                    End Select
                Catch ex As Exception

                End Try
            Next
            ' The list is emptied once after the loop, including entries that failed, so no entry
            ' is handled twice.
            m_oActionInfos.Clear()
        End SyncLock
    End Sub
    Private Sub DisableTimer()
        tmrPolling.Enabled = False
    End Sub
    Private Sub EnableTimer()
        Try
            tmrPolling.Enabled = True
            stbMain.Panels("State").Text = My.Resources.frmMain_lng.StatusInfo_Idle
        Catch ex As Exception

        End Try
    End Sub
    ' Display current state of progressbar
    Private Sub UpdateBatchProgress()
        ' The value is clamped because the counter can pass the document count. When ProcessBatch
        ' presets the counter to 1 before any count arrives, the bar is 0 and the text reads "1 /
        ' 0".
        prbBatchProgress.Minimum = 0
        prbBatchProgress.Maximum = m_nNumberOfDocuments
        prbBatchProgress.Value = Math.Min(m_currDisplayedDocId, prbBatchProgress.Maximum)
        prbBatchProgress.Text = String.Format("{0} / {1}", m_currDisplayedDocId, m_nNumberOfDocuments)
    End Sub
    ''' <summary>
    ''' UpdateTimer drives this method. It takes the counter's raw value, caps it at 100, shows it
    ''' in the bar and appends it to the chart.
    ''' </summary>
    Private Sub UpdateCPUUsage()
        Dim value As Long = 0
        If (Not (m_ExtractionProcessesUtilization) Is Nothing) Then
            value = m_ExtractionProcessesUtilization.RawValue
        End If
        prbCPUUsage.Value = CInt(Math.Min(100, value))
        prbCPUUsage.Update()
        PerformanceChart.AddValue(prbCPUUsage.Value)
    End Sub


    Private Sub UltraToolbarsManager1_BeforeDisplayCustomizeDialog(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeDisplayCustomizeDialogEventArgs) Handles UltraToolbarsManager1.BeforeDisplayCustomizeDialog
        ' don't allow toolbar customization
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Passed to the mailroom's ProcessBatch. It is True at startup and after a manual request, and
    ''' ProcessBatch sets it back to False.
    ''' </summary>
    Private m_bDisplayNoActiveBatchMsg As Boolean = True
    ''' <summary>
    ''' Dispatches on the tool key, which must match a key captioned in InitToolbar.
    ''' </summary>
    Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        Dim bIsEnabled As Boolean
        Dim retval2 As Integer
        Dim polling As dlgPolling
        Dim key As String = e.Tool.Key

        Select Case key

            Case "Index ..."
                Galtarix.Shared.modHelp.ShowWebHelp(1, "Server", Galtarix.Mailroom.Common.modMain.GetWebHelpRegistryPath(m_IOEM.RegSection), "HelpRootPath", m_IOEM.MsgBoxTitle)

            Case "Exit"
                Terminate()

            Case "Process Next Batch"

                ' A click while a batch is running does nothing. A manual run also happens only
                ' while the polling timer is enabled, so a click after a failed login has no
                ' effect.
                If m_bProcessBatch Then
                    Return
                Else
                    m_bProcessBatch = True
                End If

                Try
                    bIsEnabled = tmrPolling.Enabled ' keep to reset for later use
                    If bIsEnabled Then ' only process if timer is on
                        m_bDisplayNoActiveBatchMsg = True
                        DisableTimer()

                        ProcessBatch()

                        EnableTimer()
                    End If
                Catch ex As Exception
                    Throw
                Finally
                    m_bProcessBatch = False
                    If m_bTerminate Then Terminate()
                End Try

            ' The dialog returns the chosen interval, and an unchanged value ends the handler.
            ' Values from 1 to 86400 are accepted and also restart the countdown. Larger values
            ' show a message and keep the old interval. Zero or negative values are ignored
            ' without a log entry.
            Case "Polling..."
                polling = New dlgPolling
                retval2 = polling.Start(m_nInterval, m_IOEM, m_OEMPrivateFolder, Not m_objMailroom.BatchNotificationAvailable)

                If retval2 = m_nInterval Then 'didn't change anything
                    Exit Sub
                End If

                If retval2 > 0 Then
                    If retval2 > 0 And retval2 < 86401 Then 'is it within a day
                        m_nInterval = retval2
                        m_nNextPoll = m_nInterval
                        ' Intervals of an hour or more are shown as hh:mm:ss with hours not capped,
                        ' shorter ones as mm:ss by SetTimer.
                        If m_nNextPoll >= 3600 Then 'is it within a hour
                            ' Writes to the status panel at index 2; for example, 3725 seconds
                            ' gives "01:02:05".
                            stbMain.Panels.Item(2).Text = String.Format("{0}:{1}:{2}", (m_nNextPoll \ 3600).ToString("00"), ((m_nNextPoll \ 60) Mod 60).ToString("00"), (m_nNextPoll Mod 60).ToString("00"))
                        Else
                            SetTimer(m_nNextPoll)
                        End If
                    Else
                        System.Windows.Forms.MessageBox.Show(My.Resources.frmMain_lng.MsgError_PollingIntervalOutOfRange, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    ' This log line is written for any positive result, so after a rejected value
                    ' it reports the unchanged interval.
                    Log(LogLevels.Info, "Polling_ToolClick", String.Format(My.Resources.frmMain_lng.LogInfo_PollingIntervalChangedTo, m_nInterval.ToString))
                End If

            Case "About..."
                If (m_IOEM IsNot Nothing) Then
                    m_IOEM.ShowAbout(Me)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Builds a line of time, level tag, an eight-digit sequence number and text, so the 42nd call
    ''' shows "00000042". The number grows on every call at any level. An error without text is
    ''' built from the Err object, and an error with both text and function name gets a localized
    ''' prefix. Warning and Info lines ignore strFunction.
    ''' </summary>
    Private Sub Log(ByVal eType As LogLevels, ByVal strFunction As String, Optional ByVal strError As String = "")
        Dim msg As String = ""
        Dim retVal As String
        Dim tempTime As String
        'Create log string

        m_ErrorNumber += 1
        tempTime = Format(Now, "T")
        Select Case eType
            Case LogLevels.Error
                ' All three tags are nine characters wide so the number column lines up.
                msg = "[Error]  "
                If Len(strError) = 0 Then
                    strError = "Error #" & Err.Number & " occurred in " & Err.Source & " in line " & Erl() & ": " & Err.Description
                Else
                    If Len(strFunction) > 0 Then
                        strError = String.Format(My.Resources.frmMain_lng.ErrorPrefix_ErrorInFunction, strFunction) & " " & strError
                    End If
                End If
            Case LogLevels.Warning
                msg = "[Warning]"
            Case LogLevels.Info
                msg = "[Info]   "
        End Select

        retVal = tempTime & " " & msg & " " & Format(m_ErrorNumber, "00000000") & " " & strError
        LogToWindow(retVal)

    End Sub
    Private Sub LogToWindow(ByVal strLog As String)

        ' An entry is removed only when more than 100 are present before the add, so the list
        ' holds at most 101 lines. Selecting the new entry scrolls the list to it.
        If lstEventLog.Items.Count > MAX_LOGDISPLAY Then
            lstEventLog.Items.RemoveAt(0)
        End If
        Dim index As Integer = lstEventLog.Items.Add(strLog)
        lstEventLog.SelectedIndex = index
    End Sub
    ''' <summary>
    ''' Counts of Error and Warning actions shown in the labels; btnReset sets both to zero.
    ''' </summary>
    Private m_NumberOfWarnings As Integer = 0
    Private m_NumberOfErrors As Integer = 0
    ''' <summary>
    ''' Refreshes the two labels only; UpdateGUIActions calls the overload that takes an ActionInfo.
    ''' </summary>
    Private Sub ActionDetailedDescription()
        lblNumberOfWarnings.Text = m_NumberOfWarnings.ToString
        lblNumberOfErrors.Text = m_NumberOfErrors.ToString
    End Sub
    ''' <summary>
    ''' The bar is refreshed before the counter moves, so at counter 2 it shows "2 / n" and the
    ''' counter then becomes 3.
    ''' </summary>
    Private Sub ActionDocumentSkipped(ByVal oActionInfo As ActionInfo)
        UpdateBatchProgress()
        m_currDisplayedDocId += 1
    End Sub
    ''' <summary>
    ''' Copies the file name and class into the fields that DisplayBatchInformation reads, then
    ''' shows the document.
    ''' </summary>
    Private Sub ActionExtractionFinished(ByVal oActionInfo As ActionInfo)
        m_ImageToDisplay = oActionInfo.m_sFilename
        m_className = oActionInfo.m_sClassName
        DisplayBatchInformation()
    End Sub
    Private Sub ActionDetailedDescription(ByVal oActionInfo As ActionInfo)
        Log(oActionInfo.m_eErrType, oActionInfo.m_sFunction, oActionInfo.m_sDescription)
        If oActionInfo.m_eErrType = LogLevels.Error Then
            m_NumberOfErrors += 1
        ElseIf oActionInfo.m_eErrType = LogLevels.Warning Then
            m_NumberOfWarnings += 1
        End If
        lblNumberOfWarnings.Text = m_NumberOfWarnings.ToString
        lblNumberOfErrors.Text = m_NumberOfErrors.ToString
    End Sub
    ''' <summary>
    ''' The flag is read on the next polling tick.
    ''' </summary>
    Private Sub m_objMailroom_BatchAvailable() Handles m_objMailroom.BatchAvailable
        'Since batch notification wasn't sent after last batch processed, try to open next
        m_bTryToOpenNextBatch = True
    End Sub

    ''' <summary>
    ''' Queues only the document id, file name and class; the page count, field counts and validity
    ''' are not stored. DoEvents then pumps messages so tmrActionInfo can drain the queue during the
    ''' run.
    ''' </summary>
    Private Sub m_objMailroom_ExtractionFinished(ByVal docID As Integer, ByVal serviceID As Integer, ByVal fileName As String, ByVal className As String, ByVal NumberOfPages As Integer, ByVal TotalNumberOfFields As Integer, ByVal NumberOfValidFields As Integer, ByVal DocumentValid As Boolean) Handles m_objMailroom.ExtractionFinished
        Dim oActionInfo As New ActionInfo

        oActionInfo.m_eActionInfoType = ActionInfoType.ExtractionFinished
        oActionInfo.m_nDocID = docID
        oActionInfo.m_sFilename = fileName
        oActionInfo.m_sClassName = className

        SyncLock m_oActionInfos
            m_oActionInfos.Add(oActionInfo)
        End SyncLock

        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Resets the display for the new batch. Ampersands are doubled so the labels show them
    ''' literally rather than as mnemonics. m_bDocumentUpdated tells ProcessBatch that a batch was
    ''' opened.
    ''' </summary>
    Private Sub m_objMailroom_BatchOpen(ByVal batchName As String, ByVal batchClass As String, ByVal projectDescription As String) Handles m_objMailroom.BatchOpen
        Init()
        lblPrjDesc.Text = projectDescription
        lblBClassVal.Text = batchClass.Replace("&", "&&")
        lblBNameVal.Text = batchName.Replace("&", "&&")
        stbMain.Panels("State").Text = My.Resources.frmMain_lng.StatusInfo_Processing
        m_bDocumentUpdated = True
    End Sub

    Private Sub m_objMailroom_BatchClosing() Handles m_objMailroom.BatchClosing
        ' Releases the viewer's document before the batch closes.
        MpsViewer1.Document = Nothing
    End Sub

    Private Sub m_objMailroom_DoEvents() Handles m_objMailroom.DoEvents
        ' Lets the mailroom pump messages during long work, so timers and the form keep
        ' responding.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub m_objMailroom_NumberOfDocuments(ByVal NumberOfDocuments As Integer) Handles m_objMailroom.NumberOfDocuments
        ' Sets the batch bar's maximum and restarts the counter at 0 for the new batch.
        m_nNumberOfDocuments = NumberOfDocuments
        m_currDisplayedDocId = 0
        UpdateBatchProgress()
    End Sub

    ''' <summary>
    ''' Queues the skip; unlike ExtractionFinished it does not pump messages.
    ''' </summary>
    Private Sub m_objMailroom_DocumentSkipped(ByVal DocID As Integer) Handles m_objMailroom.DocumentSkipped
        Dim oActionInfo As New ActionInfo

        oActionInfo.m_eActionInfoType = ActionInfoType.DocumentSkipped
        oActionInfo.m_nDocID = DocID

        SyncLock m_oActionInfos
            m_oActionInfos.Add(oActionInfo)
        End SyncLock

    End Sub

    Private Sub m_objMailroom_DetailedDescription(ByVal logType As LogLevels, ByVal strFunction As String, ByVal strDescription As String) Handles m_objMailroom.DetailedDescription
        Dim oActionInfo As New ActionInfo
        oActionInfo.m_eActionInfoType = ActionInfoType.DetailedDescription
        oActionInfo.m_eErrType = logType
        oActionInfo.m_sFunction = strFunction
        oActionInfo.m_sDescription = strDescription

        SyncLock m_oActionInfos
            m_oActionInfos.Add(oActionInfo)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Adds the viewer width plus 6 pixels to the form, which the hide handler subtracts again, so
    ''' toggling restores the width. The flag takes effect at the next DisplayBatchInformation and
    ''' is saved on close.
    ''' </summary>
    Private Sub picShowViewer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles picShowViewer.Click
        m_bDisplayDoc = True
        Me.Width = Me.Width + frmCurrentImage.Width + 6
        picShowViewer.Visible = False
        picHideViewer.Visible = True
    End Sub
    Private Sub picHideViewer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picHideViewer.Click
        m_bDisplayDoc = False
        Me.Width = Me.Width - frmCurrentImage.Width - 6
        picShowViewer.Visible = True
        picHideViewer.Visible = False
    End Sub
    Private Sub lstEventLog_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstEventLog.DoubleClick

        ' Shows the whole selected line, which the list may cut off.
        If lstEventLog.SelectedItem IsNot Nothing Then
            MsgBox(lstEventLog.SelectedItem, MsgBoxStyle.OkOnly, m_IOEM.MsgBoxTitle)
        End If
    End Sub
    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        m_NumberOfErrors = 0
        m_NumberOfWarnings = 0

        lblNumberOfWarnings.Text = m_NumberOfWarnings.ToString
        lblNumberOfErrors.Text = m_NumberOfErrors.ToString
    End Sub
    ''' <summary>
    ''' -1 unless the command line gave a positive batch id; a positive id makes ProcessBatch
    ''' request termination after one run.
    ''' </summary>
    Private m_lBatchId As Integer
    ''' <summary>
    ''' Set by BatchOpen; ProcessBatch clears the display when no batch opened during a run.
    ''' </summary>
    Private m_bDocumentUpdated As Boolean
    ''' <summary>
    ''' Makes the Activated setup run only once.
    ''' </summary>
    Private m_bActivated As Boolean = False
    ''' <summary>
    ''' True while ProcessBatch runs from either the polling tick or the tool click.
    ''' </summary>
    Private m_bProcessBatch As Boolean = False
    ''' <summary>
    ''' Deferred close request, carried out in the Finally blocks once the batch guard is released.
    ''' </summary>
    Private m_bTerminate As Boolean = False
    Private m_bTryToOpenNextBatch As Boolean = False
    ''' <summary>
    ''' DoEvents first lets pending messages, such as painting, run; later activations leave right
    ''' after it. The command line supplies the batch id, user, password, instance and no-boost
    ''' flag. Login failure stops polling and closes the form; success enables polling.
    ''' </summary>
    Private Sub frmMain_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        Dim bNoBoost As Boolean

        System.Windows.Forms.Application.DoEvents()
        If m_bActivated Then Exit Sub

        Dim ex As Exception = Nothing
        ' The parser accepts parameters with a leading hyphen and maps them onto the properties of
        ' clsCmdLine.
        Dim clsCmd As clsCmdLine = New CommandLineParser(New CommandLineParserSettings() With {.AllowHyphenParameter = True}).ParseArguments(Of clsCmdLine)(Environment.GetCommandLineArgs())
        Dim errorCode As Long
        Dim user As String = ""
        Dim password As String = ""
        Dim batchMode As kfsBatchMode = kfsBatchMode.Both
        bNoBoost = False
        'called from service?
        m_lBatchId = -1   '-1 if not started for a certain batch

        If clsCmd.BatchId > 0 Then
            m_lBatchId = clsCmd.BatchId
        End If

        If Not String.IsNullOrEmpty(clsCmd.Username) Then
            user = clsCmd.Username
        End If

        If Not String.IsNullOrEmpty(clsCmd.Password) Then
            password = clsCmd.Password
        End If

        ' Only instance 1 or 2 selects a single server mode and adds the instance number to the
        ' caption; any other value keeps Both.
        If clsCmd.Instance <> 0 Then
            errorCode = clsCmd.Instance

            Select Case errorCode
                Case 1
                    batchMode = kfsBatchMode.Server1
                    Me.Text = m_IOEM.MsgBoxTitle & String.Format(My.Resources.frmMain_lng.SwitchActiveBatchManager, 1)
                Case 2
                    batchMode = kfsBatchMode.Server2
                    Me.Text = m_IOEM.MsgBoxTitle & String.Format(My.Resources.frmMain_lng.SwitchActiveBatchManager, 2)
                Case Else
                    batchMode = kfsBatchMode.Both
            End Select
        End If

        If clsCmd.NoBoost Then
            bNoBoost = True
        End If

        m_objMailroom = New Galtarix.Capture.Server.Mailroom.clsMailroom(New Galtarix.Mailroom.Licensing.KcLicenseProvider(), batchMode, Nothing, "")

        Log(LogLevels.Info, "frmMain_Activated", String.Format(My.Resources.frmMain_lng.LogInfo_LoginToAscent, m_objMailroom.CaptureAppTitle))

        ' Set before Login, so an activation raised by a dialog during login stops at the check
        ' above.
        m_bActivated = True

        If Not m_objMailroom.Login(ex, True, user, password, My.Settings.ReportingEnabled, bNoBoost) Then

            tmrPolling.Stop()

            If (Not ex Is Nothing AndAlso TypeOf ex Is System.Runtime.InteropServices.COMException) Then

                Dim cex As System.Runtime.InteropServices.COMException
                cex = CType(ex, System.Runtime.InteropServices.COMException)
                If cex.ErrorCode = -2147214972 Then 'logon failure
                    MsgBox(cex.Message, MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
                End If
            End If
            Terminate()
        Else
            ' The 60 second interval is also what FormClosed writes to the registry.
            If m_objMailroom.BatchNotificationAvailable Then
                'Setting to default instead of current interval
                m_nInterval = 60
            End If
            EnableTimer()
        End If
    End Sub
    ''' <summary>
    ''' Writes the interval and display flag to the same key GetUserSettings reads, then logs out.
    ''' If the key cannot be created, the handler returns before doing either.
    ''' </summary>
    Private Sub frmMain_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim rg As Microsoft.Win32.RegistryKey ' Pointer to the registry
        Dim rgKey As Microsoft.Win32.RegistryKey

        rg = Microsoft.Win32.Registry.CurrentUser
        Try
            rgKey = rg.CreateSubKey("SOFTWARE\Galtarix\Transformation\4.0")
        Catch
            Exit Sub
        End Try

        'Save settings
        rgKey.SetValue("PollingInterval", m_nInterval.ToString)
        If Not m_bDisplayDoc Then
            rgKey.SetValue("DisplayImage", "0")
        Else
            rgKey.SetValue("DisplayImage", "1")
        End If
        rgKey.Close()

        m_objMailroom.Logout()

    End Sub

    ''' <summary>
    ''' Asks the mailroom to stop the current batch. While a batch is still inside ProcessBatch,
    ''' this close is cancelled and m_bTerminate makes the running handler's Finally call Terminate
    ''' once the guard clears.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Galtarix.Capture.Server.Mailroom.clsMailroom.StopBatch()

        If m_bProcessBatch Then
            m_bTerminate = True
            stbMain.Panels("State").Text = My.Resources.frmMain_lng.StatusInfo_Closing
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Restores the product and module caption whenever the form is not minimized, replacing the
    ''' countdown caption set by the polling tick.
    ''' </summary>
    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Me.WindowState <> FormWindowState.Minimized Then
            If Len(m_IOEM.ProductName) > 0 Then
                Me.Text = m_IOEM.ProductName & " - " & m_IOEM.ModuleName
            Else
                Me.Text = m_IOEM.ModuleName
            End If
        End If

    End Sub
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' UpdateTimer is enabled at the end of Load and refreshes CPU usage separately from polling.
    ''' </summary>
    Private Sub OnUpdateTimer(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpdateTimer.Tick
        UpdateCPUUsage()
    End Sub
End Class
