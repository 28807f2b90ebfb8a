/*
 * Wraps a native ResultsStore pointer. Both disposal paths end in UnmanagedDispose. Results are
 * read through ResItem64 objects that share this store's pointer, and the raw pointer is also
 * exposed for native calls.
 */
using System;
using System.Runtime.ExceptionServices;


using FoX.Care2;


namespace Galtarix.Care2 {
    public partial class ResultsStore :IDisposable
    {
        private unsafe FoX.Care2.ResultsStore* m_pResultsStore;

        #region Destructors

        ~ResultsStore()
        {
            Dispose(false);
        }

        private void ManagedDispose()
        {
            // No need to dispatch instance members
            UnmanagedDispose();
        }

        [HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose(Boolean freeManaged)
        {
            if (freeManaged)
            {
                ManagedDispose();
            }
            else
            {
                UnmanagedDispose();
            }
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        #endregion

        #region Others

        /// <summary>
        /// Retrieves an instance of ResItem64 representing
        /// a result at a given index.
        /// </summary>
        public unsafe ResItem64 GetResultByIndex(uint index)
        {
            // Each call creates a new ResItem64 that the caller must dispose. The index is passed
            // on as given, with no check here.
            return new ResItem64(m_pResultsStore, index);
        }

        public unsafe FoX.Care2.ResultsStore* GetFoxResultsStore()
        {
            return m_pResultsStore;
        }
        #endregion
    }
}
