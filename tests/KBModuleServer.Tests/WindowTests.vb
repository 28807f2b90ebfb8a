' Runs the capture server's main window end to end. It queues a corrected batch in the shared
' capture host, places an OEM object in the start module's private field, shows the window, and
' then calls its first activation and the "Process Next Batch" tool by reflection. The test checks
' the log and the error count. Finally it confirms that the export module can open the batch by
' its id.
Imports System.Reflection
Imports Galtarix.Capture.BatchData
Imports Galtarix.Capture.KBModule
Imports Infragistics.Win.UltraWinToolbars
Imports KBModuleServer

''' <summary>
''' All classes in the "Capture host" collection share one LearningInstallation, which xunit passes
''' to the constructor, and they do not run in parallel.
''' </summary>
<Collection("Capture host")>
Public Class WindowTests

    ''' <summary>
    ''' These flags reach static and instance members that are not public, so one constant serves
    ''' the module's field and the form's handler.
    ''' </summary>
    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static

    Private ReadOnly _host As LearningInstallation

    Public Sub New(host As LearningInstallation)
        _host = host
    End Sub

    <Fact>
    Public Sub ProcessNextBatchOfTheBatchMenuLearnsTheQueuedBatchAndLogsIt()
        ' The id is kept so the batch can be reopened after the window has closed.
        Dim batchId As Integer = _host.QueueCorrectedBatch("Invoices", "Friday")
        ' The product's OEM object as the program's start would hold it where the licence was checked.
        GetType(frmMain).Assembly.GetType("KBModuleServer.modMain").GetField("m_IOEM", Hidden).SetValue(Nothing, New Galtarix.OEM.Product.KBModuleServer())
        Dim window As New frmMain()
        Try
            window.Show()
            ' Xvfb has no window manager that would activate the window: its first activation logs in.
            GetType(frmMain).GetMethod("frmMain_Activated", Hidden).Invoke(window, {window, EventArgs.Empty})
            Dim toolbars = CType(GetType(frmMain).GetProperty("UltraToolbarsManager1", Hidden).GetValue(window), UltraToolbarsManager)
            GetType(UltraToolbarsManager).GetMethod("OnToolClick", Hidden).Invoke(toolbars, {toolbars.Tools("Process Next Batch")})

            Dim log As String() = window.lbLogs.Items.Cast(Of String)().ToArray()
            ' Log lines may carry a prefix, so only their end is compared.
            Assert.Contains(log, Function(line) line.EndsWith("Batch 'Friday' of batch class 'Invoices' closed."))
            Assert.Equal("0", window.lblNumberOfErrors.Text)
        Finally
            window.Close()
            ' Clears the shared static flag so later tests in the collection start with it False.
            OnlineLearningServer.Terminate = False
        End Try
        ' A separate runtime session as the export module must be able to open the batch by id for
        ' the test to pass.
        Using export As New ACBatchManager("LCI.Export", "Tests", "1.0")
            export.LoginToRuntimeSession(False, "", "")
            Assert.True(export.BatchOpenById(batchId))
        End Using
    End Sub

End Class
