using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Extensions
{ /// <summary>
  /// Generic class that simulates an enumerable collection used for one based indicated COM (or other) objects collections.
  /// </summary>
  /// <typeparam name="TCollection">The type of the container for the wrappped collection of objects.</typeparam>
  /// <typeparam name="TElemnt">The type of objects wrapped by the collection.</typeparam>
    public class IndexedCollection<TCollection, TElemnt> : IEnumerable<TElemnt>, IDisposable
    {

        private readonly TCollection _cDocPages;
        private Func<int> _countFunc;
        private Func<int, TElemnt> _itembyIndexFunc;
        private bool _disposed;


        /// <summary>
        /// Creates a new instance of the IndexedCollection class.
        /// </summary>
        public IndexedCollection(TCollection cDocPages, Func<int> countFunc, Func<int, TElemnt> itembyIndexFunc)
        {
            _cDocPages = cDocPages;
            _countFunc = countFunc;
            _itembyIndexFunc = itembyIndexFunc;
        }

        #region IDisposable
        /// <summary>
        /// Performs application-defined tasks associated with freeing, 
        /// releasing, or resetting unmanaged resources.
        /// </summary>
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Disposes of any unmanaged resources if necessary
        /// </summary>
        /// <param name="disposing">Indicates if unmanaged and managed resources are disposed or only managed</param>
        protected virtual void Dispose(bool disposing)
        {
            if (disposing && !_disposed)
            {
                _disposed = true;
                if (_cDocPages != null && Marshal.IsComObject(_cDocPages))
                {
                    // Releases the wrapped COM container on dispose, unlike the enumerator, so the
                    // collection owns it. After disposal, any enumerator still in use refers to a
                    // released object.
                    Marshal.ReleaseComObject(_cDocPages);
                }
            }
        }

        #endregion

        #region IEnumerable<TElemnt> Members

        /// <summary>
        /// Returns an enumerator that iterates through a collection.
        /// </summary>
        /// <returns>IEnumerator object that can be used to iterate through the 
        /// collection.</returns>
        public IEnumerator<TElemnt> GetEnumerator()
        {
            // Each enumerator shares the same count and lookup functions, so several enumerations
            // can run independently over one collection.
            return new IndexedCollectionEnumerator<TCollection, TElemnt>(_cDocPages, _countFunc, _itembyIndexFunc);
        }


        IEnumerator IEnumerable.GetEnumerator()
        {
            return (GetEnumerator());
        }


        #endregion
    }
}
