Imports System.Drawing
Imports System.Drawing.Imaging
Imports Microsoft.Win32
Imports Galtarix.Capture.BatchData
Imports Galtarix.Capture.SDK
Imports Galtarix.Capture.SDK.Data
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Mailroom.NewSamples

' A capture host installed in a folder of its own (its registry key in the test run's own registry) whose batch class
' Invoices passes its batches from scanning to knowledge-base learning (errors to quality control) and on to export.
' The class's project, published for the server, has online learning on. The capture backend reads the installation
' once a process, so the tests share it.
<CollectionDefinition("Capture host")>
Public Class CaptureHostCollection
    Implements ICollectionFixture(Of LearningInstallation)
End Class

Public Class LearningInstallation
    Implements IDisposable

    Public ReadOnly ServerPath As String = Path.Combine(Path.GetTempPath(), "galtarix-kb-" & Guid.NewGuid().ToString("N"))

    Public ReadOnly Property OnlineLearningPath As String
        Get
            Return Path.Combine(ServerPath, "OnlineLearning")
        End Get
    End Property

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(ServerPath, "Local"))
        Directory.CreateDirectory(Path.Combine(ServerPath, "Config"))
        Directory.CreateDirectory(OnlineLearningPath)
        Using key = Registry.LocalMachine.CreateSubKey(Galtarix.SDK.CaptureInfo.CaptureInfo.RegistryKey)
            key.SetValue("ServerPath", ServerPath)
            key.SetValue("LocalPath", Path.Combine(ServerPath, "Local"))
            key.SetValue("CurrentVersion", "10.2")
            key.SetValue("AppTitle", "Galtarix Capture 10.2")
        End Using
        File.WriteAllText(Path.Combine(ServerPath, "Config", "ACConfig.xml"), "<ACConfig/>")
        Dim published As String = Path.Combine(ServerPath, "BatchClasses", "Invoices", "LCI.Mailroom")
        Directory.CreateDirectory(published)
        ' Orders names a project that was never published.
        For Each batchClass In {"Invoices", "Orders"}
            File.WriteAllText(Path.Combine(ServerPath, "BatchClasses", batchClass & ".xml"),
                "<AscentCaptureSetup><BatchClasses><BatchClass Name='" & batchClass & "'><BatchModules><BatchModule ModuleID='LCI.Scan'/>" &
                "<BatchModule ModuleID='LCI.KBModule' ExceptionModuleID='LCI.QC'/><BatchModule ModuleID='LCI.Export'/></BatchModules>" &
                "<BatchClassCustomStorageStrings><BatchClassCustomStorageString Name='TM.Project' Value='" & batchClass & ".fpr'/></BatchClassCustomStorageStrings>" &
                "</BatchClass></BatchClasses><DocumentClasses><DocumentClass Name='Invoice'><IndexFieldDefinitions/>" &
                "<FormTypes><FormType Name='Invoice Form' FixedPageCount='0' SamplePageCount='1'/></FormTypes></DocumentClass></DocumentClasses><FolderClasses/></AscentCaptureSetup>")
        Next
        ' The project as the engine stand-in keeps it: online learning into the installation's folder.
        File.WriteAllText(Path.Combine(published, "Invoices.fpr"),
            "<GaltarixEngineStandIn><object type='CscProjectClass' id='1'><value name='OLEnabled' type='Boolean'>true</value>" &
            "<value name='OLPath' type='String'>" & OnlineLearningPath & "</value><value name='OLMaxDocCount' type='Int32'>10</value></object></GaltarixEngineStandIn>")
    End Sub

    ''' <summary>
    ''' A batch of two documents, scanned and extracted (each with its page and XDoc in the batch's root folder), whose
    ''' documents a user corrected (each marked for online learning) when scanning closed it to knowledge-base learning.
    ''' </summary>
    Public Function QueueCorrectedBatch(batchClass As String, batchName As String) As Integer
        Dim batchId As Integer = CaptureHost.CreateBatch(batchClass, batchName, "Invoice Form", "Invoice Form")
        Using scan As New ACBatchManager("LCI.Scan", "Tests", "1.0")
            scan.LoginToRuntimeSession(False, "", "")
            Assert.True(scan.BatchOpenById(batchId))
            Dim batchElement As IACDataElement = scan.ActiveBatch.ExtractRuntimeACDataElement(0).FindChildElementByName("Batch")
            Dim imagePath As String = Path.Combine(batchElement.AttributeValue("ImageDirectory"), batchId.ToString("X8"))
            Dim rootFolder As New CscXFolderClass()
            Dim documents = batchElement.FindChildElementByName("Documents").FindChildElementsByName("Document")
            For i As Integer = 1 To documents.Count
                Dim pageFile As String = Path.Combine(imagePath, i.ToString("X8") & ".tif")
                Using page As New Bitmap(120, 80)
                    page.Save(pageFile, ImageFormat.Tiff)
                End Using
                documents(i).FindChildElementByName("Pages").CreateChildElement("Page").AttributeValue("ImageFile") = pageFile
                Dim document As New CscXDocumentClass()
                document.Import(pageFile, "TIFF")
                document.SaveAs(Path.ChangeExtension(pageFile, "xdc"))
                rootFolder.DocInfos.AddByXDoc(document)
                Call New OnlineLearningInfo(document.FileName).MarkForOnlineLearning(True, True, False, "total corrected")
            Next
            rootFolder.FileName = Path.Combine(imagePath, "Folder.xfd")
            rootFolder.Save()
            scan.BatchClose(False)
        End Using
        Return batchId
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(ServerPath, True)
    End Sub

End Class
