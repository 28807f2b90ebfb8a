/*
 * Wraps a native FoxFilteringRecords pointer and gives it back through Module1.ReleaseRefCounter.
 * Explicit Dispose and the finalizer each release the pointer, then set it to null, so a later
 * call sees null and does nothing. GetFoxFilteringRecords hands out the raw pointer, which
 * Query.SetFilteringRecords passes on to native code.
 */
using System;
using System.Runtime.ExceptionServices;


using FoX.Care2;



namespace Galtarix.Care2 {
    public class FilteringRecords : IDisposable
    {
        /// <summary>
        /// Cast to RefCounter* on release, so the native object is reference counted; null means
        /// nothing is held.
        /// </summary>
        private unsafe FoxFilteringRecords* _pFoxFilteringRecords;

        #region Public methods

        public unsafe FoX.Care2.FoxFilteringRecords* GetFoxFilteringRecords()
        {
            // After disposal this returns null.
            return _pFoxFilteringRecords;
        }

        #region Destructors

        ~FilteringRecords()
        {
            Dispose(false);
        }

        private void ManagedDispose()
        {
            unsafe
            {
                if (_pFoxFilteringRecords != null)
                {
                    // release from management control
                    Module1.ReleaseRefCounter((FoX.RefCounter*)_pFoxFilteringRecords);
                    _pFoxFilteringRecords = null;
                }
            }
        }

        private void UnmanagedDispose()
        {
            unsafe
            {
                if (_pFoxFilteringRecords != null)
                {
                    // release from management control
                    Module1.ReleaseRefCounter((FoX.RefCounter*)_pFoxFilteringRecords);
                    _pFoxFilteringRecords = null;
                }
            }
        }

        [HandleProcessCorruptedStateExceptions]
        protected virtual unsafe void Dispose(Boolean freeManaged)
        {
            if (freeManaged)
            {
                if (_pFoxFilteringRecords != null)
                {
                    // release from management control
                    Module1.ReleaseRefCounter((FoX.RefCounter*)_pFoxFilteringRecords);
                    // Nulling the pointer stops a second Dispose call from releasing the same
                    // reference again.
                    _pFoxFilteringRecords = null;
                }
            }
            else
            {
                UnmanagedDispose();
            }
        }

        public void Dispose()
        {
            Dispose(true);
            // Called after release, so the finalizer does not run a second time.
            GC.SuppressFinalize(this);
        }

        #endregion

        #endregion
    }
}
