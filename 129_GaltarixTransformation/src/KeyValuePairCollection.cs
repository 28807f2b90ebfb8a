/*
 * Presents a document's key/value pairs as an indexed, bindable collection backed by two DataSet
 * tables, one holding key names and one holding per-document mapping rows with the value.
 * _keyValuesPairsList keeps the mapping rows in collection order, and _keyValuesPairsDict maps
 * each key name to its position in that list, so every add or remove must update both and re-index
 * the dictionary. Changes are written straight into the DataRows, mark the parent document
 * modified and raise ListChanged and PropertyChanged events. Sorting, searching, inserting and
 * adding through AddNew or the object overload throw NotSupportedException.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Linq;

namespace Galtarix.Transformation
{
    public class KeyValuePairCollection : Interfaces.IKeyValuePairCollection
    {
        private readonly Interfaces.IDocument _parentDocument;

        private readonly DataTable _keyValuesTable;
        private readonly DataTable _keyValuesMappingsTable;
        
        /// <summary>
        /// Maps a key name to an index into _keyValuesPairsList; after adding "a" then "b" it holds
        /// a→0 and b→1, each pointing at a row in the list.
        /// </summary>
        private readonly Dictionary<string, int> _keyValuesPairsDict;
        /// <summary>
        /// Holds the mapping DataRows in collection order; the int indexer, Values and every
        /// ListChanged index refer to positions in this list.
        /// </summary>
        private readonly List<DataRow> _keyValuesPairsList;

        private Interfaces.IDocument ParentDocument => _parentDocument;
        /// <summary>
        /// Each call builds a new list, so editing it does not change the collection; Keys follow
        /// the dictionary's enumeration order, while Values follow the row list's order.
        /// </summary>
        public List<string> Keys => _keyValuesPairsDict == null ? new List<string>() : _keyValuesPairsDict.Keys.ToList();
        public List<string> Values => _keyValuesPairsList == null ? new List<string>() : _keyValuesPairsList.Select(keyValueMappingRow => (string)keyValueMappingRow[Constants.Col_KeyValuesMappings_Value]).ToList();

        public IKeyValuePair this[int index]
        {
            get
            {
                // Only the upper bound is checked here; a negative index reaches the List indexer,
                // which throws ArgumentOutOfRangeException.
                if (index >= _keyValuesPairsList.Count)
                {
                    throw new DocumentSetException("Internal error: Trying to remove out of bound from keyValuePairs collection.");
                }

                var keyValuesMappingRow = _keyValuesPairsList[index];
                // The key name is stored in the key names table, so it is reached through the
                // parent row of the mapping relation rather than from the mapping row itself.
                var keyValuesParentRow = keyValuesMappingRow.GetParentRow(Constants.TableRelationKeyValuePairsMappingKeyId);
                var keyValueName = (string)keyValuesParentRow[Constants.Col_KeyValues_Name];

                // Each access builds a new KeyValuePair around the same mapping row, so edits
                // through any wrapper land in the DataSet, but two reads return distinct objects.
                return new KeyValuePair(keyValueName, keyValuesMappingRow);
            }
        }
        
        public string this[string key]
        {
            get
            {
                // A missing key reads as string.Empty rather than throwing, so an absent key and
                // an empty value look the same to callers.
                if (!(_keyValuesPairsDict.TryGetValue(key, out int index)))
                {
                    return string.Empty;
                }

                var keyValuesMappingRow = _keyValuesPairsList[index];
                var keyValuesValue = (string)keyValuesMappingRow[Constants.Col_KeyValuesMappings_Value];

                return keyValuesValue;
            }

            set
            {
                // The setter has three outcomes: a new key with a value is added, an existing key
                // given null or empty is deleted, and an existing key given a value is updated.
                if (!_keyValuesPairsDict.TryGetValue(key, out int index))
                {
                    // Add new
                    if (string.IsNullOrEmpty(value))
                    {
                        // An empty value for a key that does not exist yet is refused, because
                        // empty means delete in this setter.
                        throw new DocumentSetException("Internal error: null value is not allowed for a new key value");
                    }
                    
                    // Key names are shared across documents in the key names table; an existing
                    // name row's ID is reused, and a new name row is added only the first time the
                    // name appears.
                    if (!BackendShared.KeyValuesTableContains(_keyValuesTable, key, out long keyId))
                    {
                        keyId = BackendShared.KeyValuesTableAdd(_keyValuesTable, key);
                    }

                    // Adds the mapping row that ties this document's ID, the key ID and the value
                    // together.
                    var keyValuesMappingRow = BackendShared.KeyValuesMappingsTableAdd(_keyValuesMappingsTable, ParentDocument.ID, keyId, value);

                    _keyValuesPairsList.Add(keyValuesMappingRow);
                    // The new row is last in the list, so its index is Count - 1; with two pairs
                    // already present, the new key maps to 2.
                    var newItemIndex = _keyValuesPairsList.Count - 1;
                    _keyValuesPairsDict.Add(key, newItemIndex);

                    // OnListChangedItemAdded also raises PropertyChanged for "Item[]", which is
                    // why the add path has no separate call like the one below.
                    OnListChangedItemAdded(newItemIndex);
                }
                else
                {
                    var keyValue = _keyValuesPairsList[index];

                    if (string.IsNullOrEmpty(value))
                    {
                        // Delete from collection
                        keyValue.Delete();
                        // The list and dictionary entries are removed before ItemDeleted is raised,
                        // so listeners see the collection without it at the reported index.
                        _keyValuesPairsList.RemoveAt(index);

                        _keyValuesPairsDict.Remove(key);
                        // Removing a list entry shifts every later row down by one. With a→0, b→1
                        // and c→2, deleting b leaves c at list index 1, so its dictionary entry is
                        // lowered from 2 to 1.
                        DecreaseDictionaryIndicesAbove(index);
                        OnListChangedItemDeleted(index);
                    }
                    else
                    {
                        // Update value
                        var oldValue = (string)keyValue[Constants.Col_KeyValuesMappings_Value];
                        // The row is written only when the text differs, but ItemChanged is raised
                        // either way.
                        if (oldValue != value)
                        {
                            keyValue[Constants.Col_KeyValuesMappings_Value] = value;
                        }
                        OnListItemChanged(index);
                    }
                    // Raised for both the delete and the update path; the add path already raised
                    // it inside OnListChangedItemAdded.
                    OnPropertyChanged("Item[]");
                }
                // Every assignment that does not throw marks the parent document modified,
                // including one that leaves the value unchanged.
                ParentDocument.SetModified(true);
            }
        }

        /// <summary>
        /// Iterates over a copied key array so that the dictionary can be written during the loop;
        /// only entries strictly above the removed index are lowered.
        /// </summary>
        private void DecreaseDictionaryIndicesAbove(int collectionIndex)
        {
            var dictKeys = _keyValuesPairsDict.Keys.ToArray();
            foreach (var key2 in dictKeys.Where(key2 => _keyValuesPairsDict[key2] > collectionIndex))
            {
                _keyValuesPairsDict[key2] -= 1;
            }
        }

        /// <summary>
        /// Unlike the string indexer, Add rejects an empty or duplicate name. The value then goes
        /// through the setter's new-key path, so a null or empty keyValue also throws there.
        /// </summary>
        public void Add(string keyName, string keyValue)
        {
            if (string.IsNullOrEmpty(keyName))
            {
                throw new DocumentSetException("Internal exception: bad parameter: keyName!");
            }
            if (_keyValuesPairsDict.ContainsKey(keyName))
            {
                throw new DocumentSetException("Internal exception: keyName is already defined. Cannot add a second time!");
            }
            this[keyName] = keyValue;
        }

        /// <summary>
        /// Counts dictionary entries, which stay equal to the list length as long as both are
        /// updated together.
        /// </summary>
        public int Count => _keyValuesPairsDict?.Count ?? 0;

        public bool IsReadOnly => false;

        /// <summary>
        /// Both tables are found by name in the DataSet that owns the document row, so the row must
        /// belong to a table inside a DataSet that has them.
        /// </summary>
        internal KeyValuePairCollection(Interfaces.IDocument parentDocument, DataRow documentDataRow)
        {
            _parentDocument = parentDocument;

            _keyValuesTable = documentDataRow.Table.DataSet.Tables[Constants.TableName_KeyValues];
            _keyValuesMappingsTable = documentDataRow.Table.DataSet.Tables[Constants.TableName_KeyValuesMappings];

            // Get a list with my key-value pair data rows.
            BackendShared.GetKeyValuesDictionaryFromDocumentRow(documentDataRow, out _keyValuesPairsDict, out _keyValuesPairsList);
        }

        /// <summary>
        /// Indices reported here are positions in _keyValuesPairsList; a delete event carries the
        /// index the row had before it was removed.
        /// </summary>
        public event ListChangedEventHandler ListChanged;

        protected void OnListChangedItemDeleted(int index)
        {
            ListChanged?.Invoke(this, new ListChangedEventArgs(ListChangedType.ItemDeleted, index));
        }

        protected void OnListChangedItemAdded(int index)
        {
            OnPropertyChanged("Item[]");
            ListChanged?.Invoke(this, new ListChangedEventArgs(ListChangedType.ItemAdded, index));
        }

        protected void OnListChangedItemMoved(int index)
        {
            ListChanged?.Invoke(this, new ListChangedEventArgs(ListChangedType.ItemMoved, index));
        }

        protected void OnListChangedCollectionCleared()
        {
            // Reset tells listeners to re-read the whole list; the index 0 carries no position.
            ListChanged?.Invoke(this, new ListChangedEventArgs(ListChangedType.Reset, 0));
        }

        protected void OnListItemChanged(int index)
        {
            OnPropertyChanged("Item[]");
            ListChanged?.Invoke(this, new ListChangedEventArgs(ListChangedType.ItemChanged, index));
        }

        /// <summary>
        /// Resolves the sender's position through IndexOf, which throws DocumentSetException if the
        /// sender's key or value no longer matches a stored pair.
        /// </summary>
        protected void ItemChanged(object sender, PropertyChangedEventArgs e)
        {
            OnListItemChanged(IndexOf(sender));
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return new KeyValueEnumerator(this);
        }

        /// <summary>
        /// Not supported
        /// </summary>
        /// <param name="property"></param>
        public void AddIndex(PropertyDescriptor property)
        {
            throw new NotSupportedException();
        }

        /// <summary>
        /// Not supported
        /// </summary>
        /// <returns></returns>
        public object AddNew()
        {
            throw new NotSupportedException();
        }

        /// <summary>
        /// Edits and removals are allowed through the indexers and Remove methods, while new pairs
        /// can only be added by key, not through AddNew.
        /// </summary>
        public bool AllowEdit => true;

        /// <summary>
        /// Not supported
        /// </summary>
        public bool AllowNew => false;

        public bool AllowRemove => true;

        /// <summary>
        /// Not supported
        /// </summary>
        /// <param name="property"></param>
        /// <param name="direction"></param>
        public void ApplySort(PropertyDescriptor property, ListSortDirection direction)
        {
            throw new NotSupportedException();
        }

        /// <summary>
        /// Not supported
        /// </summary>
        /// <param name="property"></param>
        /// <param name="key"></param>
        /// <returns></returns>
        public int Find(PropertyDescriptor property, object key)
        {
            throw new NotSupportedException();
        }

        /// <summary>
        /// Not supported
        /// </summary>
        public bool IsSorted => throw new NotSupportedException();

        /// <summary>
        /// Not supported
        /// </summary>
        /// <param name="property"></param>
        public void RemoveIndex(PropertyDescriptor property)
        {
            throw new NotSupportedException();
        }

        /// <summary>
        /// Not supported
        /// </summary>
        public void RemoveSort()
        {
            throw new NotSupportedException();
        }

        /// <summary>
        /// Not supported
        /// </summary>
        public ListSortDirection SortDirection => throw new NotSupportedException();

        /// <summary>
        /// Not supported
        /// </summary>
        public PropertyDescriptor SortProperty => throw new NotSupportedException();

        /// <summary>
        /// ListChanged is raised by the setter's add, update and delete paths, by both Remove
        /// overloads, by RemoveAt and by Clear.
        /// </summary>
        public bool SupportsChangeNotification => true;

        /// <summary>
        /// Not supported
        /// </summary>
        public bool SupportsSearching => throw new NotSupportedException();

        /// <summary>
        /// Not supported
        /// </summary>
        public bool SupportsSorting => false;

        /// <summary>
        /// Not supported
        /// </summary>
        /// <param name="value"></param>
        /// <returns></returns>
        public int Add(object value)
        {
            throw new NotSupportedException();
        }

        public bool Contains(object value)
        {
            // A non-pair argument throws rather than returning false. A pair counts as contained
            // only if its key exists and the stored value equals its Value exactly (ordinal string
            // comparison).
            var kv = value as IKeyValuePair;
            if (kv == null)
            {
                throw new DocumentSetException("Internal error: KeyValueCollection: Call contains function with a parameter that is not a keyValuePair");
            }

            if (_keyValuesPairsDict.TryGetValue(kv.Key, out int index))
            {
                var keyValuesMappingRow = _keyValuesPairsList[index];
                return ((string)keyValuesMappingRow[Constants.Col_KeyValuesMappings_Value]) == kv.Value;
            }
            return false;
        }

        /// <summary>
        /// Checks the key alone, whatever its value.
        /// </summary>
        public bool Contains(string keyName)
        {
            return _keyValuesPairsDict.ContainsKey(keyName);
        }

        public int IndexOf(object value)
        {
            var kv = value as IKeyValuePair;
            if (kv == null)
            {
                throw new DocumentSetException("Internal error: KeyValueCollection: Call contains function with a parameter that is not a keyValuePair");
            }

            if (_keyValuesPairsDict.TryGetValue(kv.Key, out int index))
            {
                var keyValuesMappingRow = _keyValuesPairsList[index];
                if (((string)keyValuesMappingRow[Constants.Col_KeyValuesMappings_Value]) == kv.Value)
                {
                    return index;
                }
            }

            // Instead of returning -1, a missing key or a value mismatch throws.
            throw new DocumentSetException("Internal error: The key value search is not contained in the keyValuePairs collection.");
        }

        /// <summary>
        /// Not supported
        /// </summary>
        /// <param name="index"></param>
        /// <param name="value"></param>
        public void Insert(int index, object value)
        {
            throw new NotSupportedException();
        }

        public bool IsFixedSize => false;

        public void Remove(object value)
        {
            var kv = value as IKeyValuePair;
            if (kv == null)
            {
                throw new DocumentSetException("Internal error: KeyValueCollection: Call contains function with a parameter that is not a keyValuePair");
            }

            if (_keyValuesPairsDict.TryGetValue(kv.Key, out int index))
            {
                var keyValuesMappingRow = _keyValuesPairsList[index];
                if (((string)keyValuesMappingRow[Constants.Col_KeyValuesMappings_Value]) == kv.Value)
                {
                    // Removal is delegated to Remove(string) once both key and value match.
                    Remove(kv.Key);
                    return;
                }
            }

            throw new DocumentSetException("Internal error: The key value search is not contained in the keyValuePairs collection.");
        }

        /// <summary>
        /// Removes the value with the specified key from the collection.
        /// </summary>
        /// <param name="key">The key of the value to remove.</param>
        /// <exception cref="DocumentSetException"></exception>
        public void Remove(string key)
        {
            if (_keyValuesPairsDict.TryGetValue(key, out int index))
            {
                var keyValuesMappingRow = _keyValuesPairsList[index];
                // DataRow.Delete marks the row as Deleted (a row added and never accepted is
                // removed from its table at once), so the removal is visible to the DataSet's
                // change tracking.
                keyValuesMappingRow.Delete();

                _keyValuesPairsList.RemoveAt(index);
                _keyValuesPairsDict.Remove(key);

                DecreaseDictionaryIndicesAbove(index);

                ParentDocument.SetModified(true);
                OnListChangedItemDeleted(index);
                OnPropertyChanged("Item[]");
            }
            else
                throw new DocumentSetException("Internal error: The key value search is not contained in the keyValuePairs collection.");
        }

        /// <summary>
        /// Removes the KeyValuePair instance at the specified index.
        /// </summary>
        /// <param name="index">The zero-based index of the KeyValuePair instance to remove.</param>
        /// <exception cref="DocumentSetException"></exception>
        public void RemoveAt(int index)
        {
            // Same upper-bound-only check as the int indexer.
            if (index >= _keyValuesPairsList.Count)
            {
                throw new DocumentSetException("Internal error: Trying to remove out of bound from keyValuePairs collection.");
            }

            var keyValuesMappingRow = _keyValuesPairsList[index];
            // The key name is looked up while the mapping row is still intact, because after
            // Delete its current values can no longer be read.
            var keyValuesParentRow = keyValuesMappingRow.GetParentRow(Constants.TableRelationKeyValuePairsMappingKeyId);
            var keyValueName = (string)keyValuesParentRow[Constants.Col_KeyValues_Name];
            
            keyValuesMappingRow.Delete();

            _keyValuesPairsList.RemoveAt(index);
            _keyValuesPairsDict.Remove(keyValueName);

            DecreaseDictionaryIndicesAbove(index);

            ParentDocument.SetModified(true);
            // Unlike Remove(string), this raises only ListChanged, not PropertyChanged for
            // "Item[]".
            OnListChangedItemDeleted(index);
        }

        /// <summary>
        /// Clears the KeyValuePair collection.
        /// </summary>
        public void Clear()
        {
            // The loop only deletes rows and does not change the list, so enumerating it here is
            // allowed; the list and dictionary are cleared afterwards.
            foreach(var keyValuesMappingRow in _keyValuesPairsList)
            {
                keyValuesMappingRow.Delete();
            }

            _keyValuesPairsList.Clear();
            _keyValuesPairsDict.Clear();

            ParentDocument.SetModified(true);
            OnListChangedCollectionCleared();
            OnPropertyChanged("Item[]");
        }

        /// <summary>Not Supported</summary>
        object IList.this[int index]
        {
            // The non-generic getter reuses the int indexer, so it also returns a fresh
            // KeyValuePair wrapper and applies the same bound check.
            get => this[index];
            set { throw new NotSupportedException(); }
        }

        /// <summary>Not Supported</summary>
        /// <param name="array"></param>
        /// <param name="index"></param>
        public void CopyTo(Array array, int index)
        {
            throw new NotSupportedException();
        }

        /// <summary>Not Supported</summary>
        public bool IsSynchronized => false;

        /// <summary>Not Supported</summary>
        public object SyncRoot => throw new NotSupportedException();

        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// Called with "Item[]" as the property name, which is how WPF bindings learn that indexer
        /// results may have changed.
        /// </summary>
        private void OnPropertyChanged(string propertyName)
        {
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }
    }
}
