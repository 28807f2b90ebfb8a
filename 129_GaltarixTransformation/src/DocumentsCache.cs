using Galtarix.Transformation.Interfaces;
using System;
using System.Collections.Generic;
using System.Linq;
using Galtarix.Cascade.XDoc;

namespace Galtarix.Transformation
{
    /// <summary>
    /// Documents are keyed by their ID, and adding an ID that is already cached throws.
    /// </summary>
    public class DocumentsCache : IDocumentsCache
    {
        private readonly Dictionary<long, IDocument> _documentsCache;
        
        // This dependency is required in order to break the dependency between cache and the factory
        // and this way to break circular dependency resulting in stack overflow.
        private readonly IDocumentFactory _documentFactory;

        public DocumentsCache(IDocumentFactory documentFactory)
        {
            _documentsCache = new Dictionary<long, IDocument>();
            _documentFactory = documentFactory;
        }

        /// <summary>
        /// Returns the number of cached documents.
        /// </summary>
        public long Count => _documentsCache.Count;

        /// <summary>
        /// Rebuilds the documents cache using only the documents in the cache.
        /// </summary>
        public void RebuildDocumentsCache()
        {
            // The values are copied to a list before Clear, so the loop never reads the emptied
            // dictionary. Each document is re-keyed by its current ID and null entries are
            // dropped. Two documents with the same ID make Add throw.
            var documentsList = GetCachedDocumentsAsList();

            _documentsCache.Clear();
            foreach (var document in documentsList)
            {
                _documentsCache.Add(document.ID, document);
            }
        }

        public void UnloadXDocuments()
        {
            // The copied list means the loop does not enumerate the dictionary while documents
            // unload.
            var documentsList = _documentsCache.Select(item => item.Value).
                                                Where(doc => doc != null).
                                                ToList();

            foreach (var doc in documentsList)
            {
                doc.UnloadDocument(true);
            }

            // Make sure that all memory is released by the GC, which for some reason cannot
            // be done by default right after unloading all XDocs. It needs to be explicitly
            // specified.
            GC.Collect();
            GC.WaitForPendingFinalizers();
        }

        public bool Contains(IDocument doc)
        {
            // This scans every value one by one; the lookup is not by ID.
            return _documentsCache.ContainsValue(doc);
        }

        public void Clear()
        {
            // Documents are unloaded before they are disposed and before the entries are removed.
            UnloadXDocuments();

            foreach (var doc in _documentsCache)
            {
                doc.Value.Dispose();
            }

            _documentsCache.Clear();
        }

        public void RemoveDocumentFromCache(long documentId)
        {
            // Removing an ID that is not cached does nothing.
            _documentsCache.Remove(documentId);
        }

        public IDocument GetDocumentById(long globalDocId)
        {
            if (_documentsCache.TryGetValue(globalDocId, out IDocument documentInfo))
            {
                return documentInfo;
            }

            // If the document is not already cached, fetch it via the document factory.
            documentInfo = _documentFactory.FetchCreateDocumentById(globalDocId);
            if (documentInfo != null)
                _documentsCache.Add(globalDocId, documentInfo);

            return documentInfo;
        }

        public void UnloadUnmodifiedXDocuments()
        {
            // Unload all cached documents that were not modified
            var documentsList = _documentsCache.Select(item => item.Value).
                                                Where(doc => doc != null && !doc.XDocModified).
                                                ToList();

            foreach (var doc in documentsList)
            {
                doc.UnloadDocument(true);
            }


        }

        public IEnumerable<IDocument> GetModifiedXDocuments()
        {
            // Only documents that are both loaded and modified are returned. The result is a copy,
            // so later cache changes do not affect it.
            return _documentsCache.Values.Where(doc => doc != null && doc.IsDocumentLoaded && doc.XDocModified).ToList();
        }

        public void AddDocumentToCache(IDocument documentToAdd)
        {
            _documentsCache.Add(documentToAdd.ID, documentToAdd);
        }

        public List<IDocument> GetDocuments()
        {
            // The result is a copy of the values and may include null entries.
            return _documentsCache.Values.ToList();
        }

        private IEnumerable<IDocument> GetCachedDocumentsAsList()
        {
            return _documentsCache.Values.Where(doc => doc != null).ToList();
        }
    }
}
