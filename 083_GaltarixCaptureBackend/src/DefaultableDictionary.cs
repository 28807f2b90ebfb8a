using System;
using System.Collections;
using System.Collections.Generic;

namespace Galtarix.Capture.Backend
{
    /// <summary>
    /// A special form of dictionary that always contains a "default" value that can never be removed
    /// </summary>
    /// <typeparam name="TKey">The type of keys</typeparam>
    /// <typeparam name="TValue">The type of values</typeparam>
    public class DefaultableDictionary<TKey, TValue> : IDictionary<TKey, TValue>
    {
        /// <summary>
        /// Set once per instance; Remove and Clear both rely on it.
        /// </summary>
        private readonly TKey _defaultKey;
        private readonly IDictionary<TKey, TValue> _baseDictionary;

        /// <summary>
        /// Create a new instance of a defaultable dictionary
        /// </summary>
        /// <param name="defaultKey">The default key</param>
        /// <param name="defaultValue">The value of the default key</param>
        public DefaultableDictionary(TKey defaultKey, TValue defaultValue)
        {
            // The default entry is added at construction, so a fresh instance has Count 1.
            _baseDictionary = new Dictionary<TKey, TValue>();
            _defaultKey = defaultKey;

            Add(defaultKey, defaultValue);
        }

        /// <summary>
        /// Create a new instance of a defaultable dictionary
        /// </summary>
        /// <param name="defaultKey">The default key</param>
        public DefaultableDictionary(TKey defaultKey)
        {
            _baseDictionary = new Dictionary<TKey, TValue>();
            _defaultKey = defaultKey;

            // For reference types the default entry's value is null, so indexer misses return
            // null.
            Add(defaultKey, default);
        }

        /// <inheritdoc />
        public TValue this[TKey key]
        {
            // A missing key returns the default key's value instead of throwing
            // KeyNotFoundException. The setter can still overwrite the default key's value.
            get => ContainsKey(key) ? _baseDictionary[key] : _baseDictionary[this._defaultKey];
            set => _baseDictionary[key] = value;
        }

        /// <inheritdoc />
        public ICollection<TKey> Keys => _baseDictionary.Keys;

        /// <inheritdoc />
        public ICollection<TValue> Values => _baseDictionary.Values;

        /// <inheritdoc />
        public bool ContainsKey(TKey key) => _baseDictionary.ContainsKey(key);

        /// <inheritdoc />
        public void Add(TKey key, TValue value) => _baseDictionary.Add(key, value);

        /// <inheritdoc />
        /// <exception cref="InvalidOperationException">Attempt to remove default key</exception>
        public bool Remove(TKey key)
        {
            // key.Equals throws NullReferenceException for a null reference-type key.
            if (key.Equals(_defaultKey))
            {
                throw new InvalidOperationException();
            }

            return _baseDictionary.Remove(key);
        }

        /// <inheritdoc />
        /// <exception cref="NotSupportedException">Since we have a default this is not necessary. Use indexer instead</exception>
        [Obsolete("Since we have a default this is not necessary. Use indexer instead")]
        public bool TryGetValue(TKey key, out TValue value)
        {
            // Always throws; callers must use the indexer, which never misses.
            throw new NotSupportedException();
        }

        /// <inheritdoc />
        public IEnumerator<KeyValuePair<TKey, TValue>> GetEnumerator() => _baseDictionary.GetEnumerator();

        IEnumerator IEnumerable.GetEnumerator() => _baseDictionary.GetEnumerator();

        /// <inheritdoc />
        public void Add(KeyValuePair<TKey, TValue> item) => _baseDictionary.Add(item);

        /// <inheritdoc />
        public void Clear()
        {
            var defaultValue = _baseDictionary[this._defaultKey];
            _baseDictionary.Clear();
            // Clear re-adds the default key with its current value, so a custom default is kept.
            _baseDictionary.Add(this._defaultKey, defaultValue);
        }

        /// <inheritdoc />
        public bool Contains(KeyValuePair<TKey, TValue> item) => _baseDictionary.Contains(item);

        /// <inheritdoc />
        public void CopyTo(KeyValuePair<TKey, TValue>[] array, int arrayIndex) => _baseDictionary.CopyTo(array, arrayIndex);

        /// <inheritdoc />
        /// <exception cref="InvalidOperationException">Attempt to remove default key</exception>
        public bool Remove(KeyValuePair<TKey, TValue> item)
        {
            // Same guard as Remove(TKey), matching on the key regardless of the pair's value.
            if (item.Key.Equals(this._defaultKey))
            {
                throw new InvalidOperationException();
            }

            return _baseDictionary.Remove(item);
        }

        /// <inheritdoc />
        public int Count => _baseDictionary.Count;

        /// <inheritdoc />
        public bool IsReadOnly => _baseDictionary.IsReadOnly;
    }
}
