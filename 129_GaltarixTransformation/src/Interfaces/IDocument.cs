using System;
using System.Collections.Generic;
using Galtarix.Cascade.XDoc;

namespace Galtarix.Transformation.Interfaces
{
    /// <summary>
    /// A document of a document set: its row in the set, its pages, class, key-value pairs,
    /// place in the folder tree, and its XDocument, loaded when first asked for.
    /// </summary>
    public interface IDocument : IBatchTreeItem, IDisposable
    {
        long ID { get; }

        string Filename { get; }

        string RelativeFilename { get; }

        string AbsoluteFilename { get; }

        string Classname { get; set; }

        bool IsConfirmed { get; set; }

        IKeyValuePairCollection KeyValuePairs { get; }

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
    }
}
