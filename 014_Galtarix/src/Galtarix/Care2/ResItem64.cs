/*
 * Refers to one result inside a native ResultsStore, held as the store pointer plus an index.
 * Explicit Dispose and the finalizer both end in UnmanagedDispose.
 */
using FoX.Care2;
using System;
using System.Runtime.ExceptionServices;



namespace Galtarix.Care2 {
    public partial class ResItem64 : IDisposable
    {
        private unsafe FoX.Care2.ResultsStore* m_pResultsStore;
        /// <summary>
        /// Set when ResultsStore.GetResultByIndex creates the item from its own store pointer and
        /// the requested index.
        /// </summary>
        private UInt32 m_ResIndex; // index of this item

        #region Destructors

        ~ResItem64() {
            Dispose(false);
        }

        private void ManagedDispose() {
            // No need to dispatch instance members
            UnmanagedDispose();
        }

        [HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose(Boolean freeManaged) {
            if (freeManaged) {
                ManagedDispose();
            }
            else {
                UnmanagedDispose();
            }
        }

        public void Dispose() {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        #endregion
    }
}
