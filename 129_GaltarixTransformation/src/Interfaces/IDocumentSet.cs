using System;
using System.Collections.Generic;
using Galtarix.Cascade.XDoc;

namespace Galtarix.Transformation.Interfaces
{
    /// <summary>
    /// A document set: its documents, their subsets and folders, held in a DataSet that its
    /// backend loads and saves.
    /// </summary>
    public interface IDocumentSet : IDocumentSetReadOnly, IDisposable
    {
        event EventHandler<EventArgs.DocumentSetSaveEventArgs> AfterDocumentSetSaved;

        string BaseDir { get; }

        string StorageFilename { get; }

        ImportOptions ImportOptions { get; set; }

        IDocumentSubSet AllDocumentsSubSet { get; }

        bool Create(eDocumentSetType documentSetType, string baseDir, ImportDocSettings importSettings, string initialDocSubSetName, bool createFolders);

        void Load(string baseDir, eDocumentSetType documentSetType);

        void Save(bool saveAll);

        void Save();

        IDocumentSubSet CreateDocumentSubSet(string name);

        void RenameDocSubSet(string oldName, string newName);

        IDocument Add(CscXDocument xDoc, string className, bool confirmDocument);

        IDocument Add(IDocument sourceDoc, string className, bool confirmDocument, long sourceDocId);

        IDocument AddFile(string filename, string className, bool confirmDocument);

        IDocument AddInPlaceXDocument(string xDocFilename, string className, bool confirmDocument);

        string GetFolderDisplayNameByLevel(int level);

        void UnloadDocuments();

        /// <summary>All documents of the set.</summary>
        IEnumerable<IDocument> GetDocuments();

        /// <summary>Takes the document out of the set and out of each of its subsets.</summary>
        void DeleteDocument(IDocument document);
    }
}
