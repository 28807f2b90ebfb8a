/*
 * Wraps a native query object behind a managed IDisposable, and carries Tools, which copies text
 * between .NET strings and native character buffers. The static constructor loads the search
 * library before the first Query is used, and disposal with either flag ends in ReleaseNative.
 */
using Microsoft.VisualC;
using System;
using System.Diagnostics.CodeAnalysis;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

namespace Galtarix.Care2
{
    public partial class Query : IDisposable
    {
        static Query()
        {
            Module1.Load_RecSearch_DLL();
        }

        private unsafe FoX.CareQuery* m_pQuery;

        private void OnDispose()
        {
            ReleaseNative();
        }

        /// <summary>
        /// True goes through OnDispose and false calls ReleaseNative directly, so both paths
        /// release the native object.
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

        internal unsafe FoX.CareQuery* GetFoxQuery()
        {
            FoX.CareQuery* result = this.m_pQuery;
            return result;
        }

    }

    public class Tools
    {
        /// <summary>
        /// Sizes the buffer to Length + 1 and then appends every char, so "abc" asks for 4 slots
        /// and appends 3. A null source throws NullReferenceException before the buffer is touched.
        /// </summary>
        public static unsafe void ManagedStringToCareString(string source, NativeBuffer* target)
        {
            Module1.ResizeNativeBuffer(target, (ulong)(source.Length + 1));
            for (int i = 0; i < source.Length; ++i)
            {
                Module1.AppendChar(target, source[i]);
            }

        }

        /// <summary>
        /// The native size, a ulong, is cast to int, and that many chars are copied into a new
        /// managed string, so later changes to the buffer don't reach the result.
        /// </summary>
        public static unsafe string CareStringToManagedString(NativeBuffer* source)
        {
            int len = (int)Module1.GetNativeBufferSize(source);
            var textString = new string(Module1.GetNativeBufferChars(source), 0, len);
            return textString;
        }
    }

}
