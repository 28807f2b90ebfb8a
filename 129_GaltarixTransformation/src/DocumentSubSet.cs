/*
 * Represents one subset, or all documents when it has no row. It works through a
 * DocumentCollection over the list of a collection observer, which ties that list to the mapping
 * table or, for all documents, to the document table. InitializeDocumentCollection builds that
 * pair and runs again to rebuild it, discarding the folder cache and the root folder built over
 * the old list. Name and Ignore are read from and written to the subset row. IsModified combines a
 * flag set by renames, moves and folder events with the row state and the connected folders'
 * flags; DocumentSet.Save clears the flag after saving.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Linq;
using Galtarix.Transformation.Interfaces;

namespace Galtarix.Transformation
{
    /// <summary>
    /// A subset of a document set: the documents mapped to it (the all-documents subset holds
    /// every document of the set) and its folder tree. Its list of documents is kept in line with
    /// the set's mapping table by a collection observer, so adding and removing documents here
    /// adds and removes their mappings.
    /// </summary>
    public class DocumentSubSet : IDocumentSubSet
    {
        private readonly DocumentSet _documentSet;
        private readonly DataRow _subSetRow;
        /// <summary>
        /// Folders other than the root, by folder ID; cleared whenever the document list is
        /// rebuilt.
        /// </summary>
        private readonly IFoldersCache _foldersCache = new FoldersCache();
        /// <summary>
        /// Folders whose PropertyChanged this subset listens to; the set keeps a folder from being
        /// subscribed twice.
        /// </summary>
        private readonly HashSet<FolderInfo> _connectedFolders = new HashSet<FolderInfo>();
        private CollectionObserver _collectionObserver;
        private DocumentCollection _documents;
        private FolderInfo _rootFolder;
        /// <summary>
        /// Set by renames, moves and folder changes; only AcceptSaved clears it.
        /// </summary>
        private bool _isModified;

        internal DocumentSubSet(DocumentSet documentSet, long id, DataRow subSetRow)
        {
            _documentSet = documentSet;
            Id = id;
            _subSetRow = subSetRow;
            IsValid = true;
            // Needs the document set's DataSet and DocumentsCache to be in place, as
            // DocumentSet.Open ensures.
            InitializeDocumentCollection();
        }

        public long Id { get; }

        public event System.EventHandler NewDocumentCollection;

        public event DocumentCollection.BeforeDocumentRemovedDelegate DocumentsBeforeDocumentRemoved;

        public event EventHandler.DocumentRemovedFromFilteredCollectionEventHandler DocumentRemovedFromFilteredCollection;

        public bool IgnorePageStructureChangeEvents { private get; set; }

        public bool IsAllDocuments => _subSetRow == null;

        /// <summary>
        /// The all-documents subset is never the default one; for the others, the ID is compared
        /// with the default ID from the globals row.
        /// </summary>
        public bool IsDefaultSubSet => !IsAllDocuments && Id == _documentSet.DefaultSubSetId;

        public bool CanBeRemoved => !IsAllDocuments && !IsDefaultSubSet && !IsReadOnly;

        public bool CanBeRenamed => !IsAllDocuments && !IsReadOnly;

        public string Name
        {
            get
            {
                return IsAllDocuments ? _documentSet.AllDocumentsSubSetName : BackendShared.GetDataRowValue<string>(_subSetRow, Constants.Col_SubSets_Name);
            }

            set
            {
                // The all-documents subset and subsets of a read-only set cannot be renamed.
                if (!CanBeRenamed)
                {
                    throw new DocumentSetException(string.Format(DocumentSetException_lng.BadParameters, nameof(Name)));
                }

                _subSetRow[Constants.Col_SubSets_Name] = value;
                _isModified = true;
            }
        }

        public bool Ignore
        {
            // The all-documents subset is never ignored, and setting Ignore on it does nothing.
            get { return !IsAllDocuments && BackendShared.GetDataRowValue<bool>(_subSetRow, Constants.Col_SubSets_Ignore); }
            set
            {
                if (!IsAllDocuments)
                {
                    _subSetRow[Constants.Col_SubSets_Ignore] = value;
                    _isModified = true;
                }
            }
        }

        public string StorageFilename => _documentSet.Backend.Filename;

        public string StorageFolder => _documentSet.BaseDir;

        public bool IsValid { get; set; }

        /// <summary>
        /// A subset is modified when its flag is set, its row has unsaved changes, or any connected
        /// folder reports changes.
        /// </summary>
        public bool IsModified => _isModified || (_subSetRow != null && _subSetRow.RowState != DataRowState.Unchanged) || _connectedFolders.Any(folder => folder.IsModified);

        public IDocumentCollection Documents => _documents;

        public bool IsReadOnly => _documentSet.IsReadOnly;

        public IDocumentSet ParentDocumentSet => _documentSet;

        public int TotalNumberDocs => _documents.Count;

        /// <summary>
        /// Built on first use over the observer's list; InitializeDocumentCollection resets it so
        /// that it is rebuilt over the new list.
        /// </summary>
        public FolderInfo RootFolder => _rootFolder ?? (_rootFolder = new FolderInfo(_documentSet.DataSet.Tables[Constants.TableName_Folder], this, _collectionObserver.DocumentsCollection, Constants.RootFolderID));

        /// <summary>
        /// Builds the list of documents anew from the set's tables.
        /// </summary>
        public void InitializeDocumentCollection()
        {
            // The wrapper is disposed before the observer, so it detaches from the observer's list
            // first.
            _documents?.Dispose();
            _collectionObserver?.Dispose();
            var tables = _documentSet.DataSet.Tables;
            _collectionObserver = IsAllDocuments
                ? new AllDocumentsCollectionObserver(tables[Constants.TableName_Document], _documentSet.DocumentsCache, Id)
                : new CollectionObserver(tables[Constants.TableName_SubSetMapping], _documentSet.DocumentsCache, Id);
            _documents = new DocumentCollection(_collectionObserver.DocumentsCollection, Constants.RootFolderID, this, true);
            // Forwards removals with the subset as sender, so listeners of the subset need not
            // follow the wrapper, which is replaced on each rebuild.
            _documents.BeforeDocumentRemoved += (sender, document) => DocumentsBeforeDocumentRemoved?.Invoke(this, document);
            _foldersCache.Clear();
            _rootFolder = null;
            // Listeners rebind here, since the Documents object they held has been disposed.
            NewDocumentCollection?.Invoke(this, System.EventArgs.Empty);
        }

        /// <summary>
        /// True when no folder lies deeper than allowed; with autoRepair, deeper folders are
        /// repaired (and the result is true).
        /// </summary>
        public bool ValidateFolderStructure(int maxAllowedFolderDepth, bool autoRepairStructure)
        {
            // For example, with a root depth of 5 and a limit of 3, the result is false unless
            // autoRepairStructure is set; in that case the folders are repaired and the result is
            // true.
            if (RootFolder.MaxFolderDepth <= maxAllowedFolderDepth)
            {
                return true;
            }

            if (!autoRepairStructure)
            {
                return false;
            }

            RootFolder.RepairFolderStructure(maxAllowedFolderDepth);
            return true;
        }

        public void RenameFolder(string oldName, string newName)
        {
            // Walks every folder row of the whole set, not only this subset's, and renames each
            // one that has the old display name. Deleted rows are skipped because reading their
            // fields throws.
            foreach (DataRow row in _documentSet.DataSet.Tables[Constants.TableName_Folder].Rows)
            {
                if (row.RowState != DataRowState.Deleted && row.Field<string>(Constants.Col_Folder_DisplayName) == oldName)
                {
                    row[Constants.Col_Folder_DisplayName] = newName;
                }
            }
        }

        public IDocument GetDocumentById(long globalDocId)
        {
            // A linear search of this subset's list; null when the document is not in it.
            return _documents.FirstOrDefault(document => document.ID == globalDocId);
        }

        public IDocument GetDocumentByGlobalIndex(int globalDocumentIndex)
        {
            // The index is a position in this subset's list, and an index out of range throws.
            return _documents[globalDocumentIndex];
        }

        /// <summary>
        /// Maps the document, which belongs to the set, to this subset too.
        /// </summary>
        public void AddReference(IDocument sourceDoc)
        {
            // A document already in the list is not added again, so repeated calls add it once.
            if (!_documents.Contains(sourceDoc))
            {
                _documents.Add(sourceDoc);
            }
        }

        public void Remove(IEnumerable<IDocument> documentsToRemove)
        {
            // A copy is walked because each removal changes the subset's list, which may be the
            // very list passed in.
            foreach (var document in documentsToRemove.ToList())
            {
                Remove(document);
            }
        }

        /// <summary>
        /// Takes the document out of this subset; out of the all-documents subset, the document
        /// leaves the set (with its pages, mappings and key values).
        /// </summary>
        public void Remove(IDocument documentToRemove)
        {
            // From a named subset only the mapping goes, and a document not in it is left as is.
            // From the all-documents subset, DeleteDocument also runs, even for a document not in
            // the list; it removes the document from every other subset and deletes its row.
            _documents.Remove(documentToRemove);
            if (IsAllDocuments)
            {
                _documentSet.DeleteDocument(documentToRemove);
            }
        }

        public void RemoveAllDocuments()
        {
            Remove(_documents.ToList());
        }

        public void RemoveDocumentById(long globalDocId)
        {
            var document = GetDocumentById(globalDocId);
            if (document != null)
            {
                Remove(document);
            }
        }

        /// <summary>
        /// A new document of the given pages (taken from their documents), placed after the given
        /// document, in this subset.
        /// </summary>
        public IDocument CreateDocumentFromPages(IEnumerable<IPageInfo> newDocumentPages, Document docBeforeNewDoc)
        {
            // At least one page is needed, since First throws on an empty list.
            var pages = newDocumentPages.ToList();
            var first = (Document)pages.First().OwnerDocument;
            var documents = _documentSet.DataSet.Tables[Constants.TableName_Document];
            var row = documents.NewRow();
            // The new row copies the first page's document. Its global ID is cleared so the copy
            // does not keep that document's ID, and the ID is read back after the row joins the
            // table.
            row.ItemArray = first.DocDataRow.ItemArray;
            row[Constants.Col_Document_GlobalDocID] = DBNull.Value;
            documents.Rows.Add(row);
            row[Constants.Col_Document_PageCount] = pages.Count;
            // The sequence number follows the given document: after number 4 it is 5, and with no
            // document it is 1.
            row[Constants.Col_Document_SequenceNumber] = (docBeforeNewDoc?.SequenceNumber ?? 0) + 1;
            var newId = row.Field<long>(Constants.Col_Document_GlobalDocID);
            for (var index = 0; index < pages.Count; index++)
            {
                // Each page moves to the new document and is renumbered from 0 in the order given,
                // so three pages get indexes 0, 1 and 2 whatever they had before.
                pages[index].PageInfoDataRow[Constants.Col_PageInfo_GlobalDocID] = newId;
                pages[index].PageInfoDataRow[Constants.Col_PageInfo_PageIndex] = index;
            }

            var document = _documentSet.DocumentsCache.GetDocumentById(newId);
            // The document enters the all-documents list and this subset. When this is the
            // all-documents subset, the second call finds it already there and adds nothing.
            _documentSet.AllDocumentsSubSet.AddReference(document);
            AddReference(document);
            if (docBeforeNewDoc != null)
            {
                // It lands right after the given document: if that one is at index 2, the new one
                // moves to 3.
                MoveDocument(document, _documents.IndexOf(docBeforeNewDoc) + 1);
            }

            return document;
        }

        public FolderInfo GetCachedFolderInfo(long folderId)
        {
            // The root folder is never taken from the cache; it comes from RootFolder.
            return folderId == Constants.RootFolderID ? RootFolder : _foldersCache.GetCachedFolderInfo(folderId);
        }

        public void RemoveFolderFromCache(long folderId) => _foldersCache.RemoveFolderFromCache(folderId);

        public void AddFolderToCache(long folderId, FolderInfo folder) => _foldersCache.AddFolderToCache(folderId, folder);

        public void MoveDocument(IDocument documentToMove, int newDocumentIndex)
        {
            // The wrapper clamps the index into the list and ignores a document the list does not
            // hold.
            _documents.InternalMoveDocument(documentToMove, newDocumentIndex);
            _isModified = true;
        }

        public void ConnectPropertyChangedEvent(FolderInfo folderInfo)
        {
            if (_connectedFolders.Add(folderInfo))
            {
                folderInfo.PropertyChanged += OnFolderPropertyChanged;
            }
        }

        public void DisconnectPropertyChangedEvent(FolderInfo folderInfo)
        {
            if (_connectedFolders.Remove(folderInfo))
            {
                folderInfo.PropertyChanged -= OnFolderPropertyChanged;
            }
        }

        private void OnFolderPropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            // Only a change to true is recorded; a folder becoming unmodified leaves the flag set
            // until the next save.
            if (e.PropertyName == nameof(FolderInfo.IsModified) && ((FolderInfo)sender).IsModified)
            {
                _isModified = true;
            }
        }

        internal void AcceptSaved()
        {
            _isModified = false;
        }

        public void Dispose()
        {
            // A copy is walked because each disconnection removes the folder from the set.
            foreach (var folder in _connectedFolders.ToList())
            {
                DisconnectPropertyChangedEvent(folder);
            }

            // The wrapper detaches before the observer is disposed, as in
            // InitializeDocumentCollection.
            _documents?.Dispose();
            _collectionObserver?.Dispose();
        }
    }
}
