/*
 * Holds a document set in memory: its DataSet, the storage backend that loads and saves it, a
 * cache of document objects, the importer, and one DocumentSubSet per subset row plus one for all
 * documents. Create and Load both build an SQLite backend and then call Open, which replaces the
 * subset objects with new ones over the backend's DataSet. Most other members expect Open to have
 * run. Adding a document goes through the importer, which returns a global ID; the document is
 * then taken from the cache and put into the all-documents list. Deleting removes it from every
 * subset's list before deleting its row.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using Galtarix.Cascade.XDoc;
using Galtarix.Transformation.Interfaces;
using Galtarix.Transformation.SQLite;
using Galtarix.Transformation.Shared.FileExtensions;

namespace Galtarix.Transformation
{
    /// <summary>
    /// A document set: documents with their pages, classes and key-value pairs, grouped in
    /// subsets and folders. It holds the set's DataSet, which its backend (an SQLite database in
    /// the set's directory) creates, loads and saves; documents are added through the importer,
    /// which copies their files into the set's directory.
    /// </summary>
    public class DocumentSet : IDocumentSet, IDocumentFactory
    {
        /// <summary>
        /// The constructor replaces a null with the empty parameters, so this field holds a value
        /// after construction.
        /// </summary>
        private readonly IParagraphDetectionParams _paragraphDetectionParams;
        /// <summary>
        /// The named subsets, keyed by their row ID; the all-documents subset is kept apart because
        /// it has no row.
        /// </summary>
        private readonly Dictionary<long, DocumentSubSet> _subSets = new Dictionary<long, DocumentSubSet>();
        private DocumentImporter _importer;
        private DocumentSubSet _allDocumentsSubSet;

        public DocumentSet() : this(null)
        {
        }

        public DocumentSet(IParagraphDetectionParams paragraphDetectionParams)
        {
            _paragraphDetectionParams = paragraphDetectionParams ?? ParagraphDetectionParamsWrapper.Empty;
        }

        public event EventHandler<EventArgs.DocumentSetSaveEventArgs> AfterDocumentSetSaved;

        public IDocumentSetBackend Backend { get; private set; }

        public DataSet DataSet { get; private set; }

        internal IDocumentsCache DocumentsCache { get; private set; }

        public string BaseDir => Backend?.BaseDir;

        public string StorageFilename => Backend?.Filename;

        public bool IsReadOnly => Backend != null && Backend.IsBackendReadOnly;

        public ImportOptions ImportOptions
        {
            get { return _importer.ImportOptions; }
            set { _importer.ImportOptions = value; }
        }

        public IDocumentSubSet AllDocumentsSubSet => _allDocumentsSubSet;

        /// <summary>
        /// The first globals row that is not deleted; when there is none, the two properties below
        /// fall back to their constants.
        /// </summary>
        private DataRow GlobalsRow => DataSet.Tables[Constants.TableName_Globals].AsEnumerable().FirstOrDefault(row => row.RowState != DataRowState.Deleted);

        internal string AllDocumentsSubSetName => GlobalsRow?.Field<string>(Constants.Col_Globals_AllDocSubSetName) ?? Constants.AllDocumentsDocSubSetName;

        internal long DefaultSubSetId => GlobalsRow?.Field<long>(Constants.Col_Globals_DefaultDocSubSetIndex) ?? Constants.DefaultSubSetID;

        /// <summary>
        /// Creates the set's database in the directory and imports the XDocuments found there into
        /// the initial subset; a directory without any gives an empty set with that subset.
        /// </summary>
        public bool Create(eDocumentSetType documentSetType, string baseDir, ImportDocSettings importSettings, string initialDocSubSetName, bool createFolders)
        {
            // When Import returns null, the database is created again and saved with an empty
            // DataSet holding only the initial subset, before Open reads it. Create returns true
            // whenever it does not throw.
            var backend = CreateBackend(documentSetType, baseDir);
            backend.CreateDocumentSet();
            var data = backend.Import(backend.BaseDir, importSettings, initialDocSubSetName, createFolders);
            if (data == null)
            {
                backend.CreateDocumentSet();
                backend.Save(BackendShared.CreateEmptyDataSet(initialDocSubSetName));
            }

            Open(backend);
            return true;
        }

        public void Load(string baseDir, eDocumentSetType documentSetType)
        {
            var backend = CreateBackend(documentSetType, baseDir);
            backend.Load();
            Open(backend);
        }

        private IDocumentSetBackend CreateBackend(eDocumentSetType documentSetType, string baseDir)
        {
            // Only the SQLite backend exists here: an in-memory type is refused, and every other
            // type opens the database at the full path of the directory.
            if (documentSetType == eDocumentSetType.InMemory)
            {
                throw new DocumentSetException(DocumentSetException_lng.CanNotLoadAnInMemoryBackend);
            }

            return new SqLiteBackend(Path.GetFullPath(baseDir), _paragraphDetectionParams);
        }

        private void Open(IDocumentSetBackend backend)
        {
            // The old subsets are disposed first, so their wrappers stop listening to the lists of
            // the previous DataSet.
            DisposeSubSets();
            Backend = backend;
            DataSet = backend.GetDocumentSetDataSet();
            // The cache and DataSet must be set before any DocumentSubSet is built, because each
            // subset's constructor builds its document list from them.
            DocumentsCache = new DocumentsCache(this);
            _importer = new DocumentImporter(DataSet, backend, _paragraphDetectionParams);
            // A null row makes this the all-documents subset.
            _allDocumentsSubSet = new DocumentSubSet(this, Constants.AllDocumentsSubSetID, null);
            foreach (DataRow row in DataSet.Tables[Constants.TableName_SubSets].Rows)
            {
                var id = row.Field<long>(Constants.Col_SubSets_ID);
                // One subset per row; a repeated ID keeps only the last row's subset.
                _subSets[id] = new DocumentSubSet(this, id, row);
            }
        }

        /// <summary>
        /// Writes every change of the set to its database.
        /// </summary>
        public void Save(bool saveAll)
        {
            // After the backend has written the DataSet, each subset's modified flag is cleared,
            // and listeners are told of a full save.
            Backend.Save(DataSet);
            _allDocumentsSubSet.AcceptSaved();
            foreach (var subSet in _subSets.Values)
            {
                subSet.AcceptSaved();
            }

            AfterDocumentSetSaved?.Invoke(this, new EventArgs.DocumentSetSaveEventArgs(DocumentSetSaveType.SaveAll));
        }

        public void Save()
        {
            Save(true);
        }

        public IList<string> GetDocumentSubSetNames()
        {
            // The all-documents name comes first, then the named subsets in dictionary order.
            return new[] { _allDocumentsSubSet.Name }.Concat(_subSets.Values.Select(subSet => subSet.Name)).ToList();
        }

        public IDocumentSubSet GetDocumentSubSet(string docSubSetName)
        {
            // The all-documents name is checked first, so a named subset with the same name cannot
            // be found here; no match gives null.
            if (docSubSetName == _allDocumentsSubSet.Name)
            {
                return _allDocumentsSubSet;
            }

            return _subSets.Values.FirstOrDefault(subSet => subSet.Name == docSubSetName);
        }

        public IDocumentSubSet CreateDocumentSubSet(string name)
        {
            // A null, empty or already used name is refused, including the all-documents name.
            if (string.IsNullOrEmpty(name) || GetDocumentSubSet(name) != null)
            {
                throw new DocumentSetException(string.Format(DocumentSetException_lng.BadParameters, nameof(name)));
            }

            var row = DataSet.Tables[Constants.TableName_SubSets].NewRow();
            row[Constants.Col_SubSets_Name] = name;
            row[Constants.Col_SubSets_Ignore] = false;
            DataSet.Tables[Constants.TableName_SubSets].Rows.Add(row);
            // The ID is read only after the row joins the table; Field<long> throws if the table
            // has not filled it by then.
            var subSet = new DocumentSubSet(this, row.Field<long>(Constants.Col_SubSets_ID), row);
            _subSets[subSet.Id] = subSet;
            return subSet;
        }

        public void RenameDocSubSet(string oldName, string newName)
        {
            // The Name setter refuses the all-documents subset and a read-only set by throwing
            // DocumentSetException.
            var subSet = GetDocumentSubSet(oldName) as DocumentSubSet;
            if (subSet == null)
            {
                throw new DocumentSetException(string.Format(DocumentSetException_lng.BadParameters, nameof(oldName)));
            }

            subSet.Name = newName;
        }

        /// <summary>
        /// The confirmed documents of the class in the subset, by class name.
        /// </summary>
        public Dictionary<string, List<IDocument>> GetDocumentsForTraining(string subSetname, string classname)
        {
            var subSet = GetDocumentSubSet(subSetname);
            // An unknown subset gives an empty dictionary, and an empty classname takes every
            // class. Take confirmed A and B of class Invoice, confirmed C of class Letter and
            // unconfirmed D of class Invoice. An empty classname gives Invoice: A, B and Letter:
            // C; classname Letter gives Letter: C only.
            return (subSet?.Documents ?? Enumerable.Empty<IDocument>())
                .Where(document => document.IsConfirmed && !string.IsNullOrEmpty(document.Classname) && (string.IsNullOrEmpty(classname) || document.Classname == classname))
                .GroupBy(document => document.Classname)
                .ToDictionary(group => group.Key, group => group.ToList());
        }

        /// <summary>
        /// Copies the XDocument and its source files into the set (under its class's folder) and
        /// adds it as a new document.
        /// </summary>
        public IDocument Add(CscXDocument xDoc, string className, bool confirmDocument)
        {
            return Added(_importer.AddXDocument(xDoc, className, confirmDocument));
        }

        /// <summary>
        /// Adds a document of another set, copying its files into this set.
        /// </summary>
        public IDocument Add(IDocument sourceDoc, string className, bool confirmDocument, long sourceDocId)
        {
            return Added(_importer.AddDocument(sourceDoc, className, confirmDocument, sourceDocId));
        }

        /// <summary>
        /// Adds a file: an XDocument as it is, a source file (image, PDF, text) as a new XDocument
        /// made from it.
        /// </summary>
        public IDocument AddFile(string filename, string className, bool confirmDocument)
        {
            var extension = Path.GetExtension(filename);
            // An XDocument file is loaded and added as it is. Any other file becomes a new
            // XDocument, and an extension that is neither text nor PDF is treated as an image.
            if (SupportedFileExtensions.IsXDocumentExtension(extension))
            {
                var xDoc = new CscXDocumentClass();
                xDoc.Load(filename);
                return Add(xDoc, className, confirmDocument);
            }

            var documentType = SupportedFileExtensions.IsTextExtension(extension) ? Shared.DocumentType.Text
                : SupportedFileExtensions.IsPdfExtension(extension) ? Shared.DocumentType.PDF : Shared.DocumentType.Image;
            var newXDoc = _importer.CreateCscXDocument(filename, className, documentType);
            return Added(_importer.AddXDocument(newXDoc, className, documentType, confirmDocument));
        }

        /// <summary>
        /// Adds an XDocument that already lies in the set's directory, without copying it.
        /// </summary>
        public IDocument AddInPlaceXDocument(string xDocFilename, string className, bool confirmDocument)
        {
            return Added(_importer.AddInPlaceXDocument(xDocFilename, className, confirmDocument));
        }

        private IDocument Added(long globalDocId)
        {
            // The importer returns only the new global ID. The document object comes from the
            // cache, and adding it to the all-documents list makes it one of the set's documents;
            // AddReference skips it when it is already there.
            var document = DocumentsCache.GetDocumentById(globalDocId);
            _allDocumentsSubSet.AddReference(document);
            return document;
        }

        /// <summary>
        /// Takes the document's row out of the set; its pages and mappings go with it.
        /// </summary>
        public void DeleteDocument(IDocument document)
        {
            // Removing from every list first raises each subset's BeforeDocumentRemoved while the
            // row still exists. When this is called from the all-documents subset's Remove, the
            // document has already left that list, so this Remove returns false without a second
            // event.
            _allDocumentsSubSet.Documents.Remove(document);
            foreach (var subSet in _subSets.Values)
            {
                subSet.Documents.Remove(document);
            }

            ((Document)document).DocDataRow.Delete();
            // The document must be a Document, since its row is reached through a cast; the cache
            // entry is dropped only after the row is deleted.
            DocumentsCache.RemoveDocumentFromCache(document.ID);
        }

        public IEnumerable<IDocument> GetDocuments()
        {
            return _allDocumentsSubSet.Documents;
        }

        public string GetFolderDisplayNameByLevel(int level)
        {
            return level == 0 ? BackendShared_lng.RootFolderDispName : Constants.FolderNodeName;
        }

        public void UnloadDocuments()
        {
            DocumentsCache?.UnloadXDocuments();
        }

        Document IDocumentFactory.FetchCreateDocumentById(long globalDocId)
        {
            // Rows.Find searches the Document table's primary key. An unknown ID gives null, and
            // each found row gets a new Document object.
            var row = DataSet.Tables[Constants.TableName_Document].Rows.Find(globalDocId);
            return row == null ? null : new Document(this, row);
        }

        private void DisposeSubSets()
        {
            _allDocumentsSubSet?.Dispose();
            foreach (var subSet in _subSets.Values)
            {
                subSet.Dispose();
            }

            _subSets.Clear();
        }

        public void Dispose()
        {
            // The documents are unloaded through the cache, which is null before Open, and then
            // the subsets release their lists.
            UnloadDocuments();
            DisposeSubSets();
        }
    }
}
