/*
 * Drives the validation module's batch management against a capture host set up in a temporary
 * folder. A helper creates a batch and "scans" it into validation's queue, where the module's
 * polling opens it. Each test then closes, suspends or rejects the batch and reads the outcome
 * from another module's login or from the host's stored batch XML. One CaptureInstallation is
 * shared by all tests of the "Capture host" collection. Each test starts the module before
 * scanning, waits on its events with WaitFor, and stops its timers before checking results.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Windows.Forms;
using System.Xml.Linq;
using Galtarix.Capture.BatchData;
using Galtarix.Capture.SDK;
using Galtarix.Capture.SDK.CustomModule;
using Galtarix.Capture.SDK.Data;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using Galtarix.Mailroom.ClientLogic;
using Galtarix.Mailroom.Licensing;
using Galtarix.Mailroom.Reporting.Session;
using Galtarix.OEM;
using Microsoft.Win32;
using Moq;
using Xunit;

namespace Galtarix.Capture.Modules.Tests
{
    /// <summary>
    /// A capture host installed in a folder of its own: the batch class Invoices, whose batches pass validation and
    /// verification; rejected batches go to quality control. The capture backend reads it once a process.
    /// </summary>
    public class CaptureInstallation : IDisposable
    {
        /// <summary>
        /// A fresh GUID per fixture instance keeps the folder apart from earlier runs. The folder
        /// is created in the constructor and removed with its contents by Dispose.
        /// </summary>
        public readonly string ServerPath = Path.Combine(Path.GetTempPath(), "galtarix-capture-" + Guid.NewGuid().ToString("N"));

        public CaptureInstallation()
        {
            Directory.CreateDirectory(Path.Combine(ServerPath, "BatchClasses"));
            Directory.CreateDirectory(Path.Combine(ServerPath, "Config"));
            Directory.CreateDirectory(Path.Combine(ServerPath, "Local"));
            // The ReliableFileSystem retry settings are the only content of this configuration
            // file.
            File.WriteAllText(Path.Combine(ServerPath, "Config", "ACConfig.xml"),
                "<ACConfig><ReliableFileSystem><Retry MaxRetrySeconds='5' MilliSecondsBetweenTries='100'/></ReliableFileSystem></ACConfig>");
            // The key name comes from CaptureInfo.RegistryKey, the same constant the host reads.
            // The values point the host at the temporary folder and give version 10.2.
            using (var key = Registry.LocalMachine.CreateSubKey(Galtarix.SDK.CaptureInfo.CaptureInfo.RegistryKey))
            {
                key.SetValue("ServerPath", ServerPath);
                key.SetValue("LocalPath", Path.Combine(ServerPath, "Local"));
                key.SetValue("CurrentVersion", "10.2");
                key.SetValue("AppTitle", "Galtarix Capture 10.2");
            }
            // ExceptionModuleID on the validation step names LCI.QC, which is where the reject
            // tests later find their batches. The batch then goes from LCI.Validation to
            // LCI.Verification in this order.
            File.WriteAllText(Path.Combine(ServerPath, "BatchClasses", "Invoices.xml"),
                "<AscentCaptureSetup><BatchClasses><BatchClass Name='Invoices'><BatchModules>" +
                "<BatchModule ModuleID='LCI.Validation' ExceptionModuleID='LCI.QC'/><BatchModule ModuleID='LCI.Verification'/>" +
                "</BatchModules></BatchClass></BatchClasses><DocumentClasses><DocumentClass Name='Invoice'><IndexFieldDefinitions>" +
                "<IndexFieldDefinition Name='Total' FieldTypeName='Amount'/></IndexFieldDefinitions>" +
                "<FormTypes><FormType Name='Invoice Form' FixedPageCount='0' SamplePageCount='1'/></FormTypes></DocumentClass></DocumentClasses><FolderClasses/></AscentCaptureSetup>");
        }

        public void Dispose() => Directory.Delete(ServerPath, true);
    }

    /// <summary>
    /// xUnit creates the collection fixture once, before the first test of the collection, and
    /// disposes it after the last. It runs the collection's tests one after another, so they share
    /// one installation without overlapping.
    /// </summary>
    [CollectionDefinition("Capture host")]
    public class CaptureHostCollection : ICollectionFixture<CaptureInstallation> { }

    [Collection("Capture host")]
    public class BatchManagementTests
    {
        private const string Validation = "LCI.Validation";
        private readonly CaptureInstallation host;

        public BatchManagementTests(CaptureInstallation host)
        {
            this.host = host;
        }

        /// <summary>
        /// The manager is logged in with the flag false and empty user name and password. Callers
        /// dispose it, and BatchManagementTests keeps it alive for the whole test.
        /// </summary>
        private static ACBatchManager LoggedIn(string moduleId)
        {
            var manager = new ACBatchManager(moduleId, "Tests", "1.0");
            manager.LoginToRuntimeSession(false, "", "");
            return manager;
        }

        /// <summary>
        /// Index 1 of the Document list, read under Batch/Documents of the runtime data element, is
        /// used for the batch's one invoice.
        /// </summary>
        private static IACDataElement FirstDocument(IBatch batch) =>
            batch.ExtractRuntimeACDataElement(0).FindChildElementByName("Batch").FindChildElementByName("Documents").FindChildElementsByName("Document")[1];

        /// <summary>
        /// The host's scan and the extraction: a batch of one invoice with its page and the root folder with the
        /// page's XDoc, ready in validation's queue.
        /// </summary>
        private static int ScannedBatch(string name)
        {
            // CreateBatch returns the host's batch id. The same id names the image subfolder and,
            // through StoredBatch, the batch's XML file.
            int batchId = CaptureHost.CreateBatch("Invoices", name, "Invoice Form");
            using (var scan = LoggedIn(Validation))
            {
                Assert.True(scan.BatchOpenById(batchId));
                var batchElement = scan.ActiveBatch.ExtractRuntimeACDataElement(0).FindChildElementByName("Batch");
                // "X8" writes the id as eight uppercase hex digits, so id 26 becomes "0000001A".
                string imagePath = Path.Combine(batchElement.AttributeValue["ImageDirectory"], batchId.ToString("X8"));
                Directory.CreateDirectory(imagePath);
                string pageFile = Path.Combine(imagePath, "00000001.tif");
                // A blank 120×80 bitmap saved as TIFF is enough for the page the document refers
                // to.
                using (var page = new Bitmap(120, 80)) page.Save(pageFile, ImageFormat.Tiff);
                FirstDocument(scan.ActiveBatch).FindChildElementByName("Pages").CreateChildElement("Page").AttributeValue["ImageFile"] = pageFile;

                // The XDoc is imported from the page file and given a file name in the same
                // folder. The root folder lists it and is saved as Folder.xfd next to the image.
                var document = new CscXDocumentClass();
                document.Import(pageFile, "TIFF");
                document.FileName = Path.Combine(imagePath, "00000001.xdc");
                var rootFolder = new CscXFolderClass();
                rootFolder.DocInfos.AddByXDoc(document);
                rootFolder.FileName = Path.Combine(imagePath, "Folder.xfd");
                rootFolder.Save();
                // Closing with the validation module id and state Ready puts the batch back into
                // validation's queue, so the polling module can pick it up.
                scan.BatchCloseWithModuleId(Validation, DorvolinDbState.Ready);
            }
            return batchId;
        }

        /// <summary>
        /// Reads ServerPath\Batches\{id as X8}.xml. The tests check its State and ErrorText
        /// attributes and the ModuleID of AscentCaptureRuntime/Batch in this file.
        /// </summary>
        private XElement StoredBatch(int batchId) => XElement.Load(Path.Combine(host.ServerPath, "Batches", batchId.ToString("X8") + ".xml"));

        /// <summary>
        /// The validation module's start: its product (licensed, unless the host's licence client was asked, which
        /// refuses), the batch manager of its queue and the batch management with its window's handlers; the
        /// project loads for each batch. It polls for a batch every second.
        /// </summary>
        private static BatchManagement ValidationModule(ACBatchManager manager, Licensing license)
        {
            // The mocked OEM client supplies only the licence passed in and the names used for
            // message boxes, logs and the product.
            var oem = new Mock<IOEM_BaseRichClient>();
            oem.SetupGet(o => o.License).Returns(license);
            oem.SetupGet(o => o.MsgBoxTitle).Returns("Validation");
            oem.SetupGet(o => o.LogFilePrefix).Returns("VAL");
            oem.SetupGet(o => o.ProductName).Returns("Transformation");
            var management = new BatchManagement(manager, ModuleType.Validation, oem.Object, new KcLicenseProviderLoggingDecorator(new KcLicenseProvider()), new Validation(), false);
            // With OpenNextBatchAutomatically and PollToOpenBatch set and PollIntervall 1, the
            // module opens the next queued batch on its own. Since AutomaticallyCloseBatch is
            // false, each test closes, suspends or rejects the batch itself.
            management.SetBatchSettings(new BatchSettingsBase(@"SOFTWARE\Galtarix\Tests", "Validation")
            {
                OpenNextBatchAutomatically = true, PollToOpenBatch = true, PollIntervall = 1, AutomaticallyCloseBatch = false
            });
            // Every event gets an empty handler, taking the place of the window's reactions. Tests
            // add their own handlers to BatchOpened or BatchClosedError after this method returns.
            management.BlockUI += delegate { };
            management.InitUI += delegate { };
            management.ShutDownModule += delegate { };
            management.SetApplicationTitle += delegate { };
            management.SetStatusbarInfo += delegate { };
            management.Log += delegate { };
            management.SetWaitCursor += delegate { };
            management.SetDefaultCursor += delegate { };
            management.BatchInitialized += delegate { };
            management.BatchOpen += delegate { };
            management.BatchOpened += delegate { };
            management.OnBatchClose += delegate { };
            management.BatchClosed += delegate { };
            management.BatchClosedError += delegate { };
            management.OnAutomaticCheckBatchCanBeClosed += delegate { };
            management.SortingBatchDocument += delegate { };
            management.OnCheckBatchSuspend += delegate { };
            // Answering Close lets a close request the module checks go ahead as a close.
            management.OnCheckBatchClose += (sender, e) => e.ClosingMode = CloseMode.Close;
            // Each opened batch gets a new empty project, which is first initialised by the active
            // batch. Setting SuccessLoading to true reports the load as successful.
            management.OnLoadProject += (sender, e) =>
            {
                e.CscProject = new CscProjectClass();
                management.ActiveBatch.InitProject(e.CscProject);
                e.SuccessLoading = true;
            };
            return management;
        }

        private static Licensing Licensed()
        {
            var license = new Licensing();
            // A permanent licence type is all the licence data holds.
            license.SetLicense(new LicenseData50 { LicType = LicenseType.LicensePermanent });
            return license;
        }

        /// <summary>Runs the module's window loop until the condition holds.</summary>
        private static void WaitFor(Func<bool> condition)
        {
            // The deadline is 20 seconds, with a 20 ms pause between rounds, which is roughly a
            // thousand rounds at most. Application.DoEvents processes pending window messages in
            // each round.
            DateTime until = DateTime.Now.AddSeconds(20);
            while (!condition() && DateTime.Now < until)
            {
                Application.DoEvents();
                System.Threading.Thread.Sleep(20);
            }
            // Checking once more after the loop turns a timeout into a failed assertion instead of
            // an endless wait.
            Assert.True(condition());
        }

        [Fact]
        public void PollingOpensTheQueuedBatchAndClosingItSendsTheChangedIndexFieldToTheNextModule()
        {
            using (var manager = LoggedIn(Validation))
            {
                var management = ValidationModule(manager, Licensed());
                bool opened = false;
                management.BatchOpened += delegate { opened = true; };
                // The module starts before the batch exists, so it is the polling that opens it.
                management.Start();

                int batchId = ScannedBatch("Monday");
                WaitFor(() => opened);
                // Index 1 is passed to GetIndexedACDocument for the batch's one document.
                var document = management.ActiveBatch.GetIndexedACDocument(1);
                document.GetFieldByName("Total").Value = "12.50";
                Assert.True(management.CloseBatch(false));
                // Stopping the timers keeps the module from polling or opening anything further
                // while the verification login reads the batch.
                management.StopTimers();

                using (var verification = LoggedIn("LCI.Verification"))
                {
                    // Opening the batch by id from verification's queue shows that closing moved
                    // it on. The Value attribute there shows that the edited total was written
                    // back.
                    Assert.True(verification.BatchOpenById(batchId));
                    var total = FirstDocument(verification.ActiveBatch).FindChildElementByName("IndexFields").FindChildElementByAttribute("IndexField", "Name", "Total");
                    Assert.Equal("12.50", total.AttributeValue["Value"]);
                }
            }
        }
    
        [Fact]
        public void ASuspendedBatchWaitsInItsQueueAndARejectedOneGoesToTheExceptionQueueWithItsNote()
        {
            using (var manager = LoggedIn(Validation))
            {
                var management = ValidationModule(manager, Licensed());
                int opened = 0;
                // A counter, rather than a flag, tells the first automatic open from the second.
                management.BatchOpened += delegate { opened++; };
                management.Start();

                int suspendedId = ScannedBatch("Tuesday");
                WaitFor(() => opened == 1);
                // After the suspend, the module opens the next scanned batch on its own, which
                // brings the counter to 2.
                management.SuspendBatch(false);
                int rejectedId = ScannedBatch("Wednesday");
                WaitFor(() => opened == 2);
                management.RejectBatch("Pages missing");
                management.StopTimers();

                XElement suspended = StoredBatch(suspendedId);
                // State is stored as the enum's integer value, so the expected value converts
                // DorvolinDbState.Suspended to int and then to text. ModuleID stays on validation.
                Assert.Equal(((int)DorvolinDbState.Suspended).ToString(), (string)suspended.Attribute("State"));
                Assert.Equal(Validation, (string)suspended.Element("AscentCaptureRuntime").Element("Batch").Attribute("ModuleID"));
                XElement rejected = StoredBatch(rejectedId);
                // The rejected batch moves to LCI.QC, the exception module given for validation in
                // Invoices.xml, and its ErrorText holds the note passed to RejectBatch.
                Assert.Equal("LCI.QC", (string)rejected.Element("AscentCaptureRuntime").Element("Batch").Attribute("ModuleID"));
                Assert.Equal("Pages missing", (string)rejected.Attribute("ErrorText"));
            }
        }

        [Fact]
        public void UnlicensedTheOpenedBatchIsRejectedBeforeItIsShown()
        {
            // The host's licence client, which the product asks for its licence, refuses.
            ILicenseProvider client = new KcLicenseProviderLoggingDecorator(new KcLicenseProvider());
            var license = new Licensing();
            // The licence data comes back from the client's refusal, and the error text is not
            // used.
            license.SetLicense(client.GetLicenseData(out string error));

            using (var manager = LoggedIn(Validation))
            {
                var management = ValidationModule(manager, license);
                bool opened = false, rejected = false;
                management.BatchOpened += delegate { opened = true; };
                management.BatchClosedError += delegate { rejected = true; };
                management.Start();

                int batchId = ScannedBatch("Thursday");
                // Waiting on BatchClosedError instead of BatchOpened, because the refused licence
                // ends the batch before it is shown.
                WaitFor(() => rejected);
                management.StopTimers();

                Assert.False(opened);
                XElement stored = StoredBatch(batchId);
                // The licence rejection sends the batch to LCI.QC, and its ErrorText contains
                // "License".
                Assert.Equal("LCI.QC", (string)stored.Element("AscentCaptureRuntime").Element("Batch").Attribute("ModuleID"));
                Assert.Contains("License", (string)stored.Attribute("ErrorText"));
            }
        }
}
}
