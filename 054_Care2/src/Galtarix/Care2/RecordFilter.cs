/*
 * Wraps a native record filter and exposes its delimiter and removal character sets as managed
 * strings. The static constructor loads the base library once, before first use, and both dispose
 * paths end in ReleaseNative.
 */
using Microsoft.VisualC;
using System;
using System.Diagnostics.CodeAnalysis;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Security.Permissions;


namespace Galtarix.Care2
{
    public partial class RecordFilter : IDisposable
    {
        static RecordFilter()
        {
            Module1.Load_FoxBase_DLL();
        }

        private unsafe FoX.RecordFilter* m_pRecordFilter;

        private void OnDispose()
        {
            ReleaseNative();
        }

        /// <summary>
        /// True goes through OnDispose and false calls ReleaseNative directly, so both paths end in
        /// the same release.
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

        /// <summary>
        /// Each call builds a new string from the native buffer, so the result is a snapshot that
        /// later changes to the filter won't alter.
        /// </summary>
        public unsafe string GetDelimiterChars()
        {
            string result;
            string text = null;
            text = Tools.CareStringToManagedString(Module1.Get_Delimiters(m_pRecordFilter));
            result = text;
            return result;
        }

        public unsafe string GetRemoveChars()
        {
            string result;
            string text = null;
            text = Tools.CareStringToManagedString(Module1.Get_RemovalChars(m_pRecordFilter));
            result = text;
            return result;
        }

    }



}
