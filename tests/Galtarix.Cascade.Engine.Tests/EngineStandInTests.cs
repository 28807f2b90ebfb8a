/*
 * Exercises the document engine's classes directly. Projects, XDocuments and XFolders are built in
 * memory, saved to a temporary folder, and loaded again into new objects, while page images and
 * licensing are checked on their own. xUnit creates a new instance for each test, so each test
 * gets its own folder from the constructor, and Dispose deletes it with its contents. Fields,
 * DocInfos and CDoc.Pages are indexed from 0, as the second entries read at index 1 show.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using Xunit;

namespace Galtarix.Cascade.Engine.Tests
{
    public class EngineStandInTests : IDisposable
    {
        private readonly string folder = Path.Combine(Path.GetTempPath(), "galtarix-engine-" + Guid.NewGuid().ToString("N"));

        public EngineStandInTests()
        {
            Directory.CreateDirectory(folder);
        }

        public void Dispose()
        {
            Directory.Delete(folder, true);
        }

        private string PageImage(string name)
        {
            string path = Path.Combine(folder, name);
            // Writes a blank 120×80 PNG to the test folder and returns its full path.
            using (var page = new Bitmap(120, 80)) page.Save(path, ImageFormat.Png);
            return path;
        }

        [Fact]
        public void Project_ClassFieldLocatorAndFormatter_AreFoundAgainAfterSaveAndLoad()
        {
            var project = new CscProjectClass();
            var invoice = project.AddClass("Invoice", "");
            // The second argument names the parent class, so InvoiceDE derives from Invoice, which
            // the loaded project confirms through ParentClass.
            project.AddClass("InvoiceDE", "Invoice");
            // Type.Missing leaves the optional last argument of AddByName unset.
            var total = invoice.Fields.AddByName("Total", CscExtractionFieldType.CscFieldTypeSimpleField, Type.Missing);
            var locator = new CscLocatorDefClass();
            locator.Name = "AmountLocator";
            invoice.Locators.Add(locator);
            // The field refers to its locator by name, and both are checked by name after loading.
            total.Locator = "AmountLocator";
            project.FieldFormatters.Add(new CscDateFormatterClass());
            ((ICscDateFormatter)project.FieldFormatters[project.FieldFormatters.Count - 1]).AddAmbiguousDateFormat(CscAmbiguousDateFormats.as_YYYY_DD_MM);
            string file = Path.Combine(folder, "Invoices.fpr");
            project.Save(file);

            var loaded = new CscProjectClass();
            loaded.Load(file);

            var found = loaded.get_ClassByName("Invoice");
            Assert.Equal("AmountLocator", found.Fields.ItemByName("Total").Locator);
            Assert.Equal("AmountLocator", found.Locators.ItemByName("AmountLocator").Name);
            Assert.Equal("Invoice", loaded.get_ClassByName("InvoiceDE").ParentClass.Name);
            Assert.True(((ICscDateFormatter)loaded.FieldFormatters[loaded.FieldFormatters.Count - 1]).AmbiguousDateFormatUsed(CscAmbiguousDateFormats.as_YYYY_DD_MM));
        }

        [Fact]
        public void XDocument_WithTwoPagesAndTwoFields_IsSavedAndLoaded()
        {
            var document = new CscXDocumentClass();
            document.CDoc.SourceFiles.AppendFile(PageImage("page1.png"), "TIFF");
            document.CDoc.SourceFiles.AppendFile(PageImage("page2.png"), "TIFF");
            int changedField = -1;
            // The handler keeps the index of the last field whose text changed.
            document.FieldTextChanged += index => changedField = index;
            document.Fields.Create("InvoiceNumber").Text = "4711";
            document.Fields.Create("Total").Text = "12.50";
            string file = Path.Combine(folder, "invoice.xdc");
            document.SaveAs(file);

            var loaded = new CscXDocumentClass();
            loaded.Load(file);

            // The handler is on the original document, and the last assignment was to "Total", the
            // field at index 1, so the value is 1.
            Assert.Equal(1, changedField);
            Assert.Equal(2, loaded.Pages.Count);
            Assert.Equal(120, loaded.Pages[1].Width);
            // Index 1 of CDoc.Pages is the second source file, page2.png.
            Assert.Equal(Path.Combine(folder, "page2.png"), loaded.CDoc.Pages.ItemByIndex(1).SourceFileName);
            Assert.Equal("4711", loaded.Fields.get_ItemByName("InvoiceNumber").Text);
            // Fields[1] is "Total", the second field created.
            Assert.Equal("12.50", loaded.Fields[1].Text);
        }

        [Fact]
        public void Page_GivesItsFrameOfAMultiPageTiff_AsTheEngineImage_AndATextPageNone()
        {
            // A Group 4 TIFF of two pages, 120x80 and 60x40 (libgdiplus reads multi-page TIFFs but cannot write them).
            string tiff = Path.Combine(Path.GetDirectoryName(typeof(EngineStandInTests).Assembly.Location), "TwoPages.tif");
            string text = Path.Combine(folder, "notes.txt");
            File.WriteAllText(text, "no image");
            var document = new CscXDocumentClass();
            document.CDoc.SourceFiles.AppendFile(tiff, "TIFF");
            document.CDoc.SourceFiles.AppendFile(text, "TEXT");
            // Each TIFF frame is a page of its own: frames 0 and 1 come from the TIFF and the text
            // file follows as page 2. Index 1 is therefore the 60×40 second frame.
            var page = document.CDoc.Pages.ItemByIndex(1);

            var image = (Galtarix.Cascade.Image.CscImage)page.GetImage();

            Assert.Equal(new[] { 60, 40 }, new[] { image.Width, image.Height });
            // The image reports the TIFF's path as its file name, not a per-frame name.
            Assert.Equal(tiff, image.Filename);
            // GetImage loads the image, and UnloadImage releases it again, which IsImageLoaded
            // reflects.
            Assert.True(page.IsImageLoaded);
            page.UnloadImage();
            Assert.False(page.IsImageLoaded);
            // The text page, at index 2, has no image, so GetImage returns null.
            Assert.Null(document.CDoc.Pages.ItemByIndex(2).GetImage());
        }

        [Fact]
        public void XFolder_WithTwoDocuments_IsSavedAndLoaded()
        {
            var xFolder = new CscXFolderClass();
            foreach (var name in new[] { "first", "second" })
            {
                var document = new CscXDocumentClass();
                document.Import(PageImage(name + ".png"), "TIFF");
                document.FileName = Path.Combine(folder, name + ".xdc");
                // Each document is imported from its own PNG and named before it is added, so the
                // folder stores its file name.
                xFolder.DocInfos.AddByXDoc(document);
            }
            xFolder.FileName = Path.Combine(folder, "batch.xfd");
            xFolder.Save();

            var loaded = new CscXFolderClass();
            loaded.Load(Path.Combine(folder, "batch.xfd"));

            Assert.Equal(2, loaded.GetTotalDocumentCount());
            // DocInfos[1] is the second document, and ImageFilename(0) is its first page's image.
            Assert.Equal(Path.Combine(folder, "second.xdc"), loaded.DocInfos[1].FileName);
            Assert.Equal(Path.Combine(folder, "second.png"), loaded.DocInfos[1].ImageFilename(0));
            Assert.Equal(1, loaded.DocInfos[1].PageCount);
            // A loaded document links back to its folder, whose FileName matches the loaded
            // folder's.
            Assert.Equal(loaded.FileName, loaded.DocInfos[0].XDocument.ParentFolder.FileName);
        }

        /// <summary>Held until the test domain unloads, as a program's static holds an engine object.</summary>
        private static CscProject keptProject;

        /// <summary>The test host must exit cleanly after it: the created object's wrapper is released when the
        /// domain unloads, after Mono has let go of everything else in it.</summary>
        [Fact]
        public void AProjectKeptInAStatic_StaysUsableUntilTheDomainUnloads()
        {
            keptProject = new CscProjectClass();
            // AddClass returns the new class, which carries the given name.
            Assert.Equal("Invoice", keptProject.AddClass("Invoice", "").Name);
        }

        [Fact]
        public void Licensing_ActivationIsRefused()
        {
            // ThrowsAny accepts any exception type, so the test only requires that activation
            // fails for both the project and the XDoc licensing classes.
            Assert.ThrowsAny<Exception>(() => new CscProjectLicensingClass().ActivateLicense("Company", "Developer", "2099-12-31", 42));
            Assert.ThrowsAny<Exception>(() => new CscXDocLicensingClass().ActivateLicense("Company", "Developer", "2099-12-31", 42));
        }
    }
}
