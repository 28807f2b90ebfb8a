/*
 * Declares a named, disposable subset of a parent document set. Implementers expose the subset's
 * documents and a folder tree under RootFolder, find documents by global id or global index, add
 * references, remove, move or build documents from pages, and hold a folder cache keyed by folder
 * id. Subscribers learn of a new document collection, pending removals and documents dropped from
 * a filtered collection through its events.
 */
using System;
using System.Collections.Generic;

namespace Galtarix.Transformation.Interfaces
{
    public interface IDocumentSubSet : IDisposable
    {
        #region Properties
        long Id { get; }
        event System.EventHandler NewDocumentCollection;
        event DocumentCollection.BeforeDocumentRemovedDelegate DocumentsBeforeDocumentRemoved;

        /// <summary>
        /// Set-only, so the flag can be switched but not read through this interface.
        /// </summary>
        bool IgnorePageStructureChangeEvents { set; }
        bool CanBeRemoved { get; }
        bool CanBeRenamed { get; }
        string Name { get; set; }
        bool Ignore { get; set; }
        string StorageFilename { get; }
        string StorageFolder { get; }
        bool IsDefaultSubSet { get; }
        bool IsValid { get; set; }
        bool IsModified { get; }
        bool IsAllDocuments { get; }
        IDocumentCollection Documents { get; }
        void InitializeDocumentCollection();
        bool IsReadOnly { get; }
        IDocumentSet ParentDocumentSet { get; }
        int TotalNumberDocs { get; }
        #endregion

        #region Events
        event Galtarix.Transformation.EventHandler.DocumentRemovedFromFilteredCollectionEventHandler
            DocumentRemovedFromFilteredCollection;
        #endregion

        bool ValidateFolderStructure(int maxAllowedFolderDepth, bool autoRepairStructure);

        void RenameFolder(string oldName, string newName);

        /// <summary>
        /// Takes a long global id, while GetDocumentByGlobalIndex takes an int position.
        /// </summary>
        IDocument GetDocumentById(long globalDocId);

        IDocument GetDocumentByGlobalIndex(int globalDocumentIndex);

        void AddReference(IDocument sourceDoc);

        void Remove(IEnumerable<IDocument> documentsToRemove);

        void Remove(IDocument documentToRemove);

        void RemoveAllDocuments();

        void RemoveDocumentById(long globalDocId);

		/// <summary>
		/// docBeforeNewDoc is the concrete Document type, not IDocument as in the other members.
		/// </summary>
		IDocument CreateDocumentFromPages(IEnumerable<IPageInfo> newDocumentPages, Document docBeforeNewDoc);


        FolderInfo GetCachedFolderInfo(long folderId);

	    void RemoveFolderFromCache(long folderId);

	    void AddFolderToCache(long folderId, FolderInfo folder);

        FolderInfo RootFolder { get; }

	    void MoveDocument(IDocument documentToMove, int newDocumentIndex);

        void ConnectPropertyChangedEvent(FolderInfo folderInfo);
        void DisconnectPropertyChangedEvent(FolderInfo folderInfo);
    }
}
