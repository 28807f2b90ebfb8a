/*
 * Wraps a native text reader, loads the base library in its static constructor and reports the
 * reader's file name as a managed string. Inside Galtarix.Care2, the name TextReader binds to this
 * class and not to System.IO.TextReader, because types of the enclosing namespace take precedence
 * over using directives.
 */
using Microsoft.VisualC;
using System;
using System.Diagnostics.CodeAnalysis;
using System.IO;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

namespace Galtarix.Care2
{
    public partial class TextReader : IDisposable
    {

        static TextReader()
        {
            Module1.Load_FoxBase_DLL();
        }

        private unsafe FoX.TextReader* m_pTextReader;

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
        /// Copies the native file name into a new string on every call.
        /// </summary>
        public unsafe string GetFileName()
        {
            string result;
            string text = null;
            text = Tools.CareStringToManagedString(Module1.Get_File_Name(m_pTextReader));
            result = text;
            return result;
        }

    }
}
