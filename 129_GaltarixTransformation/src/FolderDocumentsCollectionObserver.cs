/*
 * Mirrors changes between a subset's document collection and one folder's document collection in
 * both directions, passing on only documents whose ParentFolderID equals the folder id. While each
 * change handler edits the other collection, it detaches the opposite handler, so a mirrored
 * change does not bounce back and echo endlessly. It reattaches that handler in a finally block
 * even if the edit throws. Dispose detaches both handlers, but the finalizer leaves them attached.
 */
using System;
using System.Collections.ObjectModel;
using System.Collections.Specialized;
using System.Data;
using System.Linq;
using Galtarix.Transformation;
using Galtarix.Transformation.Interfaces;

namespace Galtarix.Transformation
{
    public sealed class FolderDocumentsCollectionObserver : ICollectionObserver, IDisposable
    {
        private long _folderId;
        private ObservableCollection<IDocument> SubSetDocumentsCollection { get; set; }
        private bool _disposed = false;
        
        public FolderDocumentsCollectionObserver(ObservableCollection<IDocument> subSetDocuments, ObservableCollection<IDocument> folderDocuments, long folderId)
        {
            _folderId = folderId;
            // The folder collection is taken as given; no documents are copied into it from the
            // subset here.
            DocumentsCollection = folderDocuments;
            SubSetDocumentsCollection = subSetDocuments;
            DocumentsCollection.CollectionChanged += FolderDocumentsSourceChanged;
            SubSetDocumentsCollection.CollectionChanged += SubSetDocumentsSourceChanged;
        }

        ~FolderDocumentsCollectionObserver()
        {
            Dispose(false);
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        private void Dispose(bool disposing)
        {
            if (!_disposed)
            {
                if (disposing)
                {
                    DocumentsCollection.CollectionChanged -= FolderDocumentsSourceChanged;
                    SubSetDocumentsCollection.CollectionChanged -= SubSetDocumentsSourceChanged;
                }
                _disposed = true;
            }
        }


        /// <summary> Collection of documents of the selected folder. </summary>
        public ObservableCollection<IDocument> DocumentsCollection { get; private set; }

        private void SubSetDocumentsSourceChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            DocumentsCollection.CollectionChanged -= FolderDocumentsSourceChanged;
            try
            {
                HandleEvents(e, DocumentsCollection);
            }
            finally
            {
                DocumentsCollection.CollectionChanged += FolderDocumentsSourceChanged;
            }
        }

        private void FolderDocumentsSourceChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            SubSetDocumentsCollection.CollectionChanged -= SubSetDocumentsSourceChanged;
            try
            {
                HandleEvents(e, SubSetDocumentsCollection);
            }
            finally
            {
                SubSetDocumentsCollection.CollectionChanged += SubSetDocumentsSourceChanged;
            }
        }
        
        // applies changes of documents that belong to the selected folder to the target collection
        private void HandleEvents(NotifyCollectionChangedEventArgs e, ObservableCollection<IDocument> targetList)
        {
            // Items outside the folder are filtered out, and a missing OldItems or NewItems list
            // becomes an empty list, so unrelated changes do nothing.
            var oldDocs = e.OldItems != null
                ? e.OldItems.Cast<IDocument>().Where(doc => doc.ParentFolderID == _folderId).ToList()
                : new System.Collections.Generic.List<IDocument>();
            var newDocs = e.NewItems != null
                ? e.NewItems.Cast<IDocument>().Where(doc => doc.ParentFolderID == _folderId).ToList()
                : new System.Collections.Generic.List<IDocument>();

            switch (e.Action)
            {
                case NotifyCollectionChangedAction.Remove:
                    foreach (var doc in oldDocs)
                    {
                        // Remove deletes the first equal item and does nothing if the document is
                        // absent.
                        targetList.Remove(doc);
                    }
                    break;

                case NotifyCollectionChangedAction.Add:
                    foreach (var doc in newDocs)
                    {
                        // Added documents are appended at the end, whatever index they had in the
                        // source collection.
                        targetList.Add(doc);
                    }
                    break;
                
                case NotifyCollectionChangedAction.Move:
                    // The source shift is applied to each document's index in the target: a move
                    // from 2 to 5 gives offset 3, so an item at index 1 goes to 4. Positions
                    // outside the target are skipped.
                    int offset = e.NewStartingIndex - e.OldStartingIndex;
                    // Evaluated lazily, so each IndexOf runs after the previous Move.
                    var index = oldDocs.Select(doc => new Tuple<int, int>(targetList.IndexOf(doc), targetList.IndexOf(doc) + offset));
                    foreach (var indexedPair in index)
                    {
                        var oldIndex = indexedPair.Item1;
                        var newIndex = indexedPair.Item2;
                        if (oldIndex >= 0 && newIndex >= 0 && newIndex < targetList.Count)
                        {
                            targetList.Move(oldIndex, newIndex);
                        }
                    }
                    break;
                
                // Reset, which Clear raises, is not mirrored, so clearing one collection leaves
                // the other as it was.
                case NotifyCollectionChangedAction.Reset:
                    break;
                
                case NotifyCollectionChangedAction.Replace:
                    // Replace is handled as removal of the old documents followed by appending the
                    // new ones.
                    foreach (var doc in oldDocs)
                    {
                        targetList.Remove(doc);
                    }
                    foreach (var doc in newDocs)
                    {
                        targetList.Add(doc);
                    }
                    break;
                
                // All five defined actions are listed above, so only a value outside the enum
                // reaches here.
                default:
                    // Any other action lands here and throws.
                    throw new InvalidOperationException();
            }
        }

    }
}
