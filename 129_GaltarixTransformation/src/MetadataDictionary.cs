/*
 * Keeps metadata items keyed by string and reports every change to them. Each mutating path (the
 * indexer, both Add overloads, both Remove overloads and Clear) goes through OnCollectionChanged.
 * OnCollectionChanged subscribes to or unsubscribes from the item's ValueChanged event, raises
 * PropertyChanged for Count, Item[], Keys and Values, and finally raises CollectionChanged. Value
 * edits on an item that is held are re-raised as MetadataItemValueChanged. Reading the string
 * indexer with an unknown key adds a blank item, so even a read can change the collection.
 * Extraction fields are stored as F_<name> for the value and FC_<name> for the confidence, and
 * GetFieldNames, GetFieldValue and GetFieldConfidence read them back.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Linq;
using Galtarix.Shared.WPF;

namespace Galtarix.Transformation
{
    /// <summary>
    /// Dictionary holds 1 time info but non persistent stuff
    /// </summary>
    public class MetadataDictionary : IDictionary<string, MetadataItem>, INotifyCollectionChanged, INotifyPropertyChanged
    {
        /// <summary>
        /// =======================================================================
        /// static flags used to tag information stored into this dictionary
        /// =======================================================================
        /// </summary>
        public const string CLASSIFIED_AS = "ClassifiedAs";
        public const string CLASSIFICATION_CONFIDENCE = "ClassificationConfidence";
        public const string CLASSIFICATION_RESULT = "ClassificationResult";
        public const string DATA_LOADED_CLASSIFICATION = "DataLoadedClassification";
        public const string DATA_LOADED_EXTRACTION = "DataLoadedExtraction";
        public const string FALLBACK_REASON = "FallbackReason";
        public const string FALLBACK_ENGINE_NAME = "FallbackEngineName";
        /// <summary>
        /// FIELD and FIELD_CONFIDENCE are key prefixes, not full keys: a field named Total is
        /// stored under F_Total and its confidence under FC_Total. FC_ does not begin with F_, so
        /// confidence keys never pass the FIELD prefix test in GetFieldNames.
        /// </summary>
        public const string FIELD = "F_";
        public const string FIELD_CONFIDENCE = "FC_";

        /// <summary>
        /// Returned by GetFieldConfidence when the confidence item holds null.
        /// </summary>
        public const double DEFAULT_FIELD_CONFIDENCE = 0.0;

        /// <summary>
        /// Property names announced after every collection change. Item[] is the name WPF bindings
        /// use for an indexer, so bindings through this[key] refresh along with those on Count,
        /// Keys and Values.
        /// </summary>
        private const string COUNT_STRING = "Count";
        private const string INDEXER_NAME = "Item[]";
        private const string KEYS_NAME = "Keys";
        private const string VALUES_NAME = "Values";


        //=======================================================================
        //properties of collection
        //=======================================================================
        private readonly Dictionary<string, MetadataItem> _innerDic;


        //=======================================================================
        // the value of the item changed
        //=======================================================================
        public event MetadataItemValueChangedDelegate MetadataItemValueChanged;


        /// <summary>
        /// ctor using dictionary
        /// </summary>
        /// <param name="fromCopy"></param>
        public MetadataDictionary(Dictionary<string, MetadataItem> fromCopy) : this()
        {
            // Goes through Add rather than filling _innerDic directly so every copied item gets
            // its ValueChanged handler attached. The MetadataItem instances are shared with the
            // source; only the dictionary is new.
            foreach (var item in fromCopy)
            {
                Add(item.Key, item.Value);
            }   
        }


        /// <summary>
        /// ctor
        /// </summary>
        public MetadataDictionary()
        {
            // The copying constructor runs this one first through this(), so _innerDic exists
            // before its Add calls.
            _innerDic = new Dictionary<string, MetadataItem>();
        }


        /// <summary>
        /// indexing using string
        /// </summary>
        /// <param name="key"></param>
        /// <returns></returns>
        public MetadataItem this[string key]
        {
            // Reading a missing key has side effects: it creates an item with Key set, stores it
            // and raises Add, which also subscribes to the new item's ValueChanged. Use
            // TryGetValue or ContainsKey to test for a key without creating it.
            get
            {
                // something special happens
                // if this key is a not contained get
                // it will create a new instance of metaDataItem
                if (!_innerDic.ContainsKey(key))
                {
                    MetadataItem newKey = new MetadataItem
                    {
                        Key = key
                    };
                    _innerDic[key] = newKey;
                    OnCollectionChanged(new NotifyCollectionChangedEventArgs(NotifyCollectionChangedAction.Add, newKey));
                    return newKey;
                }
                return _innerDic[key];
            }
            set
            {
                // Assigning to an existing key raises Replace with the old and new items, so the
                // old item is unsubscribed and the new one subscribed. A new key raises Add
                // instead.
                if (_innerDic.ContainsKey(key))
                {
                    MetadataItem old = _innerDic[key];
                    _innerDic.Remove(key);
                    _innerDic[key] = value;
                    OnCollectionChanged(new NotifyCollectionChangedEventArgs(NotifyCollectionChangedAction.Replace, value, old));
                }
                else
                {
                    _innerDic[key] = value;
                    OnCollectionChanged(new NotifyCollectionChangedEventArgs(NotifyCollectionChangedAction.Add, value));
                }
            }
        }


        /// <summary>
        /// standard collection methods
        /// </summary>
        /// <param name="key"></param>
        /// <param name="value"></param>
        public void Add(string key, MetadataItem value)
        {
            // Dictionary.Add throws ArgumentException on a duplicate key before any notification,
            // so a failed Add leaves subscriptions unchanged.
            _innerDic.Add(key, value);
            OnCollectionChanged(new NotifyCollectionChangedEventArgs(NotifyCollectionChangedAction.Add, value));
        }


        /// <summary>
        /// standard collection methods
        /// </summary>
        /// <param name="key"></param>
        /// <returns></returns>
        public bool ContainsKey(string key)
        {
            return _innerDic.ContainsKey(key);
        }


        /// <summary>
        /// standard collection methods
        /// </summary>
        public ICollection<string> Keys => _innerDic.Keys;


        /// <summary>
        /// standard collection methods
        /// </summary>
        /// <param name="key"></param>
        /// <returns></returns>
        public bool Remove(string key)
        {
            // An unknown key returns false and raises nothing. Otherwise the item is fetched first
            // so the Remove notification can carry it and its handler can be detached.
            if (!_innerDic.ContainsKey(key)) return false;
            MetadataItem md = _innerDic[key];
            bool ret = _innerDic.Remove(key);
            OnCollectionChanged(new NotifyCollectionChangedEventArgs(NotifyCollectionChangedAction.Remove, md));
            return ret;
        }

    

        /// <summary>
        /// standard collection methods
        /// </summary>
        /// <param name="key"></param>
        /// <param name="value"></param>
        /// <returns></returns>
        public bool TryGetValue(string key, out MetadataItem value)
        {
            // Unlike the indexer getter, a missing key only yields false and a null item here;
            // nothing is added.
            return _innerDic.TryGetValue(key, out value);
        }


        /// <summary>
        /// standard collection methods
        /// </summary>
        public ICollection<MetadataItem> Values => _innerDic.Values;


        /// <summary>
        /// standard collection methods
        /// </summary>
        /// <param name="item"></param>
        public void Add(KeyValuePair<string, MetadataItem> item)
        {
            _innerDic.Add(item.Key, item.Value);
            // After the insert, this[item.Key] finds the entry, so the indexer's create-on-miss
            // branch is not taken; the notification carries the stored item.
            OnCollectionChanged(new NotifyCollectionChangedEventArgs(NotifyCollectionChangedAction.Add, this[item.Key]));
        }


        /// <summary>
        /// standard collection methods
        /// </summary>
        public void Clear()
        {
            // Handlers are detached one by one here because the Reset notification carries no
            // items, so OnCollectionChanged has nothing to detach.
            foreach (MetadataItem md in _innerDic.Values)
                DetachValueChangedHandler(md);
            _innerDic.Clear();
            OnCollectionChanged(new NotifyCollectionChangedEventArgs(NotifyCollectionChangedAction.Reset));
        }


        /// <summary>
        /// standard collection methods
        /// </summary>
        /// <param name="item"></param>
        /// <returns></returns>
        public bool Contains(KeyValuePair<string, MetadataItem> item)
        {
            // Matches only when the key exists and the stored item equals the given one under
            // MetadataItem's default equality.
            return _innerDic.TryGetValue(item.Key, out MetadataItem value) && EqualityComparer<MetadataItem>.Default.Equals(value, item.Value);
        }
        public void CopyTo(KeyValuePair<string, MetadataItem>[] array, int arrayIndex)
        {
            // All checks run before any write, so a failed call leaves the array untouched.
            // Example: a 5-slot array with arrayIndex 3 has 5 - 3 = 2 free slots; with 3 entries
            // that is too few, so ArgumentException is thrown. Entries are written in the inner
            // dictionary's enumeration order.
            if (array == null) throw new ArgumentNullException("array");
            if (arrayIndex < 0) throw new ArgumentOutOfRangeException("arrayIndex");
            if (array.Length - arrayIndex < _innerDic.Count)
                throw new ArgumentException("Array is too small");
            foreach (var item in _innerDic)
            {
                array[arrayIndex++] = item;
            }
        }


        /// <summary>
        /// standard collection methods
        /// </summary>
        public int Count => _innerDic.Count;


        /// <summary>
        /// standard collection methods
        /// </summary>
        public bool IsReadOnly => false;


        /// <summary>
        /// standard collection methods
        /// </summary>
        /// <param name="item"></param>
        /// <returns></returns>
        public bool Remove(KeyValuePair<string, MetadataItem> item)
        {
            // Removes only when both key and item match; a different item under the same key
            // returns false and raises nothing.
            if (!_innerDic.ContainsKey(item.Key)) return false;
            MetadataItem md = _innerDic[item.Key];
            if (!EqualityComparer<MetadataItem>.Default.Equals(md, item.Value)) return false;
            bool ret = _innerDic.Remove(item.Key);
            OnCollectionChanged(new NotifyCollectionChangedEventArgs(NotifyCollectionChangedAction.Remove, md));
            return ret;
        }
        public IEnumerator<KeyValuePair<string, MetadataItem>> GetEnumerator()
        {
            // Enumerates the inner dictionary directly, so changing the dictionary during
            // enumeration makes the enumerator throw. That includes reading the indexer with a
            // missing key.
            return _innerDic.GetEnumerator();
        }


        IEnumerator IEnumerable.GetEnumerator()
        {
            return _innerDic.GetEnumerator();
        }


        private void AttachValueChangedHandler(MetadataItem md)
        {
            md.ValueChanged += ItemValueChanged;
        }


        /// <summary>
        /// Forwards a held item's value change to MetadataItemValueChanged listeners, with this
        /// dictionary as sender and the item as argument.
        /// </summary>
        private void ItemValueChanged(object sender, MetadataItem mdi)
        {
            MetadataItemValueChanged?.Invoke(this, mdi);
        }


        private void DetachValueChangedHandler(MetadataItem md)
        {
            md.ValueChanged -= ItemValueChanged;
        }


        /// <summary>
        /// Subscriptions are updated first, then PropertyChanged, then CollectionChanged. Handlers
        /// of both events therefore find the dictionary already changed and the item's ValueChanged
        /// already wired or unwired.
        /// </summary>
        private void OnCollectionChanged(NotifyCollectionChangedEventArgs ea)
        {
            switch (ea.Action)
            {
                case NotifyCollectionChangedAction.Add:
                {
                    //add to the monitored entities - attach the property changed handler
                    if (ea.NewItems != null)
                    {
                        foreach (object ni in ea.NewItems)
                            AttachValueChangedHandler(ni as MetadataItem);
                    }
                    break;
                }
                case NotifyCollectionChangedAction.Remove:
                {
                    if (ea.OldItems != null)
                    {
                        foreach (object ni in ea.OldItems)
                            DetachValueChangedHandler(ni as MetadataItem);
                    }
                    break;
                }
                case NotifyCollectionChangedAction.Replace:
                {
                    // The old item is detached before the new one is attached, so later edits to
                    // the replaced item are no longer reported.
                    if (ea.OldItems != null)
                    {
                        foreach (object ni in ea.OldItems)
                            DetachValueChangedHandler(ni as MetadataItem);
                    }

                    if (ea.NewItems != null)
                    {
                        foreach (object ni in ea.NewItems)
                            AttachValueChangedHandler(ni as MetadataItem);
                    }
                    break;
                }
                case NotifyCollectionChangedAction.Reset:
                {
                    if (ea.NewItems != null)
                    {
                        foreach (object ni in ea.NewItems)
                            AttachValueChangedHandler(ni as MetadataItem);
                    }

                    break;
                }
            }

            //notify the view of any changes
            OnPropertyChanged();
            NotifyCollectionChangedEventHandler onCollectionChanged = CollectionChanged;
            if (onCollectionChanged != null) onCollectionChanged(this, ea);
        }


        private void OnPropertyChanged()
        {
            OnPropertyChanged(COUNT_STRING);
            OnPropertyChanged(INDEXER_NAME);
            OnPropertyChanged(KEYS_NAME);
            OnPropertyChanged(VALUES_NAME);
        }


        /// <summary>
        /// invoke property changed here
        /// </summary>
        /// <param name="propertyName"></param>
        private void OnPropertyChanged(string propertyName)
        {
            PropertyChangedEventHandler ph = PropertyChanged;
            if (ph != null) PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
        }

  



        public event NotifyCollectionChangedEventHandler CollectionChanged;
        public event PropertyChangedEventHandler PropertyChanged;


        /// <summary>
        /// Example: keys F_Total, FC_Total and ClassifiedAs give just Total.
        /// </summary>
        public List<string> GetFieldNames()
        {
            List<string> mdKeys = Keys.Where(key => key.StartsWith(FIELD))
                .ToList();

            List<string> fieldNames = new List<string>();
            foreach (string key in mdKeys)
            {
                fieldNames.Add(GetFieldName(key));
            }

            return fieldNames;
        }

        public string GetFieldValue(string fieldName)
        {
            // Looks up F_<fieldName> through the indexer, so asking for an unknown field adds an
            // empty item and raises the usual notifications. A null value comes back as an empty
            // string; any other value comes back as its ToString.
            var fieldValue = this[FIELD + fieldName].Value;
            return fieldValue == null ? string.Empty : fieldValue.ToString();
        }

        public double GetFieldConfidence(string fieldName)
        {
            // Also goes through the indexer, adding FC_<fieldName> when it is absent.
            var fieldValue = this[FIELD_CONFIDENCE + fieldName].Value;
            // Only a boxed double is used as is. A confidence stored as another type, such as the
            // string "0.9", fails the as-cast and yields 0 from GetValueOrDefault, the same result
            // a null value gives through DEFAULT_FIELD_CONFIDENCE.
            return fieldValue == null ? DEFAULT_FIELD_CONFIDENCE : (fieldValue as double?).GetValueOrDefault();
        }

        private string GetFieldName(string fieldKey)
        {
            // Strips the two-character prefix, so F_Total gives Total. Only keys already known to
            // start with F_ are passed in.
            return fieldKey.Substring(FIELD.Length,
                fieldKey.Length - FIELD.Length);
        }


        /// <summary>
        /// Shared by MetadataItem.ValueChanged and MetadataItemValueChanged. The sender is the item
        /// or the dictionary, and mdi is the changed item in both.
        /// </summary>
        public delegate void MetadataItemValueChangedDelegate(object sender, MetadataItem mdi);
    }
}
