/*
 * Refers to one entry of a native results store by pointer plus index, and releases its native
 * resources through the same dispose pattern as the other wrappers.
 */
using Microsoft.VisualC;
using System;
using System.Diagnostics.CodeAnalysis;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

namespace Galtarix.Care2
{
    public partial class ResItem64 : IDisposable
    {
        private unsafe FoX.Care2.ResultsStore* m_pResultsStore;

        /// <summary>
        /// Unsigned position of this item inside the store that m_pResultsStore points to.
        /// </summary>
        private uint m_ResIndex;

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

    }
}
