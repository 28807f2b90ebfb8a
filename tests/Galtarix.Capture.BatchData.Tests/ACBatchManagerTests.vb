' Exercises ACBatchManager against the shared capture host. Each test creates its own Invoices
' batch under a distinct name, logs in as a module through LoggedIn and opens the batch. The test
' changes the batch or closes it in a chosen state, then opens it as a later module, or lists it,
' to check what was carried along. FirstDocument reaches the first Document element of the runtime
' data tree, so index fields and attributes written by one module are read back by another through
' the same path. The tests share one host and change its queues, so the collection runs them one
' after another.
Imports Galtarix.Capture.SDK
Imports Galtarix.Capture.SDK.CustomModule
Imports Galtarix.Capture.SDK.Data

<Collection("Capture host")>
Public Class ACBatchManagerTests

    ''' <summary>
    ''' The host is not kept, and the tests reach it through the static CaptureHost.
    ''' </summary>
    Public Sub New(host As CaptureInstallation)
    End Sub

    Private Shared Function LoggedIn(moduleId As String) As ACBatchManager
        Dim manager As New ACBatchManager(moduleId, "Tests", "1.0")
        manager.LoginToRuntimeSession(False, "", "")
        Return manager
    End Function

    Private Shared Function FirstDocument(batch As IBatch) As IACDataElement
        ' The element collection is indexed from 1 here, and the same path is used for writing and
        ' for reading back.
        Return batch.ExtractRuntimeACDataElement(0).FindChildElementByName("Batch").FindChildElementByName("Documents").FindChildElementsByName("Document")(1)
    End Function

    <Fact>
    Public Sub ChangedIndexFieldReachesTheNextModuleWithTheClosedBatch()
        Dim batchId As Integer = CaptureHost.CreateBatch("Invoices", "Monday", "Invoice Form")

        Using validation = LoggedIn("LCI.Validation")
            Assert.True(validation.BatchOpenNext())
            Dim total As New ACIndexField(FirstDocument(validation.ActiveBatch).FindChildElementByName("IndexFields").FindChildElementByAttribute("IndexField", "Name", "Total"))
            ' Setting Value writes into the batch's data element, and closing the batch passes the
            ' change on to the next module.
            total.Value = "12.50"
            validation.BatchClose(False)
            ' Once closed without a state, the batch has left validation's queue of ready batches.
            Assert.False(validation.BatchOpenNext())
        End Using

        Using verification = LoggedIn("LCI.Verification")
            Assert.True(verification.BatchOpenById(batchId))
            Dim total As New ACIndexField(FirstDocument(verification.ActiveBatch).FindChildElementByName("IndexFields").FindChildElementByAttribute("IndexField", "Name", "Total"))
            Assert.Equal("12.50", total.Value)
        End Using
    End Sub

    <Fact>
    Public Sub SuspendedBatchWaitsInItsQueueAndARejectedOneGoesToTheExceptionModuleWithItsNote()
        Dim batchId As Integer = CaptureHost.CreateBatch("Invoices", "Tuesday", "Invoice Form")

        Using validation = LoggedIn("LCI.Validation")
            Assert.True(validation.BatchOpenNext())
            ' Closing with the available state keeps the batch in validation's queue, where it is
            ' listed as "Suspended".
            validation.BatchClose(False, DorvolinDbState.DORVOLIN_DB_BATCH_AVAILABLE)

            ' Open next takes only ready batches; the suspended one is listed and opened by the user.
            Assert.False(validation.BatchOpenNext())
            Dim listed As BatchCollectionInfo = validation.GetAvailableBatchCollection()
            ' The listing is keyed by the batch name given to CreateBatch.
            Assert.Equal("Suspended", listed.BatchInfos("Tuesday").State)
            Assert.True(validation.BatchOpen(listed.GetBatch("Tuesday")))
            ' Closing with the error state sends the batch on to quality control. The assertions
            ' below show the first document then carries Rejected "1" and the note text.
            validation.BatchClose(True, DorvolinDbState.DORVOLIN_DB_BATCH_ERROR, 1, "Pages missing")
        End Using

        Using qualityControl = LoggedIn("LCI.QC")
            Assert.True(qualityControl.BatchOpenById(batchId))
            Dim document As IACDataElement = FirstDocument(qualityControl.ActiveBatch)
            Assert.Equal("1", document.AttributeValue("Rejected"))
            Assert.Equal("Pages missing", document.AttributeValue("Note"))
        End Using
    End Sub

    <Fact>
    Public Sub OpenByIdOfABatchNotInTheQueueLeavesNoBatchOpenedAndTheChosenOneIsOpenedWithoutSharedCredentials()
        Dim batchId As Integer = CaptureHost.CreateBatch("Invoices", "Wednesday", "Invoice Form")

        Using validation = LoggedIn("LCI.Validation")
            Assert.True(validation.BatchOpenById(batchId))
            ' A failed open by id leaves no batch active, even though one was open before it.
            Assert.False(validation.BatchOpenById(batchId + 1000))
            Assert.Null(validation.ActiveBatch)
            Assert.True(validation.BatchOpenById(batchId))
            ' The batch is closed in the available state so that it is still in the queue for
            ' BatchSelect below.
            validation.BatchClose(False, DorvolinDbState.DORVOLIN_DB_BATCH_AVAILABLE)
        End Using

        Using validation As New ACBatchManager("LCI.Validation", "Tests", "1.0")
            validation.LoginToRuntimeSession(False, "", "", False)
            ' BatchSelect raises ShowSelectBatchWindow, and the batch named by the handler's ByRef
            ' key is the one opened.
            AddHandler validation.ShowSelectBatchWindow, AddressOf ChooseWednesday
            Assert.True(validation.BatchSelect("Tests"))
            ' The opened batch's ExternalBatchID matches the id that CreateBatch returned.
            Assert.Equal(batchId, validation.ActiveBatch.ExternalBatchID)
            validation.BatchClose(False)
        End Using
    End Sub

    Private Shared Sub ChooseWednesday(ByRef batches As BatchCollectionInfo, filterData As BatchFilteringData, batchFields As List(Of String), batchClasses As List(Of String), moduleId As String, ByRef selectedBatchKey As String)
        selectedBatchKey = "Wednesday"
    End Sub

    <Fact>
    Public Sub BatchFieldSetInvalidOverAStoredValidStateIsStoredInvalid()
        Dim batchId As Integer = CaptureHost.CreateBatch("Invoices", "Thursday", "Invoice Form")

        Using validation = LoggedIn("LCI.Validation")
            Assert.True(validation.BatchOpenById(batchId))
            ' A new BatchField element is created and stored as valid, so that the wrapper's
            ' setter has to overwrite a stored "1".
            Dim element As IACDataElement = validation.ActiveBatch.ExtractRuntimeACDataElement(0).FindChildElementByName("Batch").FindChildElementByName("BatchFields").CreateChildElement("BatchField")
            element.AttributeValue("Name") = "Vendor"
            element.AttributeValue("Valid") = "1"
            Dim vendor As New ACBatchField(element)
            vendor.Valid = False
            ' Setting Valid to False writes "0" straight into the element's attribute.
            Assert.Equal("0", element.AttributeValue("Valid"))
            validation.BatchClose(False)
        End Using
    End Sub

End Class
