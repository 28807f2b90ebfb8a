/*
 * Fills a document collection from every row of the destination table, with no subset filter.
 * Unlike its base, it attaches no change handler, so edits to DocumentsCollection are not written
 * back to the table by this class.
 */
using System.Collections.ObjectModel;
using System.Data;
using Galtarix.Transformation;
using Galtarix.Transformation.Interfaces;

namespace Galtarix.Transformation
{
    /// <summary>
    /// Special document observer class for observing all documents.
    /// </summary>
    public class AllDocumentsCollectionObserver : CollectionObserver  
    { 
        public AllDocumentsCollectionObserver(DataTable destinationTable, IDocumentsCache documentsCache, long subSetId)   
        {
            _destinationTable = destinationTable;  
            _documentsCache = documentsCache;
            _sourceCollection = new ObservableCollection<IDocument>();
            _subSetId = subSetId;
            CreateDocumentsCollection();
        }  
         
        protected void CreateDocumentsCollection()
        {
            foreach (DataRow row in _destinationTable.Rows)
            {
                // Reads each row's global document id column and resolves it through the cache.
                // The duplicate-id set stays empty here.
                _sourceCollection.Add(_documentsCache.GetDocumentById(row.Field<long>(Constants.Col_Document_GlobalDocID)));
            }
        }
    }
}
