Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Xml.Linq
Imports Galtarix.Capture.BatchData
Imports Galtarix.Capture.SDK
Imports Galtarix.Capture.SDK.CustomModule
Imports Galtarix.Capture.Validation.Module
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Mailroom.Licensing
Imports Galtarix.OEM
Imports Infragistics.Win.UltraWinToolbars
Imports Microsoft.Win32

''' <summary>
''' A capture host installed in a folder of its own, whose batch class Invoices passes validation and then
''' verification, with the project of its class Invoice; validation polls every second.
''' </summary>
Public Class ValidationInstallation
    Implements IDisposable

    Public ReadOnly ServerPath As String = Path.Combine(Path.GetTempPath(), "galtarix-validation-module-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(ServerPath, "Local"))
        Directory.CreateDirectory(Path.Combine(ServerPath, "Config"))
        Directory.CreateDirectory(Path.Combine(ServerPath, "BatchClasses"))
        Using key = Registry.LocalMachine.CreateSubKey(Galtarix.SDK.CaptureInfo.CaptureInfo.RegistryKey)
            key.SetValue("ServerPath", ServerPath)
            key.SetValue("LocalPath", Path.Combine(ServerPath, "Local"))
            key.SetValue("CurrentVersion", "10.2")
            key.SetValue("AppTitle", "Galtarix Capture 10.2")
        End Using
        Using key = Registry.LocalMachine.CreateSubKey("SOFTWARE\Galtarix\Transformation\4.0\Validation")
            key.SetValue("PollToOpenBatch", "1")
            key.SetValue("PollIntervall", "1")
        End Using
        File.WriteAllText(Path.Combine(ServerPath, "Config", "ACConfig.xml"), "<ACConfig/>")
        Dim project As New CscProjectClass()
        project.AddClass("Invoice", "")
        Dim projectFile As String = Path.Combine(ServerPath, "Invoices.fpr")
        project.Save(projectFile)
        File.WriteAllText(Path.Combine(ServerPath, "BatchClasses", "Invoices.xml"),
            "<AscentCaptureSetup><BatchClasses><BatchClass Name='Invoices'><BatchModules><BatchModule ModuleID='LCI.Validation' ExceptionModuleID='LCI.QC'/>" &
            "<BatchModule ModuleID='LCI.Verification'/></BatchModules><BatchClassCustomStorageStrings>" &
            "<BatchClassCustomStorageString Name='TM.Project' Value='" & projectFile & "'/><BatchClassCustomStorageString Name='TM.COPYPROJECT' Value='0'/></BatchClassCustomStorageStrings></BatchClass></BatchClasses>" &
            "<DocumentClasses><DocumentClass Name='Invoice'><IndexFieldDefinitions/><FormTypes><FormType Name='Invoice Form' FixedPageCount='0' SamplePageCount='1'/>" &
            "</FormTypes></DocumentClass></DocumentClasses><FolderClasses/></AscentCaptureSetup>")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(ServerPath, True)
    End Sub

End Class

Public Class ValidationModuleTests
    Implements IClassFixture(Of ValidationInstallation)

    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static
    Private Const ModuleId As String = "LCI.Validation"

    Private Shared ReadOnly TestFolder As String = Path.GetDirectoryName(GetType(ValidationModuleTests).Assembly.Location)
    Private Shared ReadOnly StartModule As Type = GetType(frmValidation).Assembly.GetType("Galtarix.Capture.Validation.Module.Main")

    Private ReadOnly _host As ValidationInstallation

    Public Sub New(ByVal host As ValidationInstallation)
        _host = host
    End Sub

    ''' <summary>The start's check (Main.InitOem) with the licence-server client: False with its message.</summary>
    Private Shared Function InitOem(ByVal folder As String, ByRef message As String) As Boolean
        Dim args As Object() = {folder, New KcLicenseProvider(), ""}
        Dim result As Boolean = CBool(StartModule.GetMethod("InitOem", Hidden).Invoke(Nothing, args))
        message = CStr(args(2))
        Return result
    End Function

    <Fact>
    Public Sub StartWithoutTheProductAssembly_StopsWithItsMessage()
        Dim message As String = ""

        Assert.False(InitOem(Path.Combine(TestFolder, "no-product"), message))
        Assert.Contains("Galtarix.OEM.Product.dll was not found", message)
    End Sub

    <Fact>
    Public Sub StartWithTheLicenceRefused_StopsWithTheLicenceClientsMessage()
        Dim message As String = ""

        Assert.False(InitOem(TestFolder, message))
        Assert.Equal(KcLicenseProvider.NoLicenseServer, message)
    End Sub

    Private Shared Function LoggedIn() As ACBatchManager
        Dim manager As New ACBatchManager(ModuleId, "Tests", "1.0")
        manager.LoginToRuntimeSession(False, "", "")
        Return manager
    End Function

    ''' <summary>
    ''' The host's scan and the extraction: a batch of two invoices in validation's queue, each with its page and its
    ''' document in the root folder: the first with two fields, the second with its date left empty.
    ''' </summary>
    Private Shared Function ScannedBatch(ByVal name As String) As Integer
        Dim batchId As Integer = CaptureHost.CreateBatch("Invoices", name, "Invoice Form", "Invoice Form")
        Using scan As ACBatchManager = LoggedIn()
            Assert.True(scan.BatchOpenById(batchId))
            Dim batchElement = scan.ActiveBatch.ExtractRuntimeACDataElement(0).FindChildElementByName("Batch")
            Dim imagePath As String = Path.Combine(batchElement.AttributeValue("ImageDirectory"), batchId.ToString("X8"))
            Directory.CreateDirectory(imagePath)
            Dim rootFolder As New CscXFolderClass()
            Dim fields As String()() = {New String() {"InvoiceNumber=4711", "Total=12.50"}, New String() {"InvoiceNumber=4712", "InvoiceDate="}}
            For i As Integer = 1 To 2
                Dim pageFile As String = Path.Combine(imagePath, i.ToString("D8") & ".tif")
                Using page As New Bitmap(120, 80)
                    page.Save(pageFile, ImageFormat.Tiff)
                End Using
                batchElement.FindChildElementByName("Documents").FindChildElementsByName("Document")(i).FindChildElementByName("Pages").CreateChildElement("Page").AttributeValue("ImageFile") = pageFile
                Dim document As New CscXDocumentClass()
                document.Import(pageFile, "TIFF")
                document.ExtractionClass = "Invoice"
                For Each field As String In fields(i - 1)
                    document.Fields.Create(field.Split("="c)(0)).Text = field.Split("="c)(1)
                Next
                document.FileName = Path.Combine(imagePath, i.ToString("D8") & ".xdc")
                rootFolder.DocInfos.AddByXDoc(document)
            Next
            rootFolder.FileName = Path.Combine(imagePath, "Folder.xfd")
            rootFolder.Save()
            scan.BatchCloseWithModuleId(ModuleId, DorvolinDbState.Ready)
        End Using
        Return batchId
    End Function

    Private Function StoredBatch(ByVal batchId As Integer) As XElement
        Return XElement.Load(Path.Combine(_host.ServerPath, "Batches", batchId.ToString("X8") & ".xml"))
    End Function

    ''' <summary>Runs the window's message loop until the condition holds.</summary>
    Private Shared Sub WaitFor(ByVal condition As Func(Of Boolean))
        Dim until As Date = Date.Now.AddSeconds(20)
        While Not condition() AndAlso Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Assert.True(condition())
    End Sub

    Private Shared Function Member(Of T)(ByVal owner As Object, ByVal name As String) As T
        Return CType(owner.GetType().GetProperty(name, Hidden Or BindingFlags.Public).GetValue(owner), T)
    End Function

    ''' <summary>
    ''' The window as the start shows it once the licence was checked (the product licensed, as the licence server
    ''' would give it), over the logged-in batch manager; it polls and opens the batch waiting in its queue.
    ''' </summary>
    Private Shared Function ShowWindow(ByVal manager As ACBatchManager) As frmValidation
        Dim oem As IOEM_Validation = New OEMInfo().InitValidationResources(TestFolder, True)
        oem.License.SetLicense(New LicenseData50 With {.LicType = LicenseType.LicensePermanent})
        StartModule.GetField("m_IOEM", Hidden).SetValue(Nothing, oem)
        Dim window As frmValidation = CType(StartModule.GetMethod("CreateWindow", Hidden).Invoke(Nothing, {manager, New KcLicenseProvider(), -1}), frmValidation)
        window.Show()
        WaitFor(Function() Member(Of ListBox)(window, "lstBatch").Items.Count = 2)
        Return window
    End Function

    Private Shared Sub Confirm(ByVal window As frmValidation, ByVal fieldName As String)
        Dim editor As Control = window.Controls.Find(fieldName, True).Single()
        GetType(Control).GetMethod("OnKeyDown", Hidden).Invoke(editor, {New KeyEventArgs(Keys.Enter)})
    End Sub

    <Fact>
    Public Sub ADocumentWhoseFieldsAreConfirmed_IsValid_AndTheNextInvalidDocumentIsShown()
        ScannedBatch("Monday")
        Using manager As ACBatchManager = LoggedIn()
            Dim window As frmValidation = ShowWindow(manager)
            Try
                Assert.Equal("Monday - Galtarix Transformation Validation", window.Text)
                Dim documents As ListBox = Member(Of ListBox)(window, "lstBatch")
                Assert.Equal(0, documents.SelectedIndex)

                Confirm(window, "InvoiceNumber")
                Confirm(window, "Total")

                Assert.Equal(1, documents.SelectedIndex)
                Assert.Equal("", window.Controls.Find("InvoiceDate", True).Single().Text)
            Finally
                window.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ABatchWhoseEmptyRequiredFieldIsLeftInvalid_IsNotReleasedButSuspendedInValidation()
        Dim batchId As Integer = ScannedBatch("Tuesday")
        Using manager As ACBatchManager = LoggedIn()
            Dim window As frmValidation = ShowWindow(manager)
            Try
                Confirm(window, "InvoiceNumber")
                Confirm(window, "Total")
                Confirm(window, "InvoiceNumber")

                Dim toolbars As UltraToolbarsManager = Member(Of UltraToolbarsManager)(window, "utmVal")
                GetType(UltraToolbarsManager).GetMethod("OnToolClick", Hidden).Invoke(toolbars, {toolbars.Tools("CloseBatch")})

                Dim stored As XElement = StoredBatch(batchId)
                Assert.Equal(CInt(DorvolinDbState.Suspended).ToString(), CStr(stored.Attribute("State")))
                Assert.Equal(ModuleId, CStr(stored.Element("AscentCaptureRuntime").Element("Batch").Attribute("ModuleID")))
            Finally
                window.Close()
            End Try
        End Using
    End Sub

End Class
