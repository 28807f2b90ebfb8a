/*
 * Owns a native results store and hands out ResItem64 views into it by index, with disposal routed
 * to ReleaseNative.
 */
using Microsoft.VisualC;
using System;
using System.Diagnostics.CodeAnalysis;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

namespace Galtarix.Care2
{
    public partial class ResultsStore : IDisposable
    {
        private unsafe FoX.Care2.ResultsStore* m_pResultsStore;

        private void OnDispose()
        {
            ReleaseNative();
        }

        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool t)
        {
            if (t)
            {
                OnDispose();
            }
            else
            {
                ReleaseNative();
            }
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Creates a new ResItem64 on every call and gives each one the same store pointer. The
        /// index is passed on without a range check here.
        /// </summary>
        public unsafe ResItem64 GetResultByIndex(uint index)
        {
            ResItem64 resItem = new ResItem64(m_pResultsStore, index);
            return resItem;
        }
    }
}
