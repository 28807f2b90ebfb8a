using System.Data;
using System.Collections;
using System.ComponentModel;
using System.Collections.Generic;
using System.Collections.ObjectModel;


namespace Galtarix.Transformation {
using Galtarix.Shared.WPF;
using Interfaces;

  /// <summary>
  /// Class for a subset of the folders in a DocumentSubSet object.
  /// </summary>
  public class FolderCollection : System.ComponentModel.IBindingList, IList, ICollection, IEnumerable, IEnumerable<FolderInfo>
  {

    /// <summary>
    /// Returns number of folders in this Folder collection.
    /// </summary>
    public int Count
    {
      get { return _subFolderDataRows.Count; }
    }

    /// <summary>
    /// Returns whether the collection of folders is synchronized.
    /// </summary>
    public bool IsSynchronized
    {
      get { return false; }
    }

    /// <summary>
    /// Returns some identifier object for the collection.
    /// </summary>
    public object SyncRoot
    {
      get { return this; }
    }

    /// <summary>
    /// Returns enumerator for all folders in SubSet collection.
    /// </summary>
    /// <returns></returns>
    public System.Collections.Generic.IEnumerator<FolderInfo> GetEnumerator()
    {
      return new FolderEnumerator(this);
    }


    System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
    {
      return new FolderEnumerator(this);
    }

    /// <summary>
    /// Appends a new empty folder after the last one in this FolderCollection
    /// </summary>
    /// <returns>Returns a reference to the FolderInfo object representing the new, empty folder</returns>
    public FolderInfo AppendNewFolder()
    {
      return CreateFolderBeforeFolder(null);
    }

    /// <summary>
    /// Inserts a new empty folder before refFolder in this FolderCollection
    /// </summary>
    /// <param name="refFolder"> Folder before which the new folder will be inserted </param>
    /// <returns>Returns a reference to the FolderInfo object representing the new, empty folder</returns>
    public FolderInfo InsertNewFolderBeforeFolder(FolderInfo refFolder)
    {
      return CreateFolderBeforeFolder(refFolder);
    }

    /// <summary>
    /// Inserts a new empty folder before refFolder in this FolderCollection. If refFolder is null, new folder will be appended at the end
    /// </summary>
    /// <param name="refFolder"> Folder before which the new folder will be inserted.</param>
    /// <returns>Returns a reference to the FolderInfo object representing the new, empty folder</returns>
    internal FolderInfo CreateFolderBeforeFolder(FolderInfo refFolder)
    {
      // Index -1 means "append". It is replaced by the real position once the row has been added.
      int nInsertIndex;
      long newSequenceNumber;

      if (refFolder != null)
      {
        // A deleted folder also gives -1 here, so it is rejected just like a folder from another
        // collection.
        nInsertIndex = this.IndexOf(refFolder);
        if (nInsertIndex == -1)
        {
          throw new DocumentSetException("CreateFolderBeforeFolder: refFolder is not in this FolderCollection." );
        }
        // Computed before the new row exists, so any renumbering affects only the rows already in
        // the list.
        newSequenceNumber = FindSequenceNumberBefore(nInsertIndex);
      }
      else
      {
        //insert at the end
        nInsertIndex = -1;
        // In an empty collection the first folder gets sequence number 0.
        if (_subFolderDataRows.Count == 0)
        {
          newSequenceNumber = 0;
        }
        else
        {
          long regularSequenceNumber = (long)_subFolderDataRows[_subFolderDataRows.Count - 1][Constants.Col_Folder_SequenceNumber];
          newSequenceNumber = regularSequenceNumber + Constants.SequenceStepSize;
        }
      }
      
      //Add new row to data table
      DataRow newRow = _foldersTable.NewRow();
      // The new row takes its FolderID from the table when it is added. The indexer below reads it
      // from there to build the FolderInfo.
      newRow[Constants.Col_Folder_ParentFolderID] = _parentFolderId;
      newRow[Constants.Col_Folder_SequenceNumber] = newSequenceNumber;
      _foldersTable.Rows.Add(newRow);

      // Now we have a new data row in the data table, but our colleciton only contains references to existing rows.
      // We have to tell the collection about this new data row, and pack it in. That requires positioning it where it belongs. Ugly!
      if (nInsertIndex == -1)
      {
        // The list must stay in the same order as the sequence numbers. Appending is correct only
        // because the new number is above the last one.
        _subFolderDataRows.Add(newRow);
        nInsertIndex = _subFolderDataRows.Count - 1;
      }
      else
      {
        _subFolderDataRows.Insert(nInsertIndex, newRow);
      }

      // Reading through the indexer creates and caches the FolderInfo and subscribes ItemChanged
      // before the Added notification goes out.
      FolderInfo newFolder = this[nInsertIndex];

      //Notify all bound UI elements about the insertion
      OnListChangedItemAdded(nInsertIndex, newFolder);

      return newFolder;
    }


    /// <summary>
    /// Returns a sequence number strictly between the rows at insertIndex-1 and insertIndex, below
    /// row 0, or past the last row at Count. No row is inserted here, but the numbers of existing
    /// rows may be rewritten.
    /// </summary>
    private long FindSequenceNumberBefore(int insertIndex)
    {
      // Head insertion steps one SequenceStepSize below the first folder, so numbers can go
      // negative. For example, a first folder at 0 gives -SequenceStepSize.
      if (insertIndex == 0)
      {
        //Insertion at the head of the list
        if (_subFolderDataRows.Count > 0)
        {
          //The first existing folder is the refFolder. With it, insert a new
          //folder before it. New sequence number is regular sequence number (folder)
          return (long)_subFolderDataRows[0][Constants.Col_Folder_SequenceNumber] - Constants.SequenceStepSize;
        }
        //There are no folders. New sequence number is 0
        return 0;
      }
      if (insertIndex == _subFolderDataRows.Count)
      {
        //Insertion at the end of the list, one step past the last folder
        return (long)_subFolderDataRows[insertIndex - 1][Constants.Col_Folder_SequenceNumber] + Constants.SequenceStepSize;
      }
      int upperNeighborIndex;
      int lowerNeighborIndex;
      long upperSequenceNumber;
      long lowerSequenceNumber;
      
      lowerNeighborIndex = insertIndex - 1;
      upperNeighborIndex = insertIndex;
        
      //read the sequence numbers of the folders whose sequence number determine
      //the new value for the folder to be inserted.
      lowerSequenceNumber = (long)_subFolderDataRows[lowerNeighborIndex][Constants.Col_Folder_SequenceNumber];
      upperSequenceNumber = (long)_subFolderDataRows[upperNeighborIndex][Constants.Col_Folder_SequenceNumber];

      //if Difference from SeqNo of neighbors is smaller than 2, renumber all folders in the list
      if (upperSequenceNumber - lowerSequenceNumber <= 1)
      {
        long tempSeqNr = 0;
        // Renumber all folders in View's folders list
        foreach (DataRow currViewFolderRow in _subFolderDataRows)
        {
          // This rewrites every folder row in this collection without a ListChanged notification.
          // Callers that care about the new numbers must refresh them themselves.
          currViewFolderRow[Constants.Col_Folder_SequenceNumber] = tempSeqNr;
          tempSeqNr += Constants.SequenceStepSize;
        }
        //Repeat reading of neighbors numbers
        lowerSequenceNumber = (long)_subFolderDataRows[lowerNeighborIndex][Constants.Col_Folder_SequenceNumber];
        upperSequenceNumber = (long)_subFolderDataRows[upperNeighborIndex][Constants.Col_Folder_SequenceNumber];
      }

      //The new sequence number is average of the neighbors' numbers
      long newSequenceNumber =  (lowerSequenceNumber + upperSequenceNumber) / 2;

      return newSequenceNumber;
    }

    internal void InternalMoveFolder(int fromIndex, int newIndex)
    {
      // newIndex may equal Count, but fromIndex must point at an existing folder.
      if (newIndex < 0 || newIndex > _subFolderDataRows.Count)
      {
        throw new DocumentSetException("newIndex must be inside collection");
      } 
      if (fromIndex < 0 || fromIndex >= _subFolderDataRows.Count)
      {
        throw new DocumentSetException("fromIndex must be inside collection");
      }

      // Count moves the folder to the end, which is the last index once it has left its place.
      if (newIndex == _subFolderDataRows.Count)
      {
        newIndex--;
      }

      if (fromIndex == newIndex)
      {
        return;
      }

      FolderInfo movedFolderInfo = this[fromIndex];
      // Computed while the moved row is still at fromIndex, so the neighbours are read from the
      // list in its pre-move order. A folder moving toward the end lands behind the folder at
      // newIndex.
      long newSequenceNumber = FindSequenceNumberBefore(fromIndex < newIndex ? newIndex + 1 : newIndex);

      // Taken before the list is changed. This is the folder that sat at newIndex before the move.
      FolderInfo beforeMovedFolderInfo = this[newIndex];

      //Remove the movedFolderInfo datarow from the list at the current location and insert it
      //at the new location.
      _subFolderDataRows.RemoveAt(fromIndex);
      // The row is never deleted. It only changes position, so its FolderID and cached FolderInfo
      // stay the same.
      _subFolderDataRows.Insert(newIndex, movedFolderInfo.FolderDataRow);

      //After FindSequenceNumberBefore we can use its return value as sequence number of movedFolder
      movedFolderInfo.FolderDataRow[Constants.Col_Folder_SequenceNumber] = newSequenceNumber;
      
      //Notify all bound UI elements about the insertion
      OnListChangedItemMoved(newIndex, fromIndex, movedFolderInfo);

      //The beforeMovedFolderInfo has not changed, but its predecesoor has and all the documents in it may have
      //changed SequenceNumbers. Sequence numbers of documents of that folder may have been changed
      //and the UI needs to be notified.
      foreach (Document oldDocInfo in beforeMovedFolderInfo.Documents)
      {
        // Documents expose their own SequenceNumber, which depends on the position of their
        // folder, so bound views need to re-read it.
        oldDocInfo.RefreshProperty((Document d) => d.SequenceNumber);
      }

      //the new neighbors have changed, have their documentcollecitons, and need to tell the UI to
      //update this information for their documents.
      foreach (Document newDocInfo in movedFolderInfo.Documents)
      {
        newDocInfo.RefreshProperty((Document d) => d.SequenceNumber);
      }
    }

    /// <summary>
    /// Takes the row out of this collection without calling Delete. The row stays in the table and
    /// the FolderInfo stays cached, ready for InternalInsertFolderDataRow in another collection.
    /// </summary>
    internal DataRow InternalRemoveFolderDataRow(int sourceIndex)
    {
      DataRow folderDataRow = this._subFolderDataRows[sourceIndex];
      // Read before removal, because the indexer cannot reach the row once it has left the list.
      FolderInfo sourceFolderInfo = this[sourceIndex];

      //Remove the data row from the list.
      this._subFolderDataRows.RemoveAt(sourceIndex);

      //Notify all bound UI elements about the deletion
      OnListChangedItemDeleted(sourceIndex, sourceFolderInfo);

      return folderDataRow;
    }

    internal void InternalInsertFolderDataRow(DataRow folderDataRow, int targetIndex)
    {
      long newSequenceNumber;

      // If targetIndex is out of range append to bottom.
      if (targetIndex >= _subFolderDataRows.Count)
      {
        targetIndex = _subFolderDataRows.Count;
        if (_subFolderDataRows.Count == 0)
        {
          newSequenceNumber = 0;
        }
        else
        {
          newSequenceNumber = (long)_subFolderDataRows[_subFolderDataRows.Count - 1][Constants.Col_Folder_SequenceNumber] + Constants.SequenceStepSize;
        }
        this._subFolderDataRows.Add(folderDataRow);
      }
      else
      {
        // Computed before the row joins the list, so renumbering does not touch the incoming row.
        // Its number is set just below.
        newSequenceNumber = FindSequenceNumberBefore(targetIndex);
        this._subFolderDataRows.Insert(targetIndex, folderDataRow);
      }
      // The row is re-parented to this collection's folder. The FolderInfo gets the same parent ID
      // so that both stay consistent.
      folderDataRow[Constants.Col_Folder_ParentFolderID] = _parentFolderId;
      folderDataRow[Constants.Col_Folder_SequenceNumber] = newSequenceNumber;

      FolderInfo newFolder = this[targetIndex];
      newFolder.InternalSetParentFolderID(_parentFolderId);

      //Notify all bound UI elements about the insertion
      OnListChangedItemAdded(targetIndex, newFolder);
    }

    // ------------------------------------------------------------------------
    // IList implementation
    // ------------------------------------------------------------------------
    public int Add(object value)
    {
      throw new System.NotImplementedException();
    }

    public void Clear()
    {
      // Removes one folder at a time, each with its own ItemDeleted notification. No Reset is
      // raised.
      while (this.Count > 0)
      {
        RemoveAt(0);
      }
    }

    public bool Contains(object value)
    {
      FolderInfo folder = value as FolderInfo;

      // A deleted FolderInfo is rejected before its FolderDataRow is read.
      if (folder == null || folder.IsDeleted)
      {
        return false;
      }

      DataRow folderDataRow = folder.FolderDataRow;
      return _subFolderDataRows.Contains(folderDataRow);
    }

    public int IndexOf(object value)
    {
      FolderInfo folder = value as FolderInfo;
      if (folder != null && !folder.IsDeleted)
      {
        return _subFolderDataRows.IndexOf(folder.FolderDataRow);
      }

      return -1;
    }

    public void Insert(int index, object value)
    {
      throw new System.NotImplementedException();
    }
    public bool IsFixedSize
    {
      get { return false; }
    }

    public bool IsReadOnly
    {
      get { return false; }
    }

    public void Remove(object value)
    {
      // A folder that is not in this collection yields -1, which RemoveAt rejects with
      // ArgumentException.
      int index = ((IList)this).IndexOf(value);
      RemoveAt(index);
    }

    public void RemoveAt(int index)
    {
      if (index < 0 || index >= _subFolderDataRows.Count)
      {
        throw new System.ArgumentException("Invalid index for FolderCollection.RemoveAt.");
      }

      FolderInfo folder = this[index];
      // Read while the row is still readable. After Delete, ADO.NET throws on field access, and
      // the cache removal at the end needs this ID.
      long folderId = folder.FolderID;

      // before the folder is deleted, 
      // the sub-folder of the folder must be removed (or deleted.) 
      for( int i=folder.SubFolders.Count-1; i >= 0 ; i--)
      {
        folder.SubFolders.RemoveAt(i);
      }

      // After that, the document of the folder must be removed. (or deleted)
      for (int i = folder.Documents.Count - 1; i >= 0; i--)
      {
        folder.Documents.RemoveAt(i);
      }

      // the above part must be done before the folder's data row is deleted.
      this._subFolderDataRows[index].Delete();
      //Now it's marked to be deleted, but still part of the collection (could be un-deleted from the database with RejectChanges())
      this._subFolderDataRows.RemoveAt(index);
      //Now the FolderCollection has forgotten about it.
      OnListChangedItemDeleted(index, folder);
      _parentDocumentSubSet.RemoveFolderFromCache(folderId);
    }

    /// <summary>
    /// Returns the folder in given index position. Creates a FolderInfo
    /// object from Folder table on demand if needed.
    /// </summary>
    /// <param name="index"> index of folder to be returned </param>
    /// <returns> FolderInfo object representing the folder</returns>
    public FolderInfo this[int index]
    {
      get
      {
        // FolderInfo objects are cached by FolderID in the parent subset, so every access to the
        // same row returns the same object.
        long folderId = (long)_subFolderDataRows[index][Constants.Col_Folder_FolderID];
        FolderInfo folderInfo = _parentDocumentSubSet.GetCachedFolderInfo(folderId);

        if (folderInfo == null)
        {
          // Create object representing given folder
          folderInfo = CreateFolder(_subFolderDataRows[index]);
          // Add reference to FolderInfo object in cache.
          _parentDocumentSubSet.AddFolderToCache(folderId, folderInfo);

          //Start listening to property change events, so that some environment
          //gets the opportunity to save them to the database.
          folderInfo.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(ItemChanged);
        }
        
        return folderInfo;
      }
      set
      {
        throw new System.NotImplementedException();
      }
    }

    /// <summary>
    /// Creates a FolderInfo object and return it
    /// </summary>
    /// <param name="folderDataRow">DataRow object which contains the database field information for the folder</param>
    /// <returns> Created FolderInfo object</returns>
    private FolderInfo CreateFolder(DataRow folderDataRow)
    {
      return new FolderInfo( _foldersTable, _parentDocumentSubSet, _subSetDocuments, folderDataRow.Field<long>(Constants.Col_Folder_FolderID));
    }

    /// <summary>
    /// Called when some value in one of the FolderInfo objects changes. Fires PropertyChanged event.
    /// </summary>
    /// <param name="sender">FolderInfo object whose value has changed</param>
    /// <param name="e">PropertyChangedEventArgs object</param>
    protected void ItemChanged(object sender, PropertyChangedEventArgs e)
    {
      // Whenever a property changes on a folder that doesn't matter for persistence,
      // then we must not report that the list changed. Because that would disturb the tree 
      // control to repaint the tree which is distractive when drop-down the conversion profile.
      if( e.PropertyName == "IsCut" || e.PropertyName == "IsCopied" )
      {
        return;
      }

      FolderInfo folderInfo = (FolderInfo)sender;
      // Notify all bound UI elements about the change
      OnListItemChanged(IndexOf(folderInfo), folderInfo);
    }

    object IList.this[int index]
    {
      get
      {
        return this[index];
      }
      set
      {
        throw new System.NotImplementedException();
      }
    }

    /// <summary>
    /// Copies all folders of this collection into the given array, starting at the given array index.
    /// </summary>
    /// <param name="array">Target array</param>
    /// <param name="index">Position in the target array where copying starts</param>
    public void CopyTo(System.Array array, int index)
    {
      int count = Count;
      for (int i = 0; i < count; i++)
      {
        // Each element goes through the indexer, so uncached folders are created and cached while
        // copying.
        array.SetValue(this[i], index + i);
      }
    }

    // ------------------------------------------------------------------------
    // End of IList implementation
    // ------------------------------------------------------------------------
  
    // ------------------------------------------------------------------------
    // IBindingList implementation
    // ------------------------------------------------------------------------
  
    public void AddIndex(PropertyDescriptor property)
    {
      throw new System.NotImplementedException();
    }

    public object AddNew()
    {
      throw new System.NotImplementedException();
    }

    public bool AllowEdit
    {
      get { return true; }
    }

    public bool AllowNew
    {
      get { return false; }
    }

    public bool AllowRemove
    {
      get { return true; }
    }

    public void ApplySort(PropertyDescriptor property, ListSortDirection direction)
    {
      throw new System.NotImplementedException();
    }

    public int Find(PropertyDescriptor property, object key)
    {
      throw new System.NotImplementedException();
    }

    public bool IsSorted
    {
      get { return false; }
    }

    /// <summary>
    /// Occurs when some value in the collection is changed.
    /// </summary>
    public event ListChangedEventHandler ListChanged;
    
    /// <summary>
    /// Raises the ListChanged event whenever an item has been deleted from the collection.
    /// </summary>
    /// <param name="index">The index of the item that has been deleted</param>
    /// <param name="deletedItem">The item that has been deleted</param>
    protected void OnListChangedItemDeleted(int index, object deletedItem)
    {
      if (ListChanged != null)
      {
        ListChanged(this, new ExtendedListChangedEventArgs(ListChangedType.ItemDeleted, deletedItem, index));
      }
      // Deleting, adding or moving marks the folder and every ancestor as modified. Plain property
      // changes and Reset do not.
      SetFolderModified(deletedItem as FolderInfo);
    }

    /// <summary>
    /// Raises the ListChanged event whenever an item has been added to the collection.
    /// </summary>
    /// <param name="index"> The index of the item that has been added</param>
    /// <param name="newItem"> The item that has been added</param>
    protected void OnListChangedItemAdded(int index, object newItem)
    {
      if (ListChanged != null)
      {
        ListChanged(this, new ExtendedListChangedEventArgs(ListChangedType.ItemAdded, newItem, index));
      }
      SetFolderModified(newItem as FolderInfo);
    }

    /// <summary>
    /// Raises the ListChanged event whenever an item has been moved within the collection.
    /// </summary>
    /// <param name="newIndex">The destination index of the item that has been moved</param>
    /// <param name="oldIndex">The source index of the item that has been moved</param>
    /// <param name="movedItem">The item that has been moved</param>
    protected void OnListChangedItemMoved(int newIndex, int oldIndex, object movedItem)
    {
      if (ListChanged != null)
      {
        ListChanged(this, new ExtendedListChangedEventArgs(ListChangedType.ItemMoved, movedItem, newIndex, oldIndex));
      }
      SetFolderModified(movedItem as FolderInfo);
    }

    /// <summary>
    /// Raises the ListChanged event whenever this collection has been cleared.
    /// </summary>
    protected void OnListChangedCollectionCleared()
    {
      if (ListChanged != null)
      {
        ListChanged(this, new ExtendedListChangedEventArgs(ListChangedType.Reset, null, 0));
      }
    }

    /// <summary>
    /// Raises the ListChanged event when any of the properties for a single item in this collection changes.
    /// </summary>
    /// <param name="index">The index of the item whose property has changed.</param>
    /// <param name="changedItem">The item (FolderInfo) whose property has changed.</param>
    protected void OnListItemChanged(int index, object changedItem)
    {
      if (ListChanged != null)
      {
        ListChanged(this, new ExtendedListChangedEventArgs(ListChangedType.ItemChanged, changedItem, index));
      }
    }

    private void SetFolderModified(FolderInfo folderInfo)
    {
      if (folderInfo != null)
      {
        folderInfo.IsModified = true;
        // Recurses up the ParentFolder chain until it reaches null, so every enclosing folder is
        // flagged.
        SetFolderModified(folderInfo.ParentFolder);
      }
    }

    public void RemoveIndex(PropertyDescriptor property)
    {
      throw new System.NotImplementedException();
    }

    public void RemoveSort()
    {
      throw new System.NotImplementedException();
    }

    public ListSortDirection SortDirection
    {
      get { throw new System.NotImplementedException(); }
    }

    public PropertyDescriptor SortProperty
    {
      get { throw new System.NotImplementedException(); }
    }

    public bool SupportsChangeNotification
    {
      get { return true; }
    }

    public bool SupportsSearching
    {
      get { return false; }
    }

    public bool SupportsSorting
    {
      get { return false; }
    }
    // ------------------------------------------------------------------------
    // End of IBindingList implementation
    // ------------------------------------------------------------------------

    #region Member variables

    DataTable _foldersTable;
    readonly IDocumentSubSet _parentDocumentSubSet;//reference to the environment's SubSet
    readonly List<DataRow> _subFolderDataRows; // List containing references to data rows representing folders. Subset of _foldersTable
    readonly long _parentFolderId; // Folder ID of parent folder (containing sub folders). If root subset, parent folder ID is -1

    ObservableCollection<IDocument> _subSetDocuments;   // list containing references to Document objects. This list is shared with DocumentSubSet environment object.

    #endregion

    #region Constructor

    /// <summary>
    /// Constructor
    /// </summary>
    /// <param name="foldersTable">Reference to all folders database table (data table)</param>
    /// <param name="parentFolderId">Identifier of parent folder (whose sub-folders this collection is). For root collection this is -1.</param>
    /// <param name="parentDocumentSubSet">Reference to the subset which holds the cache of FolderInfo objects.</param>
    /// <param name="subSetDocuments">Reference to collection of Documents (in shared subset object). Used to get parent collection of the sub-container folders whose documents need to be updated.</param>
    internal FolderCollection(DataTable foldersTable, long parentFolderId, IDocumentSubSet parentDocumentSubSet, ObservableCollection<IDocument> subSetDocuments)
    {
      _subSetDocuments = subSetDocuments;
      _foldersTable = foldersTable;
      //Filter out the folders in the parent Folder (which could be the root folder)
      _parentFolderId = parentFolderId;
      _parentDocumentSubSet = parentDocumentSubSet;
      // Invariant culture keeps the number, including the -1 of the root, in a form the DataTable
      // filter parser accepts.
      string filter = string.Format("{0} = {1}", Constants.Col_Folder_ParentFolderID, _parentFolderId.ToString(System.Globalization.CultureInfo.InvariantCulture));
      // Sorted ascending, so from the start the list position matches the sequence order that the
      // insert and move code relies on.
      string sortOrder = Constants.Col_Folder_SequenceNumber + " ASC";
      DataRow[] dataRows = foldersTable.Select(filter, sortOrder);
      _subFolderDataRows = new List<DataRow>( dataRows );
    }

    #endregion

  }// end of FolderCollection class

  /// <summary>
  /// Class which acts as an enumeator when iterating through a FolderCollection object
  /// </summary>
  public class FolderEnumerator : System.Collections.Generic.IEnumerator<FolderInfo>
  {
    FolderCollection m_FolderCollection=null;
    int m_CurIndex;
    FolderInfo m_CurFolder = null;

    public FolderEnumerator(FolderCollection Collection)
    {
      m_FolderCollection = Collection;
      m_CurIndex =-1;
      m_CurFolder = null;
    }

    // ------------------------------------------------------------------------
    // IEnumerator implementation
    // ------------------------------------------------------------------------

    public bool MoveNext()
    {
      // Count and the indexer are re-read on every step, so changes made during enumeration show
      // up instead of being detected.
      if (++m_CurIndex >= m_FolderCollection.Count)
      {
        return false;
      }
      else
      {
        m_CurFolder = m_FolderCollection[m_CurIndex];
        return true;
      }
    }

    public void Reset()
    {
      // Current is not cleared here. It keeps the last folder until the next successful MoveNext.
      m_CurIndex = -1;
    }

    void System.IDisposable.Dispose()
    {
    }

    public FolderInfo Current
    {
      get
      {
        // Null before the first MoveNext. After the end it still holds the last folder.
        return m_CurFolder;
      }
    }

    object System.Collections.IEnumerator.Current
    {
      get { return Current; }
    }

    // ------------------------------------------------------------------------
    // End of IEnumerator implementation
    // ------------------------------------------------------------------------
  } // End of FolderEnumerator class
} //end of Transformation namespace
