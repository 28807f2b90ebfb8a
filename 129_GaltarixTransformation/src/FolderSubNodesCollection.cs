using System;
using System.Collections.Generic;
using System.ComponentModel;
using Galtarix.Shared.WPF;
using Galtarix.Transformation.Interfaces;

namespace Galtarix.Transformation
{
    /// <summary>
    /// IList of IBatchTreeItem composed of a combination of IBatchTreeItem[] and IDocument[].
    /// Really a custom implementation of IList, not intended for index-based access.
    /// </summary>
    public class FolderSubNodesCollection : IList<IBatchTreeItem>, IBindingList
    {
        /// <summary>
        /// FolderCollection containing the folders in the parent folder
        /// </summary>
        private FolderCollection m_SubFolders;
        /// <summary>
        /// Custom Document collection containing the documents in the parent folder
        /// </summary>
        private Galtarix.Transformation.Interfaces.IDocumentCollection m_SubDocuments;

        /// <summary>
        /// Constructor, takes in sub-folders and sub-documents collections
        /// </summary>
        /// <param name="SubFolders">Sub-folders</param>
        /// <param name="SubDocuments">Sub-documents</param>
        internal FolderSubNodesCollection(
            FolderCollection SubFolders,
            Galtarix.Transformation.Interfaces.IDocumentCollection SubDocuments)
        {
            // The caller keeps ownership of both source collections; this class only reads them
            // and relays their ListChanged events.
            m_SubFolders = SubFolders;
            m_SubDocuments = SubDocuments;

            // Both sources must raise ListChanged with ExtendedListChangedEventArgs, or the
            // handlers below throw.
            m_SubFolders.ListChanged += new ListChangedEventHandler(m_SubFolders_ListChanged);
            m_SubDocuments.ListChanged += new ListChangedEventHandler(m_SubDocuments_ListChanged);
        }

        /// <summary>
        /// Event handler for the internal sub-documents collection's ListChanged event,
        /// re-fires the event.
        /// </summary>
        /// <param name="sender">Sender</param>
        /// <param name="e">Event arguments</param>
        void m_SubDocuments_ListChanged(object sender, ListChangedEventArgs e)
        {
            // The relayed events carry the changed item, and only ExtendedListChangedEventArgs
            // provides it, so plain ListChangedEventArgs are rejected instead of being re-fired
            // without an item.
            ExtendedListChangedEventArgs exArgs = e as ExtendedListChangedEventArgs;
            if (exArgs == null)
            {
                throw new Exception("Unexpected error in m_SubDocuments_ListChanged, event args must be of type ExtendedListChangedEventArgs");
            }

            // Documents come first in the combined order, so their indices pass through unchanged.
            switch (exArgs.ListChangedType)
            {
                case ListChangedType.ItemAdded:
                    OnListChangedItemAdded(exArgs.NewIndex, exArgs.Item);
                    break;
                case ListChangedType.ItemChanged:
                    OnListItemChanged(exArgs.NewIndex, exArgs.Item);
                    break;
                case ListChangedType.ItemDeleted:
                    OnListChangedItemDeleted(exArgs.NewIndex, exArgs.Item);
                    break;
                case ListChangedType.ItemMoved:
                    OnListChangedItemMoved(exArgs.NewIndex, exArgs.OldIndex, exArgs.Item);
                    break;
                // A reset of either source is re-fired as a reset of the whole combined list,
                // because the positions of the other source's items may shift as well.
                case ListChangedType.Reset:
                    OnListChangedCollectionCleared();
                    break;
            }
        }

        /// <summary>
        /// Event handler for the internal sub-folders collection's ListChanged event,
        /// re-fires the event.
        /// </summary>
        /// <param name="sender">Sender</param>
        /// <param name="e">Event arguments</param>
        void m_SubFolders_ListChanged(object sender, ListChangedEventArgs e)
        {
            // Same rule as the documents handler: the item must travel with the event.
            ExtendedListChangedEventArgs exArgs = e as ExtendedListChangedEventArgs;
            if (exArgs == null)
            {
                throw new Exception("Unexpected error in m_SubFolders_ListChanged, event args must be of type ExtendedListChangedEventArgs");
            }
            // Folders follow the documents, so every folder index is shifted by the current
            // document count. For example, with 3 documents the folder at source index 1 is
            // reported at index 4.
            switch (exArgs.ListChangedType)
            {
                case ListChangedType.ItemAdded:
                    OnListChangedItemAdded(
                        m_SubDocuments.Count + exArgs.NewIndex,
                        exArgs.Item);
                    break;
                case ListChangedType.ItemChanged:
                    OnListItemChanged(
                        m_SubDocuments.Count + exArgs.NewIndex,
                        exArgs.Item);
                    break;
                case ListChangedType.ItemDeleted:
                    OnListChangedItemDeleted(
                        m_SubDocuments.Count + exArgs.NewIndex,
                        exArgs.Item);
                    break;
                // Both the old and new positions are shifted by the same document count, so a move
                // within the folders stays a move within the folder range.
                case ListChangedType.ItemMoved:
                    OnListChangedItemMoved(
                        m_SubDocuments.Count + exArgs.NewIndex,
                        m_SubDocuments.Count + exArgs.OldIndex,
                        exArgs.Item);
                    break;
                case ListChangedType.Reset:
                    OnListChangedCollectionCleared();
                    break;
            }
        }

        #region IList<FolderItem> Members

        /// <summary>
        /// Not used, not implemented
        /// </summary>
        /// <param name="item"></param>
        public void Add(IBatchTreeItem item)
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Not used, not implemented
        /// </summary>
        public void Clear()
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Determines if the collection contains the supplied item
        /// </summary>
        /// <param name="item">item</param>
        /// <returns>True if the item is found</returns>
        public bool Contains(IBatchTreeItem item)
        {
            // The result does not depend on which source is checked first, because each item
            // belongs to only one of them.
            if (m_SubFolders.Contains(item) || m_SubDocuments.Contains(item))
            {
                return true;
            }
            else
            {
                return false;
            }
        }

        /// <summary>
        /// Copies between the two collections
        /// </summary>
        /// <param name="array">Destination</param>
        /// <param name="index">Start index</param>
        public void CopyTo(IBatchTreeItem[] array, int index)
        {
            int Iter;
            // Items are copied in combined order, documents then folders, starting at the given
            // array position. Count is read once, so the copy length is fixed before the loop
            // starts.
            int Count = this.Count;
            for (Iter = 0; Iter < Count; Iter++)
            {
                array.SetValue(this[Iter], index + Iter);
            }
        }

        /// <summary>
        /// Returns the item count, the addition of sub-folders count and sub-documents count
        /// (As this is a unified collection of item)
        /// </summary>
        public int Count
        {
            // The combined count, which also bounds the indexer. For example, 2 documents and 3
            // folders give 5.
            get { return m_SubFolders.Count + m_SubDocuments.Count; }
        }

        /// <summary>
        /// Always readonly
        /// </summary>
        public bool IsReadOnly
        {
            get { return true; }
        }

        /// <summary>
        /// Not used, not implemented
        /// </summary>
        /// <param name="item">Folder item to remove</param>
        /// <returns>nothing</returns>
        public bool Remove(IBatchTreeItem item)
        {
            throw new NotImplementedException();
        }

        #endregion

        #region IEnumerable<BatchTreeItem> Members
        /// <summary>
        /// Basic item enumerator, enumerates the documents first, and then the folders
        /// </summary>
        /// <returns>An enumerator that enumerates this collection</returns>
        public IEnumerator<IBatchTreeItem> GetEnumerator()
        {
            return new BatchTreeItemEnumerator(this);
        }
        #endregion

        #region IEnumerable Members

        /// <summary>
        /// Gets an enumerator that enumerates the collection as BatchTreeItems
        /// </summary>
        /// <returns>Enumerator</returns>
        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
        {
            return this.GetEnumerator();
        }

        #endregion

        #region IList<BatchTreeItem> Members

        /// <summary>
        /// Obtains the index of the provided BatchTreeItem
        /// </summary>
        /// <param name="item">The BatchTreeItem</param>
        /// <returns>The index of the item</returns>
        public int IndexOf(IBatchTreeItem item)
        {
            // Documents are searched first and keep their own index. A folder hit is shifted past
            // the documents, and -1 is returned only when neither source holds the item. For
            // example, with 2 documents the first folder is at index 2.
            int Index = m_SubDocuments.IndexOf(item);
            if (Index == -1)
            {
                Index = m_SubFolders.IndexOf(item);
                if (Index != -1)
                {
                    Index += m_SubDocuments.Count;
                }
            }
            return Index;
        }

        /// <summary>
        /// Not implemented
        /// </summary>
        /// <param name="index"></param>
        /// <param name="item"></param>
        public void Insert(int index, IBatchTreeItem item)
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Not implemented
        /// </summary>
        /// <param name="index"></param>
        public void RemoveAt(int index)
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Obtains the item at the provided index by determining if the index references
        /// the documents, and if not, converts the index to reference the folders
        /// </summary>
        /// <param name="index">The index</param>
        /// <returns>The item</returns>
        public IBatchTreeItem this[int index]
        {
            get
            {
                // Indices below the document count address documents and the rest address folders.
                // For example, with 2 documents, index 3 maps to folder 1. An index at or past
                // Count falls through to the folder collection, so the range check happens there.
                if (index < m_SubDocuments.Count)
                {
                    // Every entry in the document collection must be a Document, or this cast
                    // throws InvalidCastException.
                    return (Document)m_SubDocuments[index];
                }
                else
                {
                    return m_SubFolders[index - m_SubDocuments.Count];
                }
            }
            set
            {
                throw new NotImplementedException();
            }
        }

        #endregion

        #region IBindingList Members

        /// <summary>
        /// List changed event
        /// </summary>
        public event System.ComponentModel.ListChangedEventHandler ListChanged;

        /// <summary>
        /// Fires ListChanged event with item added event arguments
        /// </summary>
        /// <param name="Index">Index of added item</param>
        /// <param name="NewItem">Added item</param>
        protected void OnListChangedItemAdded(int Index, Object NewItem) 
        {
            // The delegate is copied to a local so that an unsubscribe between the null check and
            // the call cannot lead to invoking null.
            System.ComponentModel.ListChangedEventHandler handler = this.ListChanged;
            if (handler != null)
            {
                handler(this, new ExtendedListChangedEventArgs(System.ComponentModel.ListChangedType.ItemAdded, NewItem, Index));
            }
        }

        /// <summary>
        /// Fires ListChanged event with item deleted event arguments
        /// </summary>
        /// <param name="Index">Index of deleted item</param>
        /// <param name="DeletedItem">Deleted item object</param>
        protected void OnListChangedItemDeleted(int Index, Object DeletedItem) 
        {
            System.ComponentModel.ListChangedEventHandler handler = this.ListChanged;
            if (handler != null)
            {
                handler(this, new ExtendedListChangedEventArgs(System.ComponentModel.ListChangedType.ItemDeleted, DeletedItem, Index));
            }
        }

        /// <summary>
        /// Fires ListChanged event with item moved event arguments
        /// </summary>
        /// <param name="Index">New index</param>
        /// <param name="OldIndex">Old index</param>
        /// <param name="MovedItem">Moved item object</param>
        protected void OnListChangedItemMoved(int Index, int OldIndex, Object MovedItem) 
        {
            System.ComponentModel.ListChangedEventHandler handler = this.ListChanged;
            if (handler != null)
            {
                handler(this, new ExtendedListChangedEventArgs(System.ComponentModel.ListChangedType.ItemMoved, MovedItem, Index, OldIndex));
            }
        }

        /// <summary>
        /// Fires ListChanged event with collection cleared event arguments
        /// </summary>
        protected void OnListChangedCollectionCleared()
        {
            System.ComponentModel.ListChangedEventHandler handler = this.ListChanged;
            if (handler != null)
            {
                // A reset carries no item and index 0. Listeners must re-read the whole list
                // instead of relying on the index.
                handler(this, new ExtendedListChangedEventArgs(System.ComponentModel.ListChangedType.Reset, null, 0));
            }
        }

        /// <summary>
        /// Fires ListChanged event with item changed event arguments
        /// </summary>
        /// <param name="Index">Index of changed item</param>
        /// <param name="ChangedItem">Changed item object</param>
        protected void OnListItemChanged(int Index, Object ChangedItem) 
        {
            System.ComponentModel.ListChangedEventHandler handler = this.ListChanged;
            if (handler != null)
            {
                handler(this, new ExtendedListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, ChangedItem, Index));
            }
        }

        /// <summary>
        /// Not implemented
        /// </summary>
        /// <param name="property"></param>
        public void AddIndex(System.ComponentModel.PropertyDescriptor property)
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Not implemented
        /// </summary>
        /// <returns></returns>
        public object AddNew()
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Always returns false
        /// </summary>
        public bool AllowEdit
        {
            // Editing, adding and removing are all refused, which matches IsReadOnly, so bound
            // views offer none of these actions.
            get { return false; }
        }

        /// <summary>
        /// Always returns false
        /// </summary>
        public bool AllowNew
        {
            get { return false; }
        }

        /// <summary>
        /// Always returns false
        /// </summary>
        public bool AllowRemove
        {
            get { return false; } 
        }

        /// <summary>
        /// Not implemented
        /// </summary>
        /// <param name="property"></param>
        /// <param name="direction"></param>
        public void ApplySort(System.ComponentModel.PropertyDescriptor property, System.ComponentModel.ListSortDirection direction)
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Not implemented
        /// </summary>
        /// <param name="property"></param>
        /// <param name="key"></param>
        /// <returns></returns>
        public int Find(System.ComponentModel.PropertyDescriptor property, object key)
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Not implemented
        /// </summary>
        public bool IsSorted
        {
            get { throw new NotImplementedException(); }
        }

        /// <summary>
        /// Not implemented
        /// </summary>
        /// <param name="property"></param>
        public void RemoveIndex(System.ComponentModel.PropertyDescriptor property)
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Not implemented
        /// </summary>
        public void RemoveSort()
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Not implemented
        /// </summary>
        public System.ComponentModel.ListSortDirection SortDirection
        {
            get { throw new NotImplementedException(); }
        }

        /// <summary>
        /// Not implemented
        /// </summary>
        public System.ComponentModel.PropertyDescriptor SortProperty
        {
            get { throw new NotImplementedException(); }
        }

        /// <summary>
        /// Always returns true
        /// </summary>
        public bool SupportsChangeNotification
        {
            // True because changes in either source are relayed through ListChanged with combined
            // indices.
            get { return true; }
        }

        /// <summary>
        /// Always returns false
        /// </summary>
        public bool SupportsSearching
        {
            get { return false; }
        }

        /// <summary>
        /// Always returns false
        /// </summary>
        public bool SupportsSorting
        {
            get { return false; }
        }

        #endregion

        #region IList Members

        /// <summary>
        /// Not implemented
        /// </summary>
        /// <param name="value"></param>
        /// <returns></returns>
        public int Add(object value)
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Determines if the IndexOf call returns a non -1 result
        /// </summary>
        /// <param name="value">Value</param>
        /// <returns>True of found</returns>
        public bool Contains(object value)
        {
            if (IndexOf(value) != -1)
            {
                return true;
            }
            else
            {
                return false;
            }
        }

        /// <summary>
        /// Determines the index of the item by determining if the provided object is a BatchTreeItem
        /// If it is, the call is forwarded to the typed interface, if not, -1 is returned to complete the
        /// untyped interface
        /// </summary>
        /// <param name="value">The object</param>
        /// <returns>Its index</returns>
        public int IndexOf(object value)
        {
            if (value is BatchTreeItem) 
            {
                return this.IndexOf((IBatchTreeItem)value);
            }
            return -1;
        }

        /// <summary>
        /// Not implemented
        /// </summary>
        /// <param name="index"></param>
        /// <param name="value"></param>
        public void Insert(int index, object value)
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Not Fixed
        /// </summary>
        public bool IsFixedSize
        {
            get { return false; }
        }

        /// <summary>
        /// Not implemented
        /// </summary>
        /// <param name="value"></param>
        public void Remove(object value)
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Calls the indexer of the typed interface
        /// </summary>
        /// <param name="index">The index</param>
        /// <returns>The object at the provided index</returns>
        object System.Collections.IList.this[int index]
        {
            get
            {
                // Delegates to the typed indexer, so it follows the same document-then-folder
                // index mapping.
                return this[index];
            }
            set
            {
                throw new NotImplementedException();
            }
        }
        #endregion

        #region ICollection Members

        /// <summary>
        /// Copies the items into the supplied array
        /// </summary>
        /// <param name="array">Destination</param>
        /// <param name="index">Start index</param>
        public void CopyTo(Array array, int index)
        {
            int Iter;
            int Count = this.Count;
            for (Iter = 0; Iter < Count; Iter++)
            {
                array.SetValue(this[Iter], index + Iter);
            }
        }

        /// <summary>
        /// Always returns false
        /// </summary>
        public bool IsSynchronized
        {
            get { return false; }
        }

        /// <summary>
        /// Obtains a reference to this object
        /// </summary>
        public object SyncRoot
        {
            // Locking on SyncRoot locks this instance itself. The class takes no lock of its own.
            get { return this; }
        }

        #endregion
    }
}
