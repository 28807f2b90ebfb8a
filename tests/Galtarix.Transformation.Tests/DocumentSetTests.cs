/*
 * Tests DocumentSet with the SQLite back end by round trips: a test builds sets in a fresh temp
 * folder, changes documents, subsets, folders or key-value pairs, saves, disposes, and loads the
 * folder into a new DocumentSet to check what was stored. XDoc makes a one-page TIFF document,
 * TrainingSet creates and saves a set with a Training subset, and TextTrainingSet writes an engine
 * training set file for the converter tests. RuntimeDocumentSet.GetDocumentCount reads counts
 * straight from the folder, with a null subset name counting the whole set.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using Xunit;

namespace Galtarix.Transformation.Tests
{
    public partial class DocumentSetTests : IDisposable
    {
        /// <summary>
        /// xUnit creates a new instance for each test, so every test gets its own folder.
        /// </summary>
        private readonly string folder = Path.Combine(Path.GetTempPath(), "galtarix-docset-" + Guid.NewGuid().ToString("N"));

        public DocumentSetTests()
        {
            Directory.CreateDirectory(folder);
        }

        public void Dispose()
        {
            Directory.Delete(folder, true);
        }

        /// <summary>An XDocument of one page image, saved in the source folder.</summary>
        private CscXDocument XDoc(string name)
        {
            // All source documents share the originals folder, so two calls with the same name
            // write the same files.
            string source = Path.Combine(folder, "originals");
            Directory.CreateDirectory(source);
            string image = Path.Combine(source, name + ".tif");
            // A blank 100 by 60 bitmap is enough to give the document one page.
            using (var page = new Bitmap(100, 60)) page.Save(image, ImageFormat.Tiff);
            var xDoc = new CscXDocumentClass();
            xDoc.Import(image, "TIFF");
            xDoc.SaveAs(Path.Combine(source, name + ".xdc"));
            return xDoc;
        }

        private string SetDir(string name)
        {
            string dir = Path.Combine(folder, name);
            Directory.CreateDirectory(dir);
            return dir;
        }

        /// <summary>A new set in its own folder whose subset "Training" holds the documents named, of the class.</summary>
        private DocumentSet TrainingSet(string name, string className, params string[] documents)
        {
            var set = new DocumentSet();
            set.Create(eDocumentSetType.SQLite, SetDir(name), new ImportDocSettings(false, ImportMode.Automatic), "Training", false);
            // Adding puts a document into the set; only AddReference also places it in Training,
            // which is why a document added later without it is not counted there.
            foreach (var document in documents)
                set.GetDocumentSubSet("Training").AddReference(set.Add(XDoc(document), className, true));
            // Saved here so every caller starts from a stored set.
            set.Save();
            return set;
        }

        [Fact]
        public void DocumentSet_CreatedFilledSavedAndLoaded_CountsItsDocuments()
        {
            var set = TrainingSet("set", "Invoice", "invoice");
            set.Add(XDoc("letter"), "Letter", false);
            set.Save();
            set.Dispose();
            string dir = set.BaseDir;

            var loaded = new DocumentSet();
            loaded.Load(dir, eDocumentSetType.SQLite);

            // The whole set counts 2 and Training 1; only Invoice is expected as a training key,
            // so the Letter document added with false is left out of the training data.
            Assert.Equal(2, RuntimeDocumentSet.GetDocumentCount(dir, eDocumentSetType.SQLite, null));
            Assert.Equal(1, RuntimeDocumentSet.GetDocumentCount(dir, eDocumentSetType.SQLite, "Training"));
            Assert.Equal(2, loaded.AllDocumentsSubSet.TotalNumberDocs);
            Assert.Contains("Training", loaded.GetDocumentSubSetNames());
            var training = loaded.GetDocumentsForTraining(loaded.AllDocumentsSubSet.Name, null);
            Assert.Equal(new[] { "Invoice" }, training.Keys);
        }
    
        [Fact]
        public void DocumentSet_FileNameHoldingALaterColumnsParameterName_IsSavedAsItIs()
        {
            // The file name contains @PageCount, the form of a command parameter name, and is
            // expected back unchanged after the reload.
            var set = TrainingSet("names", "Invoice", "scan@PageCount");
            set.Dispose();

            var loaded = new DocumentSet();
            loaded.Load(set.BaseDir, eDocumentSetType.SQLite);

            Assert.Equal("scan@PageCount.xdc", Path.GetFileName(loaded.GetDocumentSubSet("Training").RootFolder.Documents[0].Filename));
        }

        [Fact]
        public void DocumentSetMerge_AddsTheSourceDocumentsToTheDestinationSubSet_OnceOnly()
        {
            // The source documents have an empty class name, and a second subset Reviewed
            // references the first one.
            var source = TrainingSet("source", "", "invoice");
            source.CreateDocumentSubSet("Reviewed").AddReference(source.GetDocumentSubSet("Training").GetDocumentByGlobalIndex(0));
            source.Save();
            var destination = TrainingSet("destination", "Letter", "letter");

            new DocumentSetMerge().MergeDocumentsets(source, destination);
            // Merging twice must not add twice: Training ends with 2, the destination's letter and
            // the source's invoice, Reviewed is carried over with 1, and the invoice file is
            // copied into the destination folder; merging a set into itself throws.
            new DocumentSetMerge().MergeDocumentsets(source, destination);

            string dir = destination.BaseDir;
            Assert.Equal(2, RuntimeDocumentSet.GetDocumentCount(dir, eDocumentSetType.SQLite, "Training"));
            Assert.Equal(1, RuntimeDocumentSet.GetDocumentCount(dir, eDocumentSetType.SQLite, "Reviewed"));
            Assert.Equal(2, RuntimeDocumentSet.GetDocumentCount(dir, eDocumentSetType.SQLite, null));
            Assert.True(File.Exists(Path.Combine(dir, "invoice.xdc")));
            Assert.Throws<DocumentSetException>(() => new DocumentSetMerge().MergeDocumentsets(destination, destination));
        }

        [Fact]
        public void FolderInfo_FolderMovedToTheEnd_KeepsItsPlaceWhenLoaded()
        {
            var set = TrainingSet("folders", "Invoice");
            var root = set.GetDocumentSubSet("Training").RootFolder;
            foreach (var name in new[] { "A", "B", "C" })
                root.SubFolders.AppendNewFolder().DisplayName = name;
            // Moving A to the end gives B, C, A, and this order must survive save and load.
            root.MoveSubfolderToEndOfFolder(root.SubFolders[0]);
            Assert.Equal(new[] { "B", "C", "A" }, root.SubFolders.Select(f => f.DisplayName));
            set.Save();
            set.Dispose();

            var loaded = new DocumentSet();
            loaded.Load(set.BaseDir, eDocumentSetType.SQLite);

            Assert.Equal(new[] { "B", "C", "A" }, loaded.GetDocumentSubSet("Training").RootFolder.SubFolders.Select(f => f.DisplayName));
        }

        [Fact]
        public void FolderInfo_DocumentCopiedBeforeAnother_StandsBeforeItWhenLoaded()
        {
            var set = TrainingSet("copy", "Invoice", "a", "b");
            var root = set.GetDocumentSubSet("Training").RootFolder;

            // The copy of a is expected to be named a_1.xdc and to stand right before b after the
            // reload.
            root.CopyDocumentIntoFolder(root.Documents[0], root.Documents[1]);
            set.Save();
            set.Dispose();

            var loaded = new DocumentSet();
            loaded.Load(set.BaseDir, eDocumentSetType.SQLite);
            var names = loaded.GetDocumentSubSet("Training").RootFolder.Documents.Select(d => Path.GetFileName(d.Filename));
            Assert.Equal(new[] { "a.xdc", "a_1.xdc", "b.xdc" }, names);
        }

        [Fact]
        public void KeyValuePairs_PairRemovedByPositionFromOneDocument_StaysOnTheOtherDocumentWhenLoaded()
        {
            var set = TrainingSet("keys", "Invoice", "a", "b");
            var documents = set.GetDocumentSubSet("Training").RootFolder.Documents;
            documents[0].KeyValuePairs["Reviewer"] = "Ann";
            documents[1].KeyValuePairs["Reviewer"] = "Bob";

            // Removing the last pair of the first document by position must delete only that
            // document's row; the second document's pair with the same key stays after the reload.
            documents[0].KeyValuePairs.RemoveAt(documents[0].KeyValuePairs.Count - 1);
            set.Save();
            set.Dispose();

            var loaded = new DocumentSet();
            loaded.Load(set.BaseDir, eDocumentSetType.SQLite);
            var loadedDocuments = loaded.GetDocumentSubSet("Training").RootFolder.Documents;
            Assert.False(loadedDocuments[0].KeyValuePairs.Contains("Reviewer"));
            Assert.Equal("Bob", loadedDocuments[1].KeyValuePairs["Reviewer"]);
        }

        [Fact]
        public void KeyValuePairs_PairRemovedByName_IsReportedToListenersAsDeletedAtItsPosition()
        {
            var set = TrainingSet("notices", "Invoice", "a");
            var pairs = set.GetDocumentSubSet("Training").RootFolder.Documents[0].KeyValuePairs;
            pairs["Reviewer"] = "Ann";
            // The pair was just set, so it is last; its position is read before the removal
            // because the notice reports the index it was deleted from.
            int position = pairs.Count - 1;
            var notices = new List<ListChangedEventArgs>();
            pairs.ListChanged += (sender, e) => notices.Add(e);

            // Removing by name is expected to raise one ItemDeleted notice whose NewIndex is the
            // former position.
            pairs.Remove("Reviewer");

            var notice = Assert.Single(notices);
            Assert.Equal(ListChangedType.ItemDeleted, notice.ListChangedType);
            Assert.Equal(position, notice.NewIndex);
        }

        /// <summary>A training set file (Invoices.lst) of text documents of the project's class Invoice, one node per
        /// file name, saved by the engine; gives the project.</summary>
        private CscProject TextTrainingSet(string lst, params string[] files)
        {
            var project = new CscProjectClass();
            // Every node gets the id of the project's one class.
            int classId = project.AddClass("Invoice", "").ClassID;
            var trainingSet = new CscFileDocSetClass();
            foreach (var file in files)
            {
                var node = new CscDocNodeClass();
                node.DefClassID = classId;
                // The cast through object turns the text representation into the representation
                // type that the node's collection takes.
                node.Representations.Append((CscRepresentation)(object)new CscTextRepresentationClass { FileName = file });
                trainingSet.RootDoc.Subnodes.Append(node);
            }
            trainingSet.Save(lst);
            return project;
        }

        [Fact]
        public void TrainingSetConverter_TextTrainingSet_BecomesASubSetOfConfirmedDocuments()
        {
            string learn = SetDir("learn");
            File.WriteAllText(Path.Combine(learn, "a.txt"), "Invoice 4711");
            File.WriteAllText(Path.Combine(learn, "b.txt"), "Invoice 4712");
            string lst = Path.Combine(learn, "Invoices.lst");
            var project = TextTrainingSet(lst, "a.txt", "b.txt");
            // The target set has no documents, so every counted document comes from the
            // conversion.
            var set = TrainingSet("converted", "");
            bool ignoreAllErrors = false;
            var classSettings = new Dictionary<string, Tuple<bool, bool>> { { "Invoice", Tuple.Create(false, false) } };

            // The converter is expected to make a subset named after the .lst file without its
            // extension, put both documents there ready for training under Invoice, and change the
            // class settings from (false, false) to (true, false).
            TrainingSetConverter.ConvertTextTrainingSet(lst, learn, set, project, ref ignoreAllErrors, ref classSettings);

            Assert.Equal(2, RuntimeDocumentSet.GetDocumentCount(set.BaseDir, eDocumentSetType.SQLite, "Invoices"));
            Assert.Equal(2, set.GetDocumentsForTraining("Invoices", "Invoice")["Invoice"].Count);
            Assert.Equal(Tuple.Create(true, false), classSettings["Invoice"]);
        }

        [Fact]
        public void TrainingSetConverter_MissingFile_IsReportedAndIgnoreAllSkipsTheRest()
        {
            string learn = SetDir("learn");
            File.WriteAllText(Path.Combine(learn, "b.txt"), "Invoice 4712");
            string lst = Path.Combine(learn, "Invoices.lst");
            var project = TextTrainingSet(lst, "missing1.txt", "missing2.txt", "b.txt");
            var set = TrainingSet("converted", "");
            bool ignoreAllErrors = false;
            var classSettings = new Dictionary<string, Tuple<bool, bool>> { { "Invoice", Tuple.Create(false, false) } };
            var reported = new List<string>();
            // The handler records the missing file and answers IgnoreAllFiles, so the second
            // missing file raises no event, ignoreAllErrors comes back true and only b.txt is
            // converted.
            TrainingSetConverter.ImportErrorEventHandler onError = e => { reported.Add(Path.GetFileName(e.Filename)); e.Action = FileErrorAction.IgnoreAllFiles; };
            TrainingSetConverter.ImportError += onError;
            try
            {
                TrainingSetConverter.ConvertTextTrainingSet(lst, learn, set, project, ref ignoreAllErrors, ref classSettings);
            }
            finally
            {
                // Removed in finally because ImportError is a static event that would outlive the
                // test.
                TrainingSetConverter.ImportError -= onError;
            }

            Assert.Equal(new[] { "missing1.txt" }, reported);
            Assert.True(ignoreAllErrors);
            Assert.Equal(1, RuntimeDocumentSet.GetDocumentCount(set.BaseDir, eDocumentSetType.SQLite, "Invoices"));
        }

        [Fact]
        public void KeyValuePairs_PairDeletedByEmptyValue_IsGoneFromTheCollectionWhenListenersHearOfIt()
        {
            var set = TrainingSet("emptied", "Invoice", "a");
            var pairs = set.GetDocumentSubSet("Training").RootFolder.Documents[0].KeyValuePairs;
            pairs["Reviewer"] = "Ann";
            pairs["Approver"] = "Bob";
            int count = pairs.Count;
            int heardCount = -1;
            string heardApprover = null;
            // The handler reads the collection while the notice is raised, to capture its state at
            // that moment.
            pairs.ListChanged += (sender, e) => { heardCount = pairs.Count; heardApprover = pairs["Approver"]; };

            // An empty value is expected to remove the pair, and listeners must already see the
            // smaller count and the unchanged Approver when notified.
            pairs["Reviewer"] = "";

            Assert.Equal(count - 1, heardCount);
            Assert.Equal("Bob", heardApprover);
        }

        [Fact]
        public void KeyValuePairs_ClearedOnALoadedDocument_IsReportedAsResetAndMarksTheDocumentModified()
        {
            var set = TrainingSet("cleared", "Invoice", "a");
            set.GetDocumentSubSet("Training").RootFolder.Documents[0].KeyValuePairs["Reviewer"] = "Ann";
            set.Save();
            set.Dispose();
            var loaded = new DocumentSet();
            loaded.Load(set.BaseDir, eDocumentSetType.SQLite);
            var document = loaded.GetDocumentSubSet("Training").RootFolder.Documents[0];
            var notices = new List<ListChangedEventArgs>();
            document.KeyValuePairs.ListChanged += (sender, e) => notices.Add(e);

            // Clearing the pairs of a document loaded from storage is expected to raise a single
            // Reset notice and to mark the document Modified.
            document.KeyValuePairs.Clear();

            Assert.Equal(ListChangedType.Reset, Assert.Single(notices).ListChangedType);
            Assert.True(document.Modified);
        }
    }
}
