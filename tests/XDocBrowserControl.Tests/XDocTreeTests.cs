/*
 * Builds a small XDoc document in a temporary folder and checks the node tree that XDocTree makes
 * from it: the labels with their counts, the script strings, the highlight types and the page
 * rectangles of the nodes. Document() writes two blank 120×80 PNG pages, adds them as source files
 * and creates two fields, only one of which has a place on page 1. Each test gets its own folder
 * from its own instance, and Dispose deletes that folder with everything in it.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using Galtarix.Annotations;
using Galtarix.Cascade.XDoc;
using Galtarix.XDocBrowser.Control;
using Xunit;

namespace XDocBrowserControl.Tests
{
    public class XDocTreeTests : IDisposable
    {
        /// <summary>
        /// A new GUID per instance gives each test a folder of its own.
        /// </summary>
        private readonly string folder = Path.Combine(Path.GetTempPath(), "galtarix-xdoctree-" + Guid.NewGuid().ToString("N"));

        public XDocTreeTests()
        {
            Directory.CreateDirectory(folder);
        }

        public void Dispose()
        {
            Directory.Delete(folder, true);
        }

        private CscXDocument Document()
        {
            var document = new CscXDocumentClass();
            foreach (var name in new[] { "page1.png", "page2.png" })
            {
                string path = Path.Combine(folder, name);
                // The pages are saved to disk as real image files, because the document refers to
                // them by path.
                using (var page = new Bitmap(120, 80)) page.Save(path, ImageFormat.Png);
                document.CDoc.SourceFiles.AppendFile(path, "TIFF");
            }
            document.FileName = Path.Combine(folder, "invoice.xdc");
            // Only InvoiceNumber gets a page and a rectangle; Total has text only.
            var number = document.Fields.Create("InvoiceNumber");
            number.Text = "4711";
            number.PageIndex = 1;
            number.Left = 10;
            number.Top = 20;
            number.Width = 30;
            number.Height = 8;
            document.Fields.Create("Total").Text = "12.50";
            return document;
        }

        /// <summary>
        /// Single fails when no child, or more than one, has the label.
        /// </summary>
        private static XDocNode Child(XDocNode node, string label) =>
            node.Nodes.Cast<XDocNode>().Single(n => n.Text == label);

        [Fact]
        public void Tree_OfADocumentWithPagesAndFields_ShowsThemUnderTheDocument()
        {
            var tree = new XDocTree(Document()).Tree;

            Assert.Equal("invoice.xdc", tree.Text);
            Assert.Equal("pXDoc", tree.ScriptString);
            // The counts in the labels follow from Document(): two fields, and the other
            // collections are empty.
            Assert.Equal(new[] { "CDoc", "Representations (0)", "Fields (2)", "Locators (0)", "Annotations (0)", "XValues (0)", "Nlp" },
                tree.Nodes.Cast<XDocNode>().Select(n => n.Text));
            var pages = Child(Child(tree, "CDoc"), "Pages (2)");
            // Page nodes use a zero-based index in their script string, so the second page is
            // Pages(1).
            Assert.Equal(new[] { "Pages(0)", "Pages(1)" }, pages.Nodes.Cast<XDocNode>().Select(n => n.ScriptString));
            Assert.Equal(1, ((XDocNode)pages.Nodes[1]).HighlightingSets.Single().PageIndex);
            Assert.Equal("SourceFile 1: page2.png", Child(Child(tree, "CDoc"), "SourceFiles (2)").Nodes[1].Text);
            var number = Child(Child(tree, "Fields (2)"), "InvoiceNumber: 4711");
            Assert.Equal("ItemByName(\"InvoiceNumber\")", number.ScriptString);
            var place = number.HighlightingSets.Single();
            // The order is page, left, top, width and height, the values Document() gave
            // InvoiceNumber.
            Assert.Equal(new[] { 1, 10, 20, 30, 8 }, new[] { place.PageIndex, place.Left, place.Top, place.Width, place.Height });
            Assert.Equal(Highlighting.Childs, Child(tree, "Locators (0)").HighlightType);
        }

        [Fact]
        public void Tree_ShowsAnnotationsAsCopiesOnTheirPage_AndFieldAlternativesAtTheirPlace()
        {
            var document = Document();
            var note = new CscXDocAnnotationClass();
            note.PageIndex = 1;
            note.Text = "Check the total";
            note.Author = "Anna";
            document.Annotations.Add(note);
            // Index 1 is Total, the second field created, which the lookup below finds as "Total:
            // 12.50".
            var alternative = document.Fields.get_ItemByIndex(1).Alternatives.Create();
            alternative.PageIndex = 1;
            alternative.Left = 50;

            var tree = new XDocTree(document).Tree;

            var annotation = (XDocNode)Child(tree, "Annotations (1)").Nodes[0];
            // The node's tag holds a DummyAnnotation copy, not the annotation object added to the
            // document.
            var copy = Assert.IsType<DummyAnnotation>(annotation.Tag);
            Assert.Equal("Check the total", copy.Text);
            Assert.Equal("Anna", copy.Author);
            Assert.Equal(Highlighting.Page, annotation.HighlightType);
            Assert.Equal(1, annotation.HighlightingSets.Single().PageIndex);
            var alternatives = Child(Child(Child(tree, "Fields (2)"), "Total: 12.50"), "Alternatives (1)");
            var shown = (XDocNode)alternatives.Nodes[0];
            Assert.Equal("Alternatives(0)", shown.ScriptString);
            Assert.Equal(Highlighting.Rectangle, shown.HighlightType);
            Assert.Equal(new[] { 1, 50 }, new[] { shown.HighlightingSets.Single().PageIndex, shown.HighlightingSets.Single().Left });
        }
    }
}
