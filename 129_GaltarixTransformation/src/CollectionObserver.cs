/*
 * Keeps an observable document collection in step with the mapping rows of one subset in a
 * DataTable. The constructor selects that subset's rows, resolves each global document id through
 * the cache and records the id, and only then subscribes to collection changes. After that, adding
 * documents inserts mapping rows, removing them deletes rows, and clearing the collection deletes
 * all of the subset's rows.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Collections.Specialized;
using System.Data;
using System.Linq;
using Galtarix.Transformation;
using Galtarix.Transformation.Interfaces;

namespace Galtarix.Transformation
{
    public class CollectionObserver : ICollectionObserver, IDisposable
    {
        private const string SELECT_AND = " AND ";
        protected long _subSetId;
        protected ObservableCollection<IDocument> _sourceCollection;
        protected DataTable _destinationTable;
        protected IDocumentsCache _documentsCache;
        private bool _disposed = false;
        /// <summary>
        /// Global ids currently mapped for this subset. The Add handler checks it, so a document
        /// added twice yields only one row.
        /// </summary>
        private HashSet<long> _globalIdSet = new HashSet<long>();

        public CollectionObserver(DataTable destinationTable, IDocumentsCache documentsCache, long subSetId)   
        {
            _destinationTable = destinationTable;  
            _documentsCache = documentsCache;
            _sourceCollection = new ObservableCollection<IDocument>();
            _subSetId = subSetId;
            // Filling happens before subscribing. If the handler were attached first, each initial
            // Add would run it before the id is recorded and insert a second row for an already
            // mapped document.
            CreateDocumentsCollection();
            ConnectCollectionChangedEvents();
        }  
        
        /// <summary>
        /// Leaves every field except the id set unassigned, for subclasses that fill the collection
        /// themselves.
        /// </summary>
        protected CollectionObserver()
        {
        }

        ~CollectionObserver()
        {
            Dispose(false);
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        protected virtual void Dispose(bool disposing)
        {
            if (!_disposed)
            {
                if (disposing)
                {
                    // Unsubscribing before Clear keeps the Reset that Clear raises from deleting
                    // the subset's mapping rows.
                    _sourceCollection.CollectionChanged -= _sourceCollection_CollectionChanged;
                    _sourceCollection.Clear();
                    _sourceCollection = null;
                }
                _disposed = true;
            }
        }
        
        public ObservableCollection<IDocument> DocumentsCollection 
        { 
            get 
            { 
                return _sourceCollection; 
            }
        }

        protected virtual void CreateDocumentsCollection()
        {
            DataRow[] selectedRows = _destinationTable.Select(Constants.Col_SubSetMapping_SubSetId + " = " + string.Format("'{0}'", _subSetId));
            foreach (DataRow row in selectedRows)
            {
                _sourceCollection.Add(_documentsCache.GetDocumentById((long)row[Constants.Col_SubSetMapping_GlobalDocId]));
                var lGlobalId = (long)row[Constants.Col_SubSetMapping_GlobalDocId];
                _globalIdSet.Add(lGlobalId);
            }
        }

        protected virtual void ConnectCollectionChangedEvents()
        {
            _sourceCollection.CollectionChanged += _sourceCollection_CollectionChanged;
        }

        protected virtual void _sourceCollection_CollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            switch (e.Action)
            {
                // Add and remove from table
                case NotifyCollectionChangedAction.Remove:
                    foreach (IDocument doc in e.OldItems)
                    {
                        long docId = doc.ID;
                        var filter = $"{Constants.Col_SubSetMapping_GlobalDocId} = {Escape(docId)}{SELECT_AND}{Constants.Col_SubSetMapping_SubSetId} = {Escape(_subSetId)}";
                        // First throws InvalidOperationException when no mapping row matches, for
                        // example when the document was never mapped to this subset.
                        var row = _destinationTable.Select(filter).First();
                        row.Delete();
                        _globalIdSet.Remove(docId);
                    }
                    break;

                case NotifyCollectionChangedAction.Add:
                    foreach (IDocument doc in e.NewItems)
                    {
                        long docId = doc.ID;
                        // dont allow duplicate add
                        if (!_globalIdSet.Contains(docId))
                        {
                            // Values are positional: the first column gets null, followed by the
                            // global document id, the subset id and the sequence number.
                            _destinationTable.Rows.Add(null, docId, _subSetId, doc.SequenceNumber);
                            _globalIdSet.Add(docId);
                        }
                    }
                    break;

                // Move leaves the table unchanged. Replace is not listed, so it reaches the
                // default branch and throws.
                case NotifyCollectionChangedAction.Move:
                    break;

                case NotifyCollectionChangedAction.Reset:
                    // All mapping rows of this subset are deleted and the id set is cleared.
                    foreach (DataRow mappingRow in _destinationTable.Select($"{Constants.Col_SubSetMapping_SubSetId} = {Escape(_subSetId)}"))
                    {
                        mappingRow.Delete();
                    }
                    _globalIdSet.Clear();
                    break;

                default:
                    throw new InvalidOperationException();
            }
        }

        protected string Escape(object objectToEscape)
        {
           // Wraps the value's string form in single quotes for a DataTable filter, so an id of 42
           // becomes '42'.
           return $"'{objectToEscape}'";
        }
    }
}
