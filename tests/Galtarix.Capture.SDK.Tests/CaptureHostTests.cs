/*
 * Runs the capture host's runtime session through logins of the validation, verification and
 * quality control modules. Batches are created with CaptureHost.CreateBatch, fetched with
 * NextBatchFilteredGet, edited through their data elements, and closed into the next, same or
 * exception queue. xUnit builds a new instance for each test, so the constructor writes a fresh
 * server folder, registry values and the Invoices batch class each time. Dispose logs out every
 * login made through LogIn before deleting the folder. Batch lists of the host are indexed from 1:
 * with a single waiting batch, Count is 1 and [1] returns it.
 */
using System;
using System.IO;
using System.Runtime.InteropServices;
using Galtarix.Capture.BatchDef;
using Galtarix.Capture.DBLite;
using Galtarix.Capture.SDK;
using Galtarix.Capture.SDK.CustomModule;
using Galtarix.Capture.SDK.Data;
using Galtarix.Mailroom.Licensing;
using Galtarix.OEM;
using Microsoft.Win32;
using Xunit;

namespace Galtarix.Capture.SDK.Tests
{
    /// <summary>
    /// A capture host installed in a folder of its own, with a batch class whose batches pass validation and
    /// verification; rejected batches go to quality control.
    /// </summary>
    public class CaptureHostTests : IDisposable
    {
        private const string Validation = "LCI.Validation";
        private const string Verification = "LCI.Verification";
        /// <summary>
        /// A new GUID for each test instance gives each test a server folder of its own.
        /// </summary>
        private readonly string serverPath = Path.Combine(Path.GetTempPath(), "galtarix-capture-" + Guid.NewGuid().ToString("N"));

        public CaptureHostTests()
        {
            Directory.CreateDirectory(Path.Combine(serverPath, "BatchClasses"));
            // Only ServerPath and CurrentVersion are written, so the host reads everything else
            // from the folder.
            using (var key = Registry.LocalMachine.CreateSubKey(Galtarix.SDK.CaptureInfo.CaptureInfo.RegistryKey))
            {
                key.SetValue("ServerPath", serverPath);
                key.SetValue("CurrentVersion", "10.2");
            }
            // The custom storage string TM.ProjectTemp and the table field Item in table Items are
            // what the first and third tests read back.
            File.WriteAllText(Path.Combine(serverPath, "BatchClasses", "Invoices.xml"), @"<AscentCaptureSetup>
  <BatchClasses>
    <BatchClass Name='Invoices'>
      <BatchModules>
        <BatchModule ModuleID='LCI.Validation' ExceptionModuleID='LCI.QC' />
        <BatchModule ModuleID='LCI.Verification' />
      </BatchModules>
      <BatchClassCustomStorageStrings>
        <BatchClassCustomStorageString Name='TM.ProjectTemp' Value='Invoices.fpr' />
      </BatchClassCustomStorageStrings>
    </BatchClass>
  </BatchClasses>
  <DocumentClasses>
    <DocumentClass Name='Invoice'>
      <IndexFieldDefinitions>
        <IndexFieldDefinition Name='Total' FieldTypeName='Amount' />
        <IndexFieldDefinition Name='Item' FieldTypeName='Text' TableName='Items' />
      </IndexFieldDefinitions>
      <FormTypes><FormType Name='Invoice Form' /></FormTypes>
    </DocumentClass>
  </DocumentClasses>
  <FolderClasses />
</AscentCaptureSetup>");
        }

        // The modules log out before the installation is removed: a logged-in module's session watches its files.
        public void Dispose()
        {
            logins.ForEach(login => login.Logout());
            Directory.Delete(serverPath, true);
        }

        /// <summary>
        /// Filled by LogIn, so that Dispose can log out each module before the folder goes away.
        /// </summary>
        private readonly System.Collections.Generic.List<ILogin2> logins = new System.Collections.Generic.List<ILogin2>();

        /// <summary>
        /// Login opens the session, and ValidateUser binds it to the module id whose queue it
        /// serves. The user name defaults to empty.
        /// </summary>
        private ILogin2 LogIn(string moduleId, string user = "")
        {
            ILogin2 login = new Login2();
            login.Login(user, "");
            login.ValidateUser(moduleId, false, user, "");
            logins.Add(login);
            return login;
        }

        private static IACDataElement FirstDocument(IBatch batch)
        {
            // Under Batch/Documents of the runtime data element, index 1 is the document these
            // tests edit and read.
            return batch.ExtractRuntimeACDataElement(0).FindChildElementByName("Batch").FindChildElementByName("Documents").FindChildElementsByName("Document")[1];
        }

        private static IACDataElement Field(IACDataElement document, string name)
        {
            // Looks up the IndexField whose Name attribute matches, under the document's
            // IndexFields element.
            return document.FindChildElementByName("IndexFields").FindChildElementByAttribute("IndexField", "Name", name);
        }

        [Fact]
        public void ABatchIsOpenedFromItsQueueChangedAndClosedToTheNextModule()
        {
            int id = CaptureHost.CreateBatch("Invoices", "Monday", "Invoice Form");
            ILogin2 validation = LogIn(Validation, "anna");
            // The setup releases the batch that it reads (as the host's COM object) when it is disposed.
            using (var setup = new ACSetup(validation.RuntimeSession.BatchCollectionFiltered(true)[1]))
            {
                // The setup reads the batch class's custom storage string and maps the form type
                // "Invoice Form" to its document class "Invoice".
                Assert.Equal("Invoices.fpr", setup.GetBatchClassCSSValue("TM.ProjectTemp"));
                Assert.Equal("Invoice", setup.GetDocClassName("Invoice Form"));
            }

            // NextBatchFilteredGet hands out the created batch already opened: it carries the
            // external id returned by CreateBatch, the state InProgress, and an existing image
            // folder.
            IBatch batch = validation.RuntimeSession.NextBatchFilteredGet();
            Assert.Equal(id, batch.ExternalBatchID);
            Assert.Equal(DorvolinDbState.InProgress, batch.State);
            Assert.True(Directory.Exists(batch.ImageDir));
            Field(FirstDocument(batch), "Total").set_AttributeValue("Value", "42.50");
            // Ready with queue Next moves the batch to verification, so a second validation login
            // afterwards gets null.
            batch.BatchClose(DorvolinDbState.Ready, DorvolinDbQueue.Next, 0, "");
            validation.Logout();

            Assert.Null(LogIn(Validation).RuntimeSession.NextBatchFilteredGet());
            ILogin2 verification = LogIn(Verification, "ben");
            IBatch next = verification.RuntimeSession.NextBatchFilteredGet();
            IACDataElement document = FirstDocument(next);
            Assert.Equal("42.50", Field(document, "Total").get_AttributeValue("Value"));
            // The table field sits under Tables/Table/TableRows/TableRow/IndexFields, and each
            // level is read at index 1.
            Assert.Equal("Item", document.FindChildElementByName("Tables").FindChildElementsByName("Table")[1]
                .FindChildElementByName("TableRows").FindChildElementsByName("TableRow")[1]
                .FindChildElementByName("IndexFields").FindChildElementsByName("IndexField")[1].get_AttributeValue("Name"));
            // Closing from verification, the last module of the class, leaves the batch Completed.
            next.BatchClose(DorvolinDbState.Ready, DorvolinDbQueue.Next, 0, "");
            Assert.Equal(DorvolinDbState.Completed, next.State);
        }

        [Fact]
        public void ASuspendedBatchWaitsInItsQueueAndARejectedOneGoesToQualityControlWithItsNote()
        {
            // Only the batch called "Rejected" is given a form type.
            CaptureHost.CreateBatch("Invoices", "Suspended");
            CaptureHost.CreateBatch("Invoices", "Rejected", "Invoice Form");
            ILogin2 validation = LogIn(Validation);

            IBatch suspended = validation.RuntimeSession.NextBatchFilteredGet();
            // Closing as Suspended in the Same queue keeps the batch in validation's list, but the
            // next NextBatchFilteredGet call returns the other batch.
            suspended.BatchClose(DorvolinDbState.Suspended, DorvolinDbQueue.Same, 0, "");
            IBatch rejected = validation.RuntimeSession.NextBatchFilteredGet();
            Assert.Equal("Rejected", rejected.Name);
            IACDataElement document = FirstDocument(rejected);
            // The Rejected and Note attributes go on the document, and the same text is also
            // passed to BatchClose as the batch's error text.
            document.set_AttributeValue("Rejected", "1");
            document.set_AttributeValue("Note", "Total is missing");
            rejected.BatchClose(DorvolinDbState.DS_REJECTED, DorvolinDbQueue.Exception, 0, "Total is missing");

            // With one batch suspended and the other rejected, validation gets nothing more to
            // open, while its filtered list still shows the suspended one.
            Assert.Null(validation.RuntimeSession.NextBatchFilteredGet());
            IBatchCollection waiting = validation.RuntimeSession.BatchCollectionFiltered(true);
            Assert.Equal(1, waiting.Count);
            Assert.Equal("Suspended", waiting[1].Name);
            Assert.Equal(DorvolinDbState.Suspended, waiting[1].State);
            IBatch inQualityControl = LogIn("LCI.QC").RuntimeSession.BatchCollectionFiltered(true)[1];
            Assert.Equal("Rejected", inQualityControl.Name);
            // HasError is read through the ACDB10.Batch type, so the cast is needed.
            Assert.True(((ACDB10.Batch)inQualityControl).HasError);
            Assert.Equal("Total is missing", FirstDocument(inQualityControl).get_AttributeValue("Note"));
        }

        [Fact]
        public void ACustomStorageStringIsStoredEncodedInTheBatchClassAndTheNotesOfTheModuleAreOffered()
        {
            Directory.CreateDirectory(Path.Combine(serverPath, "Config"));
            // The notes file is written inside the test, after the constructor, and setup.ACNotes
            // picks it up below.
            File.WriteAllText(Path.Combine(serverPath, "Config", "ACNotes.xml"), @"<AscentCaptureNotes><Modules>
  <Module Name='All'><Notes><Note Name='Unreadable' /></Notes></Module>
  <Module Name='LCI.Validation'><Notes><Note Name='Total missing' /></Notes></Module>
</Modules></AscentCaptureNotes>");
            CaptureHost.CreateBatch("Invoices", "Notes");
            IBatch batch = LogIn(Validation).RuntimeSession.NextBatchFilteredGet();
            using (var setup = new ACSetup(batch))
            {
                var batchClass = setup.SetupElement.FindChildElementByName("BatchClasses").FindChildElementsByName("BatchClass")[1];
                // The value with non-ASCII characters is written through modXML into the batch
                // class's custom storage strings.
                modXML.SetCSSValue((global::DBLiteOpt.ACDataElement)batchClass, modXML.CSSType.cssBatchClass, "TM.Title", "Größe + Ω");

                Assert.Equal("Größe + Ω", setup.GetBatchClassCSSValue("TM.Title"));
                // The plain "Invoices.fpr" from the class file still reads back unchanged through
                // GetCSSValue.
                Assert.Equal("Invoices.fpr", modXML.GetCSSValue((global::DBLiteOpt.ACDataElement)batchClass, modXML.CSSType.cssBatchClass, "TM.ProjectTemp"));
                string stored = batchClass.FindChildElementByName("BatchClassCustomStorageStrings")
                    .FindChildElementByAttribute("BatchClassCustomStorageString", "Name", "TM.Title").get_AttributeValue("Value");
                // Reading back through GetBatchClassCSSValue returns the original text, yet the
                // raw Value attribute holds only characters up to 127. The stored form is
                // therefore encoded, and reading decodes it.
                Assert.DoesNotContain(stored, c => c > 127);
                // Validation gets the All note first and then its own note, while verification,
                // which has no own entry, gets only the All note.
                Assert.Equal(new[] { "Unreadable", "Total missing" }, setup.ACNotes.GetNotesByModuleId(Validation));
                Assert.Equal(new[] { "Unreadable" }, setup.ACNotes.GetNotesByModuleId(Verification));
            }
        }

        [Fact]
        public void ABatchOpenElsewhereOrDeletedCannotBeOpened()
        {
            CaptureHost.CreateBatch("Invoices", "Busy");
            ILogin2 first = LogIn(Validation);
            ILogin2 second = LogIn(Validation);
            // The second login only lists the batch, while the first actually opens it.
            IBatch listed = second.RuntimeSession.BatchCollectionFiltered(true)[1];
            IBatch opened = first.RuntimeSession.NextBatchFilteredGet();

            // The unchecked cast reinterprets the literal's bits as the negative int that
            // COMException.ErrorCode reports. While the first login holds the batch, the second
            // one's BatchOpen throws with this first code.
            Assert.Equal(unchecked((int)0x80040205), Assert.Throws<COMException>(() => listed.BatchOpen(second.ProcessID)).ErrorCode);
            opened.BatchDelete();
            // The host's "batch deleted" error, which the modules tell their users as such.
            Assert.Equal(unchecked((int)0x80040204), Assert.Throws<COMException>(() => listed.BatchOpen(second.ProcessID)).ErrorCode);
        }

        [Fact]
        public void TheHostsLicenceServerAnswersAModulesLicenceCheckUnlicensed()
        {
            // The licence provider is built from the OEM resources in the test assembly's folder,
            // with the flag true.
            ILicenseProvider licensing = new OEMInfo().InitDocumentReviewResources(Path.GetDirectoryName(typeof(CaptureHostTests).Assembly.Location), true).CreateLicenseProvider();

            // A refused licence shows as null data together with a non-empty reason, and the
            // station licence request returns false.
            Assert.Null(licensing.GetLicenseData(out string reason));
            Assert.NotEmpty(reason);
            Assert.False(licensing.RequestStationLicense(out _));
        }
    }
}
