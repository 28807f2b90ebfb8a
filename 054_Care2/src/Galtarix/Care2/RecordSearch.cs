/*
 * Managed owner of a native record search object. The static constructor loads the search library
 * once, before first use, and Dispose releases the native object and tells the GC to skip
 * finalizing it.
 */
using Microsoft.VisualC;
using System;
using System.Diagnostics.CodeAnalysis;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Security.Permissions;
using System.Xml.Schema;

namespace Galtarix.Care2
{
    public partial class RecordSearch : IDisposable
    {

        static RecordSearch()
        {
            Module1.Load_RecSearch_DLL();
        }

        private unsafe FoX.Care2.RecordSearch* m_pRecSearch;

        private void OnDispose()
        {
            ReleaseNative();
        }

        /// <summary>
        /// Either value of t leads to ReleaseNative.
        /// </summary>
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
