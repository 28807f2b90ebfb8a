Imports Galtarix.Capture.BatchData
Imports Galtarix.Capture.KBModule
Imports Galtarix.Mailroom.NewSamples.NewSamples
Imports Galtarix.Transformation.Shared

<Collection("Capture host")>
Public Class OnlineLearningServerTests

    Private ReadOnly _host As LearningInstallation
    Private ReadOnly _events As New List(Of String)

    Public Sub New(host As LearningInstallation)
        _host = host
    End Sub

    ''' <summary>
    ''' The server as its host starts it: with the product's OEM object handed in (the host has checked the licence),
    ''' logged in to the capture host as the knowledge-base learning module, reporting off; its events recorded.
    ''' </summary>
    Private Function LoggedInServer() As OnlineLearningServer
        Dim server As New OnlineLearningServer(New Galtarix.OEM.Product.KBModuleServer(), "")
        Dim failure As Exception = Nothing
        Assert.True(server.Login(failure, False, "", "", False), If(failure Is Nothing, "", failure.ToString()))
        AddHandler server.BatchOpen, Sub(name, batchClass) _events.Add("open " & name & " " & batchClass)
        AddHandler server.NumberOfDocuments, Sub(count, done) _events.Add(done & "/" & count)
        AddHandler server.BatchClosed, Sub(terminate, text) _events.Add("closed, stop " & terminate)
        Return server
    End Function

    Private Sub ProcessQueuedBatches()
        Dim server As OnlineLearningServer = LoggedInServer()
        Try
            server.ProcessBatch(0)
        Finally
            server.Logout()
            server.Dispose()
        End Try
    End Sub

    Private Shared Function OpensInModule(moduleId As String, batchId As Integer) As Boolean
        Using manager As New ACBatchManager(moduleId, "Tests", "1.0")
            manager.LoginToRuntimeSession(False, "", "")
            Return manager.BatchOpenById(batchId)
        End Using
    End Function

    ''' <summary>
    ''' The learning server's run over the queued batches in a process of its own, as its host runs it: logs in, learns,
    ''' writes its events, one a line; the collections after the batch run the finalizers of what the batch left.
    ''' </summary>
    Public Shared Function Main() As Integer
        Dim run As New OnlineLearningServerTests(Nothing)
        run.ProcessQueuedBatches()
        For i As Integer = 1 To 2
            GC.Collect()
            GC.WaitForPendingFinalizers()
        Next
        run._events.ForEach(AddressOf Console.WriteLine)
        Return 0
    End Function

    <Fact>
    Public Sub CorrectedDocumentsOfAQueuedBatchAreLearnedAndTheBatchGoesOnToExport()
        Dim batchId As Integer = _host.QueueCorrectedBatch("Invoices", "Monday")

        ' In a process of its own (this program, Main), where an unhandled exception ends the process: the test host's
        ' configuration hides them.
        Dim start As New ProcessStartInfo("mono", """" & GetType(OnlineLearningServerTests).Assembly.Location & """") With
            {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Dim output, errors As String
        Using learning As Process = Process.Start(start)
            Dim errorText = learning.StandardError.ReadToEndAsync()
            output = learning.StandardOutput.ReadToEnd()
            errors = errorText.Result
            learning.WaitForExit()
            Assert.True(learning.ExitCode = 0, "exit code " & learning.ExitCode & ": " & errors)
        End Using

        Assert.Equal({"open Monday Invoices", "0/2", "1/2", "2/2", "closed, stop False"}, output.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(l) l.TrimEnd(ChrW(13))))
        Assert.Equal(2, New NewSamplesDocSet(New TerminateWaitingSignal()).CountAllGenericSamples(_host.OnlineLearningPath))
        Assert.True(OpensInModule("LCI.Export", batchId))
    End Sub

    <Fact>
    Public Sub BatchWhoseProjectIsNotPublishedGoesToQualityControl()
        Dim batchId As Integer = _host.QueueCorrectedBatch("Orders", "Tuesday")

        ProcessQueuedBatches()

        Assert.Equal({"open Tuesday Orders", "closed, stop False"}, _events)
        Assert.True(OpensInModule("LCI.QC", batchId))
    End Sub

    <Fact>
    Public Sub ABatchOfTheProjectLearnedBeforeABatchWhoseProjectFailedIsLearnedAgain()
        Dim samples As New NewSamplesDocSet(New TerminateWaitingSignal())
        Dim learned As Integer = samples.CountAllGenericSamples(_host.OnlineLearningPath)
        _host.QueueCorrectedBatch("Invoices", "Friday")
        _host.QueueCorrectedBatch("Orders", "Saturday")
        _host.QueueCorrectedBatch("Invoices", "Sunday")
        Dim server As OnlineLearningServer = LoggedInServer()
        Try
            ' The first run learns Friday and stops at Saturday's project; the second takes Sunday.
            server.ProcessBatch(0)
            server.ProcessBatch(0)
        Finally
            server.Logout()
            server.Dispose()
        End Try

        Assert.Equal(learned + 4, samples.CountAllGenericSamples(_host.OnlineLearningPath))
    End Sub

    <Fact>
    Public Sub StopDuringLearningSuspendsTheBatchAfterTheCurrentDocument()
        Dim batchId As Integer = _host.QueueCorrectedBatch("Invoices", "Wednesday")
        Dim server As OnlineLearningServer = LoggedInServer()
        AddHandler server.NumberOfDocuments, Sub(count, done) If done = 1 Then OnlineLearningServer.StopBatch()
        Try
            server.ProcessBatch(0)
        Finally
            OnlineLearningServer.Terminate = False
            server.Logout()
            server.Dispose()
        End Try

        Assert.Equal({"open Wednesday Invoices", "0/2", "1/2", "closed, stop True"}, _events)
        ' Suspended in the learning module's queue, where the module opens it by ID.
        Assert.True(OpensInModule("LCI.KBModule", batchId))
    End Sub

    <Fact>
    Public Sub AnErrorAfterADocumentWasLearnedDoesNotRejectThatDocument()
        Dim batchId As Integer = _host.QueueCorrectedBatch("Invoices", "Thursday")
        Dim server As OnlineLearningServer = LoggedInServer()
        ' The progress display fails before the second document, once the first one is learned and completed.
        AddHandler server.NumberOfDocuments, Sub(count, done) If done = 1 Then Throw New InvalidOperationException("progress display failed")
        Try
            server.ProcessBatch(batchId)
        Finally
            server.Logout()
            server.Dispose()
        End Try

        Using qualityControl As New ACBatchManager("LCI.QC", "Tests", "1.0")
            qualityControl.LoginToRuntimeSession(False, "", "")
            Assert.True(qualityControl.BatchOpenById(batchId))
            Dim first = qualityControl.ActiveBatch.ExtractRuntimeACDataElement(0).FindChildElementByName("Batch").FindChildElementByName("Documents").FindChildElementsByName("Document")(1)
            Assert.NotEqual("1", CStr(first.AttributeValue(ACDocument.ATTRIBVAL_REJECTED)))
        End Using
    End Sub

    <Fact>
    Public Sub WithoutAnOemTheServerLoadsTheLicenceAndStopsWhereThereIsNone()
        Dim failure = Assert.Throws(Of Exception)(Function() New OnlineLearningServer())
        Assert.Equal("OEM initialization failed!", failure.Message)
    End Sub

End Class
