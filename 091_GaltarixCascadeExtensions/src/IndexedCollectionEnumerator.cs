using System;
using System.Collections;
using System.Collections.Generic;

namespace Galtarix.Cascade.Extensions
{
    /// <summary>
    /// Provides an enumerator used by the class <see cref="IndexedCollection{C, T}"/> for simulating
    /// being an enumerable one based indicated COM (or other) objects collection.
    /// </summary>
    /// <typeparam name="TCollection">The type of the collection being enumerated.</typeparam>
    /// <typeparam name="TElemnt">The type of objects being the basis of the collection.</typeparam>
    public class IndexedCollectionEnumerator<TCollection, TElemnt> : IEnumerator<TElemnt>
    {
        /// <summary>
        /// Kept only to be passed through; the enumerator never reads it, so it does not own or
        /// release it.
        /// </summary>
        private readonly TCollection _cDocPages;
        private int _currentPageIndex;
        private readonly Func<int> _countFunc;
        private readonly Func<int, TElemnt> _itembyIndexFunc;

        public IndexedCollectionEnumerator(TCollection cDocPages, Func<int> countFunc, Func<int, TElemnt> itembyIndexFunc)
        {
            _cDocPages = cDocPages;
            // Starts before the first element; MoveNext must run before Current is valid.
            _currentPageIndex = -1;
            _countFunc = countFunc;
            _itembyIndexFunc = itembyIndexFunc;
        }

        public bool MoveNext()
        {
            _currentPageIndex++;
            // The count is queried on every step, so changes to the collection during enumeration
            // are seen. Index 0 is passed through unchanged, so a one-based source must shift the
            // index in itembyIndexFunc.
            return (_currentPageIndex < _countFunc());
        }

        public void Reset()
        {
            _currentPageIndex = -1;
        }

        object IEnumerator.Current
        {
            get { return Current; }
        }

        public TElemnt Current
        {
            get
            {
                try
                {
                    return _itembyIndexFunc(_currentPageIndex);
                }
                catch (Exception ex)
                {
                    // Wrapped as InvalidOperationException, which IEnumerator uses for Current
                    // read at an invalid position.
                    throw new InvalidOperationException(ex.Message, ex);
                }
            }
        }

        public void Dispose()
        {
            // don't do anything because we do not want to release COM objects
            // these items are managed by the host runtime itself. Release would break
            // the host runtime. 
        }
    }
}
