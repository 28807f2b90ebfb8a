/*
 * Wraps an observable list of documents as a generic list, a non-generic IList and an
 * IBindingList, so that data binding and code work on the same list. Every read and write goes
 * straight to the wrapped list. The wrapper listens to that list's CollectionChanged and turns
 * each change into one ListChanged event, whether the change was made here or on the list
 * directly. Removals made through this wrapper raise BeforeDocumentRemoved first, while the
 * document is still in the list; removals made on the list itself do not. Dispose detaches the
 * listener, since the list's event would otherwise keep calling this wrapper.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Collections.Specialized;
using System.ComponentModel;
using Galtarix.Transformation.Interfaces;

namespace Galtarix.Transformation
{
    /// <summary>
    /// The documents of a subset or of a folder, over the observable list that the subset's
    /// collection observer keeps in line with the set's tables. Every change of the list, made
    /// here or on the list itself, is reported through ListChanged with the item concerned.
    /// </summary>
    public class DocumentCollection : IDocumentCollection
    {
        /// <summary>
        /// Raised by Remove, RemoveAt and Clear before the document leaves the list, so handlers
        /// still find it at its index.
        /// </summary>
        public delegate void BeforeDocumentRemovedDelegate(object sender, IDocument document);

        /// <summary>
        /// The wrapped list is passed in by reference, not copied, so changes made on it elsewhere
        /// show here too.
        /// </summary>
        private readonly ObservableCollection<IDocument> _documents;
        private readonly IDocumentSubSet _parentDocumentSubSet;
        private readonly bool _isSubSetCollection;

        public DocumentCollection(ObservableCollection<IDocument> documents, long folderId, IDocumentSubSet parentDocumentSubSet, bool isSubSetCollection)
        {
            _documents = documents;
            FolderId = folderId;
            _parentDocumentSubSet = parentDocumentSubSet;
            _isSubSetCollection = isSubSetCollection;
            _documents.CollectionChanged += OnCollectionChanged;
        }

        public event ListChangedEventHandler ListChanged;

        public event BeforeDocumentRemovedDelegate BeforeDocumentRemoved;

        public long FolderId { get; }

        /// <summary>
        /// WPF keeps one default view per source object, so each call returns the same view over
        /// this wrapper, and its filter and sort stay in place between calls.
        /// </summary>
        public ICollectionView FilteredAndSorted => System.Windows.Data.CollectionViewSource.GetDefaultView(this);

        public int Count => _documents.Count;

        /// <summary>
        /// Without a parent subset the collection counts as writable.
        /// </summary>
        public bool IsReadOnly => _parentDocumentSubSet?.IsReadOnly ?? false;

        public IDocument this[int index]
        {
            get { return _documents[index]; }
            set { _documents[index] = value; }
        }

        public int IndexOf(IDocument item) => _documents.IndexOf(item);

        public bool Contains(IDocument item) => _documents.Contains(item);

        public void Add(IDocument item) => _documents.Add(item);

        public void Insert(int index, IDocument item) => _documents.Insert(index, item);

        public bool Remove(IDocument item)
        {
            // Checking first means BeforeDocumentRemoved fires only for a document that is
            // actually in the list; a second Remove of the same document returns false without an
            // event.
            if (!_documents.Contains(item))
            {
                return false;
            }

            BeforeDocumentRemoved?.Invoke(this, item);
            return _documents.Remove(item);
        }

        public void RemoveAt(int index)
        {
            // The indexer is read before the removal, so an index out of range throws here, before
            // any handler has run.
            BeforeDocumentRemoved?.Invoke(this, _documents[index]);
            _documents.RemoveAt(index);
        }

        public void Clear()
        {
            // Going through Remove on a copy, instead of clearing the list, raises
            // BeforeDocumentRemoved and one ItemDeleted per document rather than a single Reset.
            // The copy keeps the loop off the list it changes.
            foreach (var document in new List<IDocument>(_documents))
            {
                Remove(document);
            }
        }

        /// <summary>
        /// Moves the document to the index, within this list only.
        /// </summary>
        public void InternalMoveDocument(IDocument document, int newIndex)
        {
            // A document not in the list is ignored. The target is clamped to the list: with five
            // documents, 7 becomes 4 and -2 becomes 0.
            var oldIndex = _documents.IndexOf(document);
            if (oldIndex >= 0 && oldIndex != newIndex)
            {
                _documents.Move(oldIndex, Math.Min(Math.Max(newIndex, 0), _documents.Count - 1));
            }
        }

        public void CopyTo(IDocument[] array, int arrayIndex) => _documents.CopyTo(array, arrayIndex);

        public IEnumerator<IDocument> GetEnumerator() => _documents.GetEnumerator();

        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();

        object IList.this[int index]
        {
            get { return this[index]; }
            set { this[index] = (IDocument)value; }
        }

        bool IList.IsFixedSize => false;

        object ICollection.SyncRoot => this;

        bool ICollection.IsSynchronized => false;

        int IList.Add(object value)
        {
            Add((IDocument)value);
            // Add appends, so the new document sits at the last index.
            return Count - 1;
        }

        bool IList.Contains(object value) => value is IDocument && Contains((IDocument)value);

        int IList.IndexOf(object value) => value is IDocument ? IndexOf((IDocument)value) : -1;

        void IList.Insert(int index, object value) => Insert(index, (IDocument)value);

        void IList.Remove(object value)
        {
            if (value is IDocument)
            {
                Remove((IDocument)value);
            }
        }

        void ICollection.CopyTo(Array array, int index) => ((ICollection)_documents).CopyTo(array, index);

        // A binding list of its own documents: changes are reported through ListChanged; it does not
        // create, sort or search items itself.
        bool IBindingList.AllowEdit => !IsReadOnly;

        bool IBindingList.AllowNew => false;

        bool IBindingList.AllowRemove => !IsReadOnly;

        bool IBindingList.SupportsChangeNotification => true;

        bool IBindingList.SupportsSearching => false;

        bool IBindingList.SupportsSorting => false;

        bool IBindingList.IsSorted => false;

        PropertyDescriptor IBindingList.SortProperty => null;

        ListSortDirection IBindingList.SortDirection => ListSortDirection.Ascending;

        /// <summary>
        /// No items are created through binding, in line with AllowNew being false.
        /// </summary>
        object IBindingList.AddNew() => throw new NotSupportedException();

        void IBindingList.AddIndex(PropertyDescriptor property)
        {
        }

        void IBindingList.ApplySort(PropertyDescriptor property, ListSortDirection direction) => throw new NotSupportedException();

        int IBindingList.Find(PropertyDescriptor property, object key) => throw new NotSupportedException();

        void IBindingList.RemoveIndex(PropertyDescriptor property)
        {
        }

        void IBindingList.RemoveSort() => throw new NotSupportedException();

        private void OnCollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            // Without a subscriber there is nothing to translate.
            var handler = ListChanged;
            if (handler == null)
            {
                return;
            }

            // Each event carries the first item of the change and its index. A Move also carries
            // the old index, and a Replace is reported as ItemChanged at the new index. Anything
            // else, such as a Reset from clearing the list directly, becomes a Reset with no item.
            switch (e.Action)
            {
                case NotifyCollectionChangedAction.Add:
                    handler(this, new ExtendedListChangedEventArgs(ListChangedType.ItemAdded, e.NewItems[0], e.NewStartingIndex));
                    break;
                case NotifyCollectionChangedAction.Remove:
                    handler(this, new ExtendedListChangedEventArgs(ListChangedType.ItemDeleted, e.OldItems[0], e.OldStartingIndex));
                    break;
                case NotifyCollectionChangedAction.Move:
                    handler(this, new ExtendedListChangedEventArgs(ListChangedType.ItemMoved, e.NewItems[0], e.NewStartingIndex, e.OldStartingIndex));
                    break;
                case NotifyCollectionChangedAction.Replace:
                    handler(this, new ExtendedListChangedEventArgs(ListChangedType.ItemChanged, e.NewItems[0], e.NewStartingIndex));
                    break;
                default:
                    handler(this, new ExtendedListChangedEventArgs(ListChangedType.Reset, null, 0));
                    break;
            }
        }

        public void Dispose()
        {
            // Without this, the wrapped list's event would keep reaching this wrapper after it is
            // replaced, as DocumentSubSet does when it rebuilds its list.
            _documents.CollectionChanged -= OnCollectionChanged;
        }
    }
}
