using System.Collections.Generic;
using Galtarix.Transformation.Interfaces;
using Galtarix.Transformation.SQLite;

namespace Galtarix.Transformation.Interfaces
{
    /// <summary>
    /// Interface defining document cache.
    /// </summary>
    public interface IDocumentsCache
    {
        /// <summary>
        /// Removes the document from cache.
        /// </summary>
        /// <param name="documentId">The document identifier.</param>
        void RemoveDocumentFromCache(long documentId);

        /// <summary>
        /// Gets the document by identifier.
        /// </summary>
        /// <param name="globalDocId">The global document identifier.</param>
        /// <returns></returns>
        IDocument GetDocumentById(long globalDocId);

        /// <summary>
        /// Rebuilds the documents cache.
        /// </summary>
        void RebuildDocumentsCache();

        /// <summary>
        /// Unloads the X documents.
        /// </summary>
        void UnloadXDocuments();

        /// <summary>
        /// Unloads the unmodified X documents.
        /// </summary>
        void UnloadUnmodifiedXDocuments();

        /// <summary>
        /// Clears this cache.
        /// </summary>
        void Clear();

        /// <summary>
        /// Gets the modified X documents.
        /// </summary>
        /// <returns></returns>
        IEnumerable<IDocument> GetModifiedXDocuments();

        /// <summary>
        /// Adds the document to cache.
        /// </summary>
        /// <param name="documentToAdd">The document to add.</param>
        void AddDocumentToCache(IDocument documentToAdd);

        /// <summary>
        /// Gets the documents.
        /// </summary>
        /// <returns></returns>
        List<IDocument> GetDocuments();

        /// <summary>
        /// Gets the count.
        /// </summary>
        /// <value>
        /// The count.
        /// </value>
        long Count { get; }

        /// <summary>
        /// Determines whether the specified document contains key.
        /// </summary>
        /// <param name="doc">The document.</param>
        /// <returns>
        ///   <c>true</c> if the specified document contains key; otherwise, <c>false</c>.
        /// </returns>
        bool Contains(IDocument doc);
    }
}
