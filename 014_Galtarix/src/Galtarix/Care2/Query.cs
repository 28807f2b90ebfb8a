/*
 * Wraps a native CareQuery pointer. Both Dispose branches and the finalizer end in
 * UnmanagedDispose. SetFilteringRecords links the query to a FilteringRecords object by passing
 * both native pointers to Module1.
 */
using System;
using System.Runtime.ExceptionServices;


using FoX.Care2;

namespace Galtarix.Care2 {
    public partial class Query :IDisposable
    {
        private unsafe FoX.CareQuery* m_pQuery;

        #region Others
        internal unsafe FoX.CareQuery* GetFoxQuery()
        {
            return m_pQuery;
        }
        #endregion

        #region Destructors

        ~Query()
        {
            Dispose(false);
        }

        private void ManagedDispose()
        {
            UnmanagedDispose();
        }

        [HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose(Boolean freeManaged)
        {
            if (freeManaged)
            {
                UnmanagedDispose();
                return;
            }

            UnmanagedDispose();
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        #endregion

        public unsafe void SetFilteringRecords(FilteringRecords filteringRecords)
        {
            // A null filteringRecords throws NullReferenceException before the native call; a
            // disposed one passes a null pointer.
            Module1.SetQueryFilteringRecords(m_pQuery, filteringRecords.GetFoxFilteringRecords());
        }
    }
}
