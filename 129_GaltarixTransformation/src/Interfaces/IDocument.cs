using System;
using System.Collections.Generic;
using Galtarix.Cascade.XDoc;

namespace Galtarix.Transformation.Interfaces
{
    /// <summary>
    /// A document of a document set: its row in the set, its pages, class, key-value pairs,
    /// place in the folder tree, and its XDocument, loaded when first asked for.
    /// </summary>
    public interface IDocument : IBatchTreeItem, IDisposable, IDocumentFile
    {
        long ID { get; }

        string Filename { get; }

        string RelativeFilename { get; }

        string AbsoluteFilename { get; }

        string Classname { get; set; }

        bool IsConfirmed { get; set; }

        IKeyValuePairCollection KeyValuePairs { get; }

        /// <summary>Values that the designer's panes keep for the document (an extraction benchmark's field texts and confidences).</summary>
        Galtarix.Transformation.MetadataDictionary Metadata { get; }

        IPageCollection Pages { get; }

        long ParentFolderID { get; set; }

        FolderInfo ParentFolderInfo { get; }

        long SequenceNumber { get; set; }

        CscXDocument XDocument { get; }

        bool IsDocumentLoaded { get; }

        bool XDocModified { get; }

        bool Modified { get; }

        bool IsCut { get; set; }

        bool IsCopied { get; set; }

        IDocumentSet OwnerDocumentSet { get; }

        /// <summary>True where the document's file is encrypted (a document of a protected project).</summary>
        bool IsProtectedDocument { get; }

        /// <summary>True once the document has been taken out of its set.</summary>
        bool IsDeleted { get; }

        /// <summary>Takes the page count and description that the set keeps of the document from its XDoc again.</summary>
        void UpdateMetaData(CscXDocument xDocument);

        void SetModified(bool newVal);

        /// <summary>Marks the document's XDoc as changed (or not): what XDocModified tells while the XDoc is loaded.</summary>
        void SetXDocModified(bool newVal);

        void UnloadDocument(bool force = false);

        /// <summary>
        /// The source files of the document's pages (absolute names), each with its pages.
        /// </summary>
        Dictionary<string, List<IPageInfo>> GetSourceFiles(bool includeImages, bool includeBitonalImages);

        /// <summary>The kind of the document's source (image, PDF, text), or XDocument where it has none.</summary>
        Galtarix.Transformation.Shared.DocumentType DocType { get; }

        /// <summary>The XML of the document's extraction training conflicts (its conflict file); empty where it has none.</summary>
        string ExtractionTrainingConflictsFile { get; set; }

        /// <summary>The conflicting fields as they are shown, built from ExtractionTrainingConflictsFile.</summary>
        string ExtractionTrainingConflicts { get; set; }

        /// <summary>True while ExtractionTrainingConflicts was built from the conflicts the document holds.</summary>
        bool ExtractionTrainingConflictInSynch { get; }

        bool HasExtractionTrainingConflict { get; }

        /// <summary>Reads the document's conflict file (once, or again when forced).</summary>
        void ReadConflictFile(bool forceRead);

        /// <summary>Reads the document's training error file (once, or again when forced).</summary>
        void ReadErrorFile(bool forceRead);

        /// <summary>Deletes the document's conflict and error files, as before the documents are trained again.</summary>
        void ClearConflictsAndErrors();
    }

    /// <summary>
    /// The file of a document with its full path (IDocument's FileName: an interface of its own, as
    /// Visual Basic tells FileName from IDocument's Filename only by the interface that holds it).
    /// </summary>
    public interface IDocumentFile
    {
        string FileName { get; }
    }
}
